' A dialog form that creates a new table index or edits an existing one, together with the list of
' fields the index covers. The constructor picks add or edit mode from IndexPK and prepares the
' DBEIndexes and DBEIndexFields business objects. The checkbox and combo handlers keep the
' uniqueness, duplicate-key and pad-index controls consistent with each other and with idx_type. A
' save is refused while the index has no fields, and a successful save bumps the profile's
' table-index version and sets DialogResult to OK.
Imports VelmeNex.ZennoRia.Business

Public Class IndexProperties
    Private _ProfilePK As Integer
    ''' <summary>
    ''' Index name as it stood once the constructor finished loading or adding the index row.
    ''' </summary>
    Private _OrgIndexName As String = ""
    Private _TablePK As Integer
    Private _IndexPK As Integer

    ''' <summary>
    ''' An IndexPK of -1 means a new index: a row is added and tied to TablePK. Any other value
    ''' loads that index and its fields and switches the row into edit mode.
    ''' </summary>
    Public Sub New(ByVal ProfilePK As Integer, ByVal TableName As String, ByVal TablePK As Integer, Optional ByVal IndexPK As Integer = -1)
        MyBase.New()
        InitializeComponent()
        _ProfilePK = ProfilePK
        _IndexPK = IndexPK
        txtTable.Text = TableName.Trim
        _TablePK = TablePK
        If IndexPK = -1 Then
            DBEIndexes.Add()
            DBEIndexes.idx_tbl_pk = TablePK
            cmdAddField.Enabled = True
            cmdDeleteField.Enabled = False
        Else
            DBEIndexes.FillByPrimaryKey(IndexPK)
            DBEIndexFields.GetAll(IndexPK)
            DBEIndexes.Edit()
        End If
        ' Read after both branches, so in edit mode it holds the stored name and in add mode the
        ' new row's initial name.
        _OrgIndexName = DBEIndexes.idx_name
    End Sub

    Private Sub IndexProperties_AfterSave(ByVal e As AfterSaveUndoByFormEventArgs) Handles Me.AfterSave
        DBEMod.DBEIncrementVersion(_ProfilePK, DBEngine.SQL.DBEObjectType.SQLTableIndex)
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    Private Sub IndexProperties_BeforeSave(ByVal e As BeforeSaveUndoByFormEventArgs) Handles Me.BeforeSave
        ' An index must have at least one field, so the save is cancelled and a message is shown
        ' instead.
        If DBEIndexFields.Count = 0 Then
            e.Cancel = True
            Messaging.MessageForm.ShowMessageByKey("DMTIndexMissingFields")
        End If
    End Sub
    Private Sub IndexProperties_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Uniqueness can only be toggled when idx_type is not None. The unique group follows the
        ' checkbox only while the checkbox is enabled.
        chkUnique.Enabled = IIf(DBEIndexes.idx_type = DBEngine.SQL.SQLIndexType.None, False, True)
        grpUnique.Enabled = IIf(chkUnique.Enabled, IIf(chkUnique.Checked, True, False), False)
        chkPadIndex.Enabled = IIf(numFillFactor.Value > 0, True, False)
        SetIndexType()
    End Sub
    Private Sub OpenIndexField()
        ' A new field row is added before the item dialog opens. The list is requeried only when
        ' that dialog returns OK.
        DBEIndexFields.Add()
        If Me.IndexFieldItems.ShowDialog("") = Windows.Forms.DialogResult.OK Then
            lvFields.Requery()
        End If
    End Sub
    Private Sub cmdAddField_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAddField.Click
        OpenIndexField()
    End Sub
    Private Sub SetIndexType()
        lblIndexType.Text = CType(DBEIndexes.idx_type, DBEngine.SQL.SQLIndexType).ToString
    End Sub

    Private Sub cmdDeleteField_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDeleteField.Click
        DeleteSelectedField()
    End Sub
    Private Sub DeleteSelectedField()
        If lvFields.SelectedIndices.Count = 0 Then Exit Sub
        ' Each list item's Tag holds the primary key of its field row. Only the first selected
        ' item is located and deleted.
        DBEIndexFields.SeekToPrimaryKey(CInt(lvFields.SelectedItems(0).Tag))
        DBEIndexFields.DeleteCurrentRow()
        lvFields.Requery()
    End Sub
    Private Sub lvFields_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvFields.SelectedIndexChanged
        If lvFields.SelectedIndices.Count > 0 Then
            cmdDeleteField.Enabled = True
        Else
            cmdDeleteField.Enabled = False
        End If
    End Sub
    Private Sub chkUnique_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUnique.CheckedChanged
        Try
            If chkUnique.Enabled Then
                grpUnique.Enabled = IIf(chkUnique.Checked, True, False)
                CheckDuplicateKeyStatus()
                ' An idx_type of None is left unchanged. Otherwise, checking the box sets it to
                ' Unique and unchecking sets it to NonUnique, and the label is then refreshed.
                If DBEIndexes.idx_type <> DBEngine.SQL.SQLIndexType.None Then
                    DBEIndexes.idx_type = IIf(chkUnique.Checked, DBEngine.SQL.SQLIndexType.Unique, DBEngine.SQL.SQLIndexType.NonUnique)
                End If
                SetIndexType()
            Else
                grpUnique.Enabled = False
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub cboIndexUniqueType_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboIndexUniqueType.SelectedValueChanged
        Try
            CheckDuplicateKeyStatus()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub CheckDuplicateKeyStatus()
        ' Duplicate handling is offered only when the selected unique type is Unique. When it is
        ' disabled, it is also unchecked so a stale tick cannot remain.
        chkDuplicate.Enabled = IIf(CInt(cboIndexUniqueType.SelectedValue) = DBEngine.SQL.SQLIndexUniqueType.Unique, True, False)
        If chkDuplicate.Enabled = False Then
            If chkDuplicate.Checked Then
                chkDuplicate.Checked = False
            End If
        End If
    End Sub
    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' The dialog result is set to Cancel only if the undo succeeds; otherwise the form's
        ' result is left as it was.
        If Me.Undo = SaveUndoResult.Success Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    End Sub
    Private Sub numFillFactor_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numFillFactor.ValueChanged
        Try
            chkPadIndex.Enabled = IIf(numFillFactor.Value > 0, True, False)
            ' For example, lowering the fill factor from 80 to 0 disables pad index and clears its
            ' tick.
            If chkPadIndex.Checked = True AndAlso numFillFactor.Value = 0 Then
                chkPadIndex.Checked = False
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub lvFields_ListPopulating(ByVal e As ZennoRia.UI.ListPopulatingEventArgs) Handles lvFields.ListPopulating
        ' The list draws from DBEIndexFields and is cleared and refilled from the complete table
        ' each time it populates.
        e.Parameters(0).Value = DBEIndexFields
        e.Parameters(1).Value = BusinessCloneDataType.ClearAndFillFromCompleteTable
    End Sub
    Private Sub lvFields_RowPopulating(ByVal e As ZennoRia.UI.Windows.Forms.RowPopulatingEventArgs) Handles lvFields.RowPopulating
        With DirectCast(e.BusinessObject, DBEIndexFieldsBO)
            ' The stored field key is shown as the field's name, and the direction is shown as its
            ' IndexOrder name.
            e.Values(0).DisplayValue = DBEFields.GetFieldName(.idf_fieldpk)
            e.Values(1).DisplayValue = CType(.idf_direction, DBEngine.SQL.IndexOrder).ToString
        End With
    End Sub

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Me.Save()
    End Sub
End Class
