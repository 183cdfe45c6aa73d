Imports VelmeNex.ZennoRia.UI.Windows.Forms
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.DBEngine
Imports VelmeNex.ZennoRia

Public Class ViewIndexProperties
    Inherits StandardForm

#Region "Private Properties"

    Private _ProfilePK As Integer
    Private _OrgIndexName As String = ""


#End Region

#Region "Constructors"

    Public Sub New(ByVal ProfilePK As Integer, ByVal ViewName As String, ByVal ViewPK As Integer, Optional ByVal IndexPK As Integer = -1)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _ProfilePK = ProfilePK
        _IndexPK = IndexPK

        txtTable.Text = ViewName.Trim
        _ViewPK = ViewPK

        ' IndexPK defaults to -1, which puts the form in add mode; any other value loads that
        ' index for editing.
        If IndexPK = -1 Then

            ' Add a record.
            DBEViewIndexes.Add()

            ' This index is related to the specific view selected previously
            DBEViewIndexes.vidx_vw_pk = ViewPK

            ' Add fields to the index
            cmdAddField.Enabled = True
            cmdDeleteField.Enabled = False

        Else

            ' Load the index before its fields, then call Edit so the loaded record can be
            ' changed.
            DBEViewIndexes.FillByPrimaryKey(IndexPK)

            DBEViewIndexFields.FillByParentPrimaryKey(IndexPK)

            ' Edit a record.
            DBEViewIndexes.Edit()

        End If

        ' Get original name
        _OrgIndexName = DBEViewIndexes.vidx_name

    End Sub

    Private _IndexPK As Integer
    Private _ViewPK As Integer

#End Region

#Region "Form Events"

    ''' <summary>
    ''' After a save, raise the stored version of the profile's views and return OK, which closes
    ''' the dialog.
    ''' </summary>
    Private Sub ViewIndexProperties_AfterSave(ByVal e As AfterSaveUndoByFormEventArgs) Handles Me.AfterSave
        ' Increment version
        DBEIncrementVersion(_ProfilePK, DBEngine.SQL.DBEObjectType.Views)

        ' Set the dialog result
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    ''' <summary>
    ''' An index needs at least one field. Deleted field rows are not counted, so deleting every
    ''' field also blocks the save.
    ''' </summary>
    Private Sub ViewIndexProperties_BeforeSave(ByVal e As BeforeSaveUndoByFormEventArgs) Handles Me.BeforeSave
        ' Check to see if a field exists for the index, if not, cancel save
        If DBEViewIndexFields.Count = 0 Then
            ' Cancel the save event
            e.Cancel = True

            ' Show error message
            Messaging.MessageForm.ShowMessageByKey("DMTIndexMissingFields")

        End If

    End Sub

    Private Sub ViewIndexProperties_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Enable the pad index checkbox depending on the fill factor
        chkPadIndex.Enabled = IIf(numFillFactor.Value > 0, True, False)

    End Sub

    Private Sub OpenIndexField()
        ' Add new field
        DBEViewIndexFields.Add()

        ' Open the dialog
        If IndexFieldItems.ShowDialog(_ViewPK) = DialogResult.OK Then
            ' Refresh the list
            lvFields.Requery()
        End If

    End Sub

    Private Sub cmdAddField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddField.Click
        ' Open the dialog
        OpenIndexField()

    End Sub

    Private Sub cmdDeleteField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteField.Click
        ' Delete the selected field
        DeleteSelectedField()

    End Sub

    ''' <summary>
    ''' The selected item's Tag holds idf_pk (the list's ValueMember), so the matching row is found
    ''' by primary key rather than by list position.
    ''' </summary>
    Private Sub DeleteSelectedField()
        ' Delete the currently selected field from the index

        ' Verify the user selected an item
        If lvFields.SelectedIndices.Count = 0 Then Return

        ' Need to get the currently selected primary key so that it can be deleted
        DBEViewIndexFields.SeekToPrimaryKey(CInt(lvFields.SelectedItems(0).Tag))

        ' Delete the record
        DBEViewIndexFields.DeleteCurrentRow()

        ' Refresh the list
        lvFields.Requery()

    End Sub

    Private Sub lvFields_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvFields.SelectedIndexChanged
        ' Enable/disable the delete field button depending on the selected item in the field list

        If lvFields.SelectedIndices.Count > 0 Then
            cmdDeleteField.Enabled = True
        Else
            cmdDeleteField.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' The dialog closes only when the undo succeeds; otherwise it stays open.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Undo and close the form
        If Me.Undo = SaveUndoResult.Successful Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If

    End Sub

    ''' <summary>
    ''' Pad Index is only enabled when the fill factor is above 0. At 0 it is also cleared, so a
    ''' disabled box never stays checked.
    ''' </summary>
    Private Sub numFillFactor_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numFillFactor.ValueChanged
        ' Enable/disable the Pad Index checkbox
        Try
            chkPadIndex.Enabled = IIf(numFillFactor.Value > 0, True, False)

            ' Check to see if we need to uncheck the checkbox
            If chkPadIndex.Checked AndAlso numFillFactor.Value = 0 Then chkPadIndex.Checked = False

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Both parameters feed CopyDataFrom(BusinessLayer, BusinessCloneDataType), so each requery
    ''' rebuilds the list from every field row.
    ''' </summary>
    Private Sub lvFields_ListPopulating(ByVal e As VelmeNex.ZennoRia.UI.ListPopulatingEventArgs) Handles lvFields.ListPopulating
        ' Set the parameters for the method which copies the data

        ' Reference to the item list
        e.Parameters(0).Value = DBEViewIndexFields

        ' Type of cloning
        e.Parameters(1).Value = BusinessCloneDataType.ClearAndFillFromCompleteTable

    End Sub

    ''' <summary>
    ''' The Order column is set by hand from idf_direction.
    ''' </summary>
    Private Sub lvFields_RowPopulating(ByVal e As RowPopulatingEventArgs) Handles lvFields.RowPopulating
        ' Refernce the BO
        Dim bo As DBEViewIndexFieldsBO = e.BusinessObject

        ' Set the value for the second column
        e.Values(1).DisplayValue = bo.idf_direction.ToString

        ' Clear out memory
        bo = Nothing

    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' Save the form
        Me.Save()
    End Sub

#End Region

End Class
