' Dialog that adds or edits one database record of a profile through DBEDatabases, in add mode
' when no database key is passed and edit mode otherwise. The buttons call the base form's Save
' and Undo, whose after-events set the dialog result, and a saved rename bumps the profile's
' database version.
Imports VelmeNex.ZennoRia.UI.Windows.Forms
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.DBEngine.SQL
Imports VelmeNex.ZennoRia
Imports System.Resources
Imports System.AppDomain

Public Class DatabaseProperties

    ''' <summary>
    ''' -1 means a new record, whose db_dbe_pk is set to the profile key.
    ''' </summary>
    Sub New(ByVal ProfilePK As Integer, Optional ByVal DatabasePK As Integer = -1)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        _ProfilePK = ProfilePK
        _DatabasePK = DatabasePK

        If DatabasePK = -1 Then
            DBEDatabases.Add()
            DBEDatabases.db_dbe_pk = ProfilePK
        Else
            DBEDatabases.FillByPrimaryKey(DatabasePK)
            DBEDatabases.Edit()
        End If
        ' Kept so AfterSave can detect a rename.
        cOrgDatabaseName = DBEDatabases.db_name

    End Sub
    Private _DatabasePK As Integer
    Private _ProfilePK As Integer
    Private cOrgDatabaseName As String = ""


    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Me.Save()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Undo()
    End Sub


    Private Sub DatabaseProperties_AfterSave(ByVal e As VelmeNex.ZennoRia.UI.Windows.Forms.AfterSaveUndoByFormEventArgs) Handles MyBase.AfterSave
        ' A change of letter case alone counts as unchanged.
        If Not cOrgDatabaseName.Equals(DBEDatabases.db_name, StringComparison.OrdinalIgnoreCase) Then
            DBEMod.DBEIncrementVersion(_ProfilePK, DBEObjectType.Databases)

            ' New records get no history entry.
            If _DatabasePK <> -1 Then
                DBEHistory.CreateHistoryEntry(cOrgDatabaseName, DBEObjectType.Databases, _ProfilePK, _DatabasePK, _ProfilePK, DBEHistoryType.ModifyObject, True)
            End If
        End If


        ' Set in the after-event, so OK is returned once the save has run.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub DatabaseProperties_AfterUndo(ByVal e As VelmeNex.ZennoRia.UI.Windows.Forms.AfterSaveUndoByFormEventArgs) Handles MyBase.AfterUndo
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

End Class
