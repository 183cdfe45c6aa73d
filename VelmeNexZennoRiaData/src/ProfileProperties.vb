Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.UI.Windows.Forms

''' <summary>
''' Adds (key -1) or edits a deployment profile: its title, description and category, and the
''' folder, file name and password of the package it is built into. After OK, ProfilePK holds
''' the key of the saved profile.
''' </summary>
Public Class ProfileProperties

    Private _ProfilePK As Integer

    Public Sub New(ByVal ProfilePK As Integer)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        _ProfilePK = ProfilePK

        ' -1 means a new profile.
        If ProfilePK = -1 Then
            DBEProfile.Add()
        Else
            DBEProfile.FillByPrimaryKey(ProfilePK)
            DBEProfile.Edit()
        End If
    End Sub

    ''' <summary>
    ''' The key of the profile; valid after the dialog closed with OK.
    ''' </summary>
    Public ReadOnly Property ProfilePK() As Integer
        Get
            Return _ProfilePK
        End Get
    End Property

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Me.Save()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Undo()
    End Sub

    Private Sub cmdBrowseLocation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowseLocation.Click
        fbdLocation.SelectedPath = DBEProfile.dbe_packagelocation
        If fbdLocation.ShowDialog() = Windows.Forms.DialogResult.OK Then
            DBEProfile.dbe_packagelocation = fbdLocation.SelectedPath
        End If
    End Sub

    Private Sub ProfileProperties_AfterSave(ByVal e As AfterSaveUndoByFormEventArgs) Handles MyBase.AfterSave
        ' A new profile has its real key once saved.
        _ProfilePK = DBEProfile.dbe_pk
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub ProfileProperties_AfterUndo(ByVal e As AfterSaveUndoByFormEventArgs) Handles MyBase.AfterUndo
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

End Class
