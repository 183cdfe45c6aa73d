Imports System.CodeDom.Compiler
Imports System.Data.SqlClient
Imports System.IO
Imports System.Windows.Forms
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.Data
Imports VelmeNex.ZennoRia.DBEngine.SQL
Imports VelmeNex.ZennoRia.IO.Compression
Imports Xunit

''' <summary>
''' The profile editor's Package and Deploy to Server and the unattended /Build, on a profile of
''' two databases with every kind of object, a CLR assembly, a profile script and a static data set.
''' </summary>
Public Class PackageAndDeployTests
    Implements IDisposable

    Private ReadOnly _Folder As String = Path.Combine(Path.GetTempPath(), "pkgdeploy_" & Guid.NewGuid().ToString("N"))
    Private ReadOnly _Driver As New ToolkitDriver()
    Private ReadOnly _Shop As String = "Shop" & Guid.NewGuid().ToString("N").Substring(0, 8)
    Private ReadOnly _Audit As String = "Audit" & Guid.NewGuid().ToString("N").Substring(0, 8)

    Public Sub New()
        Directory.CreateDirectory(_Folder)
    End Sub

#Region " The profile "

    ''' <summary>
    ''' Saves a row of the business object from column and value pairs; returns its key.
    ''' </summary>
    Private Shared Function Add(ByVal Bo As BusinessLayer, ByVal ParamArray NamesAndValues As Object()) As Integer
        Using Bo
            Bo.NewRow()
            For Index As Integer = 0 To NamesAndValues.Length - 1 Step 2
                Bo(CStr(NamesAndValues(Index))) = NamesAndValues(Index + 1)
            Next
            Assert.Equal(SaveUndoResult.Success, Bo.Save())
            Return CInt(Bo(Bo.PrimaryKeyFields(0)))
        End Using
    End Function

    Private Shared Function AddField(ByVal TablePK As Integer, ByVal Name As String, ByVal Type As SqlDbType, ByVal Size As Integer, ByVal Rank As Integer, Optional ByVal Key As Boolean = False) As Integer
        Return Add(New DBEFieldsBO(), "fld_tbl_pk", TablePK, "fld_name", Name, "fld_type", CInt(Type), "fld_size", Size, "fld_precision", 18, "fld_scale", 2, _
                   "fld_identity", Key, "fld_identityseed", 1, "fld_identityincrement", 1, "fld_primarykey", Key, "fld_allownull", Not Key, "fld_rank", Rank)
    End Function

    ''' <summary>
    ''' Shop: Customers (insert, update and delete procedures asked for) and Orders (none), their
    ''' keys, an index, the relationship, a trigger, a view, a procedure, a function and a CLR
    ''' assembly whose procedures are made and whose script makes a function of it; Audit: Log,
    ''' which a post-deployment script writes to; a static data set of customers. The assembly and
    ''' the data file are in Source.
    ''' </summary>
    Private Function CreateProfile(ByVal Source As String) As Integer
        Dim ProfilePK As Integer = Add(New DBEProfileBO(), "dbe_title", "Deploy " & _Shop, "dbe_packagelocation", _Folder, "dbe_packagename", "shop.pkg", "dbe_packagepassword", "secret")

        Directory.CreateDirectory(Source)
        Dim ShopPK As Integer = Add(New DBEDatabasesBO(), "db_dbe_pk", ProfilePK, "db_name", _Shop)
        Dim AuditPK As Integer = Add(New DBEDatabasesBO(), "db_dbe_pk", ProfilePK, "db_name", _Audit)
        For Each DatabasePK As Integer In {ShopPK, AuditPK}
            Dim Group As Integer = Add(New DBEFileGroupsBO(), "fg_db_pk", DatabasePK, "fg_name", "PRIMARY", "fg_default", True, "fg_readonly", False, "fg_IsFileStream", False)
            Add(New DBEDataFilesBO(), "fil_fg_pk", Group, "fil_name", "$DbName$_Data", "fil_initialfilesize", 3, "fil_growthtype", 1, "fil_growthamt", 10, "fil_maxfilesize", -1)
        Next

        Dim CustomersPK As Integer = Add(New DBETablesBO(), "tbl_db_pk", ShopPK, "tbl_name", "Customers", "tbl_schema", "dbo", "tbl_insertsproc", True, "tbl_insertsprocname", "Customers_Insert", _
                           "tbl_updatesproc", True, "tbl_updatesprocname", "Customers_Update", "tbl_deletesproc", True, "tbl_deletesprocname", "Customers_Delete", _
                           "tbl_updateconcurrency", 0, "tbl_deleteconcurrency", 0)
        Dim CustomerID As Integer = AddField(CustomersPK, "CustomerID", SqlDbType.Int, 4, 1, Key:=True)
        AddField(CustomersPK, "Name", SqlDbType.NVarChar, 50, 2)
        Dim CustomerKey As Integer = Add(New DBEIndexesBO(), "idx_tbl_pk", CustomersPK, "idx_name", "PK_Customers", "idx_type", CInt(SQLIndexType.PrimaryKey), "idx_clustered", True, "idx_unique", True)
        Add(New DBEIndexFieldsBO(), "idf_idx_pk", CustomerKey, "idf_fieldpk", CustomerID, "idf_direction", 0)

        Dim OrdersPK As Integer = Add(New DBETablesBO(), "tbl_db_pk", ShopPK, "tbl_name", "Orders", "tbl_schema", "dbo", "tbl_insertsproc", False, "tbl_insertsprocname", "Orders_Insert")
        AddField(OrdersPK, "OrderID", SqlDbType.Int, 4, 1, Key:=True)
        Dim OrderCustomer As Integer = AddField(OrdersPK, "CustomerID", SqlDbType.Int, 4, 2)
        AddField(OrdersPK, "Amount", SqlDbType.Decimal, 9, 3)
        Dim OrderIndex As Integer = Add(New DBEIndexesBO(), "idx_tbl_pk", OrdersPK, "idx_name", "IX_Orders_CustomerID", "idx_type", CInt(SQLIndexType.NonUnique), "idx_clustered", False, "idx_unique", False)
        Add(New DBEIndexFieldsBO(), "idf_idx_pk", OrderIndex, "idf_fieldpk", OrderCustomer, "idf_direction", 0)
        Add(New DBERelationshipsBO(), "rl_tbl_pk", CustomersPK, "rl_name", "FK_Orders_Customers", "rl_PrimaryKeyTable", CustomersPK, "rl_PrimaryKeyField", CustomerID, _
            "rl_ForeignKeyTable", OrdersPK, "rl_ForeignKeyField", OrderCustomer, "rl_CascadeUpdates", 0, "rl_CascadeDeletes", 0, "rl_checkexistingdata", True, _
            "rl_EnforceInsertsUpdates", True, "rl_enforcereplication", True)
        Add(New DBETriggersBO(), "tr_tbl_pk", OrdersPK, "tr_Name", "trOrdersAmount", "tr_ProcedureCode", "AFTER INSERT" & vbCrLf & "AS" & vbCrLf & "UPDATE [dbo].[Orders] SET Amount = 0 WHERE Amount < 0")
        Add(New DBEViewsBO(), "vw_db_pk", ShopPK, "vw_name", "CustomerOrders", "vw_schema", "dbo", "vw_bindtoschema", False, "vw_priority", 1, _
            "vw_sqltext", "SELECT o.OrderID, c.Name, o.Amount FROM dbo.Orders o INNER JOIN dbo.Customers c ON c.CustomerID = o.CustomerID")
        Add(New DBEProceduresBO(), "sp_db_pk", ShopPK, "sp_name", "GetCustomerOrders", "sp_schema", "dbo", "sp_priority", 1, "sp_RequireVersion", False, _
            "sp_procedure", "@CustomerID int" & vbCrLf & "AS" & vbCrLf & "SELECT OrderID, Amount FROM dbo.Orders WHERE CustomerID = @CustomerID")
        Add(New DBEFunctionsBO(), "udf_db_pk", ShopPK, "udf_Name", "OrderTax", "udf_Schema", "dbo", "udf_Priority", 1, _
            "udf_Procedure", "(@Amount decimal(18, 2))" & vbCrLf & "RETURNS decimal(18, 2)" & vbCrLf & "AS" & vbCrLf & "BEGIN" & vbCrLf & "RETURN @Amount * 0.2" & vbCrLf & "END")
        Add(New DBEAssembliesBO(), "as_db_pk", ShopPK, "as_assemblypath", CompileClrAssembly(Path.Combine(Source, "ShopClr.dll")), "as_securitylevel", 1, _
            "as_createsps", True, "as_spnametype", CInt(AssemblyProcedureNameType.with_schema_name), "as_autosprocschema", "dbo", "as_Rank", 1, _
            "as_PostDeployScript", "CREATE FUNCTION [dbo].[Twice](@value int) RETURNS int" & vbCrLf & "AS EXTERNAL NAME [ShopClr].[Shop.Clr].[Twice]")

        Dim LogPK As Integer = Add(New DBETablesBO(), "tbl_db_pk", AuditPK, "tbl_name", "Log", "tbl_schema", "dbo", "tbl_insertsproc", False)
        AddField(LogPK, "LogID", SqlDbType.Int, 4, 1, Key:=True)
        AddField(LogPK, "Message", SqlDbType.NVarChar, 200, 2)
        Add(New DBEScriptsBO(), "sc_dbe_pk", ProfilePK, "sc_db_ToExecuteOn", AuditPK, "sc_Description", "Log the deployment", "sc_Priority", 1, _
            "sc_Type", CInt(ScriptType.PostDeployment), "sc_Sql", "INSERT INTO dbo.Log (Message) VALUES ('deployed')")

        Dim Data As New DataSet("ShopData")
        Data.Tables.Add("Customers").Columns.Add("CustomerID", GetType(Integer))
        Data.Tables(0).Columns.Add("Name", GetType(String))
        Data.Tables(0).Rows.Add(1, "Ann")
        Data.Tables(0).Rows.Add(2, "Bob")
        Data.WriteXml(Path.Combine(Source, "Customers.xml"))
        Add(New DBEDeploymentDataBO(), "dd_dbe_pk", ProfilePK, "dd_database", ShopPK, "dd_table", CustomersPK, "dd_name", "Customers", _
            "dd_type", CInt(DBEDeploymentType.StaticData), "dd_serverorfilename", Path.Combine(Source, "Customers.xml"), "dd_selectioncriteria", "", _
            "dd_mergetype", CInt(DBEDeploymentMergeType.MergeDelete), "dd_fld_IfExistsField", 0, "dd_childlevels", CInt(DBEDeploymentChildrenLevels.None))
        Return ProfilePK
    End Function

    ''' <summary>
    ''' A CLR assembly with a SQLCLR procedure, a function and a plain method; returns its path.
    ''' </summary>
    Private Shared Function CompileClrAssembly(ByVal FileName As String) As String
        Dim Options As New CompilerParameters(New String() {"System.dll", "System.Data.dll", "System.Xml.dll"}, FileName)
        Dim Results As CompilerResults = New Microsoft.CSharp.CSharpCodeProvider().CompileAssemblyFromSource(Options, _
            "using System.Data.SqlTypes; using Microsoft.SqlServer.Server; namespace Shop { public class Clr {" & _
            "[SqlProcedure] public static void Ping(SqlString text) { } [SqlFunction] public static SqlInt32 Twice(int value) { return value * 2; }" & _
            "public static void NotForSql() { } } }")
        Assert.False(Results.Errors.HasErrors, String.Join(" ", Results.Errors.Cast(Of CompilerError)().Select(Function(e) e.ErrorText)))
        Return FileName
    End Function

#End Region

#Region " Answers "

    ''' <summary>
    ''' The lines the validation dialog showed when it was answered.
    ''' </summary>
    Private ReadOnly _ValidationLog As New List(Of String)

    ''' <summary>
    ''' Waits until the validation has run, keeps its log, then presses Halt Build when it shows,
    ''' else the button that closes it.
    ''' </summary>
    Private Function FinishValidation() As Action(Of Form)
        Return Sub(dialog)
                   Dim Halt As Button = ToolkitDriver.Find(Of Button)(dialog, "cmdHalt")
                   Dim Close As Button = ToolkitDriver.Find(Of Button)(dialog, "cmdCancel")
                   Dim Started As Date = Date.Now
                   Do Until Halt.Visible OrElse Close.Text = "&OK"
                       Assert.True(Date.Now - Started < TimeSpan.FromSeconds(30), "The validation did not finish.")
                       ClientDriver.Wait(50)
                   Loop
                   _ValidationLog.AddRange(ToolkitDriver.Find(Of ListView)(dialog, "lstDetails").Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(1).Text))
                   If Halt.Visible Then Halt.PerformClick() Else Close.PerformClick()
               End Sub
    End Function

    ''' <summary>
    ''' The package's files by name, opened with the password as PackageIt opens it.
    ''' </summary>
    Private Function PackageFiles() As List(Of String)
        Using Package As New PackageFile(Path.Combine(_Folder, "shop.pkg"), True, False, "secret", CompressionType.Unknown)
            Return Package.GetAllFileEntries().Select(Function(h) Path.GetFileName(h.FileName)).ToList()
        End Using
    End Function

    ''' <summary>
    ''' A table of the package, as the import reads it.
    ''' </summary>
    Private Function PackageTable(ByVal FileName As String, Optional ByVal PackageName As String = "shop.pkg") As DataTable
        Dim Target As String = Path.Combine(_Folder, "out")
        Dim Table As New DataTable()
        Using Package As New PackageFile(Path.Combine(_Folder, PackageName), True, False, "secret", CompressionType.Unknown)
            Package.ExtractAllFiles(PackageExtractionType.SingleFolder, Target, True)
        End Using
        Table.ReadXml(Path.Combine(Target, FileName))
        Return Table
    End Function

    ''' <summary>
    ''' Presses a toolbar button in the profile's editor; the answers go to the dialogs it opens.
    ''' </summary>
    Private Sub ClickToolbar(ByVal ProfilePK As Integer, ByVal ButtonName As String, ByVal ParamArray Answers As Action(Of Form)())
        Using Editor As New ProfileEditorDialog(ProfilePK)
            Editor.Show()
            Array.ForEach(Answers, AddressOf _Driver.Expect)
            ToolkitDriver.Find(Of ToolStrip)(Editor, "tsProfile").Items(ButtonName).PerformClick()
        End Using
    End Sub

#End Region

    ''' <summary>
    ''' Package validates the profile's history, then writes one XML table a metadata table and the
    ''' assembly and data files they name; the procedures file holds the profile's own procedure,
    ''' the three that Customers asks for and the SQLCLR procedure of the assembly.
    ''' </summary>
    <Fact>
    Public Sub PackageValidatesThenWritesTheProfilesTablesAndFiles()
        Dim ProfilePK As Integer = CreateProfile(Path.Combine(_Folder, "source"))

        ClickToolbar(ProfilePK, "cmdPackageForInstall", FinishValidation(), ClientDriver.Press("OK"))

        Assert.Contains("Verification completed: 0 errors, 0 warnings", _ValidationLog)
        Assert.Equal({"Assemblies.xml", "Customers.xml", "DataFiles.xml", "Databases.xml", "DeploymentData.xml", "Fields.xml", "FileGroups.xml", "History.xml", _
                      "IndexFields.xml", "Indexes.xml", "ProfileScripts.xml", "Relationships.xml", "ShopClr.dll", "StoredProcedures.xml", "Tables.xml", _
                      "Triggers.xml", "UserDefinedFunctions.xml", "ViewIndexFields.xml", "ViewIndexes.xml", "Views.xml"}, PackageFiles().OrderBy(Function(n) n, StringComparer.Ordinal).ToArray())
        Assert.Equal({_Audit, _Shop}, PackageTable("Databases.xml").Select("", "db_name").Select(Function(r) CStr(r("db_name"))).ToArray())
        Assert.Equal(7, PackageTable("Fields.xml").Rows.Count)
        Assert.Equal("FK_Orders_Customers", PackageTable("Relationships.xml").Rows(0)("rl_name"))
        Dim Procedures As DataTable = PackageTable("StoredProcedures.xml")
        Assert.Equal("DBEProcedures", Procedures.TableName)
        Assert.Equal({"Clr_Ping", "Customers_Delete", "Customers_Insert", "Customers_Update", "GetCustomerOrders"}, _
                     Procedures.Select("", "sp_name").Select(Function(r) CStr(r("sp_name"))).ToArray())
        Assert.Matches("(?s)^IF EXISTS.*CREATE PROCEDURE \[dbo\]\.\[GetCustomerOrders\]\r\n@CustomerID int", CStr(Procedures.Select("sp_name = 'GetCustomerOrders'")(0)("sp_procedure")))
        Assert.Matches("(?s)CREATE PROCEDURE \[dbo\]\.\[Customers_Update\]\r\n.*UPDATE \[dbo\]\.\[Customers\]", CStr(Procedures.Select("sp_name = 'Customers_Update'")(0)("sp_procedure")))
        Assert.Matches("EXTERNAL NAME \[ShopClr\]\.\[Shop\.Clr\]\.\[Ping\]", CStr(Procedures.Select("sp_name = 'Clr_Ping'")(0)("sp_procedure")))
        Assert.True(Procedures.Select("sp_name <> 'GetCustomerOrders'").All(Function(r) CInt(r("sp_pk")) <= 0))
    End Sub

    ''' <summary>
    ''' /Build writes the same package with no window and exits with 0 (the SQLCLR procedures
    ''' listed by the enumerator beside the program); a profile key that doesn't exist, or a package
    ''' folder that can't be made, exits with -1.
    ''' </summary>
    <Fact>
    Public Sub CommandLineBuildExitCodes()
        Dim ProfilePK As Integer = CreateProfile(Path.Combine(_Folder, "source"))
        Dim Errors As String = ""

        Assert.Equal(0, ToolkitTests.RunBuild(ProfilePK, Errors))
        Assert.Equal(20, PackageFiles().Count)
        Assert.Single(PackageTable("StoredProcedures.xml").Select("sp_name = 'Clr_Ping'"))

        ' Environment.Exit(-1) reaches the shell as 255.
        Assert.Equal(255, ToolkitTests.RunBuild(Integer.MaxValue, Errors))
        Using Profile As New DBEProfileBO()
            Profile.FillByPrimaryKey(ProfilePK)
            Profile.dbe_packagelocation = Path.Combine(_Folder, "shop.pkg")
            Assert.Equal(SaveUndoResult.Success, Profile.Save())
        End Using
        Assert.Equal(255, ToolkitTests.RunBuild(ProfilePK, Errors))
        Assert.Contains("IOException", Errors)
    End Sub

    ''' <summary>
    ''' Package checks the history first: a deleted database whose name a database of the profile
    ''' has again is an error, a deleted table name still in use in its database a warning (recorded
    ''' bare or as "schema.name"); either shows Halt Build, which ends the build before a package is
    ''' written.
    ''' </summary>
    <Fact>
    Public Sub ValidationHaltsTheBuildOnDeletedNamesStillInUse()
        Dim DatabasePK As Integer
        Dim ProfilePK As Integer = ToolkitDriver.CreateProfile(_Folder, DatabasePK)

        ToolkitDriver.CreateTable(DatabasePK, "Orders", False)
        Using History As New DBEHistoryBO()
            History.CreateHistoryEntry("Sales", DBEObjectType.Database, ProfilePK, DatabasePK + 1000, ProfilePK, DBEHistoryType.Delete, True)
            History.CreateHistoryEntry("Orders", DBEObjectType.Table, ProfilePK, 0, DatabasePK, DBEHistoryType.Delete, True)
            History.CreateHistoryEntry("dbo.Orders", DBEObjectType.Table, ProfilePK, 0, DatabasePK, DBEHistoryType.Delete, True)
            History.CreateHistoryEntry("Invoices", DBEObjectType.Table, ProfilePK, 0, DatabasePK, DBEHistoryType.Delete, True)
        End Using
        ClickToolbar(ProfilePK, "cmdPackageForInstall", FinishValidation())

        Assert.Contains("Database [Sales] exists as a deletion in the object history and a profile database.  The deletion overrides the creation of a database.", _ValidationLog)
        Assert.Contains("Table [Orders] exists as a deletion in the object history and belongs to active database [Sales].", _ValidationLog)
        Assert.Contains("Table [dbo.Orders] exists as a deletion in the object history and belongs to active database [Sales].", _ValidationLog)
        Assert.Contains("Verification completed: 1 errors, 2 warnings", _ValidationLog)
        Assert.False(File.Exists(Path.Combine(_Folder, "build.pkg")))
    End Sub

    ''' <summary>
    ''' The package's generated procedures follow the flags: a table gets only the procedures it
    ''' asks for, under their names (all its columns keys, a delete checking every column ends
    ''' after the keys); an assembly with "create stored procedures" gets one for each
    ''' SQLCLR procedure method (not its functions), named by the method alone with name type 0, in
    ''' its procedures' schema; one without gets none.
    ''' </summary>
    <Fact>
    Public Sub GeneratedProceduresFollowTheTableAndAssemblyFlags()
        Dim DatabasePK As Integer
        Dim ProfilePK As Integer = ToolkitDriver.CreateProfile(_Folder, DatabasePK)
        Dim TablePK As Integer = ToolkitDriver.CreateTable(DatabasePK, "Orders", False)

        AddField(TablePK, "OrderID", SqlDbType.Int, 4, 1, Key:=True)
        Using Tables As New DBETablesBO()
            Tables.FillByPrimaryKey(TablePK)
            Tables.tbl_deletesproc = True
            Tables.tbl_deletesprocname = "Orders_Remove"
            Tables.tbl_deleteconcurrency = ConcurrencyTypeOptions.ConcurrentWhereAllColumns
            Tables.tbl_updatesprocname = "Orders_Update"
            Assert.Equal(SaveUndoResult.Success, Tables.Save())
        End Using
        Add(New DBEAssembliesBO(), "as_db_pk", DatabasePK, "as_assemblypath", CompileClrAssembly(Path.Combine(_Folder, "ShopClr.dll")), "as_securitylevel", 1, _
            "as_createsps", True, "as_spnametype", CInt(AssemblyProcedureNameType.without_schema_name), "as_autosprocschema", "clr", "as_Rank", 1)
        Add(New DBEAssembliesBO(), "as_db_pk", DatabasePK, "as_assemblypath", CompileClrAssembly(Path.Combine(_Folder, "OtherClr.dll")), "as_securitylevel", 1, _
            "as_createsps", False, "as_spnametype", 0, "as_autosprocschema", "other", "as_Rank", 2)
        ClickToolbar(ProfilePK, "cmdPackageForInstall", FinishValidation(), ClientDriver.Press("OK"))

        Dim Procedures As DataTable = PackageTable("StoredProcedures.xml", "build.pkg")
        Assert.Equal({"dbo.Orders_Remove", "clr.Ping"}, Procedures.Select("", "sp_name").Select(Function(r) CStr(r("sp_schema")) & "." & CStr(r("sp_name"))).ToArray())
        Assert.Matches("(?s)CREATE PROCEDURE \[dbo\]\.\[Orders_Remove\]\r\n.*DELETE FROM \[dbo\]\.\[Orders\] WHERE \[OrderID\] = @OrderID;\r?\nEND", CStr(Procedures.Select("sp_name = 'Orders_Remove'")(0)("sp_procedure")))
        Assert.Matches("(?s)CREATE PROCEDURE \[clr\]\.\[Ping\]\r\n.*EXTERNAL NAME \[ShopClr\]\.\[Shop\.Clr\]\.\[Ping\]", CStr(Procedures.Select("sp_name = 'Ping'")(0)("sp_procedure")))
    End Sub

    Private Shared ReadOnly Server As String = "127.0.0.1," & If(Environment.GetEnvironmentVariable("SQL_STANDIN_PORT"), "14330")

    Friend Shared Sub WaitFor(ByVal Condition As Func(Of Boolean), ByVal What As String)
        Dim Started As Date = Date.Now
        Do Until Condition()
            Assert.True(Date.Now - Started < TimeSpan.FromMinutes(2), What)
            ClientDriver.Wait(50)
        Loop
    End Sub

    ''' <summary>
    ''' The first column of a query's rows on a database of the stand-in.
    ''' </summary>
    Friend Shared Function Values(ByVal Database As String, ByVal Sql As String) As List(Of String)
        Dim Result As New List(Of String)
        Using Connection As New SqlConnection("Data Source=" & Server & ";Initial Catalog=" & Database & ";User ID=sa;Password=standin;Pooling=False")
            Connection.Open()
            Using Command As New SqlCommand(Sql, Connection), Reader As SqlDataReader = Command.ExecuteReader()
                Do While Reader.Read()
                    Result.Add(Reader.GetString(0))
                Loop
            End Using
        End Using
        Return Result
    End Function

    ''' <summary>
    ''' Deploy to Server asks whether to package first (Yes packages), then deploys through
    ''' MDDeployMain: a Windows login, which can't be had here, ends in the migrator's error;
    ''' the SQL login builds both databases with every object of the profile, runs the scripts (the
    ''' profile's and the assembly's) and loads the data set, the assembly and the data file coming
    ''' from the package alone.
    ''' </summary>
    <Fact>
    Public Sub DeployToServerPackagesThenBuildsEveryObject()
        Dim Source As String = Path.Combine(_Folder, "source")
        Dim ProfilePK As Integer = CreateProfile(Source)
        Dim Messages As New List(Of String)

        ClickToolbar(ProfilePK, "cmdDeployToServer", ClientDriver.Press("Yes"), FinishValidation(), ClientDriver.Press("OK"), _
                     Sub(dialog)
                         Dim List As ListBox = ToolkitDriver.Find(Of ListBox)(dialog, "lstMessages")
                         Dim Deploy As Button = ToolkitDriver.Find(Of Button)(dialog, "cmdDeploy")
                         Directory.Delete(Source, True)
                         ToolkitDriver.Find(Of TextBox)(dialog, "txtServer").Text = Server
                         ToolkitDriver.Find(Of CheckBox)(dialog, "chkWindowsAuth").Checked = True
                         Deploy.PerformClick()
                         WaitFor(Function() Deploy.Enabled, "The deployment with a Windows login did not end.")
                         Messages.AddRange(List.Items.Cast(Of String)())
                         Messages.Add("--")
                         ToolkitDriver.Find(Of CheckBox)(dialog, "chkWindowsAuth").Checked = False
                         ToolkitDriver.Find(Of TextBox)(dialog, "txtUserName").Text = "sa"
                         ToolkitDriver.Find(Of TextBox)(dialog, "txtPassword").Text = "standin"
                         Deploy.PerformClick()
                         WaitFor(Function() Deploy.Enabled, "The deployment did not end.")
                         Messages.AddRange(List.Items.Cast(Of String)())
                         Messages.Add(ToolkitDriver.Find(Of ProgressBar)(dialog, "prgDeploy").Value.ToString())
                         ToolkitDriver.Find(Of Button)(dialog, "cmdClose").PerformClick()
                     End Sub)

        Assert.StartsWith("Error: The deployment of shop.pkg stopped: ", Messages(1))
        Messages = Messages.Skip(Messages.IndexOf("--") + 1).ToList()
        Assert.Contains("Databases built successfully...", Messages)
        Assert.Equal({"Data deployed successfully...", "Deployment complete.", "100"}, Messages.Skip(Messages.Count - 3).ToArray())
        Assert.Empty(Messages.Where(Function(m) m.StartsWith("Error")))
        Assert.Equal({"Clr_Ping P", "CustomerOrders V", "Customers U", "Customers_Delete P", "Customers_Insert P", "Customers_Update P", "FK_Orders_Customers F", "GetCustomerOrders P", _
                      "OrderTax FN", "Orders U", "PK_Customers PK", "PK_Orders PK", "Twice FN", "trOrdersAmount TR"}, Values(_Shop, "SELECT name + ' ' + RTRIM(type) FROM sys.objects").OrderBy(Function(n) n, StringComparer.Ordinal).ToArray())
        Assert.Contains("IX_Orders_CustomerID", Values(_Shop, "SELECT name FROM sys.indexes"))
        Assert.Equal({"ShopClr"}, Values(_Shop, "SELECT name FROM sys.assemblies").ToArray())
        Assert.Equal({"Ann", "Bob"}, Values(_Shop, "SELECT Name FROM dbo.Customers ORDER BY CustomerID").ToArray())
        Assert.Equal({"deployed"}, Values(_Audit, "SELECT Message FROM dbo.Log").ToArray())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _Driver.Dispose()
        Directory.Delete(_Folder, True)
    End Sub

End Class
