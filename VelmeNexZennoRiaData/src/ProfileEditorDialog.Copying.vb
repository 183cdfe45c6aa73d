Imports System.Linq
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.DBEngine.SQL
Imports VelmeNex.ZennoRia.Scripting
Imports VelmeNex.ZennoRia.UI
Imports VelmeNex.ZennoRia.UI.Windows.Forms
Imports Microsoft.SqlServer.Management.Smo

Partial Public Class ProfileEditorDialog
    Inherits ZennoRia.UI.Windows.Forms.StandardForm

    '*************************************************
    ' Member Variables
    '*************************************************
#Region " Member Variables "

#End Region 'Member Variables

    Private Sub CopyTablesToDatabase(ByVal Tables() As Integer, ByVal CopyToProfilePK As Integer, ByVal CopyToDatabasePK As Integer)

        'Set up local variables for the copy
        Dim TargetProfile As New DBEProfileBO
        Dim TargetDatabase As New DBEDatabasesBO
        Dim TargetTable As New DBETablesBO
        Dim TargetField As New DBEFieldsBO
        Dim TargetIndex As New DBEIndexesBO
        Dim TargetIndexField As New DBEIndexFieldsBO
        Dim TargetSICRIndexField As New DBEIndexFieldsBO
        Dim TargetRelationship As New DBERelationshipsBO
        Dim NewTableName As String = ""
        Dim InnerIndex As Integer = 0
        Dim OuterIndex As Integer = 0
        ' These maps go from source PKs to the PKs the new rows hold before saving, not their
        ' final database keys. Dictionary.Add throws if the same table PK, and so its field PKs,
        ' appears twice in Tables.
        Dim OldTablePKsToNewTablePKs As New Dictionary(Of Integer, Integer)
        Dim OldFieldPKsToNewFieldPKs As New Dictionary(Of Integer, Integer)

        'Show wait window
        MyWaitWindow.ShowWaitWindow("Copying tables...", "Generating script, please wait...")

        'Load business objects
        TargetProfile.FillByPrimaryKey(CopyToProfilePK)
        TargetDatabase.FillByPrimaryKey(CopyToDatabasePK)

        'set up parent business objects
        TargetTable.ParentBusinessObject = TargetDatabase
        ' These parent links tie new child rows to the parent's current row, so the rows must be
        ' created parent first, as the loops below do.
        TargetField.ParentBusinessObject = TargetTable
        TargetIndex.ParentBusinessObject = TargetTable
        TargetRelationship.ParentBusinessObject = TargetTable
        TargetSICRIndexField.ParentBusinessObject = TargetIndex

        'Skip rules check because objects will break rules that lose parents. Validation when parent links rebuilt.
        TargetTable.SkipRulesCheck = True
        TargetField.SkipRulesCheck = True
        TargetIndex.SkipRulesCheck = True
        TargetSICRIndexField.SkipRulesCheck = True

        'Do the loop, checking each table for existance and create metadata.
        For Each TablePK In Tables

            'Increment progress counter
            OuterIndex = OuterIndex + 1

            'Load current table
            DBETables.FillByPrimaryKey(TablePK)
            DBEFields.FillByParentPrimaryKey(TablePK)
            DBEIndexes.FillByParentPrimaryKey(TablePK)

            'Update wait window
            MyWaitWindow.Message = "Copying " & OuterIndex.ToString & " of " & Tables.Length.ToString & ", please wait..."

            'Check for existing table names
            InnerIndex = 0
            ' This finds the first free name in the target database and schema. For example, with
            ' "Orders" and "Orders_1" taken, the copy is named "Orders_2".
            Do
                'Check for an existing table with the same name
                If InnerIndex = 0 Then
                    NewTableName = DBETables.tbl_name
                Else
                    NewTableName = DBETables.tbl_name & "_" & InnerIndex.ToString
                End If

                'If the table is not present, exit the loop
                If TargetTable.GetTableNameCount(CopyToDatabasePK, NewTableName, DBETables.tbl_schema) = 0 Then Exit Do

                'Increment name index
                InnerIndex = InnerIndex + 1

            Loop

            'Create new table, copying data
            TargetTable.NewRow()
            ' tbl_pk is excluded so the new row keeps its own key. Database, name, timestamp and
            ' filegroup are overwritten below.
            CopyDataRow(DBETables.CurrentRow, TargetTable.CurrentRow, New String() {"tbl_pk"})

            'Update target table
            TargetTable.tbl_name = NewTableName
            TargetTable.tbl_db_pk = CopyToDatabasePK
            TargetTable.tbl_timestamp = Date.Now
            ' The filegroup comes from the target database's default rather than the source row.
            TargetTable.tbl_filegroup = DBEFileGroups.GetDefaultFileGroup(CopyToDatabasePK)

            'Save table reference
            OldTablePKsToNewTablePKs.Add(TablePK, TargetTable.tbl_pk)

            'Now get the fields and copy them
            If DBEFields.MoveFirst Then
                Do
                    'Create new field, copying all data
                    TargetField.NewRow()
                    ' fld_tbl_pk is neither copied nor set here, so the field's table link comes
                    ' from TargetField's parent, TargetTable, whose current row is the table just
                    ' created.
                    CopyDataRow(DBEFields.CurrentRow, TargetField.CurrentRow, New String() {"fld_pk", "fld_tbl_pk", "fld_timestamp"})

                    'Update target field
                    TargetField.fld_timestamp = Date.Now

                    'Save field reference
                    OldFieldPKsToNewFieldPKs.Add(DBEFields.fld_pk, TargetField.fld_pk)
                Loop Until Not DBEFields.MoveNext
            End If

            'Now get indexes and copy them
            If DBEIndexes.MoveFirst Then
                Do
                    'Create new field, copying all data
                    TargetIndex.NewRow()
                    CopyDataRow(DBEIndexes.CurrentRow, TargetIndex.CurrentRow, New String() {"idx_pk", "idx_tbl_pk", "idx_timestamp"})

                    'Update target field
                    TargetIndex.idx_timestamp = Date.Now
                    ' TargetIndexField holds the source index's fields. Each one is rebuilt in
                    ' TargetSICRIndexField pointing at the copied field.
                    TargetIndexField.FillByParentPrimaryKey(DBEIndexes.idx_pk)

                    For Each LocalIndexField As DBEIndexFieldsBO In TargetIndexField.GetEnumerable()
                        'Now copy fields to the new SICR
                        TargetSICRIndexField.NewRow()
                        TargetSICRIndexField.idf_direction = LocalIndexField.idf_direction
                        ' The map holds the fields of every table copied so far, including this
                        ' table's own fields. An index field pointing elsewhere throws here,
                        ' before any Save, so nothing from this run is written.
                        If OldFieldPKsToNewFieldPKs.ContainsKey(LocalIndexField.idf_fieldpk) Then
                            TargetSICRIndexField.idf_fieldpk = OldFieldPKsToNewFieldPKs.Item(LocalIndexField.idf_fieldpk)
                        Else
                            Throw New Exception("The field reference could not be determined for the index field.")
                        End If
                        TargetSICRIndexField.idf_idx_pk = TargetIndex.idx_pk
                        TargetSICRIndexField.idf_timestamp = Date.Now

                    Next

                Loop Until Not DBEIndexes.MoveNext
            End If

        Next

        'Now do relationships
        For Each TablePK In Tables

            'Load current table
            DBETables.FillByPrimaryKey(TablePK)
            DBERelationships.FillByParentPrimaryKey(TablePK)

            'Now get relationships and copy them
            If DBERelationships.MoveFirst Then
                Do

                    'Only copy relationships whose foreign key table is copied as well
                    If Array.IndexOf(Tables, DBERelationships.rl_ForeignKeyTable) >= 0 Then

                        'Create new relationship, copying data
                        TargetRelationship.NewRow()
                        CopyDataRow(DBERelationships.CurrentRow, TargetRelationship.CurrentRow, New String() {"rl_pk", "rl_tbl_pk", "rl_timestamp"})

                        ' This lookup cannot fail, because the first pass added every PK in Tables
                        ' to the map.
                        TargetRelationship.rl_tbl_pk = OldTablePKsToNewTablePKs.Item(TablePK)                      '<---- Needed beore the save.
                        If OldTablePKsToNewTablePKs.ContainsKey(DBERelationships.rl_ForeignKeyTable) Then
                            TargetRelationship.rl_ForeignKeyTable = OldTablePKsToNewTablePKs.Item(DBERelationships.rl_ForeignKeyTable)
                        Else
                            Throw New Exception("The reference could not be determined for the foreign key table.")
                        End If
                        If OldFieldPKsToNewFieldPKs.ContainsKey(DBERelationships.rl_ForeignKeyField) Then
                            TargetRelationship.rl_ForeignKeyField = OldFieldPKsToNewFieldPKs.Item(DBERelationships.rl_ForeignKeyField)
                        Else
                            Throw New Exception("The reference could not be determined for the foreign key field.")
                        End If
                        If OldFieldPKsToNewFieldPKs.ContainsKey(DBERelationships.rl_PrimaryKeyField) Then
                            TargetRelationship.rl_PrimaryKeyField = OldFieldPKsToNewFieldPKs.Item(DBERelationships.rl_PrimaryKeyField)
                        Else
                            Throw New Exception("The reference could not be determined for the primary key field of the relationship.")
                        End If
                        ' The copied relationship's primary key table is always the table it was
                        ' loaded under.
                        TargetRelationship.rl_PrimaryKeyTable = TargetRelationship.rl_tbl_pk    '<---- Needed beore the save.
                        TargetRelationship.rl_timestamp = Date.Now

                    End If

                Loop Until Not DBERelationships.MoveNext
            End If

        Next

        'Save what is there now
        MyWaitWindow.Title = "Saving..."
        MyWaitWindow.Message = "Saving changes, please wait..."

        'Save the tables, fields and indexes
        TargetTable.Save()
        TargetField.Save()
        TargetIndex.Save()

        'Remap the parent tables to the proper PKs
        If TargetRelationship.MoveFirst Then
            Do
                ' Every key stored in the relationships before the save is the key the unsaved row
                ' held. Once tables and fields are saved, GetPostSavePrimaryKeyValue turns each
                ' one into the key the database gave that row.
                TargetRelationship.rl_ForeignKeyTable = CInt(TargetTable.GetPostSavePrimaryKeyValue(TargetRelationship.rl_ForeignKeyTable))
                TargetRelationship.rl_ForeignKeyField = CInt(TargetField.GetPostSavePrimaryKeyValue(TargetRelationship.rl_ForeignKeyField))
                TargetRelationship.rl_PrimaryKeyField = CInt(TargetField.GetPostSavePrimaryKeyValue(TargetRelationship.rl_PrimaryKeyField))
                TargetRelationship.rl_PrimaryKeyTable = CInt(TargetTable.GetPostSavePrimaryKeyValue(TargetRelationship.rl_PrimaryKeyTable))
            Loop Until Not TargetRelationship.MoveNext
        End If

        'Remap the SI/CR index fields to point to the proper fields
        For Each LocalSICRIndexField As DBEIndexFieldsBO In TargetSICRIndexField.GetEnumerable()
            ' Index fields still hold pre-save field keys, so they are remapped the same way
            ' before their own save.
            LocalSICRIndexField.idf_fieldpk = CInt(TargetField.GetPostSavePrimaryKeyValue(LocalSICRIndexField.idf_fieldpk))
        Next

        'Save again
        TargetRelationship.Save()
        TargetSICRIndexField.Save()

        'Hide wait window
        MyWaitWindow.HideWaitWindow()

        Exit Sub

    End Sub

    ''' <summary>
    ''' A zero TablePKToCopy means the selected list items are copied, with each item's Tag holding
    ''' a table PK. An empty selection passes an empty array.
    ''' </summary>
    Private Sub CopyTableTo(Optional TablePKToCopy As Integer = 0)

        'Set variables
        Dim SelectDialog As New SelectDatabaseFromProfileDialog(_ProfilePK, True)
        Dim TablePKs As New List(Of Integer)

        'Check return value
        If SelectDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

            'Check to see if getting the PKs from this object or from the one passed in
            If TablePKToCopy = 0 Then
                For Each TableItem As System.Windows.Forms.ListViewItem In lstDetail.SelectedItems
                    TablePKs.Add(TableItem.Tag)
                Next
                'Do the copy
                CopyTablesToDatabase(TablePKs.ToArray, SelectDialog.ProfilePK, SelectDialog.DatabasePK)
            Else
                'Do the copy
                CopyTablesToDatabase(New Integer() {TablePKToCopy}, SelectDialog.ProfilePK, SelectDialog.DatabasePK)
            End If

            'Reload tree if target profile is this one
            If _ProfilePK = SelectDialog.ProfilePK Then
                LoadTreeView()
            End If
        End If

        'Get rid of the dialog
        SelectDialog.Close()
        SelectDialog.Dispose()

    End Sub

    Private Sub CopyViewsToDatabase(ByVal Views() As Integer, ByVal CopyToProfilePK As Integer, ByVal CopyToDatabasePK As Integer)

        'Set up local variables for the copy
        Dim TargetProfile As New DBEProfileBO
        Dim TargetDatabase As New DBEDatabasesBO
        Dim TargetView As New DBEViewsBO
        Dim TargetViewIndex As New DBEViewIndexesBO
        Dim TargetViewIndexField As New DBEViewIndexFieldsBO
        Dim NewViewName As String = ""
        Dim InnerIndex As Integer = 0
        Dim OuterIndex As Integer = 0

        'Show wait window
        MyWaitWindow.ShowWaitWindow("Copying views...", "Generating script, please wait...")

        'Load business objects
        TargetProfile.FillByPrimaryKey(CopyToProfilePK)
        TargetDatabase.FillByPrimaryKey(CopyToDatabasePK)

        'set up parent business objects
        TargetView.ParentBusinessObject = TargetDatabase
        TargetViewIndex.ParentBusinessObject = TargetView
        TargetViewIndexField.ParentBusinessObject = TargetViewIndex

        'Do the loop, checking each view for existance and create metadata.
        For Each ViewPK In Views

            'Increment progress counter
            OuterIndex = OuterIndex + 1

            'Load current view
            DBEViews.FillByPrimaryKey(ViewPK)
            DBEViewIndexes.FillByParentPrimaryKey(ViewPK)

            'Update wait window
            MyWaitWindow.Message = "Copying " & OuterIndex.ToString & " of " & Views.Length.ToString & ", please wait..."

            'Check for existing view names
            InnerIndex = 0
            ' Unlike tables, view names are checked per database without a schema, with the same
            ' "_1", "_2" suffixing.
            Do
                'Check for an existing view with the same name
                If InnerIndex = 0 Then
                    NewViewName = DBEViews.vw_name
                Else
                    NewViewName = DBEViews.vw_name & "_" & InnerIndex.ToString
                End If

                'If the view is not present, exit the loop
                If TargetView.GetViewNameCount(CopyToDatabasePK, NewViewName) = 0 Then Exit Do

                'Increment name index
                InnerIndex = InnerIndex + 1

            Loop

            'Create new view, copying data
            TargetView.NewRow()
            CopyDataRow(DBEViews.CurrentRow, TargetView.CurrentRow, New String() {"vw_pk"})

            'Update target view
            TargetView.vw_name = NewViewName
            TargetView.vw_db_pk = CopyToDatabasePK
            TargetView.vw_created = Date.Now

            'Now get view indexes and copy them
            If DBEViewIndexes.MoveFirst Then
                Do
                    'Create new view index, copying all data
                    TargetViewIndex.NewRow()
                    ' The parent keys vidx_vw_pk and idf_vidx_pk are not copied; the links come
                    ' from the parent business objects set up above.
                    CopyDataRow(DBEViewIndexes.CurrentRow, TargetViewIndex.CurrentRow, New String() {"vidx_pk", "vidx_vw_pk", "vidx_timestamp"})

                    'Update target view index
                    TargetViewIndex.vidx_timestamp = Date.Now

                    'Now get view index fields and copy them
                    DBEViewIndexFields.FillByParentPrimaryKey(DBEViewIndexes.vidx_pk)
                    If DBEViewIndexFields.MoveFirst Then
                        Do
                            'Create new view index field
                            TargetViewIndexField.NewRow()
                            CopyDataRow(DBEViewIndexFields.CurrentRow, TargetViewIndexField.CurrentRow, New String() {"idf_pk", "idf_vidx_pk", "idf_timestamp"})

                            'Update target field
                            TargetViewIndexField.idf_timestamp = Date.Now

                        Loop Until Not DBEViewIndexFields.MoveNext
                    End If
                Loop Until Not DBEViewIndexes.MoveNext
            End If

        Next

        'Save what is there now
        MyWaitWindow.Title = "Saving..."
        MyWaitWindow.Message = "Saving changes, please wait..."

        'Save the views, view indexes and view index fields
        TargetView.Save()
        TargetViewIndex.Save()
        TargetViewIndexField.Save()

        'Hide wait window
        MyWaitWindow.HideWaitWindow()

        Exit Sub

    End Sub

    Private Sub CopyViewTo(Optional ViewPKToCopy As Integer = 0)

        'Set variables
        Dim SelectDialog As New SelectDatabaseFromProfileDialog(_ProfilePK, True)
        Dim ViewPKs As New List(Of Integer)

        'Check return value
        If SelectDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

            'Check to see if getting the PKs from this object or from the one passed in
            If ViewPKToCopy = 0 Then
                For Each ViewItem As System.Windows.Forms.ListViewItem In lstDetail.SelectedItems
                    ViewPKs.Add(ViewItem.Tag)
                Next
                'Do the copy
                CopyViewsToDatabase(ViewPKs.ToArray, SelectDialog.ProfilePK, SelectDialog.DatabasePK)
            Else
                'Do the copy
                CopyViewsToDatabase(New Integer() {ViewPKToCopy}, SelectDialog.ProfilePK, SelectDialog.DatabasePK)
            End If

            'Reload tree if target profile is this one
            If _ProfilePK = SelectDialog.ProfilePK Then
                LoadTreeView()
            End If
        End If

        'Get rid of the dialog
        SelectDialog.Close()
        SelectDialog.Dispose()

    End Sub

    Private Sub DeleteAssembly()
        ' This needs at least one selected item. Only the first is deleted, and the version is
        ' bumped before the delete whatever it returns.
        If VelmeNex.ZennoRia.Messaging.MessageForm.ShowMessageByKey("DMTDeleteAssembly", lstDetail.SelectedItems(0).SubItems(1).Text) = VelmeNex.ZennoRia.Messaging.MessageFunctionType.Yes Then
            DBEIncrementVersion(_ProfilePK, DBEObjectType.Profile)
            DBEAssemblies.DeleteByPrimaryKey(lstDetail.SelectedItems(0).Tag)
            lstDetail.Requery()
        End If
    End Sub

    Private Sub DeleteDatabase()

        'Set vars
        Dim Vars As New List(Of Object)

        'Add Table Name to list
        Vars.Add(_CurrentDatabaseName)

        'Show the ask user prompt.  If answer = Yes then delete, otherwise just exit
        If VelmeNex.ZennoRia.Messaging.MessageForm.ShowMessageByKey("DMTDeleteDatabase", Vars.ToArray) = VelmeNex.ZennoRia.Messaging.MessageFunctionType.Yes Then

            'If RowCount > 0 Then then the delete worked
            If DBEDatabases.DeleteByPrimaryKey(_DatabasePK) > 0 Then

                'Create history entry
                DBEHistory.CreateHistoryEntry(_CurrentDatabaseName, DBEObjectType.Database, _ProfilePK, _DatabasePK, _ProfilePK, DBEHistoryType.Delete, True)

                'Increment version
                DBEIncrementVersion(_ProfilePK, DBEObjectType.Database)

                'If the TV is loaded then refresh it because a history entry was removed.
                LoadTreeView()
            End If
        End If

    End Sub

    Private Sub DeleteDeploymentData()
        ' Like the other single-item deletes, this uses only the first selected item and bumps the
        ' profile version before deleting.
        If VelmeNex.ZennoRia.Messaging.MessageForm.ShowMessageByKey("DMTDeleteDeploymentPackage", lstDetail.SelectedItems(0).SubItems(1).Text) = VelmeNex.ZennoRia.Messaging.MessageFunctionType.Yes Then
            DBEIncrementVersion(_ProfilePK, DBEObjectType.Profile)
            DBEDeploymentData.DeleteByPrimaryKey(lstDetail.SelectedItems(0).Tag)
            lstDetail.Requery()
        End If
    End Sub

    Private Sub DeleteFileGroup()

        'Set vars
        Dim Vars As New List(Of Object)
        Dim FileGroupPK As Integer = lstDetail.SelectedItems(0).Tag

        'Add Object Name
        Vars.Add(lstDetail.SelectedItems(0).SubItems(1).Text)

        'Check to make sure that the filegroup is not the default filegroup
        DBEFileGroups.FillDefaultFileGroup(_DatabasePK)
        If DBEFileGroups.fg_pk = FileGroupPK Then
            'Show error message
            VelmeNex.ZennoRia.Messaging.MessageForm.ShowMessageByKey("DMTCannotDeleteDefaultFileGroup", Vars.ToArray)
            Exit Sub
        End If

        'Check for dependent tables
        If DBEFileGroups.GetCountOfDependentTables(FileGroupPK) > 0 Then
            ' Vars now holds the name and the dependent table count for the message. The confirm
            ' prompt below only ever receives the name, because this branch exits.
            Vars.Add(DBEFileGroups.GetCountOfDependentTables(FileGroupPK))
            VelmeNex.ZennoRia.Messaging.MessageForm.ShowMessageByKey("DMTFileGroupHasDependentTables", Vars.ToArray)
            Exit Sub
        End If

        'Show the ask user prompt.  If answer = Yes then delete, otherwise just exit
        If VelmeNex.ZennoRia.Messaging.MessageForm.ShowMessageByKey("DMTDeleteFileGroup", Vars.ToArray) = VelmeNex.ZennoRia.Messaging.MessageFunctionType.Yes Then

            'Delete the filegroup and reload the listview
            DBEFileGroups.DeleteByPrimaryKey(FileGroupPK)
            lstDetail.Requery()
        End If

    End Sub

    Private Sub DeleteHistory()
        ' The prompt is given the number of selected entries. Each entry is deleted one by one,
        ' and the list is requeried once at the end.
        If VelmeNex.ZennoRia.Messaging.MessageForm.ShowMessageByKey("DMTDeleteHistory", lstDetail.SelectedItems.Count) = VelmeNex.ZennoRia.Messaging.MessageFunctionType.Yes Then
            For Each item As System.Windows.Forms.ListViewItem In lstDetail.SelectedItems
                DBEHistory.DeleteByPrimaryKey(item.Tag)
            Next
            lstDetail.Requery()
        End If
    End Sub

    Private Sub DeleteIndex(ByVal IndexName As String, ByVal IndexPK As Integer)

        'Set vars
        Dim Vars As New List(Of Object)

        'Add Object Name
        Vars.Add(IndexName)

        'Show the ask user prompt.  If answer = Yes then delete, otherwise just exit
        If VelmeNex.ZennoRia.Messaging.MessageForm.ShowMessageByKey("DMTDeleteIndex", Vars.ToArray) = VelmeNex.ZennoRia.Messaging.MessageFunctionType.Yes Then

            'If RowCount > 0 Then then the delete worked
            If _CurrentObjectType = DBEObjectType.Index Then

                'Delete the index
                If DBEIndexes.DeleteByPrimaryKey(IndexPK) > 0 Then

                    'Increment version
                    DBEIncrementVersion(_ProfilePK, DBEObjectType.Table)

                    'Reload the listview so that changes are reflected
                    lstDetail.Requery()
                    Exit Sub
                End If

            ElseIf _CurrentObjectType = DBEObjectType.ViewIndexes Then

                'Delete the view index
                If DBEViewIndexes.DeleteByPrimaryKey(IndexPK) > 0 Then

                    'Increment version
                    DBEIncrementVersion(_ProfilePK, DBEObjectType.Table)

                    'Reload the listview so that changes are reflected
                    lstDetail.Requery()
                    Exit Sub
                End If

            End If

        End If
    End Sub

    ''' <summary>
    ''' Deletes all metadata about the tables needed to interact with messaging, so they are not deployed.
    ''' </summary>
    ''' <param name="DatabasePK"></param>
    ''' <remarks></remarks>
    Private Sub DeleteMessagingTables(ByVal DatabasePK As Integer)

        'Get table list and check for messaging tables
        DBETables.ShowDeletedRows = True
        DBETables.FillByParentPrimaryKey(DatabasePK)

        'Loop and delete the tables needed for messagng
        If DBETables.MoveFirst Then
            Do
                ' Names are matched without regard to case. Only these two tables are removed.
                If DBETables.tbl_name.Equals("MessageItems", StringComparison.OrdinalIgnoreCase) OrElse DBETables.tbl_name.Equals("MessageLanguages", StringComparison.OrdinalIgnoreCase) Then
                    DBETables.DeleteCurrentRow(True)
                End If
            Loop Until DBETables.MoveNext = False

            'Save
            DBETables.Save()

        End If

        'Set back
        DBETables.ShowDeletedRows = False

    End Sub

    Private Sub DeleteProfileScript()
        If VelmeNex.ZennoRia.Messaging.MessageForm.ShowMessageByKey("DMTDeleteProfileScript") = VelmeNex.ZennoRia.Messaging.MessageFunctionType.Yes Then
            DBEIncrementVersion(_ProfilePK, DBEObjectType.Profile)
            ' The confirm prompt takes no arguments, and the first selected item's Tag is the
            ' script PK.
            DBEScripts.DeleteByPrimaryKey(lstDetail.SelectedItems(0).Tag)
            lstDetail.Requery()
        End If
    End Sub

    Private Sub DeleteRelationship(ByVal RelationshipName As String, ByVal RelationshipPK As Integer)

        'Set vars
        Dim Vars As New List(Of Object)

        'Check for inherited 
        If lstDetail.SelectedItems(0).ImageKey.Equals("branch_gray.png", StringComparison.OrdinalIgnoreCase) Then
            ShowMessageByKey("DMTCannotDeleteRelationship", RelationshipName, _CurrentTableName)
            Exit Sub
        End If

        'Add Object Name
        Vars.Add(RelationshipName)

        'Show the ask user prompt.  If answer = Yes then delete, otherwise just exit
        If VelmeNex.ZennoRia.Messaging.MessageForm.ShowMessageByKey("DMTDeleteRelationship", Vars.ToArray) = VelmeNex.ZennoRia.Messaging.MessageFunctionType.Yes Then

            'If RowCount > 0 Then then the delete worked
            If DBERelationships.DeleteByPrimaryKey(RelationshipPK) > 0 Then

                'Increment version
                DBEIncrementVersion(_ProfilePK, DBEObjectType.Table)

                'Reload the listview so that changes are reflected
                lstDetail.Requery()
            End If
        End If
    End Sub

End Class
