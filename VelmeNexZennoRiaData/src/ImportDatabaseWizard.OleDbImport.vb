' Imports the schema of a Microsoft Access or Visual FoxPro database over OLE DB into the
' designer's own tables, with helper mappings for SMO index and data types. AccessImportDatabase
' or VFPImportDatabase opens the connection, creates a database record and hands off to
' OLEDBAddTables. That method buffers a table row and field rows for each selected source table,
' mapping OleDbType to SqlDbType through OLEConvertDataTypeToSQLServer. It then saves tables
' before fields, and only after both saves builds a primary key index for each table through
' CreatePrimaryKeyIndex. Progress goes out through bwConvert.ReportProgress as ProgressInfo
' values.
Option Explicit On

Partial Public Class ImportDatabaseWizard
    Inherits VelmeNex.ZennoRia.UI.Windows.Forms.StandardForm

#Region " Private Declarations "
#End Region


#Region " Private Functions "
    ''' <summary>
    ''' Copies every SMO index on CurrentTable into a new DBEIndexes row and each indexed column
    ''' into a DBEIndexFields row. Columns are matched to field rows by table key tblPk and column
    ''' name. A column with no matching field row is skipped, so the index row can end up with fewer
    ''' fields than the source index.
    ''' </summary>
    Private Sub SQLImportIndexes(ByVal CurrentTable As Microsoft.SqlServer.Management.Smo.Table, ByVal tblPk As Integer)
        Dim Index As Microsoft.SqlServer.Management.Smo.Index
        Dim IndexColumn As Microsoft.SqlServer.Management.Smo.IndexedColumn

        For Each Index In CurrentTable.Indexes
            ' Positions DBEFileGroups on the file group row whose fg_name equals the index's file
            ' group name, so later reads of DBEFileGroups refer to that group.
            DBEFileGroups.Seek("fg_name='" & Index.FileGroup & "'")

            DBEIndexes.NewRow()
            DBEIndexes.idx_name = Index.Name
            DBEIndexes.idx_clustered = Index.IsClustered
            DBEIndexes.idx_desc = ""
            DBEIndexes.idx_fillfactor = CInt(Index.FillFactor)
            DBEIndexes.idx_ignoreduplicatekey = Index.IgnoreDuplicateKeys
            DBEIndexes.idx_padindex = Index.PadIndex
            DBEIndexes.idx_unique = Index.IsUnique
            ' IIf returns Object, so the chosen enum value must be cast back to Integer; both
            ' branches are constants, so evaluating both of them has no side effect.
            DBEIndexes.idx_uniquetype = CType(IIf(Index.IsUnique, DBEngine.SQL.SQLIndexUniqueType.Unique, DBEngine.SQL.SQLIndexUniqueType.NotUnique), Integer)

            ' Only DRI key types decide idx_type: DriPrimaryKey maps to PrimaryKey and
            ' DriUniqueKey to Unique. Every other kind, including a plain unique index, becomes
            ' NonUnique, although idx_unique above still records IsUnique.
            Select Case Index.IndexKeyType
                Case Microsoft.SqlServer.Management.Smo.IndexKeyType.DriPrimaryKey
                    DBEIndexes.idx_type = DBEngine.SQL.SQLIndexType.PrimaryKey
                Case Microsoft.SqlServer.Management.Smo.IndexKeyType.DriUniqueKey
                    DBEIndexes.idx_type = DBEngine.SQL.SQLIndexType.Unique
                Case Else  'Microsoft.SqlServer.Management.Smo.IndexKeyType.None
                    DBEIndexes.idx_type = DBEngine.SQL.SQLIndexType.NonUnique
            End Select

            For Each IndexColumn In Index.IndexedColumns
                ' Seek returns True only when a field row matches both the table key and the
                ' column name; on success DBEFields is left on that row, so fld_pk and
                ' fld_identity below belong to it.
                If DBEFields.Seek("fld_tbl_pk = " & tblPk.ToString & " AND fld_name = '" & IndexColumn.Name & "'") = True Then
                    DBEIndexFields.NewRow()
                    DBEIndexFields.idf_fieldpk = DBEFields.fld_pk
                    If IndexColumn.Descending = True Then
                        DBEIndexFields.idf_direction = DBEngine.SQL.IndexOrder.Descending
                    Else
                        DBEIndexFields.idf_direction = DBEngine.SQL.IndexOrder.Ascending
                    End If

                    ' When the option is on, a single matched identity column inside a unique
                    ' index is enough to turn the whole index into a PrimaryKey. This overrides
                    ' the type chosen by the Select Case.
                    If chkUniqueIndexAsPrimary.Checked Then
                        If DBEFields.fld_identity AndAlso Index.IsUnique Then
                            DBEIndexes.idx_type = DBEngine.SQL.SQLIndexType.PrimaryKey
                        End If
                    End If
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Maps an OLE DB column type to the SqlDbType used for the new field; any type not listed (for
    ''' example IUnknown) falls through to the initial Int. Unsigned kinds map to the signed type of
    ''' the same width, both Double and Single become Float, and WChar becomes Text.
    ''' </summary>
    Private Function OLEConvertDataTypeToSQLServer(ByVal DataType As System.Data.OleDb.OleDbType) As System.Data.SqlDbType
        Dim NewDataType As System.Data.SqlDbType = System.Data.SqlDbType.Int

        Select Case DataType
            Case System.Data.OleDb.OleDbType.BigInt
                NewDataType = System.Data.SqlDbType.BigInt
            Case System.Data.OleDb.OleDbType.Binary
                NewDataType = System.Data.SqlDbType.Binary
            Case System.Data.OleDb.OleDbType.Boolean
                NewDataType = System.Data.SqlDbType.Bit
            Case System.Data.OleDb.OleDbType.BSTR
                NewDataType = System.Data.SqlDbType.Text
            Case System.Data.OleDb.OleDbType.Char
                ' With chkCharToVarChar checked, fixed Char columns become VarChar; otherwise they
                ' stay Char.
                If chkCharToVarChar.Checked Then
                    NewDataType = System.Data.SqlDbType.VarChar
                Else
                    NewDataType = System.Data.SqlDbType.Char
                End If
            Case System.Data.OleDb.OleDbType.Currency
                NewDataType = System.Data.SqlDbType.Money
            Case System.Data.OleDb.OleDbType.Date
                NewDataType = System.Data.SqlDbType.DateTime
            Case System.Data.OleDb.OleDbType.DBDate
                NewDataType = System.Data.SqlDbType.DateTime
            Case System.Data.OleDb.OleDbType.DBTime
                NewDataType = System.Data.SqlDbType.DateTime
            Case System.Data.OleDb.OleDbType.DBTimeStamp
                NewDataType = System.Data.SqlDbType.DateTime
            Case System.Data.OleDb.OleDbType.Decimal
                NewDataType = System.Data.SqlDbType.Decimal
            Case System.Data.OleDb.OleDbType.Double
                NewDataType = System.Data.SqlDbType.Float
            Case System.Data.OleDb.OleDbType.Filetime
                NewDataType = System.Data.SqlDbType.DateTime
            Case System.Data.OleDb.OleDbType.Guid
                NewDataType = System.Data.SqlDbType.UniqueIdentifier
            Case System.Data.OleDb.OleDbType.IDispatch
                NewDataType = System.Data.SqlDbType.Variant
            Case System.Data.OleDb.OleDbType.Integer
                NewDataType = System.Data.SqlDbType.Int
            Case System.Data.OleDb.OleDbType.LongVarBinary
                NewDataType = System.Data.SqlDbType.VarBinary
            Case System.Data.OleDb.OleDbType.LongVarChar
                NewDataType = System.Data.SqlDbType.VarChar
            Case System.Data.OleDb.OleDbType.LongVarWChar
                NewDataType = System.Data.SqlDbType.NVarChar
            Case System.Data.OleDb.OleDbType.Numeric
                NewDataType = System.Data.SqlDbType.Decimal
            Case System.Data.OleDb.OleDbType.PropVariant
                NewDataType = System.Data.SqlDbType.Variant
            Case System.Data.OleDb.OleDbType.Single
                NewDataType = System.Data.SqlDbType.Float
            Case System.Data.OleDb.OleDbType.SmallInt
                NewDataType = System.Data.SqlDbType.SmallInt
            Case System.Data.OleDb.OleDbType.TinyInt
                NewDataType = System.Data.SqlDbType.TinyInt
            Case System.Data.OleDb.OleDbType.UnsignedBigInt
                NewDataType = System.Data.SqlDbType.BigInt
            Case System.Data.OleDb.OleDbType.UnsignedInt
                NewDataType = System.Data.SqlDbType.Int
            Case System.Data.OleDb.OleDbType.UnsignedSmallInt
                NewDataType = System.Data.SqlDbType.SmallInt
            Case System.Data.OleDb.OleDbType.UnsignedTinyInt
                NewDataType = System.Data.SqlDbType.TinyInt
            Case System.Data.OleDb.OleDbType.VarBinary
                NewDataType = System.Data.SqlDbType.VarBinary
            Case System.Data.OleDb.OleDbType.VarChar
                NewDataType = System.Data.SqlDbType.VarChar
            Case System.Data.OleDb.OleDbType.Variant
                NewDataType = System.Data.SqlDbType.Variant
            Case System.Data.OleDb.OleDbType.VarNumeric
                NewDataType = System.Data.SqlDbType.Decimal
            Case System.Data.OleDb.OleDbType.VarWChar
                NewDataType = System.Data.SqlDbType.NVarChar
            Case System.Data.OleDb.OleDbType.WChar
                NewDataType = System.Data.SqlDbType.Text
        End Select

        Return NewDataType
    End Function
    ''' <summary>
    ''' Turns a user-defined type's SystemType string into the matching SqlDataType. It walks
    ''' Enum.GetNames and, on a case-insensitive match, takes the value at the same position from
    ''' Enum.GetValues; both arrays list members in the same order, so the index lines up. For
    ''' example, SystemType "nvarchar" matches the name NVarChar. If nothing matches, result keeps
    ''' the enum's zero default.
    ''' </summary>
    Private Function ConvertUserDefinedDataTypeToSqlDataType(ByVal userType As Microsoft.SqlServer.Management.Smo.UserDefinedDataType) As Microsoft.SqlServer.Management.Smo.SqlDataType
        Dim result As Microsoft.SqlServer.Management.Smo.SqlDataType
        Dim index As Integer = 0
        For Each value As String In System.Enum.GetNames(GetType(Microsoft.SqlServer.Management.Smo.SqlDataType))
            If userType.SystemType.Equals(value, StringComparison.OrdinalIgnoreCase) Then
                result = CType(System.Enum.GetValues(GetType(Microsoft.SqlServer.Management.Smo.SqlDataType))(index), Microsoft.SqlServer.Management.Smo.SqlDataType)
                Exit For
            End If
            index += 1
        Next
        Return result
    End Function
    ''' <summary>
    ''' Maps an SMO SqlDataType to SqlDbType; any type not listed returns the initial Int. The MAX
    ''' variants lose their marker here: NVarCharMax, VarCharMax and VarBinaryMax become plain
    ''' NVarChar, VarChar and VarBinary.
    ''' </summary>
    Private Function SQLConvertDataTypeToSQLServer(ByVal DataType As Microsoft.SqlServer.Management.Smo.SqlDataType) As System.Data.SqlDbType
        Dim NewDataType As System.Data.SqlDbType = System.Data.SqlDbType.Int

        Select Case DataType
            Case Microsoft.SqlServer.Management.Smo.SqlDataType.BigInt
                NewDataType = System.Data.SqlDbType.BigInt
            Case Microsoft.SqlServer.Management.Smo.SqlDataType.Binary
                NewDataType = System.Data.SqlDbType.Binary
            Case Microsoft.SqlServer.Management.Smo.SqlDataType.Bit
                NewDataType = System.Data.SqlDbType.Bit
            Case Microsoft.SqlServer.Management.Smo.SqlDataType.Char
                NewDataType = System.Data.SqlDbType.Char
            Case Microsoft.SqlServer.Management.Smo.SqlDataType.Date
                NewDataType = System.Data.SqlDbType.Date
            Case Microsoft.SqlServer.Management.Smo.SqlDataType.DateTime2
                NewDataType = System.Data.SqlDbType.DateTime2
            Case Microsoft.SqlServer.Management.Smo.SqlDataType.DateTimeOffset
                NewDataType = System.Data.SqlDbType.DateTimeOffset
            Case Microsoft.SqlServer.Management.Smo.SqlDataType.DateTime
                NewDataType = System.Data.SqlDbType.DateTime
            Case Microsoft.SqlServer.Management.Smo.SqlDataType.Decimal
                NewDataType = System.Data.SqlDbType.Decimal
            Case Microsoft.SqlServer.Management.Smo.SqlDataType.Float
                NewDataType = System.Data.SqlDbType.Float
            Case Microsoft.SqlServer.Management.Smo.SqlDataType.Image
                NewDataType = System.Data.SqlDbType.Image
            Case Microsoft.SqlServer.Management.Smo.SqlDataType.Int
                NewDataType = System.Data.SqlDbType.Int
            Case Microsoft.SqlServer.Management.Smo.SqlDataType.Money
                NewDataType = System.Data.SqlDbType.Money
            Case Microsoft.SqlServer.Management.Smo.SqlDataType.NChar
                NewDataType = System.Data.SqlDbType.NChar
            Case Microsoft.SqlServer.Management.Smo.SqlDataType.NText
                NewDataType = System.Data.SqlDbType.NText
            Case Microsoft.SqlServer.Management.Smo.SqlDataType.NVarChar
                NewDataType = System.Data.SqlDbType.NVarChar
            Case Microsoft.SqlServer.Management.Smo.SqlDataType.NVarCharMax
                NewDataType = System.Data.SqlDbType.NVarChar
            Case Microsoft.SqlServer.Management.Smo.SqlDataType.Real
                NewDataType = System.Data.SqlDbType.Real
            Case Microsoft.SqlServer.Management.Smo.SqlDataType.SmallDateTime
                NewDataType = System.Data.SqlDbType.SmallDateTime
            Case Microsoft.SqlServer.Management.Smo.SqlDataType.SmallInt
                NewDataType = System.Data.SqlDbType.SmallInt
            Case Microsoft.SqlServer.Management.Smo.SqlDataType.SmallMoney
                NewDataType = System.Data.SqlDbType.SmallMoney
            Case Microsoft.SqlServer.Management.Smo.SqlDataType.Text
                NewDataType = System.Data.SqlDbType.Text
            Case Microsoft.SqlServer.Management.Smo.SqlDataType.Timestamp
                NewDataType = System.Data.SqlDbType.Timestamp
            Case Microsoft.SqlServer.Management.Smo.SqlDataType.TinyInt
                NewDataType = System.Data.SqlDbType.TinyInt
            Case Microsoft.SqlServer.Management.Smo.SqlDataType.UniqueIdentifier
                NewDataType = System.Data.SqlDbType.UniqueIdentifier
            Case Microsoft.SqlServer.Management.Smo.SqlDataType.VarBinary
                NewDataType = System.Data.SqlDbType.VarBinary
            Case Microsoft.SqlServer.Management.Smo.SqlDataType.VarBinaryMax
                NewDataType = System.Data.SqlDbType.VarBinary
            Case Microsoft.SqlServer.Management.Smo.SqlDataType.VarChar
                NewDataType = System.Data.SqlDbType.VarChar
            Case Microsoft.SqlServer.Management.Smo.SqlDataType.VarCharMax
                NewDataType = System.Data.SqlDbType.VarChar
            Case Microsoft.SqlServer.Management.Smo.SqlDataType.Variant
                NewDataType = System.Data.SqlDbType.Variant
            Case Microsoft.SqlServer.Management.Smo.SqlDataType.Xml
                NewDataType = System.Data.SqlDbType.Xml
        End Select

        Return NewDataType
    End Function
    ''' <summary>
    ''' Builds one primary key index for a table from the fields DBEFields.GetPrimaryKeyFields
    ''' returns for TablePK. The index row is saved before the index field row is filled, because
    ''' the field row links to it through DBEIndexes.idx_pk read after that save.
    ''' </summary>
    Private Sub CreatePrimaryKeyIndex(ByVal TablePK As Integer, ByVal TableName As String)
        Dim FirstField As DataTable
        Dim PrimaryKeyInfo As DataRow

        ' Was there any primary key fields?  If not do nothing
        FirstField = DBEFields.GetPrimaryKeyFields(TablePK)
        If FirstField.Rows.Count = 0 Then Exit Sub

        ' Only the first primary key row is used, so a table whose key spans several fields gets
        ' an index holding just that first field.
        PrimaryKeyInfo = FirstField.Rows(0)

        ' Create the indexes
        DBEIndexes.NewRow()
        With DBEIndexes
            .idx_tbl_pk = TablePK
            ' The name is built from the trimmed table name, for example "Customers " gives
            ' "PK_Customers".
            .idx_name = "PK_" & TableName.Trim
            .idx_desc = "Primary Key - Automatically Generated"
            .idx_type = DBEngine.SQL.SQLIndexType.PrimaryKey
            .idx_unique = True
            .idx_uniquetype = DBEngine.SQL.SQLIndexUniqueType.Unique
            ' See if there are any clustered indexes
            If .GetClusteredCount(.idx_pk, TablePK) = 0 Then
                .idx_clustered = True
            Else
                .idx_clustered = False
            End If
            .idx_ignoreduplicatekey = False
            .Save()
        End With

        ' Now add the field(s)
        DBEIndexFields.NewRow()
        With DBEIndexFields
            .idf_idx_pk = DBEIndexes.idx_pk
            .idf_fieldpk = CInt(PrimaryKeyInfo("fld_pk"))
            .idf_direction = DBEngine.SQL.IndexOrder.Ascending
            .Save()
        End With

        FirstField.Dispose()

    End Sub

    ''' <summary>
    ''' Creates table and field rows for each source table whose name is in _TableNames, then saves
    ''' tables, then fields, then adds primary key indexes. The index step reads the saved field
    ''' data by tbl_pk, so that order must hold.
    ''' </summary>
    Private Sub OLEDBAddTables(ByVal DatabasePK As Integer, ByVal Connection As System.Data.OleDb.OleDbConnection)
        Dim AccessTables As DataTable
        Dim AccessTable As DataRow
        Dim TableName As String
        Dim TableSequence As Integer = 0

        Dim AccessColumns As DataTable
        Dim AccessColumn As DataRow
        Dim ProgressUpdate As ProgressInfo

        Dim DefaultFieldInfo As SQLDefaultFieldInfo
        Dim IsFirstColumn As Boolean = True
        Dim FieldPrefix As String = ""

        AccessTables = GetOLEDBTables(Connection)

        ' Every imported table is put in the file group DBEFileGroups is positioned on after this
        ' call; its fg_pk is copied into tbl_filegroup.
        DBEFileGroups.FillDefaultFileGroup(DatabasePK)

        For Each AccessTable In AccessTables.Rows

            ' Find the table name
            TableName = CStr(AccessTable("table_name")).Trim
            TableSequence = 0

            ' The match is exact and uses the trimmed source name, so only tables the user
            ' selected are imported and all others are skipped without progress messages.
            If _TableNames.IndexOf(TableName) <> -1 Then
                UpdateProgress("Importing " & TableName & "...")

                ' Create the table
                DBETables.NewRow()
                With DBETables

                    ' Name clashes in the target database are resolved by suffixing the original
                    ' name, never the previous candidate. If "Orders" and "Orders_1" exist, the
                    ' loop tries "Orders_1" and then settles on "Orders_2".
                    Do While .GetTableNameCount(DatabasePK, TableName, "") > 0
                        TableSequence += 1
                        TableName = CStr(AccessTable("table_name")).Trim & "_" & TableSequence.ToString
                    Loop

                    .tbl_name = TableName
                    ' A missing description gets a fixed text; line breaks in a real one are
                    ' replaced with spaces so the description stays on one line.
                    If AccessTable("Description") Is DBNull.Value Then
                        .tbl_desc = "This table was imported."
                    Else
                        .tbl_desc = CStr(AccessTable("Description")).Replace(vbCrLf, " ")
                    End If
                    .tbl_filegroup = DBEFileGroups.fg_pk
                End With

                ' Get the columns
                AccessColumns = GetOLEDBColumns(Connection, CStr(AccessTable("table_name")))

                ' Add the columns
                ProgressUpdate = New ProgressInfo
                ProgressUpdate.Type = ProgressType.FieldSetup
                ' FieldSetup carries the step count for this table: one per column plus one extra.
                ProgressUpdate.MaxValue = AccessColumns.Rows.Count + 1
                Me.bwConvert.ReportProgress(0, ProgressUpdate)

                IsFirstColumn = True
                For Each AccessColumn In AccessColumns.Rows
                    ProgressUpdate = New ProgressInfo
                    ProgressUpdate.Type = ProgressType.FieldUpdate
                    ProgressUpdate.Message = "Creating column " & AccessColumn("column_name") & "..."
                    Me.bwConvert.ReportProgress(0, ProgressUpdate)

                    DBEFields.NewRow()
                    With DBEFields
                        ' DefaultFieldInfo follows the mapped type and decides below whether the
                        ' size comes from the source length or the type's default, and whether
                        ' precision and scale are copied.
                        DefaultFieldInfo = DBEMod.GetDefaultSQLFieldInformation(OLEConvertDataTypeToSQLServer(CType(AccessColumn("data_type"), System.Data.OleDb.OleDbType)))
                        .fld_name = CStr(AccessColumn("column_name")).Trim

                        ' For the SQLServer2005 target type the source description goes into
                        ' fld_comment and fld_desc takes FieldPrefix. For every other target type
                        ' the description goes into fld_desc.
                        If Me._DatabaseType = DBEngine.SQL.DatabaseType.SQLServer2005 Then
                            If FieldPrefix.Trim.Length > 0 Then
                                .fld_desc = FieldPrefix
                            Else
                                .fld_desc = ""
                            End If

                            If AccessColumn("Description") Is DBNull.Value Then
                                .fld_comment = "This field was imported."
                            Else
                                .fld_comment = CStr(AccessColumn("Description")).Replace(vbCrLf, " ")
                            End If

                        Else
                            If AccessColumn("Description") Is DBNull.Value Then
                                .fld_desc = "This field was imported."
                            Else
                                .fld_desc = CStr(AccessColumn("Description")).Replace(vbCrLf, " ")
                            End If
                        End If

                        .fld_type = OLEConvertDataTypeToSQLServer(CType(AccessColumn("data_type"), System.Data.OleDb.OleDbType))
                        If DefaultFieldInfo.IsCharacter = True Then
                            ' Character columns keep their source length. For example, a length of
                            ' 50 gives size 50, while 300 is over 255 and becomes Text with Text's
                            ' default size.
                            .fld_size = CInt(AccessColumn("character_maximum_length"))

                            ' Check for too big of a field here...convert to text if greater than varchar limit (255)
                            If CInt(AccessColumn("character_maximum_length")) > 255 Then
                                ' Convert the current settings, such as allownull to the new data structure
                                DefaultFieldInfo = DBEMod.GetDefaultSQLFieldInformation(System.Data.SqlDbType.Text)
                                ' DefaultFieldInfo is replaced too, so the default size and the
                                ' precision check below follow Text rather than the character type.
                                .fld_type = System.Data.SqlDbType.Text
                                .fld_size = DefaultFieldInfo.DefaultSize
                            End If
                        Else
                            .fld_size = DefaultFieldInfo.DefaultSize
                        End If

                        ' This check runs after the size rule above, so it also catches columns
                        ' that only just became Text: any Text field, whether mapped from BSTR or
                        ' WChar or converted for size, becomes VarChar with size -1.
                        If Me.chkTextToVarChar.Checked = True Then
                            If .fld_type = System.Data.SqlDbType.Text Then
                                ' A size of -1 marks it as VarChar(MAX).
                                .fld_type = System.Data.SqlDbType.VarChar
                                .fld_size = -1
                            End If
                        End If

                        If DefaultFieldInfo.HasPrecision = True Then
                            .fld_precision = CInt(AccessColumn("numeric_precision"))
                            .fld_scale = CInt(AccessColumn("numeric_scale"))
                        Else
                            .fld_precision = 0
                            .fld_scale = 0
                        End If

                        ' IsFirstColumn is true only for the first row GetOLEDBColumns returns for
                        ' this table. With chkFirstColumn checked, that column becomes an identity
                        ' primary key seeded at 1 with step 1, but only for the four integer
                        ' types.
                        If IsFirstColumn = True AndAlso Me.chkFirstColumn.Checked = True Then
                            ' A first column of any other type gets no identity and no primary key
                            ' flag.
                            If .fld_type = System.Data.SqlDbType.BigInt OrElse .fld_type = System.Data.SqlDbType.Int OrElse .fld_type = System.Data.SqlDbType.SmallInt OrElse .fld_type = System.Data.SqlDbType.TinyInt Then
                                .fld_identityseed = 1
                                .fld_identityincrement = 1
                                .fld_primarykey = True
                                .fld_identity = True
                            Else
                                .fld_identityseed = 0
                                .fld_identityincrement = 0
                                .fld_primarykey = False
                                .fld_identity = False
                            End If
                        Else
                            .fld_identityseed = 0
                            .fld_identityincrement = 0
                            .fld_primarykey = False
                            .fld_identity = False
                        End If

                        ' is_nullable and ordinal_position are copied as read; fld_rank keeps the
                        ' source ordinal, so column order survives the import.
                        .fld_allownull = CBool(AccessColumn("is_nullable"))
                        .fld_rank = CInt(AccessColumn("ordinal_position"))
                    End With

                    IsFirstColumn = False
                Next

                ProgressUpdate = New ProgressInfo
                ProgressUpdate.Type = ProgressType.FieldSetup
                ' A MaxValue of -1 closes the per-table field progress once all of its columns
                ' have been added.
                ProgressUpdate.MaxValue = -1
                Me.bwConvert.ReportProgress(0, ProgressUpdate)
            End If
        Next

        ' Copy all the tables to the database
        UpdateProgress("Saving changes, please wait...")
        ' Tables and then fields are written in one batch each after all tables are processed;
        ' nothing is stored while the loop runs.
        DBETables.Save()

        ' Copy all the fields of the tables
        DBEFields.Save()

        ' MoveFirst returns False when no tables exist, so the index step is skipped for an empty
        ' import.
        If DBETables.MoveFirst() = True Then
            ' Create the primary key index
            Do
                Try
                    ' The filter checks DBEFields.CurrentDataTable for a field of this table
                    ' flagged as primary key. Only such tables get an index, and an exception for
                    ' one table is caught so the loop continues with the next.
                    If DBEFields.CurrentDataTable.Select("fld_tbl_pk='" & DBETables.tbl_pk.ToString & "' AND fld_primarykey=1").Length > 0 Then
                        CreatePrimaryKeyIndex(DBETables.tbl_pk, DBETables.tbl_name)
                    End If
                Catch ex As Exception

                End Try
            Loop Until DBETables.MoveNext() = False
        End If
    End Sub

    ''' <summary>
    ''' Open is called before the Try, so if opening fails the exception propagates and no database
    ''' record is created. Once open, the Finally closes and disposes the connection even when
    ''' adding the database or its tables throws.
    ''' </summary>
    Private Sub AccessImportDatabase()
        Dim DatabasePK As Integer = 0

        ' Connect to access database
        Dim Connection As New System.Data.OleDb.OleDbConnection(GetAccessDatabaseConnectionString)
        Connection.Open()

        Try
        ' Add the database
        DatabasePK = CommonAddDatabase("Database imported from Microsoft Access (" & _ServerName & ")", False)

        ' Add the tables
        OLEDBAddTables(DatabasePK, Connection)

        Finally
        ' Close connection
        Connection.Close()
        Connection.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Follows the same path as AccessImportDatabase: it only swaps in the VFP connection string
    ''' and a FoxPro description, and shares the same open-before-Try and Finally cleanup.
    ''' </summary>
    Private Sub VFPImportDatabase()
        Dim DatabasePK As Integer = 0

        ' Connect to VFP database
        Dim Connection As New System.Data.OleDb.OleDbConnection(GetVFPDatabaseConnectionString)
        Connection.Open()

        Try
        ' Add the database
        DatabasePK = CommonAddDatabase("Database imported from Visual FoxPro (" & _ServerName & ")", False)

        ' Add the tables
        OLEDBAddTables(DatabasePK, Connection)

        Finally
        ' Close the connection
        Connection.Close()
        Connection.Dispose()
        End Try
    End Sub

#End Region


#Region " Private Class Declarations "
    ''' <summary>
    ''' Tags each ProgressInfo so the progress handler can tell messages apart; the import paths
    ''' here send FieldSetup and FieldUpdate.
    ''' </summary>
    Private Enum ProgressType
        Primary
        FieldUpdate
        FieldSetup
        IndexAndRelationships
        StoredProcedures
        Views
        UserDefinedFunctions
    End Enum

    ''' <summary>
    ''' Passed as the user state of bwConvert.ReportProgress. Message is used by FieldUpdate
    ''' reports, and MaxValue by FieldSetup reports, where -1 marks the end of a table.
    ''' </summary>
    Private Structure ProgressInfo
        Dim Type As ProgressType
        Dim Message As String
        Dim MaxValue As Integer
    End Structure

#End Region

End Class
