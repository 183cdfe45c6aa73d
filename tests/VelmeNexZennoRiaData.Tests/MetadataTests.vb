Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.DBEngine.SQL
Imports Xunit

''' <summary>
''' The metadata business objects against the SQL Server stand-in, as the Database Deployment
''' Toolkit uses them: new rows saved under provisional keys, the name checks, history, file groups,
''' the deployment data's child tables, the profile search and the business rules on Save.
''' </summary>
Public Class MetadataTests

    ''' <summary>
    ''' Connect runs at the start of every test, because xUnit builds a new instance of the class
    ''' for each Fact. Each test then creates its own profile and database through CreateDatabase,
    ''' so no test depends on rows from another.
    ''' </summary>
    Public Sub New()
        StandIn.Connect()
    End Sub

    ''' <summary>
    ''' A saved profile with one database; returns the database key.
    ''' </summary>
    Private Shared Function CreateDatabase(ByRef ProfilePK As Integer, Optional ByVal SkipFileGroup As Boolean = False) As Integer
        ' The profile is saved before the databases object is linked to it through
        ' ParentBusinessObject, and the link is set before NewRow. No profile key is assigned to
        ' the new database row directly, yet GetDatabaseNameCount later finds it under that
        ' profile.
        Using profiles As New DBEProfileBO(), databases As New DBEDatabasesBO()
            profiles.NewRow()
            ' A fresh GUID in the title gives every test's profile a distinct title.
            profiles.dbe_title = "Profile " & Guid.NewGuid().ToString("N")
            Assert.Equal(SaveUndoResult.Success, profiles.Save())
            ' ByRef hands the saved profile key back to the caller, and the name, history,
            ' file-group and search checks all filter on it.
            ProfilePK = profiles.dbe_pk
            ' Must be set before Save. With True the new database gets no default file group, so
            ' GetDefaultFileGroup returns 0 for it in the file-group test.
            databases.SkipFileGroupVerification = SkipFileGroup
            databases.ParentBusinessObject = profiles
            databases.NewRow()
            databases.db_name = "Sales"
            Assert.Equal(SaveUndoResult.Success, databases.Save())
            ' Read after Save, so the caller gets the stored row's key, the one DeleteByPrimaryKey
            ' later accepts.
            Return databases.db_pk
        End Using
    End Function

    ''' <summary>
    ''' Adds (unsaved) a table with an Id key field under the tables' current database row.
    ''' </summary>
    Private Shared Sub AddTable(ByVal Tables As DBETablesBO, ByVal Fields As DBEFieldsBO, ByVal DatabasePK As Integer, ByVal Name As String)
        ' Callers link the fields object to Tables through ParentBusinessObject first, so the
        ' field row added below belongs to this new table row. The table's tbl_pk stays a negative
        ' provisional key until Tables is saved.
        Tables.NewRow()
        Tables.tbl_db_pk = DatabasePK
        Tables.tbl_name = Name
        Fields.NewRow()
        ' The key field takes the table name plus Id, e.g. Customers gives CustomersId.
        ' MoveByFieldName, IsFieldNameInUse and GetAllChildTables look for exactly that name.
        Fields.fld_name = Name & "Id"
        Fields.fld_primarykey = True
    End Sub

    ''' <summary>
    ''' Adds (unsaved) a field of the current table that refers to the key field of a parent table,
    ''' and the relationship between them.
    ''' </summary>
    Private Shared Sub AddReference(ByVal Tables As DBETablesBO, ByVal Fields As DBEFieldsBO, ByVal Relationships As DBERelationshipsBO, ByVal ParentTablePK As Integer, ByVal ParentFieldPK As Integer)
        ' The field and relationship attach to whichever table row is current in Tables, so this
        ' must follow the AddTable call for the referring table.
        Fields.NewRow()
        ' The minus sign is stripped from the parent key, so a key of -1 would give Parent1. Only
        ' the Parent prefix is checked later.
        Fields.fld_name = "Parent" & ParentTablePK.ToString().Replace("-", "")
        Relationships.NewRow()
        Relationships.rl_name = "FK_" & Tables.tbl_name
        Relationships.rl_PrimaryKeyTable = ParentTablePK
        Relationships.rl_PrimaryKeyField = ParentFieldPK
        ' Before Save these are provisional negative keys, and so are the parent ones when the
        ' parent was added in the same batch. RemapRelationship replaces all four once tables and
        ' fields are saved.
        Relationships.rl_ForeignKeyTable = Tables.tbl_pk
        Relationships.rl_ForeignKeyField = Fields.fld_pk
    End Sub

    ''' <summary>
    ''' Points the current relationship's key tables and fields at the keys their rows got on Save,
    ''' as the profile editor's table copy does.
    ''' </summary>
    Private Shared Sub RemapRelationship(ByVal Relationships As DBERelationshipsBO, ByVal Tables As DBETablesBO, ByVal Fields As DBEFieldsBO)
        ' GetPostSavePrimaryKeyValue maps a provisional key to the key its row got on Save and
        ' returns Nothing for one it does not know. CInt of Nothing is 0. Call this after
        ' Tables.Save and Fields.Save and before the relationships are saved; it touches only the
        ' current relationship row.
        Relationships.rl_PrimaryKeyTable = CInt(Tables.GetPostSavePrimaryKeyValue(Relationships.rl_PrimaryKeyTable))
        Relationships.rl_PrimaryKeyField = CInt(Fields.GetPostSavePrimaryKeyValue(Relationships.rl_PrimaryKeyField))
        Relationships.rl_ForeignKeyTable = CInt(Tables.GetPostSavePrimaryKeyValue(Relationships.rl_ForeignKeyTable))
        Relationships.rl_ForeignKeyField = CInt(Fields.GetPostSavePrimaryKeyValue(Relationships.rl_ForeignKeyField))
    End Sub

    <Fact>
    Public Sub TablesFieldsIndexesAndRelationshipsSaveInOneGoUnderProvisionalKeys()
        Dim profilePK As Integer
        Dim databasePK As Integer = CreateDatabase(profilePK)
        Dim customers, customerId, orders, orderCustomer As Integer

        ' Each child object is linked to its parent before any row is added. New child rows then
        ' pick up the current parent row's key, as the idx_tbl_pk check below shows.
        Using tables As New DBETablesBO(), fields As New DBEFieldsBO(), indexes As New DBEIndexesBO(), indexFields As New DBEIndexFieldsBO(), relationships As New DBERelationshipsBO()
            fields.ParentBusinessObject = tables
            indexes.ParentBusinessObject = tables
            indexFields.ParentBusinessObject = indexes
            relationships.ParentBusinessObject = tables

            AddTable(tables, fields, databasePK, "Customers")
            ' Provisional keys are captured right after each NewRow, so they can be translated to
            ' real keys after Save.
            customers = tables.tbl_pk
            customerId = fields.fld_pk
            AddTable(tables, fields, databasePK, "Orders")
            orders = tables.tbl_pk
            ' Orders is the current table now, so the reference field and FK_Orders belong to
            ' Orders and point at Customers and CustomersId.
            AddReference(tables, fields, relationships, customers, customerId)
            orderCustomer = fields.fld_pk
            indexes.NewRow()
            indexes.idx_name = "IX_Orders_Customer"
            indexFields.NewRow()
            indexFields.idf_fieldpk = orderCustomer
            ' Every new key is negative before Save. The index row already carries the Orders key
            ' it took from the current table row.
            Assert.True(customers < 0 AndAlso orders < 0 AndAlso orderCustomer < 0)
            Assert.Equal(orders, indexes.idx_tbl_pk)

            ' Save order matters. Tables go first so fields and indexes can have their parent keys
            ' translated. Index fields and relationships go last, after their references are
            ' remapped by hand.
            Assert.Equal(SaveUndoResult.Success, tables.Save())
            Assert.Equal(SaveUndoResult.Success, fields.Save())
            Assert.Equal(SaveUndoResult.Success, indexes.Save())
            ' idf_fieldpk refers to a field rather than to the index-field row's parent, so it is
            ' translated here for each index-field row.
            For Each indexField As DBEIndexFieldsBO In indexFields.GetEnumerable()
                indexField.idf_fieldpk = CInt(fields.GetPostSavePrimaryKeyValue(indexField.idf_fieldpk))
            Next
            ' This test has one relationship row, so remapping the current row covers it.
            RemapRelationship(relationships, tables, fields)
            Assert.Equal(SaveUndoResult.Success, indexFields.Save())
            Assert.Equal(SaveUndoResult.Success, relationships.Save())

            ' The test expects real keys to be positive and given in insert order, so Orders ends
            ' up with a larger key than Customers.
            customers = CInt(tables.GetPostSavePrimaryKeyValue(customers))
            orders = CInt(tables.GetPostSavePrimaryKeyValue(orders))
            orderCustomer = CInt(fields.GetPostSavePrimaryKeyValue(orderCustomer))
            Assert.True(customers > 0 AndAlso orders > customers AndAlso orderCustomer > 0)
            ' An unknown provisional key gives Nothing rather than an exception.
            Assert.Null(tables.GetPostSavePrimaryKeyValue(-99))
            ' rl_tbl_pk came from the parent tables row that was current when the relationship was
            ' added, which was Orders.
            Assert.Equal(orders, relationships.rl_tbl_pk)
        End Using

        ' New objects read back from storage, so these checks cover what was written, not what the
        ' first objects held.
        Using fields As New DBEFieldsBO(), indexes As New DBEIndexesBO(), indexFields As New DBEIndexFieldsBO(), relationships As New DBERelationshipsBO()
            fields.GetAll(orders)
            ' Orders has two fields: OrdersId from AddTable and the reference field from
            ' AddReference.
            Assert.Equal(2, fields.Count)
            Assert.True(fields.MoveByFieldName(orders, "OrdersId"))
            indexes.GetAll(orders)
            indexFields.GetAll(indexes.idx_pk)
            Assert.Equal(orderCustomer, indexFields.idf_fieldpk)
            ' The lookup starts from the referenced side: Customers is the primary-key table, and
            ' the single match names Orders and its reference field as the foreign side.
            relationships.GetAllByTableReference(customers)
            Assert.Equal(1, relationships.Count)
            Assert.Equal(orders, relationships.rl_ForeignKeyTable)
            Assert.Equal(orderCustomer, relationships.rl_ForeignKeyField)
            Assert.Equal(1, relationships.GetCountByForeignKeyTablePK(orders))
            Assert.Equal(New String() {"Customers"}, relationships.GetAllPrimaryTableNames(orders))
            Assert.Equal(New String() {"Orders"}, relationships.GetAllForeignTableNames(customers))
        End Using

        ' Deleting the database takes its tables and their fields with it.
        Using databases As New DBEDatabasesBO(), fields As New DBEFieldsBO()
            ' The count returned is 1 although the database's tables and fields are removed as
            ' well.
            Assert.Equal(1, databases.DeleteByPrimaryKey(databasePK))
            fields.GetAll(orders)
            Assert.True(fields.IsEmpty())
        End Using
    End Sub

    <Fact>
    Public Sub NameInUseAndNameCountQueriesIgnoreCaseAndStayInTheirParent()
        ' Two profiles, each with its own database, let the checks below show that each lookup
        ' stays inside the parent it is given.
        Dim profilePK, otherProfilePK As Integer
        Dim databasePK As Integer = CreateDatabase(profilePK)
        Dim otherDatabasePK As Integer = CreateDatabase(otherProfilePK)

        Using tables As New DBETablesBO(), fields As New DBEFieldsBO(), views As New DBEViewsBO(), functions As New DBEFunctionsBO(), databases As New DBEDatabasesBO()
            fields.ParentBusinessObject = tables
            AddTable(tables, fields, databasePK, "Customers")
            ' The schema is set on the current table before Save. GetTableNameCount matches name
            ' and schema, both without regard to case, so CUSTOMERS with Sales counts 1 and dbo
            ' counts 0.
            tables.tbl_schema = "sales"
            Assert.Equal(SaveUndoResult.Success, tables.Save())
            Assert.Equal(SaveUndoResult.Success, fields.Save())
            views.NewRow()
            views.vw_db_pk = databasePK
            views.vw_name = "ActiveCustomers"
            Assert.Equal(SaveUndoResult.Success, views.Save())
            functions.NewRow()
            functions.udf_db_pk = databasePK
            functions.udf_Name = "CustomerTotal"
            Assert.Equal(SaveUndoResult.Success, functions.Save())

            Assert.Equal(1, tables.GetTableNameCount(databasePK, "CUSTOMERS", "Sales"))
            Assert.Equal(0, tables.GetTableNameCount(databasePK, "Customers", "dbo"))
            Assert.Equal(0, tables.GetTableNameCount(otherDatabasePK, "Customers", "sales"))
            Assert.True(tables.HasTable(databasePK, "customers"))
            Assert.False(tables.HasTable(otherDatabasePK, "Customers"))
            ' GetTableNameAndSchema joins schema and name with a dot, keeping their stored case.
            Assert.Equal("sales.Customers", tables.GetTableNameAndSchema(tables.tbl_pk))
            Assert.True(fields.IsFieldNameInUse(tables.tbl_pk, "customersid"))
            Assert.False(fields.IsFieldNameInUse(tables.tbl_pk, "Name"))
            Assert.Equal(1, databases.GetDatabaseNameCount(profilePK, "SALES"))
            ' IsDatabaseNameInUse returns a number, 0 for a name not used under the profile.
            Assert.Equal(0, databases.IsDatabaseNameInUse(profilePK, "Archive"))
            Assert.Equal(1, views.GetViewNameCount(databasePK, "activecustomers"))
            Assert.Equal(0, views.GetViewNameCount(otherDatabasePK, "ActiveCustomers"))
            Assert.Equal(1, functions.GetFunctionNameCount(databasePK, "customertotal"))
        End Using
    End Sub

    <Fact>
    Public Sub HistoryEntriesAreRecordedFilteredAndSkippedWhileIgnored()
        Dim profilePK As Integer
        Dim databasePK As Integer = CreateDatabase(profilePK)

        Using history As New DBEHistoryBO()
            ' The first argument comes back as dbh_oldname, and the fifth as dbh_typeparentpk in
            ' the checks below.
            history.CreateHistoryEntry("Sales", DBEObjectType.Databases, profilePK, databasePK, profilePK, DBEHistoryType.ModifyObject, True)
            history.CreateHistoryEntry("dbo.Orders", DBEObjectType.DBETable, profilePK, 7, databasePK, DBEHistoryType.Delete, True)
            ' IgnoreHistoryRecordCreation is Shared, so it affects every DBEHistoryBO. The Finally
            ' block resets it even if CreateHistoryEntry throws; otherwise later code would record
            ' no history.
            DBEHistoryBO.IgnoreHistoryRecordCreation = True
            Try
                history.CreateHistoryEntry("dbo.Skipped", DBEObjectType.Table, profilePK, 8, databasePK, DBEHistoryType.Delete, True)
            Finally
                DBEHistoryBO.IgnoreHistoryRecordCreation = False
            End Try

            history.GetAll(profilePK)
            ' Two entries are stored. The one created while history was being ignored was dropped.
            Assert.Equal(2, history.Count)
            ' The filter is written against column names, and the & operator turns the enum values
            ' into their numbers.
            history.GetAllFiltered(profilePK, "dbh_type = " & DBEObjectType.Table & " AND dbh_historytype = " & DBEHistoryType.Deleted)
            Assert.Equal(1, history.Count)
            Assert.Equal("dbo.Orders", history.dbh_oldname)
            Assert.Equal(DBEObjectType.Table, history.dbh_type)
            Assert.Equal(databasePK, history.dbh_typeparentpk)
            history.GetAllFiltered(profilePK, "dbh_type = " & DBEObjectType.Database)
            Assert.Equal(DBEHistoryType.Renamed, history.dbh_historytype)

            ' DeleteAll removes this profile's entries, leaving the reload empty.
            history.DeleteAll(profilePK)
            history.GetAll(profilePK)
            Assert.True(history.IsEmpty())
        End Using
    End Sub

    <Fact>
    Public Sub ANewDatabaseGetsADefaultFileGroupThatCanBeMoved()
        Dim profilePK As Integer
        Dim databasePK As Integer = CreateDatabase(profilePK)
        Dim otherDatabasePK As Integer = CreateDatabase(profilePK, SkipFileGroup:=True)

        Using fileGroups As New DBEFileGroupsBO(), tables As New DBETablesBO()
            ' A database saved without the skip flag gets one file group, named PRIMARY, as its
            ' default.
            Dim primary As Integer = fileGroups.GetDefaultFileGroup(databasePK)
            Assert.Equal("PRIMARY", fileGroups.GetFileGroupName(primary))
            Assert.Equal(0, fileGroups.GetDefaultFileGroup(otherDatabasePK))

            fileGroups.GetAll(databasePK)
            Assert.Equal(1, fileGroups.Count)
            fileGroups.NewRow()
            fileGroups.fg_db_pk = databasePK
            fileGroups.fg_name = "DATA"
            Assert.Equal(SaveUndoResult.Success, fileGroups.Save())
            Dim data As Integer = fileGroups.fg_pk
            tables.NewRow()
            tables.tbl_db_pk = databasePK
            tables.tbl_name = "Orders"
            ' Orders is placed in DATA, which GetCountOfDependentTables counts later.
            tables.tbl_filegroup = data
            Assert.Equal(SaveUndoResult.Success, tables.Save())

            Assert.True(fileGroups.SetDefaultFileGroup(databasePK, data))
            Assert.Equal(data, fileGroups.GetDefaultFileGroup(databasePK))
            ' FillDefaultFileGroup loads just the default row, so Count is 1 and the current row
            ' is DATA.
            fileGroups.FillDefaultFileGroup(databasePK)
            Assert.Equal(1, fileGroups.Count)
            Assert.Equal("DATA", fileGroups.fg_name)
            ' primary belongs to databasePK, so setting it as otherDatabasePK's default returns
            ' False, and databasePK's default is still DATA afterwards.
            Assert.False(fileGroups.SetDefaultFileGroup(otherDatabasePK, primary))
            Assert.Equal(data, fileGroups.GetDefaultFileGroup(databasePK))
            Assert.Equal(1, fileGroups.GetCountOfDependentTables(data))
            Assert.Equal(0, fileGroups.GetCountOfDependentTables(primary))
        End Using
    End Sub

    <Fact>
    Public Sub GetAllChildTablesFollowsTheRelationshipsLevelByLevel()
        Dim profilePK As Integer
        Dim databasePK As Integer = CreateDatabase(profilePK)
        Dim customers, customerId, orders, orderId As Integer

        Using tables As New DBETablesBO(), fields As New DBEFieldsBO(), relationships As New DBERelationshipsBO(), deploymentData As New DBEDeploymentDataBO()
            fields.ParentBusinessObject = tables
            relationships.ParentBusinessObject = tables
            AddTable(tables, fields, databasePK, "Customers")
            customers = tables.tbl_pk
            customerId = fields.fld_pk
            AddTable(tables, fields, databasePK, "Orders")
            orders = tables.tbl_pk
            orderId = fields.fld_pk
            AddReference(tables, fields, relationships, customers, customerId)
            AddTable(tables, fields, databasePK, "OrderLines")
            ' OrderLines is current now, so its reference points at OrdersId, making the chain
            ' Customers, Orders, OrderLines.
            AddReference(tables, fields, relationships, orders, orderId)
            Assert.Equal(SaveUndoResult.Success, tables.Save())
            Assert.Equal(SaveUndoResult.Success, fields.Save())
            ' Both relationship rows are remapped before the relationships are saved.
            For Each relationship As DBERelationshipsBO In relationships.GetEnumerable()
                RemapRelationship(relationship, tables, fields)
            Next
            Assert.Equal(SaveUndoResult.Success, relationships.Save())
            ' Only the root key is needed, because GetAllChildTables starts from it.
            customers = CInt(tables.GetPostSavePrimaryKeyValue(customers))

            ' None returns only the starting table, as one row.
            Assert.Equal(1, deploymentData.GetAllChildTables(customers, DBEDeploymentChildrenLevels.None).Rows.Count)
            ' One adds direct children after the root. Each child row names its relationship's key
            ' table and fields by name rather than by key.
            Dim oneLevel As DataTable = deploymentData.GetAllChildTables(customers, DBEDeploymentChildrenLevels.One)
            Assert.Equal(2, oneLevel.Rows.Count)
            Assert.Equal("Customers", oneLevel.Rows(0)("tbl_name"))
            Assert.Equal("Orders", oneLevel.Rows(1)("tbl_name"))
            Assert.Equal("Customers", oneLevel.Rows(1)("rl_primarykeytable"))
            Assert.Equal("CustomersId", oneLevel.Rows(1)("rl_primarykeyfield"))
            Assert.StartsWith("Parent", CStr(oneLevel.Rows(1)("rl_foreignkeyfield")))
            ' All follows the chain down another level, adding OrderLines as the third row, with
            ' Orders as its primary-key table.
            Dim allLevels As DataTable = deploymentData.GetAllChildTables(customers, DBEDeploymentChildrenLevels.All)
            Assert.Equal(3, allLevels.Rows.Count)
            Assert.Equal("OrderLines", allLevels.Rows(2)("tbl_name"))
            Assert.Equal("Orders", allLevels.Rows(2)("rl_primarykeytable"))
        End Using
    End Sub

    <Fact>
    Public Sub TheProfileSearchFindsProceduresFunctionsViewsAndScriptsByNameOrCode()
        Dim profilePK As Integer
        Dim databasePK As Integer = CreateDatabase(profilePK)
        ' The marker, a letter followed by eight hex digits, goes into each object's name or code,
        ' so only this test's rows match.
        Dim marker As String = "m" & Guid.NewGuid().ToString("N").Substring(0, 8)

        Using procedures As New DBEProceduresBO(), functions As New DBEFunctionsBO(), views As New DBEViewsBO(), scripts As New DBEScriptsBO(), search As New DatabaseProfileSearchBO()
            procedures.NewRow()
            procedures.sp_db_pk = databasePK
            procedures.sp_name = "Get" & marker
            procedures.sp_procedure = "SELECT 1"
            Assert.Equal(SaveUndoResult.Success, procedures.Save())
            functions.NewRow()
            functions.udf_db_pk = databasePK
            functions.udf_Name = "Total"
            ' The function's name lacks the marker, so only its code can match.
            functions.udf_Procedure = "RETURN 1 -- " & marker
            Assert.Equal(SaveUndoResult.Success, functions.Save())
            views.NewRow()
            views.vw_db_pk = databasePK
            views.vw_name = "All" & marker
            views.vw_sqltext = "SELECT 1 AS One"
            Assert.Equal(SaveUndoResult.Success, views.Save())
            ' The scripts object saves through stored procedures and tracks sc_Version. The second
            ' Save below is an update, after which the version reads 1.
            scripts.InsertUsingStoredProcedure = True
            scripts.UpdateUsingStoredProcedure = True
            scripts.RowVersionOrTimestampColumn = "sc_Version"
            scripts.NewRow()
            scripts.sc_dbe_pk = profilePK
            scripts.sc_db_ToExecuteOn = databasePK
            scripts.sc_Description = "Seed"
            scripts.sc_Sql = "INSERT INTO " & marker & " VALUES (1)"
            Assert.Equal(SaveUndoResult.Success, scripts.Save())
            Assert.True(scripts.sc_pk > 0)
            scripts.sc_Priority = 2
            Assert.Equal(SaveUndoResult.Success, scripts.Save())
            Assert.Equal(1, scripts.sc_Version)

            ' With all six flags True the search finds four rows, one per object, and the
            ' procedure comes first.
            search.FillWithSearchResults(profilePK, marker, True, True, True, True, True, True)
            Assert.Equal(4, search.Count)
            Assert.Equal(ProfileSearchType.StoredProcedure, search.search_Type)
            Assert.Equal("Sales", search.search_Database)
            ' Turning off only the second flag leaves two rows, the second of them the view.
            search.FillWithSearchResults(profilePK, marker, True, False, True, True, True, True)
            Assert.Equal(2, search.Count)
            Assert.Equal(ProfileSearchType.View, CType(search.CurrentDataTable.Rows(1)("search_Type"), ProfileSearchType))
            ' With three flags off, two rows remain. Seek moves to the script row and returns
            ' True, and that row carries the script's key.
            search.FillWithSearchResults(profilePK, marker, False, True, False, True, False, True)
            Assert.Equal(2, search.Count)
            Assert.True(search.Seek("search_Type = " & CInt(ProfileSearchType.Script)))
            Assert.Equal(scripts.sc_pk, search.search_PrimaryKey)
        End Using
    End Sub

    <Fact>
    Public Sub ABrokenRuleBlocksSaveUntilTheHandlerForcesIt()
        Dim profilePK As Integer
        Dim databasePK As Integer = CreateDatabase(profilePK)
        Dim checkedArgs As BusinessRulesCheckedEventArgs = Nothing

        Using tables As New DBETablesBO()
            ' The handler captures the event arguments from the failed Save for the checks below.
            AddHandler tables.BusinessRulesChecked, Sub(e) checkedArgs = e
            tables.NewRow()
            tables.tbl_db_pk = databasePK

            ' A table with no name breaks one rule, so Save refuses and the row keeps its negative
            ' provisional key.
            Assert.Equal(SaveUndoResult.FailedBrokenRules, tables.Save())
            Assert.True(tables.tbl_pk < 0)
            Assert.Equal(1, checkedArgs.CountOfBrokenRulesTotal)
            ' AllBrokenRules is keyed by business object. The first rule for this object names
            ' tbl_name, which GetFieldDescription turns into the caption.
            Dim rule As BrokenRule = checkedArgs.AllBrokenRules.Item(checkedArgs.BusinessObject).ToArray()(0)
            Assert.Equal("tbl_name", rule.FieldName)
            Assert.Equal("Table Name", tables.GetFieldDescription(rule.FieldName))
            ' CheckRulesOnRow runs the checks on the current row without saving, and the row still
            ' fails.
            Assert.False(tables.CheckRulesOnRow())

            ' Both handlers run on the next Save. This one sets IgnoreRulesAndForceSave, so the
            ' row saves with the rule still broken.
            AddHandler tables.BusinessRulesChecked, Sub(e) e.IgnoreRulesAndForceSave = True
            Assert.Equal(SaveUndoResult.Success, tables.Save())
            Assert.True(tables.tbl_pk > 0)
        End Using
    End Sub

    <Fact>
    Public Sub AConcurrencyCheckRefusesToOverwriteAChangeSavedSinceTheRowWasRead()
        Dim profilePK As Integer
        Dim databasePK As Integer = CreateDatabase(profilePK)

        Using tables As New DBETablesBO(), first As New DBETablesBO(), second As New DBETablesBO()
            tables.NewRow()
            tables.tbl_db_pk = databasePK
            tables.tbl_name = "Orders"
            Assert.Equal(SaveUndoResult.Success, tables.Save())
            ' Two objects read the same row separately, so each holds its own copy of the values.
            first.FillByPrimaryKey(tables.tbl_pk)
            second.FillByPrimaryKey(tables.tbl_pk)
            ' Only second checks all columns on update; first keeps its default mode.
            second.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.AllColumns

            first.tbl_desc = "Saved first"
            Assert.Equal(SaveUndoResult.Success, first.Save())
            second.tbl_name = "Invoices"
            ' second still holds the old tbl_desc, so the all-columns check finds the stored row
            ' changed, and Save throws rather than overwriting.
            Assert.Throws(Of BusinessLayerException)(Function() second.Save())

            second.FillByPrimaryKey(tables.tbl_pk)
            second.tbl_name = "Invoices"
            Assert.Equal(SaveUndoResult.Success, second.Save())
            ' first saves again after second's change and succeeds. The reread shows both changes
            ' kept, so first's update did not put back the name it read, Orders.
            first.tbl_desc = "Saved last"
            Assert.Equal(SaveUndoResult.Success, first.Save())
            tables.FillByPrimaryKey(tables.tbl_pk)
            Assert.Equal("Invoices", tables.tbl_name)
            Assert.Equal("Saved last", tables.tbl_desc)
        End Using
    End Sub

End Class
