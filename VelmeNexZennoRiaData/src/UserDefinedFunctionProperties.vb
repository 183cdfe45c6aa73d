' A dialog that creates or edits a user-defined function record. The constructor either adds a new
' record tied to the given database or loads an existing one for editing. Both text boxes rebuild
' the header as the user types. Save and Cancel set DialogResult only when the form's Save or Undo
' succeeds, and each save bumps the profile's user-defined function version.
Imports VelmeNex.ZennoRia.DBEngine.Upgrade
Imports VelmeNex.ZennoRia.UI.Windows.Forms
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.Configuration
Imports VelmeNex.ZennoRia

Public Class UserDefinedFunctionProperties
    Private _ProfilePK As Int32
    Private _DatabasePK As Int32
    ''' <summary>
    ''' Holds -1 when the dialog is creating a new function.
    ''' </summary>
    Private _functionPk As Int32

    Public Sub New(ByVal ProfilePK As Int32, ByVal DatabasePK As Int32, Optional ByVal functionPK As Int32 = -1)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()


        _ProfilePK = ProfilePK
        _functionPk = functionPK
        _DatabasePK = DatabasePK

        ' Only new records get udf_db_pk set; an edited record keeps the database key it already
        ' has.
        If _functionPk = -1 Then
            Me.DBEFunctions.Add()
            Me.DBEFunctions.udf_db_pk = DatabasePK
        Else
            Me.DBEFunctions.FillByPrimaryKey(_functionPk)
            Me.DBEFunctions.Edit()
        End If


        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub UserDefinedFunctionProperties_AfterSave(ByVal e As VelmeNex.ZennoRia.UI.Windows.Forms.AfterSaveUndoByFormEventArgs) Handles Me.AfterSave
        DBEMod.DBEIncrementVersion(_ProfilePK, VelmeNex.ZennoRia.DBEngine.SQL.DBEObjectType.UserDefinedFunctions)
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Both parts are trimmed, so "dbo " and " f1" show as CREATE FUNCTION [dbo].[f1].
    ''' </summary>
    Private Sub SetCreateHeaderText()
        ' Create Assign Header Text
        Me.grpProcedure.Title = "CREATE FUNCTION [" & _
            Me.Textbox1.Text.Trim() & _
            "].[" & Me.txtName.Text.Trim() & "]"
    End Sub

    Private Sub txtName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        SetCreateHeaderText()
    End Sub

    Private Sub Textbox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Textbox1.TextChanged
        SetCreateHeaderText()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' If Undo fails, the dialog stays open.
        If (Undo() = SaveUndoResult.Successful) Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        If (Save() = SaveUndoResult.Successful) Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub
End Class
