Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports VelmeNex.ZennoRia
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.Data
Imports VelmeNex.ZennoRia.DBEngine.SQL
Imports VelmeNex.ZennoRia.IO.Compression
Imports Xunit

''' <summary>
''' The import wizard as the editor opens it (a toolkit package, a SQL Server database through the
''' SMO stand-in, Access and Visual FoxPro files), the security and messaging tables the editor
''' imports from the common folder, and the deployment data wizard.
''' </summary>
Public Class ImportWizardTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own folder under the temporary path: the GUID in "N" format is 32 hex
    ''' digits with no hyphens, so tests never share profiles or packages. xUnit makes a new
    ''' instance of the class for every test, and Dispose deletes the folder again.
    ''' </summary>
    Private ReadOnly _Folder As String = Path.Combine(Path.GetTempPath(), "import_" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' One driver per test instance. The answers queued on it with Expect are used by the dialogs
    ''' the test opens, and Dispose releases it before the folder is removed.
    ''' </summary>
    Private ReadOnly _Driver As New ToolkitDriver()

    ''' <summary>
    ''' The folder has to exist before CreateProfile, BuildPackage or the package extraction write
    ''' into it.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(_Folder)
    End Sub

#Region " Package "

    ''' <summary>
    ''' A package made by the toolkit comes back whole into another profile: every database (a
    ''' name taken gets _1), tables, fields, the key index and the relationship on the new keys,
    ''' the procedure, and the object name history when asked for; then one database alone,
    ''' without history, through the main window's Import into the profile window in front of another;
    ''' then both merged into a database that is there.
    ''' A wrong password is refused with the package's message and the wizard stays on step 1.
    ''' </summary>
    <Fact>
    Public Sub PackageImportedThroughTheEditor()
        ' The source profile is built and packaged before the target profile is made, so the
        ' package holds exactly what CreateSourceProfile saved: Sales and Archive.
        Dim sourcePk As Integer = CreateSourceProfile()
        Dim package As String = BuildPackage(sourcePk)
        Dim databasePk As Integer
        ' CreateProfile hands back the key of the profile's first database in databasePk. That
        ' database is named Sales, which is why the package's Sales lands as Sales_1 later on.
        Dim targetPk As Integer = ToolkitDriver.CreateProfile(_Folder, databasePk)

        ' The answers are queued before ImportDatabase, because the call opens the wizard modally
        ' and does not return until the wizard and the message after it are closed.
        Using editor As New ProfileEditorDialog(targetPk)
            ' Drives the wizard twice through step 1. The wrong password must keep pnlStep1
            ' showing, and only the second attempt with the right password moves on to the options
            ' page, where the history box is ticked.
            _Driver.Expect(Sub(wizard)
                               ChoosePackage(wizard, package, "wrong")
                               ToolkitDriver.Find(Of Button)(wizard, "cmdNext").PerformClick()
                               Assert.True(ToolkitDriver.Find(Of Control)(wizard, "pnlStep1").Visible)
                               ChoosePackage(wizard, package, "secret")
                               ToolkitDriver.Find(Of Button)(wizard, "cmdNext").PerformClick()
                               ' Ticking the history box is what makes the single Clients history
                               ' row appear in the target profile. The second import below leaves
                               ' it unticked.
                               ToolkitDriver.Find(Of CheckBox)(wizard, "chkPackageIncludeHistory").Checked = True
                               ToolkitDriver.Find(Of Button)(wizard, "cmdNext").PerformClick()
                           End Sub)
            ' The message box the editor shows after the import is closed with OK.
            _Driver.Expect(ClientDriver.Press("OK"))
            editor.ImportDatabase()
        End Using

        ' The names come back sorted by db_name. For example, the target's own Sales stays, the
        ' package's Sales collides and becomes Sales_1, and Archive has no clash so it keeps its
        ' name.
        Assert.Equal({"Archive", "Sales", "Sales_1"}, DatabaseNames(targetPk))
        ' Every later check uses keys read from the target. The import gives tables, fields and
        ' indexes new keys, so keys from the source profile would not match.
        Dim salesPk As Integer = DatabaseKey(targetPk, "Sales_1")
        Using tables As New DBETablesBO(), fields As New DBEFieldsBO(), fileGroups As New DBEFileGroupsBO(), indexes As New DBEIndexesBO(), indexFields As New DBEIndexFieldsBO(), relationships As New DBERelationshipsBO(), history As New DBEHistoryBO(), procedures As New DBEProceduresBO()
            tables.GetAll(salesPk)
            ' DataTable.Select with an empty filter and "tbl_name" as the sort returns all rows in
            ' name order, so the array comparison does not depend on insert order.
            Assert.Equal({"Customers", "Orders"}, tables.CurrentDataTable.Select("", "tbl_name").Select(Function(r) CStr(r("tbl_name"))).ToArray())
            Assert.True(tables.MoveByTableNameAndSchema(salesPk, "Customers", "dbo"))
            Dim customersPk As Integer = tables.tbl_pk
            ' The imported table must sit in the default file group of Sales_1, not keep the file
            ' group key it had in the source database.
            Assert.Equal(fileGroups.GetDefaultFileGroup(salesPk), tables.tbl_filegroup)
            Assert.True(tables.MoveByTableNameAndSchema(salesPk, "Orders", "dbo"))
            Dim ordersPk As Integer = tables.tbl_pk
            fields.GetAll(customersPk)
            Assert.True(fields.MoveByFieldName(customersPk, "CustomerID"))
            Dim customerKey As Integer = fields.fld_pk
            fields.GetAll(ordersPk)
            Assert.True(fields.MoveByFieldName(ordersPk, "CustomerID"))
            ' customerKey and orderCustomer are the new field keys. The index and relationship
            ' checks below prove that those rows were remapped onto them.
            Dim orderCustomer As Integer = fields.fld_pk

            indexes.GetAll(customersPk)
            Assert.Equal("PK_Customers", indexes.idx_name)
            indexFields.GetAll(indexes.idx_pk)
            Assert.Equal(customerKey, indexFields.idf_fieldpk)
            relationships.FillByParentPrimaryKey(ordersPk)
            ' All four relationship columns are compared in one array: parent table and field must
            ' be Customers.CustomerID, and child table and field must be Orders.CustomerID, all in
            ' the new database.
            Assert.Equal({customersPk, customerKey, ordersPk, orderCustomer}, {relationships.rl_PrimaryKeyTable, relationships.rl_PrimaryKeyField, relationships.rl_ForeignKeyTable, relationships.rl_ForeignKeyField})
            history.GetAll(targetPk)
            Assert.Equal(1, history.Count)
            ' Compared as strings in one array: the old name Clients, the new Customers key as the
            ' object, and the key of Sales_1 as its parent.
            Assert.Equal({"Clients", customersPk.ToString(), salesPk.ToString()}, {history.dbh_oldname, history.dbh_typepk.ToString(), history.dbh_typeparentpk.ToString()})
            procedures.FillByParentPrimaryKey(salesPk)
            ' The procedure body comes through unchanged, including the CRLF between AS and the
            ' SELECT.
            Assert.Equal({"GetCustomers", "AS" & vbCrLf & "SELECT Name FROM dbo.Customers"}, {procedures.sp_name, procedures.sp_procedure})
        End Using

        ' One database, without the history, through the main window's Import with the source
        ' profile's window opened first and both chosen in turn from the open windows' links: a
        ' second copy of Archive, nothing else.
        _Driver.OpenEditor(sourcePk)
        ' The queued answer is for the dialog the OpenProfile link opens. The two tlmOpenProfiles
        ' clicks then switch between the open windows, and the target is picked last so its window
        ' is in front for the import.
        _Driver.Expect(ToolkitDriver.OpenProfile(targetPk))
        _Driver.ClickLink("tlmActions", "OpenProfile")
        _Driver.ClickLink("tlmOpenProfiles", sourcePk.ToString())
        _Driver.ClickLink("tlmOpenProfiles", targetPk.ToString())
        ' The ProfileOptions link is only checked here to show that a profile window is active in
        ' the main window.
        Assert.True(ToolkitDriver.Find(Of UI.Windows.Forms.ThemedLinkMenu)(_Driver.Main, "tlmActions").ItemCollection.Item("ProfileOptions").Visible)
        _Driver.Expect(Sub(wizard)
                           ChoosePackage(wizard, package, "secret")
                           ToolkitDriver.Find(Of Button)(wizard, "cmdNext").PerformClick()
                           ' Choosing Archive alone narrows the table list to its one table,
                           ' dbo.OldOrders. The history box is left as it is this time.
                           ToolkitDriver.Find(Of ComboBox)(wizard, "cboDatabases").SelectedItem = "Archive"
                           Assert.Equal({"dbo.OldOrders"}, ToolkitDriver.Find(Of ListView)(wizard, "lvTables").Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToArray())
                           ToolkitDriver.Find(Of Button)(wizard, "cmdNext").PerformClick()
                       End Sub)
        ' The menu item is a non-public property of the main window, reached through reflection.
        ' Clicking it runs the import into the profile whose window is in front.
        CType(GetType(DatabaseMain).GetProperty("mi_Profile_ImportDatabase", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(_Driver.Main), ToolStripItem).PerformClick()
        ' Archive is now taken by the first import, so the new copy becomes Archive_1. Sales and
        ' Sales_1 are untouched.
        Assert.Equal({"Archive", "Archive_1", "Sales", "Sales_1"}, DatabaseNames(targetPk))
        Using tables As New DBETablesBO(), history As New DBEHistoryBO()
            tables.GetAll(DatabaseKey(targetPk, "Archive_1"))
            Assert.Equal("OldOrders", tables.tbl_name)
            history.GetAll(targetPk)
            ' Still one history row: this import was not asked to bring history, so only the row
            ' from the first import remains.
            Assert.Equal(1, history.Count)
        End Using

        ' Both databases merged into one that is there, as the editor merges its framework
        ' packages: every table, with the key index and the relationship.
        Using wizard As New ImportDatabaseWizard(targetPk, package, "secret", databasePk)
            ' The constructor already holds the package, its password and the key of an existing
            ' database, so the queued answer does nothing and the wizard runs through to the merge
            ' on its own.
            _Driver.Expect(Sub(form) Return)
            wizard.ShowDialog()
        End Using
        Using tables As New DBETablesBO(), indexes As New DBEIndexesBO(), relationships As New DBERelationshipsBO()
            tables.GetAll(databasePk)
            ' Merging both package databases into the target's own Sales yields Customers and
            ' Orders from Sales and OldOrders from Archive, side by side.
            Assert.Equal({"Customers", "OldOrders", "Orders"}, tables.CurrentDataTable.Select("", "tbl_name").Select(Function(r) CStr(r("tbl_name"))).ToArray())
            indexes.GetAll(tables.GetTablePK(databasePk, "Customers"))
            Assert.Equal("PK_Customers", indexes.idx_name)
            relationships.FillByParentPrimaryKey(tables.GetTablePK(databasePk, "Orders"))
            ' Exactly one relationship on Orders, so the merge does not duplicate
            ' FK_Orders_Customers.
            Assert.Equal(1, relationships.Count)
        End Using
    End Sub

    ''' <summary>
    ''' Returns the profile's database names sorted by db_name, ready for array comparison.
    ''' </summary>
    Private Shared Function DatabaseNames(ByVal ProfilePK As Integer) As String()
        Using databases As New DBEDatabasesBO()
            databases.GetAll(ProfilePK)
            Return databases.CurrentDataTable.Select("", "db_name").Select(Function(r) CStr(r("db_name"))).ToArray()
        End Using
    End Function

    ''' <summary>
    ''' Looks the database up by exact name through a DataTable filter. Indexing the result with (0)
    ''' throws IndexOutOfRangeException when no database has that name.
    ''' </summary>
    Private Shared Function DatabaseKey(ByVal ProfilePK As Integer, ByVal Name As String) As Integer
        Using databases As New DBEDatabasesBO()
            databases.GetAll(ProfilePK)
            Return CInt(databases.CurrentDataTable.Select("db_name = '" & Name & "'")(0)("db_pk"))
        End Using
    End Function

    ''' <summary>
    ''' A package whose relationship has lost its name still comes in, and the broken rule is reported
    ''' in the HTML page the wizard writes to the temporary folder.
    ''' </summary>
    <Fact>
    Public Sub BrokenRulesOfAnImportAreReportedInAPage()
        ' The source package is unpacked, edited and repacked so the import meets a relationship
        ' with an empty name.
        Dim sourcePk As Integer = CreateSourceProfile()
        Dim package As String = BuildPackage(sourcePk)
        Dim files As String = Path.Combine(_Folder, "files")
        ' The package is opened with its password, and every file is extracted flat into one
        ' folder so Relationships.xml can be edited in place.
        Using original As New PackageFile(package, True, False, "secret", CompressionType.Unknown)
            original.ExtractAllFiles(PackageExtractionType.SingleFolder, files, True)
        End Using
        Dim relationships As New DataTable()
        ' The source profile has one relationship, so row 0 is FK_Orders_Customers. Its name is
        ' blanked.
        relationships.ReadXml(Path.Combine(files, "Relationships.xml"))
        relationships.Rows(0)("rl_name") = ""
        ' The file is written back with its schema inline, so the relationship table can be read
        ' back with its columns from this file alone.
        relationships.WriteXml(Path.Combine(files, "Relationships.xml"), XmlWriteMode.WriteSchema)
        ' A new package at broken.pkg is built from the edited files with the same password.
        package = Path.Combine(_Folder, "broken.pkg")
        Using broken As New PackageFile(package, True, True, "secret", CompressionType.Unknown)
            broken.AddFiles(Directory.GetFiles(files))
        End Using
        ' The HTML files already in the temporary folder are recorded first. The page this import
        ' writes is then the one new file, and Single fails if there are none or several.
        Dim before As String() = Directory.GetFiles(Path.GetTempPath(), "*.html")
        Dim databasePk As Integer
        Dim targetPk As Integer = ToolkitDriver.CreateProfile(_Folder, databasePk)

        Using editor As New ProfileEditorDialog(targetPk)
            _Driver.Expect(Sub(wizard)
                               ChoosePackage(wizard, package, "secret")
                               ToolkitDriver.Find(Of Button)(wizard, "cmdNext").PerformClick()
                               ' The two Next clicks pass the package and options pages with no
                               ' option changed.
                               ToolkitDriver.Find(Of Button)(wizard, "cmdNext").PerformClick()
                           End Sub)
            editor.ImportDatabase()
        End Using

        Using imported As New DBETablesBO(), importedRelationships As New DBERelationshipsBO()
            ' The broken rule does not stop the import: both tables of Sales_1 arrive.
            imported.GetAll(DatabaseKey(targetPk, "Sales_1"))
            Assert.Equal(2, imported.Count)
            importedRelationships.FillByParentPrimaryKey(imported.GetTablePK(DatabaseKey(targetPk, "Sales_1"), "Orders"))
            ' The relationship is stored with its empty name rather than dropped.
            Assert.Equal("", importedRelationships.rl_name)
        End Using
        ' The set difference against the earlier listing isolates the report page written by this
        ' import.
        Dim page As String = File.ReadAllText(Directory.GetFiles(Path.GetTempPath(), "*.html").Except(before).Single())
        Assert.StartsWith("<html>", page)
        Assert.Contains("A value is required.", page)
        ' The page closes its table and body and ends with a newline, so the report is a complete
        ' document.
        Assert.EndsWith("</table></body></html>" & Environment.NewLine, page)
    End Sub

    ''' <summary>
    ''' Fills step 1 for a package import: the database type, the file path and the password. The
    ''' caller presses Next itself.
    ''' </summary>
    Private Shared Sub ChoosePackage(ByVal Wizard As Form, ByVal Package As String, ByVal Password As String)
        ToolkitDriver.Find(Of UI.Windows.Forms.ComboBox)(Wizard, "cboDatabaseTypes").SelectedValue = DatabaseType.Package
        ToolkitDriver.Find(Of Control)(Wizard, "txtPackageFile").Text = Package
        ToolkitDriver.Find(Of Control)(Wizard, "txtPackagePassword").Text = Password
    End Sub

    ''' <summary>
    ''' A profile of two databases: Sales with Customers (key CustomerID, its key index),
    ''' Orders (CustomerID related to the customer) and a procedure, and Archive with one table;
    ''' Customers was once named Clients; a data set of customers and a script are for Sales.
    ''' </summary>
    Private Function CreateSourceProfile() As Integer
        ' CreateProfile returns the profile key and puts the key of its first database, Sales, in
        ' salesPk.
        Dim salesPk As Integer
        Dim profilePk As Integer = ToolkitDriver.CreateProfile(_Folder, salesPk)
        Dim customersPk As Integer = CreateTable(salesPk, "Customers")
        Dim ordersPk As Integer = CreateTable(salesPk, "Orders")
        Dim customerKey As Integer = ToolkitDriver.CreateField(customersPk, "CustomerID", True)
        ToolkitDriver.CreateField(customersPk, "Name", False)
        ToolkitDriver.CreateField(ordersPk, "OrderID", True)
        Dim orderCustomer As Integer = ToolkitDriver.CreateField(ordersPk, "CustomerID", False)

        ' Each row below is made with NewRow, filled and saved, and Save must report Success
        ' before the next row relies on its new key.
        Using indexes As New DBEIndexesBO(), indexFields As New DBEIndexFieldsBO(), relationships As New DBERelationshipsBO(), history As New DBEHistoryBO(), databases As New DBEDatabasesBO(), procedures As New DBEProceduresBO(), data As New DBEDeploymentDataBO(), scripts As New DBEScriptsBO()
            indexes.NewRow()
            indexes.idx_tbl_pk = customersPk
            indexes.idx_name = "PK_Customers"
            indexes.idx_clustered = True
            indexes.idx_unique = True
            Assert.Equal(SaveUndoResult.Success, indexes.Save())
            indexFields.NewRow()
            ' idx_pk is read right after Save, so the index field points at the index just saved.
            indexFields.idf_idx_pk = indexes.idx_pk
            indexFields.idf_fieldpk = customerKey
            Assert.Equal(SaveUndoResult.Success, indexFields.Save())
            relationships.NewRow()
            ' The relationship is stored under the Orders table. This is why
            ' FillByParentPrimaryKey(ordersPk) finds it in the import tests.
            relationships.rl_tbl_pk = ordersPk
            relationships.rl_name = "FK_Orders_Customers"
            relationships.rl_PrimaryKeyTable = customersPk
            relationships.rl_PrimaryKeyField = customerKey
            relationships.rl_ForeignKeyTable = ordersPk
            relationships.rl_ForeignKeyField = orderCustomer
            Assert.Equal(SaveUndoResult.Success, relationships.Save())
            ' Records that Customers was once named Clients. The package import with history
            ' checks for this row under its new keys.
            history.CreateHistoryEntry("Clients", DBEObjectType.Table, profilePk, customersPk, salesPk, DBEHistoryType.ModifyObject, True)
            procedures.NewRow()
            procedures.sp_db_pk = salesPk
            procedures.sp_name = "GetCustomers"
            procedures.sp_procedure = "AS" & vbCrLf & "SELECT Name FROM dbo.Customers"
            Assert.Equal(SaveUndoResult.Success, procedures.Save())
            ' A deployment data set and a script tied to Sales also go into the profile, so they
            ' are part of the package BuildPackage writes.
            data.NewRow()
            data.dd_dbe_pk = profilePk
            data.dd_database = salesPk
            data.dd_table = customersPk
            data.dd_name = "Customers"
            Assert.Equal(SaveUndoResult.Success, data.Save())
            scripts.NewRow()
            scripts.sc_dbe_pk = profilePk
            scripts.sc_db_ToExecuteOn = salesPk
            scripts.sc_Description = "Count the customers"
            scripts.sc_Sql = "SELECT COUNT(*) FROM dbo.Customers"
            Assert.Equal(SaveUndoResult.Success, scripts.Save())
            ' Archive is added as the profile's second database. Its db_pk is read after Save to
            ' put OldOrders in it.
            databases.NewRow()
            databases.db_dbe_pk = profilePk
            databases.db_name = "Archive"
            Assert.Equal(SaveUndoResult.Success, databases.Save())
            ToolkitDriver.CreateField(CreateTable(databases.db_pk, "OldOrders"), "OrderID", True)
        End Using
        Return profilePk
    End Function

    ''' <summary>
    ''' A table in the database's default file group, as the table dialog makes it.
    ''' </summary>
    Private Shared Function CreateTable(ByVal DatabasePK As Integer, ByVal Name As String) As Integer
        ' The table made by the driver is reloaded and given the database's default file group,
        ' then saved again. The import tests compare file groups against this default.
        Dim tablePk As Integer = ToolkitDriver.CreateTable(DatabasePK, Name, False)
        Using tables As New DBETablesBO(), fileGroups As New DBEFileGroupsBO()
            tables.FillByPrimaryKey(tablePk)
            tables.tbl_filegroup = fileGroups.GetDefaultFileGroup(DatabasePK)
            Assert.Equal(SaveUndoResult.Success, tables.Save())
        End Using
        Return tablePk
    End Function

    ''' <summary>
    ''' The profile's package, written by the editor's own packager; returns its path.
    ''' </summary>
    Private Shared Function BuildPackage(ByVal ProfilePK As Integer) As String
        ' The editor's non-public packaging method is called through reflection with True and must
        ' return True. The package path is then read from the profile's package location and name.
        Using editor As New ProfileEditorDialog(ProfilePK)
            Assert.True(CBool(GetType(ProfileEditorDialog).GetMethod("PackageProfileForInstall", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(editor, New Object() {True})))
        End Using
        Using profile As New DBEProfileBO()
            profile.FillByPrimaryKey(ProfilePK)
            Return Path.Combine(profile.dbe_packagelocation, profile.dbe_packagename)
        End Using
    End Function

#End Region

#Region " SQL Server "

    ''' <summary>
    ''' A database on the stand-in through the SMO stand-in: the server list names the stand-in,
    ''' Windows security is refused with the login message and a SQL login taken; the chosen
    ''' tables come with their fields, key, index and relationship, and the views, procedures
    ''' (a parameter list in parentheses kept whole) and functions as the options say.
    ''' </summary>
    <Fact>
    Public Sub SqlServerDatabaseImportedThroughTheEditor()
        ' Eight hex characters of a new GUID keep the database name unique on the shared server,
        ' so runs do not collide.
        Dim source As String = "SqlSource" & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' The server address uses the "host,port" form, with the port read from SQL_STANDIN_PORT.
        Dim server As String = "127.0.0.1," & Environment.GetEnvironmentVariable("SQL_STANDIN_PORT")
        ' Each statement runs as its own batch on one connection. USE carries over to the later
        ' statements, and CREATE VIEW and CREATE PROCEDURE must each be first in their batch in
        ' SQL Server.
        ExecuteOnStandIn("CREATE DATABASE [" & source & "]", _
            "USE [" & source & "]", _
            "CREATE TABLE dbo.Customers (CustomerID int IDENTITY(1,1) NOT NULL PRIMARY KEY, Name nvarchar(50) NOT NULL, Created datetime NULL)", _
            "CREATE TABLE dbo.Orders (OrderID int IDENTITY(1,1) NOT NULL PRIMARY KEY, CustomerID int NOT NULL, Amount decimal(18,2) NULL)", _
            "ALTER TABLE dbo.Orders ADD CONSTRAINT FK_Orders_Customers FOREIGN KEY (CustomerID) REFERENCES dbo.Customers (CustomerID)", _
            "CREATE INDEX IX_Orders_CustomerID ON dbo.Orders (CustomerID)", _
            "CREATE TABLE dbo.Notes (NoteID int NOT NULL PRIMARY KEY, Body nvarchar(max) NULL)", _
            "CREATE VIEW dbo.CustomerOrders AS SELECT c.Name, o.Amount FROM dbo.Customers c INNER JOIN dbo.Orders o ON o.CustomerID = c.CustomerID", _
            "CREATE PROCEDURE dbo.GetCustomers (@Name nvarchar(50)) AS SELECT * FROM dbo.Customers WHERE Name = @Name")
        Dim databasePk As Integer
        Dim profilePk As Integer = ToolkitDriver.CreateProfile(_Folder, databasePk)

        Using editor As New ProfileEditorDialog(profilePk)
            ' The answer waits until the server search has filled cboServers before it picks the
            ' server.
            _Driver.Expect(WhenServersListed("cboServers", Sub(wizard)
                               Dim servers As ComboBox = ToolkitDriver.Find(Of ComboBox)(wizard, "cboServers")
                               Assert.Contains(server, servers.Items.Cast(Of Object)().Select(Function(i) i.ToString()))
                               servers.SelectedItem = server
                               ' Next with Windows security still ticked must leave pnlStep1
                               ' showing. The SQL login is filled in only after that refusal.
                               ToolkitDriver.Find(Of Button)(wizard, "cmdNext").PerformClick()
                               Assert.True(ToolkitDriver.Find(Of Control)(wizard, "pnlStep1").Visible)
                               ToolkitDriver.Find(Of CheckBox)(wizard, "chkWindowsIntegrated").Checked = False
                               ToolkitDriver.Find(Of Control)(wizard, "txtSQLUserName").Text = "sa"
                               ToolkitDriver.Find(Of Control)(wizard, "txtSQLPassword").Text = "standin"
                               ToolkitDriver.Find(Of Button)(wizard, "cmdNext").PerformClick()
                               ToolkitDriver.Find(Of ComboBox)(wizard, "cboDatabases").SelectedItem = source
                               Dim tables As ListView = ToolkitDriver.Find(Of ListView)(wizard, "lvTables")
                               ' Sorted before comparing, since the list order is not checked.
                               ' Notes is then unticked, so only Customers and Orders should be
                               ' imported.
                               Assert.Equal({"dbo.Customers", "dbo.Notes", "dbo.Orders"}, tables.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).OrderBy(Function(t) t).ToArray())
                               tables.Items.Cast(Of ListViewItem)().Single(Function(i) i.Text = "dbo.Notes").Checked = False
                               ToolkitDriver.Find(Of Button)(wizard, "cmdNext").PerformClick()
                           End Sub))
            _Driver.Expect(ClientDriver.Press("OK"))
            editor.ImportDatabase()
        End Using

        ' The imported database takes the source database's name.
        Dim importedPk As Integer = DatabaseKey(profilePk, source)
        Using tables As New DBETablesBO(), fields As New DBEFieldsBO(), indexes As New DBEIndexesBO(), relationships As New DBERelationshipsBO(), views As New DBEViewsBO(), procedures As New DBEProceduresBO()
            tables.GetAll(importedPk)
            Assert.Equal({"Customers", "Orders"}, tables.CurrentDataTable.Select("", "tbl_name").Select(Function(r) CStr(r("tbl_name"))).ToArray())
            Dim customersPk As Integer = tables.GetTablePK(importedPk, "Customers")
            Dim ordersPk As Integer = tables.GetTablePK(importedPk, "Orders")
            fields.GetAll(customersPk)
            ' From "int IDENTITY(1,1) NOT NULL PRIMARY KEY", CustomerID must come in as both
            ' identity and primary key.
            Assert.True(fields.MoveByFieldName(customersPk, "CustomerID") AndAlso fields.fld_identity AndAlso fields.fld_primarykey)
            Dim customerKey As Integer = fields.fld_pk
            ' nvarchar(50) NOT NULL gives a size of 50 and no nulls allowed.
            Assert.True(fields.MoveByFieldName(customersPk, "Name") AndAlso fields.fld_size = 50 AndAlso Not fields.fld_allownull)
            indexes.GetAll(ordersPk)
            ' The index is looked for by name among all of Orders' indexes, so other indexes on
            ' the table do not affect the check.
            Assert.Contains("IX_Orders_CustomerID", indexes.CurrentDataTable.Select().Select(Function(r) CStr(r("idx_name"))))
            relationships.FillByParentPrimaryKey(ordersPk)
            ' The foreign key from the server becomes a relationship on the imported Customers
            ' table and its CustomerID field key.
            Assert.Equal({customersPk, customerKey}, {relationships.rl_PrimaryKeyTable, relationships.rl_PrimaryKeyField})
            views.GetAll(importedPk)
            Assert.Equal("CustomerOrders", views.vw_name)
            procedures.GetAll(importedPk, False, False, "")
            ' The stored text starts at the parameter list. For example, "CREATE PROCEDURE
            ' dbo.GetCustomers (@Name nvarchar(50)) AS ..." is stored from "(@Name" on, with the
            ' parentheses kept.
            Assert.Equal({"GetCustomers", "(@Name nvarchar(50)) AS SELECT * FROM dbo.Customers WHERE Name = @Name"}, {procedures.sp_name, procedures.sp_procedure})
        End Using
    End Sub

    ''' <summary>
    ''' Answers the dialog once its search has listed the servers in the combo box (in place of
    ''' the "please wait..." or "Loading servers..." entry).
    ''' </summary>
    Private Shared Function WhenServersListed(ByVal ComboName As String, ByVal Answer As Action(Of Form)) As Action(Of Form)
        ' A Windows Forms Timer ticks on the dialog's UI thread every 200 ms while the modal loop
        ' runs. Text such as "Loading servers..." keeps it polling, and it stops before calling
        ' Answer so the answer runs only once.
        Return Sub(wizard)
                   Dim poll As New Timer() With {.Interval = 200}
                   AddHandler poll.Tick, Sub()
                                             If Not ToolkitDriver.Find(Of ComboBox)(wizard, ComboName).Text.EndsWith("...") Then
                                                 poll.Stop()
                                                 Answer(wizard)
                                             End If
                                         End Sub
                   poll.Start()
               End Sub
    End Function

    ''' <summary>
    ''' All statements share one connection and run in the order given, so a USE statement applies
    ''' to everything after it.
    ''' </summary>
    Private Shared Sub ExecuteOnStandIn(ByVal ParamArray Statements() As String)
        Using connection As New SqlClient.SqlConnection("Data Source=127.0.0.1," & Environment.GetEnvironmentVariable("SQL_STANDIN_PORT") & ";User ID=sa;Password=standin")
            connection.Open()
            For Each statement As String In Statements
                Using command As New SqlClient.SqlCommand(statement, connection)
                    command.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

#End Region

#Region " Access and Visual FoxPro "

    ''' <summary>
    ''' Access and Visual FoxPro files need Windows' OLE DB providers: a file of the wrong kind and
    ''' a file of the right kind both end in the wizard's own message, on step 1.
    ''' </summary>
    <Fact>
    Public Sub AccessAndFoxProEndInTheWizardsMessage()
        ' The profile starts with one database, and the final count shows that none of the failed
        ' attempts added another.
        Dim databasePk As Integer
        Dim profilePk As Integer = ToolkitDriver.CreateProfile(_Folder, databasePk)
        Dim shown As New List(Of String)

        Using editor As New ProfileEditorDialog(profilePk)
            _Driver.Expect(Sub(wizard)
                               ' Three attempts, each naming a database type, its path box and a
                               ' file name: a .txt given as Access, an empty .mdb, and an empty
                               ' .dbc for Visual FoxPro.
                               For Each attempt As String() In {New String() {"Access", "txtAccessDatabase", "orders.txt"}, New String() {"Access", "txtAccessDatabase", "orders.mdb"}, New String() {"VisualFoxPro", "txtVFPDatabase", "orders.dbc"}}
                                   Dim file As String = Path.Combine(_Folder, attempt(2))
                                   ' An empty file is written so the path exists when the wizard
                                   ' reads it.
                                   System.IO.File.WriteAllText(file, "")
                                   ' The type name is turned into the DatabaseType value with
                                   ' Enum.Parse.
                                   ToolkitDriver.Find(Of UI.Windows.Forms.ComboBox)(wizard, "cboDatabaseTypes").SelectedValue = [Enum].Parse(GetType(DatabaseType), attempt(0))
                                   ToolkitDriver.Find(Of Control)(wizard, attempt(1)).Text = file
                                   ToolkitDriver.Find(Of Button)(wizard, "cmdNext").PerformClick()
                                   ' Every attempt must leave the wizard on step 1, and the loop
                                   ' then tries the next file.
                                   Assert.True(ToolkitDriver.Find(Of Control)(wizard, "pnlStep1").Visible)
                               Next
                               ' Cancel ends the wizard once all three attempts have been made.
                               ToolkitDriver.Find(Of Button)(wizard, "cmdCancel").PerformClick()
                           End Sub)
            ' Three message answers are queued, one per attempt. Each records the message text and
            ' closes it with OK.
            For i As Integer = 1 To 3
                _Driver.Expect(Sub(message)
                                   shown.Add(message.Text)
                                   ClientDriver.Press("OK")(message)
                               End Sub)
            Next
            editor.ImportDatabase()
        End Using

        Assert.Equal(3, shown.Count)
        ' Both Access attempts give the same message, whether the file had the wrong kind or the
        ' right one, while the Visual FoxPro attempt gives a different text.
        Assert.Equal(shown(0), shown(1))
        Assert.NotEqual(shown(1), shown(2))
        Using databases As New DBEDatabasesBO()
            databases.GetAll(profilePk)
            Assert.Equal(1, databases.Count)
        End Using
    End Sub

#End Region

#Region " Security and messaging tables "

    ''' <summary>
    ''' The nine SFS table names Security.pkg brings. They are merged with the other names and
    ''' sorted for the table list check.
    ''' </summary>
    Private Shared ReadOnly SecurityTables As String() = {"SFSPermissions", "SFSPreferences", "SFSRestrictionItems", "SFSRestrictions", "SFSRoles", "SFSRolesXPermissions", "SFSUsers", "SFSUsersXPermissions", "SFSUsersXRoles"}

    ''' <summary>
    ''' The packages that ship with the toolkit, where setup places them (DBEMod.GetCommonFolder).
    ''' </summary>
    Friend Shared Sub PlaceFrameworkPackages()
        ' Builds the path five directory levels above the test's base directory, into
        ' VelmeNexZennoRiaData\src, where the two packages are read from.
        Dim source As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "..", "VelmeNexZennoRiaData", "src"))
        For Each name As String In {"Security.pkg", "ZennoRiaMessaging.pkg"}
            ' GetCommonFolder's result is joined to the file name by plain concatenation, so it
            ' has to end in a separator. Existing copies are overwritten.
            File.Copy(Path.Combine(source, name), DBEMod.GetCommonFolder() & name, True)
        Next
    End Sub

    ''' <summary>
    ''' Import Security Tables merges Security.pkg into the chosen database: its nine tables in the
    ''' database's default file group, their relationships on the new keys, and its two views.
    ''' Asked again, the set that is there stays when the question is answered No and is replaced
    ''' on Yes; Import Messaging Tables adds MessageItems and MessageLanguages beside them.
    ''' </summary>
    <Fact>
    Public Sub SecurityAndMessagingTablesImportedFromTheCommonFolder()
        ' The packages must be in the common folder before ImportSecurity or ImportMessaging look
        ' for them.
        PlaceFrameworkPackages()
        Dim databasePk As Integer
        Dim profilePk As Integer = ToolkitDriver.CreateProfile(_Folder, databasePk)
        CreateTable(databasePk, "Customers")

        Using editor As New ProfileEditorDialog(profilePk)
            ' First import: the database picker is answered, and the wizard runs without input. No
            ' question is queued, since the security tables are not there yet.
            _Driver.Expect(PickDatabase(databasePk))
            _Driver.Expect(Sub(wizard) Return)
            editor.ImportSecurity()
            ' Keys of the nine SFS tables, kept to compare with the later runs.
            Dim firstKeys As Integer() = SecurityTableKeys(databasePk)
            Assert.Equal(9, firstKeys.Length)

            _Driver.Expect(PickDatabase(databasePk))
            ' With the tables present the editor asks first. No keeps the set: the keys stay
            ' identical and no wizard answer is needed.
            _Driver.Expect(ClientDriver.Press("No"))
            editor.ImportSecurity()
            Assert.Equal(firstKeys, SecurityTableKeys(databasePk))

            _Driver.Expect(PickDatabase(databasePk))
            ' Yes replaces the set: still nine SFS tables, but none of the new keys matches a
            ' first-run key.
            _Driver.Expect(ClientDriver.Press("Yes"))
            _Driver.Expect(Sub(wizard) Return)
            editor.ImportSecurity()
            Assert.Equal(9, SecurityTableKeys(databasePk).Length)
            Assert.Empty(SecurityTableKeys(databasePk).Intersect(firstKeys))

            _Driver.Expect(PickDatabase(databasePk))
            _Driver.Expect(Sub(wizard) Return)
            ' ImportMessaging goes through the same picker and a self-running wizard, adding the
            ' two message tables.
            editor.ImportMessaging()
        End Using

        Using tables As New DBETablesBO(), fileGroups As New DBEFileGroupsBO(), views As New DBEViewsBO(), relationships As New DBERelationshipsBO()
            tables.GetAll(databasePk)
            ' The expected list is Customers, the two message tables and the nine security tables
            ' in ordinal order, compared with the table names sorted by tbl_name.
            Assert.Equal({"Customers", "MessageItems", "MessageLanguages"}.Concat(SecurityTables).OrderBy(Function(n) n, StringComparer.Ordinal).ToArray(), tables.CurrentDataTable.Select("", "tbl_name").Select(Function(r) CStr(r("tbl_name"))).ToArray())
            ' Every table, including Customers, is in the database's default file group.
            Assert.All(tables.CurrentDataTable.Select(), Sub(r) Assert.Equal(fileGroups.GetDefaultFileGroup(databasePk), CInt(r("tbl_filegroup"))))
            views.GetAll(databasePk)
            Assert.Equal({"SFSUserPermissionInfo", "SFSUserRolePermissionInfo"}, views.CurrentDataTable.Select("", "vw_name").Select(Function(r) CStr(r("vw_name"))).ToArray())
            Dim usersPk As Integer = tables.GetTablePK(databasePk, "SFSUsers")
            relationships.FillByParentPrimaryKey(tables.GetTablePK(databasePk, "SFSUsersXRoles"))
            ' SFSUsersXRoles must have a relationship whose parent is the new SFSUsers key.
            Assert.Contains(usersPk, relationships.CurrentDataTable.Select().Select(Function(r) CInt(r("rl_PrimaryKeyTable"))))
        End Using
    End Sub

    ''' <summary>
    ''' Keys of the tables whose names start with SFS, using the DataTable LIKE filter.
    ''' </summary>
    Private Shared Function SecurityTableKeys(ByVal DatabasePK As Integer) As Integer()
        Using tables As New DBETablesBO()
            tables.GetAll(DatabasePK)
            Return tables.CurrentDataTable.Select("tbl_name LIKE 'SFS%'").Select(Function(r) CInt(r("tbl_pk"))).ToArray()
        End Using
    End Function

    ''' <summary>
    ''' Chooses the database in the editor's database picker.
    ''' </summary>
    Private Shared Function PickDatabase(ByVal DatabasePK As Integer) As Action(Of Form)
        ' Selects the database by key in cboDatabase and confirms with OK.
        Return Sub(dialog)
                   ToolkitDriver.Find(Of UI.Windows.Forms.ComboBox)(dialog, "cboDatabase").SelectedValue = DatabasePK
                   ToolkitDriver.Find(Of Button)(dialog, "cmdOK").PerformClick()
               End Sub
    End Function

