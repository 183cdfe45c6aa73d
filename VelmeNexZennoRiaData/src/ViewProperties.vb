' Edits a single view record in a dialog, creating a new row when no view key is given and
' otherwise loading and editing the existing one. The Save button records whether the view's
' schema or name changed, then saves. The base form's BeforeSave and AfterSave hooks run around
' that save. The caller reads IsViewChanged after the dialog closes.
Imports VelmeNex.ZennoRia.UI.Windows.Forms
Imports VelmeNex.ZennoRia.Messaging
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.DBEngine
Imports VelmeNex.ZennoRia.DBEngine.SQL

Public Class ViewProperties
	Inherits VelmeNex.ZennoRia.UI.Windows.Forms.StandardForm

	Dim _IsViewChanged As Boolean = False
	Dim _ProfilePK As Integer
	Dim _DatabasePK As Integer
	Dim _ViewPK As Integer

	Public Sub New(ByVal ProfilePK As Integer, ByVal TableName As String, ByVal DatabasePK As Integer, Optional ByVal ViewPK As Integer = -1)
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()
		_ProfilePK = ProfilePK
		_ViewPK = ViewPK
		_DatabasePK = DatabasePK

		' A ViewPK of -1, the default, means a new view, so a row is added and tied to the given
		' database.
		If ViewPK = -1 Then
			DBEViews.Add()
			DBEViews.vw_db_pk = DatabasePK
		Else
			DBEViews.FillByPrimaryKey(ViewPK)
			DBEViews.Edit()
		End If

	End Sub

	Private Sub ViewProperties_AfterSave(ByVal e As VelmeNex.ZennoRia.UI.Windows.Forms.AfterSaveUndoByFormEventArgs) Handles MyBase.AfterSave

        DBEIncrementVersion(_ProfilePK, DBEObjectType.DBEView)
		Me.DialogResult = DialogResult.OK

	End Sub

	Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

		' Entries are separated by newlines with no trailing newline, and a view with no fields
		' shows an empty list.
		Dim FieldList As String = ""
		For Each ViewFieldDef As ViewFieldDefinition In DBEViews.GetFieldsInView
			If FieldList.Length > 0 Then
				FieldList = FieldList & ControlChars.NewLine
			End If
			FieldList = FieldList & ViewFieldDef.TableName & "." & ViewFieldDef.FieldName
		Next
		MessageForm.ShowMessageByKey("DMTViewFields", FieldList)

	End Sub

	Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
		' Uses the same newline-joined format as the field list, but with table names only.
		Dim TableList As String = ""
		For Each TableName As String In DBEViews.GetTablesInView
			If TableList.Length > 0 Then
				TableList = TableList & ControlChars.NewLine
			End If

			TableList = TableList & TableName
		Next
		MessageForm.ShowMessageByKey("DMTViewTables", TableList)
	End Sub

	Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
		' If the undo fails, the flag and the dialog stay as they are, so the form remains open.
		If Undo() = SaveUndoResult.Successful Then
			_IsViewChanged = False
			Me.DialogResult = DialogResult.Cancel
		End If
	End Sub

	Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
		' A new row always counts as changed. For an existing row, only differences between the
		' Current and Original values of vw_schema or vw_name count. The flag is set before Save,
		' so it stays set even if the save fails.
		If DBEViews.CurrentRow.RowState = DataRowState.Added Then
			_IsViewChanged = True
		Else
			_IsViewChanged = Not DBEViews.CurrentRow("vw_schema", DataRowVersion.Current).Equals(DBEViews.CurrentRow("vw_schema", DataRowVersion.Original)) OrElse
			Not DBEViews.CurrentRow("vw_name", DataRowVersion.Current).Equals(DBEViews.CurrentRow("vw_name", DataRowVersion.Original))
		End If
		If Save() = SaveUndoResult.Successful Then
			Me.DialogResult = DialogResult.OK
		End If
	End Sub

	Private Sub ViewProperties_BeforeSave(ByVal e As VelmeNex.ZennoRia.UI.Windows.Forms.BeforeSaveUndoByFormEventArgs) Handles MyBase.BeforeSave
		' Indexes are kept only on schema-bound views. Answering No cancels the whole save, so no
		' index is deleted.
		If Not DBEViews.vw_bindtoschema Then
			DBEViewIndexes.GetAll(DBEViews.vw_pk)
			If DBEViewIndexes.Count > 0 Then
				If ShowMessageByKey("DMTDeleteIndexesForNoSchema", DBEViews.vw_name) = MessageFunctionType.No Then
					e.Cancel = True
				Else
					DBEViewIndexes.DeleteByViewPrimaryKey(DBEViews.vw_pk)
				End If
			End If
		End If

	End Sub
    Public ReadOnly Property IsViewChanged() As Boolean
        Get
            Return _IsViewChanged
        End Get
    End Property
End Class
