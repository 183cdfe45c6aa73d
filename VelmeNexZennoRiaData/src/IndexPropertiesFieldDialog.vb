' Modal dialog for editing one index-field row: OK validates it and ties it to the current index,
' Cancel undoes only that row, and unsaved-change prompts are answered with ignore.
Option Strict On
Option Explicit On

Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.DBEngine.SQL
Imports VelmeNex.ZennoRia.UI

Public Class IndexPropertiesFieldDialog
    Inherits UI.Windows.Forms.StandardForm

#Region " Implementation "

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        If DBEIndexFields.CheckRulesOnRow Then
            ' The index key is set only after the rules pass, so a failed check leaves the dialog
            ' open.
            DBEIndexFields.idf_idx_pk = DBEIndexes.idx_pk
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub cboField_ListPopulating(ByVal e As UI.ListPopulatingEventArgs) Handles cboField.ListPopulating
        ' Limits the field list to the index's table by passing its key as the first query
        ' parameter.
        e.Parameters(0).Value = DBEIndexes.idx_tbl_pk
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        DBEIndexFields.Undo(BusinessUndoType.CurrentRowOnly)
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub IndexPropertiesFieldDialog_UnsavedChangesExist(ByVal e As Business.UnsavedChangesExistEventArgs) Handles Me.UnsavedChangesExist
        e.ExitStatus = Business.ExitStatus.IgnoreChanges
    End Sub

#End Region

End Class
