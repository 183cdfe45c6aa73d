' Copies schema objects from a SQL Server database, read through SMO from
' _SQLSchema.Databases(_Databasename), into the application's business objects: file groups and
' data files, tables and columns, indexes and relationships, views, stored procedures and
' user-defined functions. Each method follows the same pattern. It reports a starting ProgressInfo
' with a MaxValue, sends one FieldUpdate message per object, and creates rows with NewRow followed
' by field assignments. It then sends a FieldSetup report with MaxValue -1 and calls Save. The
' DBE* objects are shared cursors: Seek moves their current row, and later reads such as
' DBEFields.fld_name or DBEFileGroups.fg_pk take whatever row is current. SQLAddTables therefore
' depends on file-group rows already being present, and it saves tables and fields before
' resolving indexes and relationships against them.
Imports VelmeNex.ZennoRia
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.Configuration
Imports VelmeNex.ZennoRia.DBEngine
Imports VelmeNex.ZennoRia.DBEngine.SQL
Imports VelmeNex.ZennoRia.Resources
Imports VelmeNex.ZennoRia.UI.Windows
Imports VelmeNex.ZennoRia.UI.Windows.Forms
Imports System.ComponentModel
Imports System.Text.RegularExpressions

Partial Public Class ImportDatabaseWizard
    Inherits VelmeNex.ZennoRia.UI.Windows.Forms.StandardForm

    ''' <summary>
    ''' For each non-system view, adds a view row, then one index row per SMO index and one
    ''' index-field row per indexed column that has a matching field row by name.
    ''' </summary>
    Private Sub SQLAddViews(ByVal DatabasePK As Integer)

        Dim Views As Microsoft.SqlServer.Management.Smo.ViewCollection

        'Get views
        Views = _SQLSchema.Databases(_Databasename).Views

        UpdateProgress("Importing views, please wait...")

        Dim View As Microsoft.SqlServer.Management.Smo.View
        Dim Index As Microsoft.SqlServer.Management.Smo.Index
        Dim IndexedColumn As Microsoft.SqlServer.Management.Smo.IndexedColumn
        Dim ProgInfo As ProgressInfo

        ProgInfo = New ProgressInfo
        ProgInfo.Type = ProgressType.Views
        ' The count includes system views, because each view, skipped or not, sends one
        ' FieldUpdate message below.
        ProgInfo.MaxValue = Views.Count
        bwConvert.ReportProgress(0, ProgInfo)

        For Each View In Views
            ProgInfo = New ProgressInfo
            ProgInfo.Type = ProgressType.FieldUpdate

            'Skip System Objects
            If View.IsSystemObject Then
                ProgInfo.Message = "Skipping system view " & View.Name & "..."
                bwConvert.ReportProgress(0, ProgInfo)
            Else
                ProgInfo.Message = "Creating view " & View.Name & "..."
                bwConvert.ReportProgress(0, ProgInfo)

                'Add View
                DBEViews.NewRow()
                DBEViews.vw_name = View.Name
                ' The schema-binding flag is derived from the header alone; for example, a header
                ' of "CREATE VIEW v WITH SCHEMABINDING AS" upper-cased contains the keyword, which
                ' gives True.
                DBEViews.vw_bindtoschema = View.TextHeader.ToUpper.Contains("SCHEMABINDING")
                DBEViews.vw_schema = View.Schema
                ' Only the body is stored, so the CREATE header is not kept apart from the binding
                ' flag above.
                DBEViews.vw_sqltext = View.TextBody

                'Get indexes
                For Each Index In View.Indexes
                    DBEViewIndexes.NewRow()
                    DBEViewIndexes.vidx_name = Index.Name
                    DBEViewIndexes.vidx_clustered = Index.IsClustered
                    DBEViewIndexes.vidx_desc = ""
                    DBEViewIndexes.vidx_fillfactor = Index.FillFactor
                    DBEViewIndexes.vidx_padindex = Index.PadIndex
                    ' IIf evaluates both branches and returns Object; the enum value chosen
                    ' depends only on IsUnique.
                    DBEViewIndexes.vidx_indextype = IIf(Index.IsUnique = True, SQLIndexType.Unique, SQLIndexType.NonUnique)
                    DBEViewIndexes.vidx_unique = Index.IsUnique

                    For Each IndexedColumn In Index.IndexedColumns
                        ' The lookup is by column name only and moves DBEFields' current row,
                        ' which the fld_name read below depends on; a column with no field row of
                        ' that name gets no index-field row.
                        If DBEFields.Seek("fld_name = '" & IndexedColumn.Name & "'") Then
                            DBEViewIndexFields.NewRow()
                            DBEViewIndexFields.idf_fieldname = DBEFields.fld_name
                            If IndexedColumn.Descending Then
                                DBEViewIndexFields.idf_direction = IndexOrder.Descending
                            Else
                                DBEViewIndexFields.idf_direction = IndexOrder.Ascending
                            End If
                        End If
                    Next
                Next Index
            End If

        Next View

        ProgInfo = New ProgressInfo
        ProgInfo.Type = ProgressType.FieldSetup
        ' The same FieldSetup report with MaxValue -1 follows every import loop in this file,
        ' before saving.
        ProgInfo.MaxValue = -1
        bwConvert.ReportProgress(0, ProgInfo)

        'Save changes
        UpdateProgress("Saving changes, please wait...")
        ' Saved in creation order: views first, then their indexes, then the index fields.
        DBEViews.Save()
        DBEViewIndexes.Save()
        DBEViewIndexFields.Save()

    End Sub

    ''' <summary>
    ''' For each non-system procedure, stores the name, schema, text (the header minus its "CREATE
    ''' PROCEDURE name" prefix, plus the body) and any scripted statements that precede the CREATE.
    ''' </summary>
    Private Sub SQLAddStoredProcs(ByVal DatabasePK As Integer)

        Dim StoredProcedures As Microsoft.SqlServer.Management.Smo.StoredProcedureCollection
        Dim StoredProcedure As Microsoft.SqlServer.Management.Smo.StoredProcedure
        Dim ProgInfo As ProgressInfo
        Dim ProcedureText As String = ""
        Dim sp_script As System.Text.StringBuilder
        Dim s_Counter As Integer = 0

        StoredProcedures = _SQLSchema.Databases(_Databasename).StoredProcedures

        UpdateProgress("Importing stored procedures, please wait...")

        'Establish base precentage.
        ProgInfo = New ProgressInfo
        ProgInfo.Type = ProgressType.StoredProcedures
        ProgInfo.MaxValue = StoredProcedures.Count
        bwConvert.ReportProgress(0, ProgInfo)

        For Each StoredProcedure In StoredProcedures

            ProgInfo = New ProgressInfo
            ProgInfo.Type = ProgressType.FieldUpdate

            'Skip system objects
            If StoredProcedure.IsSystemObject Then
                ProgInfo.Message = "Skipping system procedure " & StoredProcedure.Name & "..."
                bwConvert.ReportProgress(0, ProgInfo)
            Else
                ProgInfo.Message = "Creating stored procedure " & StoredProcedure.Name & "..."
                bwConvert.ReportProgress(0, ProgInfo)

                'Add proc
                DBEProcedures.NewRow()
                DBEProcedures.sp_name = StoredProcedure.Name

                'If we have parameters
                If Regex.Match(StoredProcedure.TextHeader, "CREATE PROCEDURE(.*?)@", RegexOptions.IgnoreCase).Length > 0 Then
                    'We have parameters
                    ProcedureText = Regex.Replace(StoredProcedure.TextHeader, "CREATE PROCEDURE(.*?)@", "@", RegexOptions.IgnoreCase)
                    ' The lazy pattern matched from CREATE PROCEDURE up to the first @ on the same
                    ' line, and the Replace keeps everything from that @ onward. For "CREATE
                    ' PROCEDURE dbo.GetX (@id int) AS", group 1 is " dbo.GetX (", the replace
                    ' gives "@id int) AS", and the "(" lost with the group is restored here to
                    ' give "(@id int) AS".
                    If Regex.Match(StoredProcedure.TextHeader, "CREATE PROCEDURE(.*?)@", RegexOptions.IgnoreCase).Groups(1).Value.Contains("(") Then
                        ProcedureText = "(" & ProcedureText
                    End If
                Else
                    'No parameters
                    ProcedureText = Regex.Replace(StoredProcedure.TextHeader, "CREATE PROCEDURE.*", "", RegexOptions.IgnoreCase)
                    ' With no @ on the header's first line, ".*" does not cross a newline, so only
                    ' that line is removed. "CREATE PROCEDURE dbo.X\r\n@id int\r\nAS" keeps
                    ' "\r\n@id int\r\nAS". Groups(0) is the whole removed line, so a "(" on it is
                    ' also restored as a prefix.
                    If Regex.Match(StoredProcedure.TextHeader, "CREATE PROCEDURE.*", RegexOptions.IgnoreCase).Groups(0).Value.Contains("(") Then
                        ProcedureText = "(" & ProcedureText
                    End If
                End If

                ' The stored text begins at the parameter list, so the object name and schema live
                ' only in sp_name and sp_schema.
                DBEProcedures.sp_procedure = ProcedureText & StoredProcedure.TextBody
                DBEProcedures.sp_schema = StoredProcedure.Schema

                ' Every scripted statement except the last is joined, one per line, into the
                ' pre-create text. When Script yields a single statement, sp_precreate is not
                ' assigned for this row.
                If StoredProcedure.Script.Count > 1 Then
                    sp_script = New System.Text.StringBuilder
                    For s_Counter = 0 To StoredProcedure.Script.Count - 2
                        sp_script.AppendLine(StoredProcedure.Script.Item(s_Counter))
                    Next

                    If sp_script.ToString.Length > 0 Then
                        ' GO is the batch separator recognized by SQL Server tools, so it ends the
                        ' pre-create statements as their own batch.
                        sp_script.AppendLine("GO")
                    End If

                    DBEProcedures.sp_precreate = sp_script.ToString
                End If
            End If

        Next StoredProcedure

        'Update progress
        ProgInfo = New ProgressInfo
        ProgInfo.Type = ProgressType.FieldSetup
        ProgInfo.MaxValue = -1
        bwConvert.ReportProgress(0, ProgInfo)

        'Save Changes
        UpdateProgress("Saving changes, please wait...")
        DBEProcedures.Save()

    End Sub

    ''' <summary>
    ''' Applies the same header-stripping and pre-create scripting as SQLAddStoredProcs to
    ''' non-system user-defined functions, storing the results in DBEFunctions.
    ''' </summary>
    Private Sub SQLAddUserDefinedFunctions(ByVal DatabasePK As Integer)

        Dim Functions As Microsoft.SqlServer.Management.Smo.UserDefinedFunctionCollection
        Dim Func As Microsoft.SqlServer.Management.Smo.UserDefinedFunction
        Dim ProgInfo As ProgressInfo
        Dim ProcedureText As String = ""
        Dim sp_script As System.Text.StringBuilder
        Dim s_Counter As Integer = 0

        Functions = _SQLSchema.Databases(_Databasename).UserDefinedFunctions

        UpdateProgress("Importing user-defined functions, please wait...")

        'Establish base precentage.
        ProgInfo = New ProgressInfo
        ProgInfo.Type = ProgressType.UserDefinedFunctions
        ProgInfo.MaxValue = Functions.Count
        bwConvert.ReportProgress(0, ProgInfo)

        For Each Func In Functions

            ProgInfo = New ProgressInfo
            ProgInfo.Type = ProgressType.FieldUpdate

            'Skip system objects
            If Func.IsSystemObject Then
                ProgInfo.Message = "Skipping system function " & Func.Name & "..."
                bwConvert.ReportProgress(0, ProgInfo)
            Else
                ProgInfo.Message = "Creating function " & Func.Name & "..."
                bwConvert.ReportProgress(0, ProgInfo)

                'Add function
                DBEFunctions.NewRow()
                DBEFunctions.udf_Name = Func.Name

                'If we have parameters
                If Regex.Match(Func.TextHeader, "CREATE FUNCTION(.*?)@", RegexOptions.IgnoreCase).Length > 0 Then
                    'We have parameters
                    ProcedureText = Regex.Replace(Func.TextHeader, "CREATE FUNCTION(.*?)@", "@", RegexOptions.IgnoreCase)
                    ' For example, "CREATE FUNCTION dbo.Add(@a int, @b int)" gives group 1 "
                    ' dbo.Add(" and a replace result of "@a int, @b int)", so prefixing "(" yields
                    ' "(@a int, @b int)".
                    If Regex.Match(Func.TextHeader, "CREATE FUNCTION(.*?)@", RegexOptions.IgnoreCase).Groups(1).Value.Contains("(") Then
                        ProcedureText = "(" & ProcedureText
                    End If
                Else
                    'No parameters
                    ProcedureText = Regex.Replace(Func.TextHeader, "CREATE FUNCTION.*", "", RegexOptions.IgnoreCase)
                    ' As with procedures, only the header's first line is removed when it holds no
                    ' @, and a "(" on that line is restored as a prefix.
                    If Regex.Match(Func.TextHeader, "CREATE FUNCTION.*", RegexOptions.IgnoreCase).Groups(0).Value.Contains("(") Then
                        ProcedureText = "(" & ProcedureText
                    End If
                End If

                DBEFunctions.udf_Procedure = ProcedureText & Func.TextBody
                DBEFunctions.udf_Schema = Func.Schema

                ' Every scripted statement except the last becomes udf_PreCreate, followed by GO.
                If Func.Script.Count > 1 Then
                    sp_script = New System.Text.StringBuilder
                    For s_Counter = 0 To Func.Script.Count - 2
                        sp_script.AppendLine(Func.Script.Item(s_Counter))
                    Next

                    If sp_script.ToString.Length > 0 Then
                        sp_script.AppendLine("GO")
                    End If

                    DBEFunctions.udf_PreCreate = sp_script.ToString
                End If
            End If

        Next Func

        'Update progress
        ProgInfo = New ProgressInfo
        ProgInfo.Type = ProgressType.FieldSetup
        ProgInfo.MaxValue = -1
        bwConvert.ReportProgress(0, ProgInfo)

        'Save Changes
        UpdateProgress("Saving changes, please wait...")
        DBEFunctions.Save()

    End Sub

    ''' <summary>
    ''' Replaces this database's file-group rows: it deletes every existing row under DatabasePK,
    ''' then adds one row per SMO file group and one data-file row per file in it.
    ''' </summary>
    Private Sub SQLAddFileGroups(ByVal DatabasePK As Integer)

        Dim FileGroups As Microsoft.SqlServer.Management.Smo.FileGroupCollection
        Dim FileGroup As Microsoft.SqlServer.Management.Smo.FileGroup

        Dim DeleteList As List(Of Integer)

        ' Primary keys are collected first, so the deletions do not run while the same object is
        ' being stepped through with MoveNext.
        DeleteList = New List(Of Integer)

        FileGroups = _SQLSchema.Databases(_Databasename).FileGroups

        UpdateProgress("Establishing file groups, please wait...")

        DBEFileGroups.FillByParentPrimaryKey(DatabasePK)
        ' MoveFirst returns False when there are no rows; the guard is needed because the Do ...
        ' Loop While body runs at least once.
        If DBEFileGroups.MoveFirst Then
            Do
                DeleteList.Add(DBEFileGroups.fg_pk)
            Loop While DBEFileGroups.MoveNext = True
        End If

        For Each d As Integer In DeleteList
            DBEFileGroups.DeleteByPrimaryKey(d)
        Next

        ' The object is cleared after the deletions so that only the newly created rows remain to
        ' be saved.
        DBEFileGroups.Clear()

        Dim DataF As Microsoft.SqlServer.Management.Smo.DataFile

        For Each FileGroup In FileGroups

            'Update Filegroups
            DBEFileGroups.NewRow()
            DBEFileGroups.fg_name = FileGroup.Name
            DBEFileGroups.fg_default = FileGroup.IsDefault
            DBEFileGroups.fg_readonly = FileGroup.ReadOnly

            ' Growth, growth type and max size are copied as SMO reports them, with no unit
            ' conversion.
            For Each DataF In FileGroup.Files
                DBEDatafiles.NewRow()
                DBEDatafiles.fil_growthamt = DataF.Growth
                DBEDatafiles.fil_growthtype = DataF.GrowthType
                DBEDatafiles.fil_maxfilesize = DataF.MaxSize
                DBEDatafiles.fil_name = DataF.Name
            Next
        Next

        'Save changes
        UpdateProgress("Saving changes, please wait...")
        ' File groups are saved before data files, in creation order.
        DBEFileGroups.Save()
        DBEDatafiles.Save()

    End Sub

    ''' <summary>
    ''' Imports the listed tables and their columns, renaming a table on a name clash; if chkIndexes
    ''' is checked, it then imports indexes and relationships against the saved rows.
    ''' </summary>
    Private Sub SQLAddTables(ByVal DatabasePK As Integer)

        Dim Tables As Microsoft.SqlServer.Management.Smo.TableCollection
        Dim CurrentTable As Microsoft.SqlServer.Management.Smo.Table

        'Get tables
        Tables = _SQLSchema.Databases(_Databasename).Tables

        Dim colNumber As Integer = 0
        Dim tableName As String
        Dim cnt As Integer = 0
        Dim importedNames As New Dictionary(Of String, String)

        'Loop through tables
        For Each CurrentTable In Tables
            ' _TableNames holds "schema.name" strings; tables not listed are skipped here and
            ' again in the index pass.
            If _TableNames.IndexOf(CurrentTable.Schema & "." & CurrentTable.Name) <> -1 Then

                UpdateProgress("Importing " & CurrentTable.Schema & "." & CurrentTable.Name.Trim & "...")

                'Select filegroup
                DBEFileGroups.Seek("fg_name='" & CurrentTable.FileGroup & "'")

                'Create table
                DBETables.NewRow()
                'Check to see if there is a table with the current name
                tableName = CurrentTable.Name.Trim
                ' While the candidate name is taken in this database and schema, a numeric suffix
                ' is tried. cnt is not reset per table, so after one clash has used "_1", the next
                ' clashing table starts at "_2".
                Do While DBETables.GetTableNameCount(DatabasePK, tableName, CurrentTable.Schema) > 0
                    cnt += 1
                    tableName = CurrentTable.Name & "_" & cnt.ToString
                Loop

                ' Maps each original "schema.name" to the stored name, so later steps can find the
                ' renamed row.
                importedNames(CurrentTable.Schema & "." & CurrentTable.Name) = tableName

                With DBETables
                    .tbl_name = tableName
                    .tbl_desc = "This table was imported."
                    ' fg_pk comes from whatever file-group row the Seek above left current, so the
                    ' file-group rows from SQLAddFileGroups must already be loaded.
                    .tbl_filegroup = DBEFileGroups.fg_pk
                    .tbl_schema = CurrentTable.Schema


                    'Add Columns
                    colNumber = 0
                    Dim pg As ProgressInfo = New ProgressInfo
                    pg.Type = ProgressType.FieldSetup
                    ' The column count plus one sets the range for this table's FieldUpdate
                    ' messages.
                    pg.MaxValue = CurrentTable.Columns.Count + 1
                    bwConvert.ReportProgress(0, pg)
                    For Each Col As Microsoft.SqlServer.Management.Smo.Column In CurrentTable.Columns


                        'Start the new field
                        pg = New ProgressInfo
                        pg.Type = ProgressType.FieldUpdate
                        pg.Message = "Creating column " & Col.Name & "..."
                        bwConvert.ReportProgress(0, pg)

                        DBEFields.NewRow()
                        colNumber += 1

                        Dim sDesc As String = "This field was imported."
                        With DBEFields
                            .fld_name = Col.Name.Trim
                            For Each ep As Microsoft.SqlServer.Management.Smo.ExtendedProperty In Col.ExtendedProperties
                                ' MS_Description is the extended property SQL Server uses for
                                ' column descriptions; the first match wins, and "This field was
                                ' imported." stays as the fallback.
                                If ep.Name.Equals("MS_Description", StringComparison.OrdinalIgnoreCase) AndAlso Not String.IsNullOrEmpty(ep.Name) Then
                                    sDesc = ep.Value
                                    Exit For
                                End If
                            Next
                            .fld_desc = sDesc

                            Dim colType As Microsoft.SqlServer.Management.Smo.SqlDataType
                            ' User-defined types are resolved to their base SqlDataType when the
                            ' database lists them; an unlisted type falls back to Int.
                            If Col.DataType.SqlDataType = Microsoft.SqlServer.Management.Smo.SqlDataType.UserDefinedDataType Then
                                If _SQLSchema.Databases(_Databasename).UserDefinedDataTypes.Contains(Col.DataType.Name) Then
                                    colType = Me.ConvertUserDefinedDataTypeToSqlDataType(_SQLSchema.Databases(_Databasename).UserDefinedDataTypes(Col.DataType.Name))
                                Else
                                    colType = Microsoft.SqlServer.Management.Smo.SqlDataType.Int
                                End If
                            Else
                                colType = Col.DataType.SqlDataType
                            End If

                            .fld_type = Me.SQLConvertDataTypeToSQLServer(colType)
                            ' Size, precision and scale are copied from the column's DataType for
                            ' every type, whether or not that type uses them.
                            .fld_size = Col.DataType.MaximumLength
                            .fld_precision = Col.DataType.NumericPrecision
                            .fld_scale = Col.DataType.NumericScale
                            .fld_identity = Col.Identity
                            If Col.Identity Then
                                ' Converting the seed and increment with CType to Integer throws
                                ' OverflowException for values outside the Int32 range;
                                ' non-identity columns store 0 for both.
                                .fld_identityseed = CType(Col.IdentitySeed, Integer)
                                .fld_identityincrement = CType(Col.IdentityIncrement, Integer)
                            Else
                                .fld_identityseed = 0
                                .fld_identityincrement = 0
                            End If
                            .fld_primarykey = Col.InPrimaryKey
                            .fld_allownull = Col.Nullable
                            ' The rank is the 1-based position of the column in SMO order.
                            .fld_rank = colNumber
                            If Not Col.DefaultConstraint Is Nothing Then
                                ' The constraint text is stored as SQL Server returns it,
                                ' including its parentheses, for example "((0))".
                                .fld_defaultvalue = Col.DefaultConstraint.Text
                            End If
                        End With
                    Next
                    pg = New ProgressInfo
                    pg.Type = ProgressType.FieldSetup
                    pg.MaxValue = -1
                    bwConvert.ReportProgress(0, pg)

                End With


            End If
        Next

        'Save changes
        UpdateProgress("Saving changes, please wait...")
        ' Tables and fields are saved here, so the index pass below can seek them and read their
        ' keys.
        DBETables.Save()
        DBEFields.Save()

        If chkIndexes.Checked Then

            UpdateProgress("Importing indexes and relationships, please wait...")

            Dim pgIndex As New ProgressInfo
            pgIndex.Type = ProgressType.IndexAndRelationships
            ' One step per listed table name; a listed name with no SMO table simply adds no step.
            pgIndex.MaxValue = _TableNames.Count
            bwConvert.ReportProgress(0, pgIndex)

            For Each CurrentTable In Tables
                If _TableNames.IndexOf(CurrentTable.Schema & "." & CurrentTable.Name) <> -1 Then
                    'Add indexes
                    pgIndex = New ProgressInfo
                    pgIndex.Type = ProgressType.FieldUpdate
                    pgIndex.Message = "Creating indexes and relationships for " & CurrentTable.Name & "..."
                    bwConvert.ReportProgress(0, pgIndex)

                    ' The table is found again by its imported name and schema to get the saved tbl_pk
                    ' for its indexes.
                    If DBETables.Seek("tbl_name='" & importedNames(CurrentTable.Schema & "." & CurrentTable.Name) & "' AND tbl_schema='" & CurrentTable.Schema & "'") Then
                        ' Receives the primary key of the saved table row found by the Seek above.
                        SQLImportIndexes(CurrentTable, DBETables.tbl_pk)

                        'Add relationships
                        SQLImportRelationships(CurrentTable, importedNames(CurrentTable.Schema & "." & CurrentTable.Name))

                    End If
                End If
            Next

            pgIndex = New ProgressInfo
            pgIndex.Type = ProgressType.FieldSetup
            pgIndex.MaxValue = -1
            bwConvert.ReportProgress(0, pgIndex)

            'Save Changes
            UpdateProgress("Saving changes, please wait...")

            ' The index, index-field and relationship rows created during the pass are saved
            ' together once every table has been processed.
            DBEIndexes.Save()
            DBEIndexFields.Save()
            DBERelationships.Save()

        End If

    End Sub

    ''' <summary>
    ''' For each foreign key with at least one column, adds a relationship row whose tables and
    ''' fields are resolved through DBETables and DBEFields. Only the first column pair is recorded.
    ''' If any lookup fails, the new relationship row is undone. Each Seek is bracketed by
    ''' SaveCurrentRowIndex and RestoreCurrentRowIndex, so both cursors return to their prior row.
    ''' </summary>
    Private Sub SQLImportRelationships(ByVal CurrentTable As Microsoft.SqlServer.Management.Smo.Table, ByVal ImportedName As String)

        Dim ForeignKey As Microsoft.SqlServer.Management.Smo.ForeignKey
        Dim Fkeytable As Integer
        Dim Pktable As Integer

        For Each ForeignKey In CurrentTable.ForeignKeys

            If ForeignKey.Columns.Count <> 0 Then


                'Add relationship
                DBERelationships.NewRow()
                DBERelationships.rl_name = ForeignKey.Name
                ' The SMO delete and update actions are assigned directly as the cascade settings.
                DBERelationships.rl_CascadeDeletes = ForeignKey.DeleteAction
                DBERelationships.rl_CascadeUpdates = ForeignKey.UpdateAction
                DBERelationships.rl_checkexistingdata = ForeignKey.IsChecked
                DBERelationships.rl_EnforceInsertsUpdates = ForeignKey.IsEnabled
                ' The replication flag is stored as the inverse of NotForReplication.
                DBERelationships.rl_enforcereplication = Not ForeignKey.NotForReplication

                'Locate the referenced (PK) table
                DBETables.SaveCurrentRowIndex()
                ' The referenced table is matched by its name alone, without schema or any rename
                ' suffix.
                If Not DBETables.Seek("tbl_name='" & ForeignKey.ReferencedTable & "'") Then

                    'Remove these from the table and skip this relationship
                    DBERelationships.Undo(BusinessUndoType.Current)
                    DBETables.RestoreCurrentRowIndex(False)

                Else

                    'Set PK table
                    DBERelationships.rl_PrimaryKeyTable = DBETables.tbl_pk
                    ' The key is kept in a local because the Restore below moves DBETables away
                    ' from this row.
                    Pktable = DBETables.tbl_pk

                    'Locate the FK table
                    DBETables.RestoreCurrentRowIndex(False)
                    DBETables.SaveCurrentRowIndex()

                    ' The foreign-key table is found by the stored name passed in, which may carry
                    ' a rename suffix.
                    If Not DBETables.Seek("tbl_name='" & ImportedName & "'") Then

                        'Remove these from the table and skip this relationship
                        DBERelationships.Undo(BusinessUndoType.Current)
                        DBETables.RestoreCurrentRowIndex(False)

                    Else
                        'Set FK table
                        DBERelationships.rl_ForeignKeyTable = DBETables.tbl_pk
                        Fkeytable = DBETables.tbl_pk

                        'Set PK field to matching field name in PK table
                        DBETables.RestoreCurrentRowIndex(False)

                        DBEFields.SaveCurrentRowIndex()
                        ' The primary-key field is searched only within the referenced table,
                        ' using the first column's referenced column name.
                        If Not DBEFields.Seek("fld_tbl_pk = " & Pktable.ToString & " AND fld_name='" & ForeignKey.Columns(0).ReferencedColumn & "'") Then
                            DBERelationships.Undo(BusinessUndoType.Current)
                            DBEFields.RestoreCurrentRowIndex(False)

                        Else

                            DBERelationships.rl_PrimaryKeyField = DBEFields.fld_pk

                            'Set FK field
                            DBEFields.RestoreCurrentRowIndex(False)
                            DBEFields.SaveCurrentRowIndex()

                            ' The foreign-key field is searched within this table, using the first
                            ' column's own name.
                            If Not DBEFields.Seek("fld_tbl_pk = " & Fkeytable.ToString & " AND fld_name='" & ForeignKey.Columns(0).Name & "'") Then
                                DBERelationships.Undo(BusinessUndoType.Current)
                                DBEFields.RestoreCurrentRowIndex(False)

                            Else

                                ' All four keys are now set, so the relationship row is kept.
                                DBERelationships.rl_ForeignKeyField = DBEFields.fld_pk
                                DBEFields.RestoreCurrentRowIndex(False)

                            End If
                        End If
                    End If
                End If
            End If
        Next

    End Sub


End Class
