Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.IO
Imports ClrAssemblyEnumerator
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.Data.Utility
Imports Microsoft.SqlServer.Management.Common
Imports Microsoft.SqlServer.Management.Smo

Partial Public Class ImportDatabaseWizard
    Inherits VelmeNex.ZennoRia.UI.Windows.Forms.StandardForm

    Private Sub BuildTableConversionList(ByVal OriginalDatabasePK As Integer,
                                         ByVal NewDatabasePK As Integer)
        ' Loop through the tables for the old database and find the new PK of each table

        Dim i As Integer
        Dim DR As DataRow
        Dim NewPk As Integer

        ' Always clear the conversion lists before starting to import a new database.

        _ConvertTablePks.Clear()
        _ConvertFieldPks.Clear()

        ' DefaultView filters stay set on the shared tables after a method returns. Every method
        ' sets its own filter right before looping and must not rely on one left by another
        ' method.
        _Tables.DefaultView.RowFilter = "tbl_db_pk='" & OriginalDatabasePK.ToString & "'"

        'Now we need to convert the table PK's so that relationships can reference the proper
        '   pk in the new database, first build the list of tables we need to convert which we
        '   can easily query

        For i = 0 To _Tables.DefaultView.Count - 1
            DR = _Tables.DefaultView(i).Row

            ' Select(...)(0) throws when no table with this name and schema exists in the target
            ' database. The catch then skips the table, so neither it nor any of its fields gets a
            ' mapping.
            Try
                ' Query and set the NewPK at the Old found in the Original DR;
                NewPk = CType(DBETables.CurrentDataTable.Select(
                               "tbl_db_pk='" & NewDatabasePK.ToString & "' AND " &
                               "tbl_name='" & DR("tbl_name") & "' AND " &
                               "tbl_schema='" & DR("tbl_schema") & "'")(0)("tbl_pk"), Integer)
            Catch ex As Exception
                ' Some error occured, skip the setting of the New PK and hope
                '   it was just the query synatax;
                Continue For
            End Try

            'Add the table to the list so that the fields can easily be found later
            _ConvertTablePks.Add(CType(DR("tbl_pk"), Integer), NewPk)

            'Now do the same with the fields, first build a collection of the fields we are converting
            '   so that we can easily query

            BuildFieldsConversionList(CType(DR("tbl_pk"), Integer), NewPk)

        Next
    End Sub

    ''' <summary>
    ''' Fields are matched by name within the target table. A field with no match is skipped and
    ''' gets no mapping.
    ''' </summary>
    Private Sub BuildFieldsConversionList(ByVal OriginalTablePK As Integer,
                                          ByVal NewTablePK As Integer)
        ' Sets the DR list for fields by tablePK
        Dim i As Integer
        Dim DR As DataRow
        Dim NewPk As Integer

        _Fields.DefaultView.RowFilter = "fld_tbl_pk='" & OriginalTablePK.ToString & "'"

        For i = 0 To _Fields.DefaultView.Count - 1
            DR = _Fields.DefaultView(i).Row
            Try
                NewPk = CType(DBEFields.CurrentDataTable.Select(
                               "fld_tbl_pk='" & NewTablePK.ToString & "' AND " &
                               "fld_name='" & DR("fld_name") & "'")(0)("fld_pk"), Integer)
            Catch ex As Exception
                ' Some error occured, skip the setting of the New PK and hope
                '   it was just the query synatax;
                Continue For
            End Try

            'Remember which PKs are being converted
            _ConvertFieldPks.Add(CType(DR("fld_pk"), Integer), NewPk)

        Next
    End Sub

    ''' <summary>
    ''' Only file groups of the given source database are imported, each with the data files whose
    ''' fil_fg_pk matches it.
    ''' </summary>
    Private Sub PackageImportFileGroups(ByVal OriginalDatabasePK As Integer)
        ' Should only extract the FGs for the selected database;
        Dim FGDR, FDR As DataRow
        Dim SqlCol As DataColumn

        Dim iFG, [iF] As Integer

        _FileGroups.DefaultView.RowFilter = "fg_db_pk='" & OriginalDatabasePK.ToString & "'"

        ' Loop through the FGs and Import all the file pointers
        '   and the relative FGs;

        For iFG = 0 To _FileGroups.DefaultView.Count - 1
            FGDR = _FileGroups.DefaultView.Item(iFG).Row

            DBEFileGroups.NewRow()
            For Each SqlCol In _FileGroups.Columns

                ' Every other column is copied by matching name. The primary key and the parent
                ' key are never taken from the source row.
                If Not SqlCol.ColumnName.Equals("fg_pk", StringComparison.OrdinalIgnoreCase) AndAlso
                    Not SqlCol.ColumnName.Equals("fg_db_pk", StringComparison.OrdinalIgnoreCase) Then
                    DBEFileGroups(SqlCol.ColumnName) = FGDR(SqlCol.ColumnName)
                End If

            Next
            DBEFileGroups.fg_created = DateTime.Now
            ' Saved one group at a time so that fg_pk, read just below, is the key as it stands
            ' after saving. Data files are only added to DBEDatafiles here and are saved once
            ' after the loop.
            DBEFileGroups.Save()

            'Add the FG pk to the conversion List, to set the table FG pk to equal
            '   what it need report to the matching FG here;

            _FileGroupPksNewByOld.Add(CType(FGDR("fg_pk"), Integer), DBEFileGroups.fg_pk)

            ' Insert the files attached to this FG
            _DataFiles.DefaultView.RowFilter = "fil_fg_pk='" & CType(FGDR("fg_pk"), Integer).ToString & "'"

            For [iF] = 0 To _DataFiles.DefaultView.Count - 1
                FDR = _DataFiles.DefaultView([iF]).Row

                DBEDatafiles.NewRow()

                For Each SqlCol In _DataFiles.Columns
                    If Not SqlCol.ColumnName.Equals("fil_pk", StringComparison.OrdinalIgnoreCase) AndAlso
                        Not SqlCol.ColumnName.Equals("fil_fg_pk", StringComparison.OrdinalIgnoreCase) Then
                        DBEDatafiles(SqlCol.ColumnName) = FDR(SqlCol.ColumnName)
                    End If
                Next
                DBEDatafiles.fil_created = DateTime.Now
            Next [iF]
        Next iFG

        ' Save everything, logging handled else where once saved,
        '   dont load these tables;
        DBEDatafiles.Save()
    End Sub

    ''' <summary>
    ''' Returns the trimmed text of the first column for checked items whose second column matches
    ''' the database name, ignoring case. The result is empty when nothing is checked.
    ''' StringCollection.Contains compares case-sensitively, so the first column must match
    ''' "schema.name" exactly.
    ''' </summary>
    Private Function BuildListOfSelectedTables(ByVal DatabaseName As String) As StringCollection
        Dim LVI As ListViewItem

        BuildListOfSelectedTables = New StringCollection

        For Each LVI In lvTables.Items

            If _
               LVI.SubItems(1).Text.Equals(DatabaseName, StringComparison.OrdinalIgnoreCase) AndAlso
           LVI.Checked Then

                BuildListOfSelectedTables.Add(LVI.SubItems(0).Text.Trim)

            End If
        Next

    End Function

    ''' <summary>
    ''' Copies views, their indexes and their index fields for one source database. This method adds
    ''' rows without calling Save.
    ''' </summary>
    Private Sub PackageImportViews(ByVal OriginalDatabasePK As Integer,
                                   ByVal NewDatabasePK As Integer)

        'has to indicate that a table was moved from another database, 
        'then match the original database to the exisitng table name

        Dim DR As DataRow
        Dim IdxDR As DataRow
        Dim IdxFLD As DataRow
        Dim SqlCol As DataColumn

        Dim i, j, k As Integer

        _Views.DefaultView.RowFilter = "vw_db_pk='" & OriginalDatabasePK.ToString & "'"

        'Loop through the variable we are importing and compare them to the variable arrays

        For i = 0 To _Views.DefaultView.Count - 1

            DR = _Views.DefaultView(i).Row

            UpdateProgress("Creating view " & DR("vw_name") & "...")

            ' Build views
            DBEViews.NewRow()
            For Each SqlCol In _Views.Columns
                If Not SqlCol.ColumnName.Equals("vw_pk", StringComparison.OrdinalIgnoreCase) AndAlso
                Not SqlCol.ColumnName.Equals("vw_db_pk", StringComparison.OrdinalIgnoreCase) Then

                    DBEViews(SqlCol.ColumnName) = DR(SqlCol.ColumnName)

                End If
            Next

            DBEViews.vw_created = DateTime.Now

            ' Add view Indexes to the table, dont log this
            _ViewIndexes.DefaultView.RowFilter = "vidx_vw_pk='" & CType(DR("vw_pk"), Integer).ToString & "'"
            For j = 0 To _ViewIndexes.DefaultView.Count - 1

                IdxDR = _ViewIndexes.DefaultView(j).Row

                DBEViewIndexes.NewRow()
                For Each SqlCol In _ViewIndexes.Columns
                    If Not SqlCol.ColumnName.Equals("vidx_pk", StringComparison.OrdinalIgnoreCase) AndAlso
                        Not SqlCol.ColumnName.Equals("vidx_vw_pk", StringComparison.OrdinalIgnoreCase) Then
                        DBEViewIndexes(SqlCol.ColumnName) = IdxDR(SqlCol.ColumnName)
                    End If
                Next

                DBEViewIndexes.vidx_timestamp = DateTime.Now


                ' Loop through and import the indexFields
                _ViewIndexFields.DefaultView.RowFilter = "idf_vidx_pk='" & CType(IdxDR("vidx_pk"), Integer).ToString & "'"
                For k = 0 To _ViewIndexFields.DefaultView.Count - 1

                    IdxFLD = _ViewIndexFields.DefaultView(k).Row

                    DBEViewIndexFields.NewRow()
                    For Each SqlCol In _ViewIndexFields.Columns
                        If Not SqlCol.ColumnName.Equals("idf_pk", StringComparison.OrdinalIgnoreCase) AndAlso
                            Not SqlCol.ColumnName.Equals("idf_vidx_pk", StringComparison.OrdinalIgnoreCase) Then
                            DBEViewIndexFields(SqlCol.ColumnName) = IdxFLD(SqlCol.ColumnName)
                        End If
                    Next
                    DBEViewIndexFields.idf_timestamp = DateTime.Now
                Next k
            Next j

        Next i

    End Sub

    ''' <summary>
    ''' For a new database, PackageImportFileGroups must run first, or the file group lookup throws
    ''' KeyNotFoundException. Each table and its fields are saved before moving to the next table,
    ''' so the post-save field keys can be collected per table.
    ''' </summary>
    Private Sub PackageImportTables(ByVal OriginalDatabasePK As Integer,
                                    ByVal NewDatabasePK As Integer)

        ' Pull a Collection of tables to import and select to limit the
        '   scope of this import;
        Dim TableCollection As StringCollection = BuildListOfSelectedTables(_Databasename)

        'has to indicate that a table was moved from another database, 
        'then match the original database to the exisitng table name

        Dim DR As DataRow
        Dim FldDR As DataRow
        Dim SqlCol As DataColumn

        Dim i, j As Integer

        ' Each ReportProgress call gets its own ProgressInfo object, so a handler that runs later
        ' still sees the Type, Message or MaxValue it was sent with.
        Dim ProgressInfo As New ProgressInfo()
        Dim oldTablePk As Integer = 0
        Dim fieldsToCleanUp As New List(Of Integer)

        _Tables.DefaultView.RowFilter = "tbl_db_pk='" & OriginalDatabasePK.ToString & "'"
        ' Tables are created in name order, so the progress messages follow that order too.
        _Tables.DefaultView.Sort = "tbl_name"

        'Loop through the variable we are importing and compare them to the variable arrays

        For i = 0 To _Tables.DefaultView.Count - 1

            DR = _Tables.DefaultView(i).Row

            ' When importing into an existing database every table of the source is taken, whether
            ' checked or not. Otherwise only checked tables whose "schema.name" appears in the
            ' list are taken.
            If _DatabasePKToImportInto <> 0 OrElse
               TableCollection.Contains(DR("tbl_schema") & "." & DR("tbl_name")) Then

                DBETables.NewRow()

                ' Set this flag so than when we study the Fields within this table, 
                '   we know whos ID we are re-mapping
                oldTablePk = DR("tbl_pk")

                ' Read straight after NewRow, tbl_pk is the key of the unsaved row, not the one it
                ' gets from Save. The saved key is recorded separately in _TablePksAfterSaveByOld
                ' once DBETables.Save has run.
                _TablePksNewByOld.Add(oldTablePk, DBETables.tbl_pk)

                For Each SqlCol In _Tables.Columns
                    If Not SqlCol.ColumnName.Equals("tbl_pk", StringComparison.OrdinalIgnoreCase) AndAlso
                        Not SqlCol.ColumnName.Equals("tbl_db_pk", StringComparison.OrdinalIgnoreCase) Then
                        DBETables(SqlCol.ColumnName) = DR(SqlCol.ColumnName)
                    End If
                Next

                'The tbl_filegroup value that was inserted is the old value from the first server,
                '   since the filegroups could have been created with different ID's you need to lookup the new one

                If _DatabasePKToImportInto = 0 Then
                    ' When creating new DB's, set the FG pk to the new one
                    DBETables.tbl_filegroup = _FileGroupPksNewByOld(CType(DR("tbl_filegroup"), Integer))
                Else
                    ' When Importing to an exisitng DB, set the Tables default FG;
                    DBETables.tbl_filegroup = DBEFileGroups.GetDefaultFileGroup(NewDatabasePK)
                End If

                DBETables.tbl_timestamp = DateTime.Now
                UpdateProgress(DBETables.tbl_name & " successfully created...")

                _Fields.DefaultView.RowFilter = "fld_tbl_pk='" & CType(DR("tbl_pk"), Integer).ToString & "'"
                ' Sent with the field count before the column loop, and paired with the FieldSetup
                ' of -1 sent after the table is done.
                ProgressInfo = New ProgressInfo()
                ProgressInfo.Type = ProgressType.FieldSetup
                ProgressInfo.MaxValue = _Fields.DefaultView.Count
                bwConvert.ReportProgress(0, ProgressInfo)

                For j = 0 To _Fields.DefaultView.Count - 1
                    FldDR = _Fields.DefaultView(j).Row

                    ProgressInfo = New ProgressInfo()
                    ProgressInfo.Type = ProgressType.FieldUpdate
                    ProgressInfo.Message = "Creating column " & FldDR("fld_name") & "..."
                    bwConvert.ReportProgress(0, ProgressInfo)

                    ' Like tbl_pk above, fld_pk read here is the provisional key of the unsaved
                    ' row.
                    DBEFields.NewRow()

                    'Add the relationship to the temp XR table so it can be resolved to the corresponding fields later when inserting
                    _FieldPksNewByOld.Add(CType(FldDR("fld_pk"), Integer), DBEFields.fld_pk)

                    For Each SqlCol In _Fields.Columns
                        If Not SqlCol.ColumnName.Equals("fld_pk", StringComparison.OrdinalIgnoreCase) AndAlso
                            Not SqlCol.ColumnName.Equals("fld_tbl_pk", StringComparison.OrdinalIgnoreCase) Then
                            DBEFields(SqlCol.ColumnName) = FldDR(SqlCol.ColumnName)
                        End If
                    Next SqlCol
                    DBEFields.fld_timestamp = DateTime.Now
                Next j

                ' Save the tables at the end, for those that exist in the pool of DBO's
                '   we dont need to reload the pool, but do have to save the Dbo's before moving on
                'we can save the fields before or after the table since hte tbl_pk is included in the field

                ' Log everything, or atleast what you can.
                DBETables.Save()

                ' Remember the field ID to clean up later
                fieldsToCleanUp.Clear()
                ' Only unsaved rows carry a negative fld_pk, so this collects just the fields
                ' added for the current table. It must run before Save, because after saving the
                ' rows hold their new keys and the provisional ones are needed for
                ' GetPostSavePrimaryKeyValue below.
                For Each FieldBO As DBEFieldsBO In DBEFields.GetEnumerable()
                    If FieldBO.fld_pk < 0 Then
                        fieldsToCleanUp.Add(FieldBO.fld_pk)
                    End If
                Next

                'After a new save, the new pk is available for new inserts and for updates to PKs
                'Save that new change in the XR structure to correctly update all FKs after and save the table

                DBEFields.Save()

                ' When saving new records, only the new records are AUDITED
                ' Transform the newly created Pk's on the Records within
                '   dbe_Fields so they can be picked back up, reference mapping

                for each idx as Integer in fieldsToCleanUp
                    ' Worked example: source field 12 gets provisional key -3 at NewRow, so
                    ' _FieldPksNewByOld(12) = -3. If Save assigns 88, the match on -3 adds
                    ' _FieldPksAfterSaveNewByOld(12) = 88. Each provisional key is checked against
                    ' every mapping made so far, across all tables.
                    For each kvp as KeyValuePair(Of Integer,Integer) in _FieldPksNewByOld
                        ' Look for the old PK, and update it with the new record
                        If kvp.Value = idx then
                            _FieldPksAfterSaveNewByOld.Add(kvp.Key, DBEFields.GetPostSavePrimaryKeyValue(idx))
                        End If
                    Next
                next

                ' Adding the pk of the new DBET record is rather redundant, and need the new DBET.Pk
                '   nested within that loop, much easier to just add it here;
                _TablePksAfterSaveByOld.Add(oldTablePk, DBETables.Tbl_Pk)

                ' Closes the FieldSetup opened with the field count for this table.
                ProgressInfo = New ProgressInfo()
                ProgressInfo.Type = ProgressType.FieldSetup
                ProgressInfo.MaxValue = -1
                bwConvert.ReportProgress(0, ProgressInfo)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Every table and field named by a relationship must already be in _ConvertTablePks and
    ''' _ConvertFieldPks, so BuildTableConversionList has to run first. A table or field it skipped
    ''' makes the dictionary lookup below throw KeyNotFoundException. Rows are only added here; this
    ''' method never calls Save.
    ''' </summary>
    Private Sub PackageImportRelationships(ByVal OriginalTablePK As Integer)
        ' Get the relationships of this table only
        _Relationships.DefaultView.RowFilter = "rl_tbl_pk='" & OriginalTablePK.ToString & "'"

        'has to indicate that a table was moved from another database, 
        'then match the original database to the exisitng table name

        Dim DR As DataRow
        Dim SqlCol As DataColumn

        Dim i As Integer


        'Loop through the variable we are importing and compare them to the variable arrays

        For i = 0 To _Relationships.DefaultView.Count - 1

            DR = _Relationships.DefaultView(i).Row

            DBERelationships.NewRow()
            For Each SqlCol In _Relationships.Columns
                If Not SqlCol.ColumnName.Equals("rl_pk", StringComparison.OrdinalIgnoreCase) AndAlso
                Not SqlCol.ColumnName.Equals("rl_tbl_pk", StringComparison.OrdinalIgnoreCase) Then
                    DBERelationships(SqlCol.ColumnName) = DR(SqlCol.ColumnName)
                End If
            Next

            'The fk's must be switched, because maybe the old table wasn't converted and new pk's dont match for table and field, but the old
            'pk was inserted into the new table as a field that matches a previous ID. 

            'Example, a new table is about to be inserted, it's table ID is 5, field 3 is the PK field and foreign key for a second table.
            'The NEW insertd row returns the id of 7, but 7 was an old pk for a preivously inserted field, the wrong field gets tied as the key.
            'this mapping makes sure the correct relationship is inserted.

            DBERelationships.rl_ForeignKeyTable = _ConvertTablePks(CType(DR("rl_ForeignKeyTable"), Integer))
            DBERelationships.rl_PrimaryKeyTable = _ConvertTablePks(CType(DR("rl_PrimaryKeyTable"), Integer))
            DBERelationships.rl_ForeignKeyField = _ConvertFieldPks(CType(DR("rl_ForeignKeyField"), Integer))
            DBERelationships.rl_PrimaryKeyField = _ConvertFieldPks(CType(DR("rl_PrimaryKeyField"), Integer))

            DBERelationships.rl_timestamp = DateTime.Now

        Next

    End Sub

    ''' <summary>
    ''' Index fields are linked through the target field found by name, not through the source
    ''' idf_fieldpk.
    ''' </summary>
    Private Sub PackageImportIndexes(ByVal OriginalTablePK As Integer)
        ' Get the indexes of this table only
        Dim DR As DataRow
        Dim IdxFLD As DataRow
        Dim SqlCol As DataColumn
        Dim i, j As Integer
        Dim FieldName As String
        Dim ProgressInfo As New ProgressInfo()

        _Indexes.DefaultView.RowFilter = "idx_tbl_pk='" & OriginalTablePK.ToString & "'"

        ProgressInfo.Type = ProgressType.FieldSetup
        ProgressInfo.MaxValue = _Indexes.DefaultView.Count
        bwConvert.ReportProgress(0, ProgressInfo)


        'Loop through the variable we are importing and compare them to the variable arrays

        For i = 0 To _Indexes.DefaultView.Count - 1

            DR = _Indexes.DefaultView(i).Row

            ProgressInfo = New ProgressInfo()
            ProgressInfo.Type = ProgressType.FieldUpdate
            ProgressInfo.Message = "Creating index " & DR("idx_name") & "..."
            bwConvert.ReportProgress(0, ProgressInfo)

            DBEIndexes.NewRow()
            For Each SqlCol In _Indexes.Columns
                If Not SqlCol.ColumnName.Equals("idx_pk", StringComparison.OrdinalIgnoreCase) AndAlso
                Not SqlCol.ColumnName.Equals("idx_tbl_pk", StringComparison.OrdinalIgnoreCase) Then
                    DBEIndexes(SqlCol.ColumnName) = DR(SqlCol.ColumnName)
                End If
            Next

            DBEIndexes.idx_timestamp = DateTime.Now

            ' Add First level Data;
            ' Loop through and import the indexFields
            _IndexFields.DefaultView.RowFilter = "idf_idx_pk='" & CType(DR("idx_pk"), Integer).ToString & "'"

            For j = 0 To _IndexFields.DefaultView.Count - 1

                IdxFLD = _IndexFields.DefaultView(j).Row

                Try
                    ' DataTable.Select ignores the DefaultView RowFilter, which is why the table
                    ' pk is repeated in the condition. The field is resolved by name because the
                    ' target field has a different pk.
                    FieldName = _Fields.Select("fld_pk='" & CType(IdxFLD("idf_fieldpk"), Integer).ToString & "' AND " &
                                                "fld_tbl_pk='" & OriginalTablePK.ToString & "'")(0)("fld_name")
                Catch ex As Exception
                    FieldName = ""
                End Try

                DBEIndexFields.NewRow()

                ' The lookup uses DBETables.tbl_pk, so DBETables must still be positioned on the
                ' table these indexes belong to.
                DBEFields.MoveByFieldName(DBETables.tbl_pk, FieldName)

                DBEIndexFields.idf_fieldpk = DBEFields.fld_pk
                DBEIndexFields.idf_direction = IdxFLD("idf_direction")
                DBEIndexFields.idf_timestamp = DateTime.Now

            Next j
        Next

        ProgressInfo = New ProgressInfo()
        ProgressInfo.Type = ProgressType.FieldSetup
        ProgressInfo.MaxValue = -1
        bwConvert.ReportProgress(0, ProgressInfo)
    End Sub

    ''' <summary>
    ''' Copies the triggers of one source table, bracketed by the same pair of FieldSetup progress
    ''' reports used for indexes.
    ''' </summary>
    Private Sub PackageImportTriggers(ByVal OriginalTablePK As Integer)
        ' Get the triggers of this table only
        Dim DR As DataRow
        Dim SqlCol As DataColumn
        Dim i As Integer
        Dim ProgressInfo As New ProgressInfo()
        _Triggers.DefaultView.RowFilter = "tr_tbl_pk='" & OriginalTablePK.ToString & "'"

        ProgressInfo.Type = ProgressType.FieldSetup
        ProgressInfo.MaxValue = _Triggers.DefaultView.Count
        bwConvert.ReportProgress(0, ProgressInfo)

        'Loop through the variable we are importing and compare them to the variable arrays

        For i = 0 To _Triggers.DefaultView.Count - 1

            DR = _Triggers.DefaultView(i).Row

            ProgressInfo = New ProgressInfo()
            ProgressInfo.Type = ProgressType.FieldUpdate
            ProgressInfo.Message = "Creating trigger " & DR("tr_Name") & "..."
            bwConvert.ReportProgress(0, ProgressInfo)

            DBETriggers.NewRow()
            For Each SqlCol In _Triggers.Columns
                If Not SqlCol.ColumnName.Equals("tr_pk", StringComparison.OrdinalIgnoreCase) AndAlso
                Not SqlCol.ColumnName.Equals("tr_tbl_pk", StringComparison.OrdinalIgnoreCase) Then
                    DBETriggers(SqlCol.ColumnName) = DR(SqlCol.ColumnName)
                End If
            Next

            DBETriggers.tr_CreatedAt = DateTime.Now

        Next

        ProgressInfo = New ProgressInfo()
        ProgressInfo.Type = ProgressType.FieldSetup
        ProgressInfo.MaxValue = -1
        bwConvert.ReportProgress(0, ProgressInfo)
    End Sub

    ''' <summary>
    ''' File groups are added before tables, and stored procedures, functions and views are added
    ''' only when their boxes are checked.
    ''' </summary>
    Private Sub SQLImportDatabase()
        ' Disconnect/reconnect everything, prepare to push necessary data
        '   into SQL Server;
        Dim DatabasePK As Integer = 0

        ' Disconnecting first means the import always starts on a freshly opened connection.
        DisconnectSQL()
        ConnectSQL()

        Try
            DatabasePK = CommonAddDatabase("Database imported from SQL Server (" & _ServerName & ")", False)

            SQLAddFileGroups(DatabasePK)
            SQLAddTables(DatabasePK)
            If chkStoredProcedures.Checked Then
                SQLAddStoredProcs(DatabasePK)
            End If
            If chkFunctions.Checked Then
                SQLAddUserDefinedFunctions(DatabasePK)
            End If
            If chkViews.Checked Then
                SQLAddViews(DatabasePK)
            End If
        Finally
            DisconnectSQL()
        End Try
    End Sub
End Class