#End Region

#Region " Deployment data "

    ''' <summary>
    ''' The deployment data wizard from the editor's toolbar: security data of two of a source
    ''' database's projects (a server that is not there refused first) for a destination that
    ''' lacks the security tables, which Security.pkg brings first; six data sets, each on its
    ''' imported table, with the projects' selection criteria and the source connection (the
    ''' server chosen again through the server list), as the editor's properties dialog shows it.
    ''' </summary>
    <Fact>
    Public Sub DeploymentDataWizardMakesTheSecurityDataSets()
        PlaceFrameworkPackages()
        Dim source As String = "SecuritySource" & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' Keys come back in name order: Alpha, Beta, Gamma. In a new table Gamma was inserted
        ' first, so it is key 1 and the array is {2, 3, 1}.
        Dim projects As Integer() = CreateSecuritySource(source)
        Dim databasePk As Integer
        Dim profilePk As Integer = ToolkitDriver.CreateProfile(_Folder, databasePk)
        ' Captured by the first answer so the handler on the import dialog can close the wizard
        ' later.
        Dim wizard As Form = Nothing
        Dim server As String = "127.0.0.1," & Environment.GetEnvironmentVariable("SQL_STANDIN_PORT")

        Using editor As New ProfileEditorDialog(profilePk)
            _Driver.Expect(Sub(dialog)
                               wizard = dialog
                               ClientDriver.FindButton(dialog, "Next >").PerformClick()
                               ToolkitDriver.Find(Of RadioButton)(dialog, "rbSecurity").Checked = True
                               ClientDriver.FindButton(dialog, "Next >").PerformClick()
                               ' The source page comes filled with the server address.
                               Assert.Equal(server, ToolkitDriver.Find(Of Control)(dialog, "txtServerorFileName").Text)
                               ' Port 1 has no server, so Next is refused and the source page
                               ' stays up, with cboSourceDatabase still visible.
                               ToolkitDriver.Find(Of Control)(dialog, "txtServerorFileName").Text = "127.0.0.1,1"
                               ToolkitDriver.Find(Of Control)(dialog, "cboSourceDatabase").Text = source
                               ClientDriver.FindButton(dialog, "Next >").PerformClick()
                               Assert.True(ToolkitDriver.Find(Of Control)(dialog, "cboSourceDatabase").Visible)
                               ' The browse button opens the server list, answered by the second
                               ' queued answer. The field then shows the right address again.
                               ToolkitDriver.Find(Of Button)(dialog, "cmdServerOrFileName").PerformClick()
                               Assert.Equal(server, ToolkitDriver.Find(Of Control)(dialog, "txtServerorFileName").Text)
                               ClientDriver.FindButton(dialog, "Next >").PerformClick()
                               ToolkitDriver.Find(Of UI.Windows.Forms.ComboBox)(dialog, "cboDestinationDB").SelectedValue = databasePk
                               ClientDriver.FindButton(dialog, "Next >").PerformClick()
                               Dim list As ListView = ToolkitDriver.Find(Of ListView)(dialog, "lstProjects")
                               ' The projects are listed by name. Alpha (item 0) and Gamma (item
                               ' 2) are ticked.
                               Assert.Equal({"Alpha", "Beta", "Gamma"}, list.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToArray())
                               list.Items(0).Checked = True
                               list.Items(2).Checked = True
                               ClientDriver.FindButton(dialog, "Finish").PerformClick()
                           End Sub)
            _Driver.Expect(WhenServersListed("cboSQLServers", Sub(browse)
                                                                  ToolkitDriver.Find(Of ComboBox)(browse, "cboSQLServers").SelectedItem = server
                                                                  ToolkitDriver.Find(Of Button)(browse, "cmdOK").PerformClick()
                                                              End Sub))
            ' The import of Security.pkg runs by itself; the wizard is closed once it is done.
            _Driver.Expect(Sub(import) AddHandler import.FormClosed, Sub() wizard.BeginInvoke(New Action(AddressOf wizard.Close)))
            ' The toolbar button is a non-public property of the editor, reached through
            ' reflection.
            GetType(ProfileEditorDialog).GetProperty("cmdPackageWizard", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(editor).PerformClick()
        End Using

        Using data As New DBEDeploymentDataBO(), tables As New DBETablesBO()
            data.GetAll(profilePk)
            tables.GetAll(databasePk)
            Dim rows As DataRow() = data.CurrentDataTable.Select("", "dd_name")
            Assert.Equal({"Security Context Restrictions", "Security Permissions", "Security Preferences", "Security Roles", "Security Users", "Security Users XPermissions"}, rows.Select(Function(r) CStr(r("dd_name"))).ToArray())
            ' The criteria OR one clause per ticked project. With keys {2, 3, 1}, Alpha and Gamma
            ' give "(pm_sproj_pk=2) OR (pm_sproj_pk=1)".
            Dim criteria As String = String.Format("(pm_sproj_pk={0}) OR (pm_sproj_pk={1})", projects(0), projects(2))
            Assert.Equal(criteria, CStr(rows(1)("dd_selectioncriteria")))
            ' For the users' permissions, rows(5) in name order, each project becomes a subquery
            ' over sfspermissions instead of a direct key test.
            Assert.Equal(String.Format("(up_pm_pk IN (SELECT pm_pk FROM sfspermissions WHERE pm_sproj_pk = {0})) OR (up_pm_pk IN (SELECT pm_pk FROM sfspermissions WHERE pm_sproj_pk = {1}))", projects(0), projects(2)), CStr(rows(5)("dd_selectioncriteria")))
            ' The description names each chosen project with its key, for example "- Gamma (1)".
            Assert.Contains("- Gamma (" & projects(2) & ")", CStr(rows(1)("dd_desc")))
            For Each row As DataRow In rows
                ' The table comes from the last word of the data set name. "Security Permissions"
                ' gives SFSPermissions, and "XPermissions" is widened to UsersXPermissions, giving
                ' SFSUsersXPermissions.
                Assert.Equal(tables.GetTablePK(databasePk, "SFS" & CStr(row("dd_name")).Split(" "c).Last().Replace("XPermissions", "UsersXPermissions").Replace("UsersUsers", "Users")), CInt(row("dd_table")))
                ' Every data set targets the destination database with the MergeDelete merge type.
                Assert.Equal({databasePk, CInt(DBEDeploymentMergeType.MergeDelete)}, {CInt(row("dd_database")), CInt(row("dd_mergetype"))})
                Assert.Equal(source, CStr(row("dd_sourcedatabase")))
            Next

            ' The editor shows a data set in its properties dialog.
            _Driver.Expect(Sub(properties)
                               Assert.Equal("Security Permissions", ToolkitDriver.Find(Of Control)(properties, "txtName").Text)
                               Assert.Equal(criteria, ToolkitDriver.Find(Of Control)(properties, "txtSelect").Text)
                               Assert.Equal(CInt(rows(1)("dd_table")), CInt(ToolkitDriver.Find(Of UI.Windows.Forms.ComboBox)(properties, "cboTables").SelectedValue))
                               ToolkitDriver.Find(Of Button)(properties, "M4ButtonCancel1").PerformClick()
                           End Sub)
            Using editor As New ProfileEditorDialog(profilePk)
                ' The non-public method is invoked with the dd_pk of rows(1), which is Security
                ' Permissions in name order.
                GetType(ProfileEditorDialog).GetMethod("ShowDeploymentPackageProperties", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(editor, New Object() {CInt(rows(1)("dd_pk"))})
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' The deployment data wizard run with the data type it offers lists the source database's
    ''' message projects; its two data sets read the chosen project's rows from that live source,
    ''' so Deploy to Server (the package built first) deploys them to the destination database.
    ''' </summary>
    <Fact>
    Public Sub DeploymentDataWizardMessagingDataSetsDeployToTheServer()
        PlaceFrameworkPackages()
        Dim source As String = "MessagingSource" & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' The profile's database is renamed to this unique name, so the deployment writes to a
        ' database no other run uses.
        Dim destination As String = "Messaging" & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' Project 1, Shop, has one language and one item. Project 2, Common, has only an item, so
        ' picking Shop must bring Shop_Hello and deu and nothing of Common.
        ExecuteOnStandIn("CREATE DATABASE [" & source & "]", "USE [" & source & "]", _
            "CREATE TABLE MessageProjects (prj_pk int IDENTITY(1,1) NOT NULL PRIMARY KEY, prj_title nvarchar(255) NOT NULL, prj_type int NOT NULL)", _
            "CREATE TABLE MessageLanguages (lng_pk int IDENTITY(1,1) NOT NULL PRIMARY KEY, lng_prj_pk int NOT NULL, lng_codepage int NOT NULL, lng_isolanguage varchar(3) NULL)", _
            "CREATE TABLE MessageItems (msg_pk int IDENTITY(1,1) NOT NULL PRIMARY KEY, msg_prj_pk int NOT NULL, msg_type int NOT NULL, msg_key nvarchar(255) NOT NULL, msg_language int NOT NULL)", _
            "INSERT INTO MessageProjects (prj_title, prj_type) VALUES ('Shop', 2); INSERT INTO MessageProjects (prj_title, prj_type) VALUES ('Common', 1)", _
            "INSERT INTO MessageLanguages (lng_prj_pk, lng_codepage, lng_isolanguage) VALUES (1, 1031, 'deu')", _
            "INSERT INTO MessageItems (msg_prj_pk, msg_type, msg_key, msg_language) VALUES (1, 2, 'Shop_Hello', 1031); INSERT INTO MessageItems (msg_prj_pk, msg_type, msg_key, msg_language) VALUES (2, 2, 'Common_Yes', 1033)")
        Dim databasePk As Integer
        Dim profilePk As Integer = ToolkitDriver.CreateProfile(_Folder, databasePk)
        Dim wizard As Form = Nothing
        Using databases As New DBEDatabasesBO()
            databases.FillByPrimaryKey(databasePk)
            databases.db_name = destination
            Assert.Equal(SaveUndoResult.Success, databases.Save())
        End Using

        Using editor As New ProfileEditorDialog(profilePk)
            _Driver.ExpectForm(Of Form)(Sub(dialog)
                                            wizard = dialog
                                            ClientDriver.FindButton(dialog, "Next >").PerformClick()
                                            ' Two Next clicks pass the first pages with the data
                                            ' type left as the wizard offers it.
                                            ClientDriver.FindButton(dialog, "Next >").PerformClick()
                                            ToolkitDriver.Find(Of Control)(dialog, "cboSourceDatabase").Text = source
                                            ClientDriver.FindButton(dialog, "Next >").PerformClick()
                                            ToolkitDriver.Find(Of UI.Windows.Forms.ComboBox)(dialog, "cboDestinationDB").SelectedValue = databasePk
                                            ClientDriver.FindButton(dialog, "Next >").PerformClick()
                                            Dim list As ListView = ToolkitDriver.Find(Of ListView)(dialog, "lstProjects")
                                            ' Listed by title, so item 1 is Shop.
                                            Assert.Equal({"Common", "Shop"}, list.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToArray())
                                            list.Items(1).Checked = True
                                            ClientDriver.FindButton(dialog, "Finish").PerformClick()
                                        End Sub)
            _Driver.Expect(Sub(import) AddHandler import.FormClosed, Sub() wizard.BeginInvoke(New Action(AddressOf wizard.Close)))
            GetType(ProfileEditorDialog).GetProperty("cmdPackageWizard", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(editor).PerformClick()
        End Using
        ' No error may have been recorded by the driver while the dialogs were answered.
        Assert.Null(_Driver.DialogError)
        Using data As New DBEDeploymentDataBO()
            data.GetAll(profilePk)
            Dim live As Integer = DBEDeploymentDataImportType.FromLiveSQLServer
            ' Both data sets read from the live server rather than a file.
            Assert.Equal({live, live}, data.CurrentDataTable.Select().Select(Function(r) CInt(r("dd_type"))).ToArray())
        End Using

        ' Deploy to Server uses the built package, so it is written first.
        BuildPackage(profilePk)
        Using editor As New ProfileEditorDialog(profilePk)
            _Driver.Expect(ClientDriver.Press("No"))
            _Driver.Expect(Sub(dialog)
                               Dim deploy As Button = ToolkitDriver.Find(Of Button)(dialog, "cmdDeploy")
                               ToolkitDriver.Find(Of TextBox)(dialog, "txtServer").Text = "127.0.0.1," & Environment.GetEnvironmentVariable("SQL_STANDIN_PORT")
                               ToolkitDriver.Find(Of TextBox)(dialog, "txtUserName").Text = "sa"
                               ToolkitDriver.Find(Of TextBox)(dialog, "txtPassword").Text = "standin"
                               deploy.PerformClick()
                               ' The deploy button is only enabled again when the deployment ends,
                               ' so waiting on it marks the end.
                               PackageAndDeployTests.WaitFor(Function() deploy.Enabled, "The deployment did not end.")
                               ToolkitDriver.Find(Of Button)(dialog, "cmdClose").PerformClick()
                           End Sub)
            ToolkitDriver.Find(Of ToolStrip)(editor, "tsProfile").Items("cmdDeployToServer").PerformClick()
        End Using
        ' Only Shop's message and language reach the destination. Common_Yes, from the other
        ' project, does not.
        Assert.Equal({"Shop_Hello"}, PackageAndDeployTests.Values(destination, "SELECT msg_key FROM dbo.MessageItems").ToArray())
        Assert.Equal({"deu"}, PackageAndDeployTests.Values(destination, "SELECT lng_isolanguage FROM dbo.MessageLanguages").ToArray())
    End Sub

    ''' <summary>
    ''' A database on the stand-in with the security projects Alpha, Beta and Gamma; their keys.
    ''' </summary>
    Private Shared Function CreateSecuritySource(ByVal Name As String) As Integer()
        ' One command object is reused with new CommandText. The USE statement switches the open
        ' connection, so later statements run in the new database.
        Dim port As String = Environment.GetEnvironmentVariable("SQL_STANDIN_PORT")
        Using connection As New SqlClient.SqlConnection("Data Source=127.0.0.1," & port & ";User ID=sa;Password=standin")
            connection.Open()
            Using command As New SqlClient.SqlCommand("CREATE DATABASE [" & Name & "]", connection)
                command.ExecuteNonQuery()
                command.CommandText = "USE [" & Name & "]"
                command.ExecuteNonQuery()
                command.CommandText = "CREATE TABLE SFSProjects (sproj_pk int IDENTITY(1,1) NOT NULL PRIMARY KEY, sproj_name nvarchar(100) NOT NULL)"
                command.ExecuteNonQuery()
                ' Gamma is inserted first, so the identity keys are Gamma 1, Alpha 2 and Beta 3.
                command.CommandText = "INSERT INTO SFSProjects (sproj_name) VALUES ('Gamma'); INSERT INTO SFSProjects (sproj_name) VALUES ('Alpha'); INSERT INTO SFSProjects (sproj_name) VALUES ('Beta')"
                command.ExecuteNonQuery()
                ' Ordering by name returns the keys as Alpha, Beta, Gamma, which matches the
                ' wizard's project list.
                command.CommandText = "SELECT sproj_pk FROM SFSProjects ORDER BY sproj_name"
                Dim keys As New List(Of Integer)
                Using reader As SqlClient.SqlDataReader = command.ExecuteReader()
                    While reader.Read()
                        keys.Add(reader.GetInt32(0))
                    End While
                End Using
                Return keys.ToArray()
            End Using
        End Using
    End Function

#End Region

    ''' <summary>
    ''' The driver is disposed first, then the test folder is deleted with everything in it.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        _Driver.Dispose()
        Directory.Delete(_Folder, True)
    End Sub

End Class
