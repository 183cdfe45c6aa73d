' A dialog form for adding or editing one table's properties inside a profile's database. The
' constructor either starts a new DBETables row or loads an existing one, and records the original
' name and schema. Checkbox-driven change events turn the insert, update and delete procedure
' groups on or off. Enabling a group fills in a default procedure name, and each relevant change
' re-evaluates whether the version field can be chosen. After a save, a name or schema change
' bumps the profile version and, when editing, writes a history entry; save and undo close the
' dialog with OK or Cancel.
Imports VelmeNex.ZennoRia.DBEngine.SQL
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.UI
Imports VelmeNex.ZennoRia.UI.Windows.Forms
Imports VelmeNex.ZennoRia.DBEngine.SQL.Table

Public Class TableProperties
    Inherits StandardForm

    ''' <summary>
    ''' Set to True only in AfterSave, when the saved name or schema differs from the originals;
    ''' callers read it through IsTableNameChanged once the dialog closes.
    ''' </summary>
    Private _IsTableNameChanged As Boolean = False

    Private _ProfilePK As Integer
    Private _OrgTableName As String = ""
    Private _OrgSchemaName As String = ""
    Private _TablePK As Integer
    Private _DatabasePK As Integer

    ''' <summary>
    ''' A TablePK of -1, the default, means a new table is being added; any other value loads that
    ''' row for editing. AfterSave uses the same test.
    ''' </summary>
    Public Sub New(ByVal ProfilePK As Integer, ByVal DatabaseName As String, ByVal DatabasePK As Integer, Optional ByVal TablePK As Integer = -1)
        ' This call is required by the Windows Form Designer.
        MyBase.New()
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        _ProfilePK = ProfilePK
        _DatabasePK = DatabasePK
        _TablePK = TablePK

        txtDatabase.Text = DatabaseName.Trim()
        ' Runs before the add branch so that fg_pk already holds the database's default file group
        ' when a new table's tbl_filegroup is set from it.
        DBEFileGroups.FillDefaultFileGroup(DatabasePK)

        If TablePK = -1 Then
            'We are adding
            DBETables.Add()
            DBETables.tbl_db_pk = DatabasePK
            DBETables.tbl_filegroup = DBEFileGroups.fg_pk
        Else
            'We are editing
            DBETables.FillByPrimaryKey(TablePK)
            DBETables.Edit()
        End If

        'Keep the original table and schema name
        _OrgTableName = DBETables.tbl_name
        _OrgSchemaName = DBETables.tbl_schema

    End Sub

    Private Sub cboFileGroup_ListPopulating(ByVal e As VelmeNex.ZennoRia.UI.ListPopulatingEventArgs) Handles cboFileGroup.ListPopulating
        ' Supplies the database key as the first parameter of the file-group list's query.
        e.Parameters(0).Value = _DatabasePK
    End Sub


    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Save()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Undo()
    End Sub

    Private Sub TableProperties_AfterSave(ByVal e As AfterSaveUndoByFormEventArgs) Handles Me.AfterSave

        ' The comparison ignores case, so renaming "Orders" to "ORDERS" does not bump the version
        ' or mark the name as changed.
        If Not _OrgTableName.Equals(DBETables.tbl_name, StringComparison.OrdinalIgnoreCase) OrElse _
            Not _OrgSchemaName.Equals(DBETables.tbl_schema, StringComparison.OrdinalIgnoreCase) Then
            'If table saves successfully then increment profile version
            DBEMod.DBEIncrementVersion(_ProfilePK, DBEObjectType.TableType)
            _IsTableNameChanged = True

            ' A history entry is written only when editing, and it records the old qualified name,
            ' such as "dbo.Orders".
            If _TablePK <> -1 Then
                DBEHistory.CreateHistoryEntry( _
                    _OrgSchemaName & "." & _OrgTableName, _
                    DBEObjectType.TableType, _
                    _ProfilePK, _TablePK, _DatabasePK, _
                    DBEHistoryType.ModifyObject, True)
            End If
        End If

        ' The dialog returns OK after every save, whether or not the name changed.
        DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
    Private Sub TableProperties_AfterUndo(ByVal e As AfterSaveUndoByFormEventArgs) Handles Me.AfterUndo
        DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub DBETables_tbl_insertsprocChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DBETables.tbl_insertsprocChanged
        ' Changing Enabled here raises the group's EnabledChanged handler below, which may fill in
        ' a default procedure name.
        grpInsertSproc.Enabled = chkCreateInsertSproc.Checked
    End Sub

    Private Sub DBETables_tbl_updatesprocChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DBETables.tbl_updatesprocChanged
        grpUpdateSproc.Enabled = chkCreateUpdateSproc.Checked
    End Sub

    Private Sub DBETables_tbl_deletesprocChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DBETables.tbl_deletesprocChanged
        grpDeleteSproc.Enabled = chkCreateDeleteSproc.Checked
    End Sub
    Private Sub grpInsertSproc_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grpInsertSproc.EnabledChanged
        If grpInsertSproc.Enabled Then
            ' The default name is written only when the field is empty, so a name the user typed
            ' is kept. A table "Orders" gets "Orders_Insert", without the schema.
            If DBETables.tbl_insertsprocname.Length = 0 Then
                DBETables.tbl_insertsprocname = DBETables.tbl_name & "_Insert"
            End If
        End If
    End Sub

    Private Sub grpUpdateSproc_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grpUpdateSproc.EnabledChanged
        If grpUpdateSproc.Enabled Then
            If DBETables.tbl_updatesprocname.Length = 0 Then
                DBETables.tbl_updatesprocname = DBETables.tbl_name & "_Update"
            End If
        End If
        ' The update and delete groups re-check the version field because their checkboxes feed
        ' ShouldVersionFieldBeEnabled; the insert group does not.
        cboVersionField.Enabled = ShouldVersionFieldBeEnabled()
    End Sub

    Private Sub grpDeleteSproc_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grpDeleteSproc.EnabledChanged
        If grpDeleteSproc.Enabled Then
            If DBETables.tbl_deletesprocname.Length = 0 Then
                DBETables.tbl_deletesprocname = DBETables.tbl_name & "_Delete"
            End If
        End If
        cboVersionField.Enabled = ShouldVersionFieldBeEnabled()
    End Sub

    Private Sub cboUpdateConcurrencyType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboUpdateConcurrencyType.SelectedIndexChanged
        cboVersionField.Enabled = ShouldVersionFieldBeEnabled()
    End Sub

    Private Sub cboDeleteConcurrencyType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDeleteConcurrencyType.SelectedIndexChanged
        cboVersionField.Enabled = ShouldVersionFieldBeEnabled()
    End Sub

    Private Sub TableProperties_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Sets the starting group states from the loaded row's checkboxes before the user
        ' interacts.
        grpDeleteSproc.Enabled = chkCreateDeleteSproc.Checked
        grpInsertSproc.Enabled = chkCreateInsertSproc.Checked
        grpUpdateSproc.Enabled = chkCreateUpdateSproc.Checked

        cboVersionField.Enabled = ShouldVersionFieldBeEnabled()
    End Sub

    Private Sub cboVersionField_ListPopulating(ByVal e As VelmeNex.ZennoRia.UI.ListPopulatingEventArgs) Handles cboVersionField.ListPopulating
        ' Passes this table's key to the version-field list's query; for a new table the key is
        ' -1.
        e.Parameters(0).Value = _TablePK
    End Sub

    ''' <summary>
    ''' Reads the checkbox states from the form but the concurrency types from DBETables. For
    ''' example, with update unchecked and delete checked but not using a version mode, it returns
    ''' False.
    ''' </summary>
    Private Function ShouldVersionFieldBeEnabled() As Boolean
        Dim ShouldBeEnabled As Boolean = False

        If chkCreateUpdateSproc.Checked Then
            ' Either sproc using a version column (UseVersionColumns or UseVersionNumberColumns)
            ' enables the version field. Unchecking both sprocs disables it whatever the
            ' concurrency values.
            If DBETables.tbl_updateconcurrency = ConcurrencyTypeOptions.UseVersionColumns OrElse _
                DBETables.tbl_updateconcurrency = ConcurrencyTypeOptions.UseVersionNumberColumns Then
                ShouldBeEnabled = True
            End If
        End If

        ' This check can only set the flag to True, so a True from the update check is never reset
        ' here.
        If chkCreateDeleteSproc.Checked Then
            If DBETables.tbl_deleteconcurrency = ConcurrencyTypeOptions.UseVersionColumns OrElse _
                DBETables.tbl_deleteconcurrency = ConcurrencyTypeOptions.UseVersionNumberColumns Then
                ShouldBeEnabled = True
            End If
        End If

        Return ShouldBeEnabled
    End Function

    Public ReadOnly Property IsTableNameChanged() As Boolean
        Get
            Return _IsTableNameChanged
        End Get
    End Property

    Public ReadOnly Property TableName() As String
        Get
            ' Built from the current row values, so it reflects unsaved edits, such as
            ' "dbo.Orders".
            Return DBETables.tbl_schema & "." & DBETables.tbl_name
        End Get
    End Property
End Class
