Imports System.Data.SqlClient
Imports System.IO
Imports System.Threading
Imports System.Windows.Forms
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.DBEngine.SQL
Imports VelmeNex.ZennoRia.IO.Compression
Imports Xunit

''' <summary>
''' Deploying a package to the SQL Server stand-in with DatabaseMigrator, as the installer and the
''' toolkit's Deploy to Server run it: the package holds the metadata tables the toolkit writes (the
''' business objects' tables, each written with its schema), two databases' worth, and a deployment
''' data set that copies rows from a source database on the same server.
''' </summary>
Public Class DatabaseMigratorTests

    ''' <summary>
    ''' This password both packs the test packages and opens them; the wrong-password test passes
    ''' "wrong" instead.
    ''' </summary>
    Private Const Password As String = "framework"

    ''' <summary>
    ''' The name of the assembly the package holds as ShopClr.dll (this one), which its procedure names.
    ''' </summary>
    Private Shared ReadOnly ClrAssemblyName As String = GetType(DatabaseMigratorTests).Assembly.GetName().Name

    ''' <summary>
    ''' If() falls back to 14330 only when the variable is unset (Nothing).
    ''' </summary>
    Private Shared ReadOnly Server As String = "127.0.0.1," & If(Environment.GetEnvironmentVariable("SQL_STANDIN_PORT"), "14330")

#Region " A run of the migrator "

    ''' <summary>
    ''' The events of one DeployMetaData or DeployData run, with the threads they came on; Wait
    ''' pumps the test thread's messages until the run's last event.
    ''' </summary>
    Private Class MigratorRun
        Public ReadOnly Migrator As DatabaseMigrator
        ''' <summary>
        ''' These lists are filled from the migrator's event handlers. Threads collects the id of
        ''' every thread an event arrived on.
        ''' </summary>
        Public ReadOnly Errors As New List(Of SQLManagerEventArgs)
        Public ReadOnly Warnings As New List(Of SQLManagerEventArgs)
        Public ReadOnly Progress As New List(Of Integer)
        Public ReadOnly Threads As New HashSet(Of Integer)
        ''' <summary>
        ''' Stays Nothing until a completion event arrives. Wait polls this field to know the run
        ''' has ended.
        ''' </summary>
        Public Complete As SQLManagerEventArgs

        ''' <summary>
        ''' Owner is handed to the migrator. The first test passes a created Control and asserts
        ''' every event came on the test thread; Build and Deploy pass Nothing.
        ''' </summary>
        Public Sub New(ByVal Owner As Object)
            Me.Migrator = New DatabaseMigrator(Server, False, Owner, "sa", "standin")
            ' Progress events are added with no list, so they only feed Progress and Threads. Both
            ' completion events end a run, so one class serves DeployMetaData and DeployData.
            AddHandler Me.Migrator.ErrorReached, Sub(e) Me.Add(Me.Errors, e)
            AddHandler Me.Migrator.WarningReached, Sub(e) Me.Add(Me.Warnings, e)
            AddHandler Me.Migrator.ProgressUpdate, Sub(e) Me.Add(Nothing, e)
            AddHandler Me.Migrator.DeployDataInitialProgress, Sub(e) Me.Add(Nothing, e)
            AddHandler Me.Migrator.DeployDataProgress, Sub(e) Me.Add(Nothing, e)
            AddHandler Me.Migrator.BuildComplete, Sub(e) Me.Finish(e)
            AddHandler Me.Migrator.DeployDataComplete, Sub(e) Me.Finish(e)
        End Sub

        ''' <summary>
        ''' SyncLock guards the lists in case events come on several threads. Every event, errors
        ''' and completion included, adds its percent, so 672 checks the order of the whole run.
        ''' </summary>
        Private Sub Add(ByVal List As List(Of SQLManagerEventArgs), ByVal e As SQLManagerEventArgs)
            SyncLock Me
                If List IsNot Nothing Then List.Add(e)
                Me.Progress.Add(e.ProgressPercent)
                Me.Threads.Add(Thread.CurrentThread.ManagedThreadId)
            End SyncLock
        End Sub

        ''' <summary>
        ''' The final event is recorded before Complete is set. By the time Wait sees Complete, the
        ''' last percent is already in Progress.
        ''' </summary>
        Private Sub Finish(ByVal e As SQLManagerEventArgs)
            Me.Add(Nothing, e)
            Me.Complete = e
        End Sub

        ''' <summary>
        ''' DoEvents handles whatever the run posts to this thread's message queue while the test
        ''' waits. The assertion ends the wait as a failure after two minutes.
        ''' </summary>
        Public Function Wait() As MigratorRun
            Dim Started As DateTime = DateTime.Now
            Do While Me.Complete Is Nothing
                Assert.True(DateTime.Now - Started < TimeSpan.FromMinutes(2), "The migrator did not finish.")
                Application.DoEvents()
                Thread.Sleep(10)
            Loop
            Return Me
        End Function

        Public ReadOnly Property ErrorText() As String
            Get
                ' Joins each error's Message and Detail. It is used as the failure text when a
                ' test expects no errors.
                Return String.Join(" | ", Me.Errors.ConvertAll(Function(e) e.Message & e.Detail).ToArray)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Runs DeployMetaData with no owner control and waits for it. The optional password lets a
    ''' test pass a wrong one.
    ''' </summary>
    Private Shared Function Build(ByVal PackagePath As String, Optional ByVal PackagePassword As String = Password) As MigratorRun
        Dim Run As New MigratorRun(Nothing)
        Run.Migrator.DeployMetaData(PackagePath, PackagePassword)
        Return Run.Wait()
    End Function

    ''' <summary>
    ''' Deploys every data set that EnumDeploymentPackages lists, passing each one's PrimaryKey.
    ''' ShopPackage holds one data set, key 7.
    ''' </summary>
    Private Shared Function Deploy(ByVal PackagePath As String) As MigratorRun
        Dim Run As New MigratorRun(Nothing)
        Run.Migrator.DeployData(PackagePath, Password, DatabaseMigrator.EnumDeploymentPackages(PackagePath, Password).ConvertAll(Function(Info) Info.PrimaryKey).ToArray)
        Return Run.Wait()
    End Function

#End Region

#Region " The package "

    ''' <summary>
    ''' The metadata tables of a package, as the business objects define them, under the names of
    ''' their package files.
    ''' </summary>
    Private Class PackageTables
        ''' <summary>
        ''' The keys are package file names without an extension; Save writes each table as Key
        ''' &amp; ".xml".
        ''' </summary>
        Public ReadOnly Tables As New Dictionary(Of String, DataTable)
        ''' <summary>
        ''' Other files the package holds: the file to copy, by its name in the package.
        ''' </summary>
        Public ReadOnly Files As New Dictionary(Of String, String)

        ''' <summary>
        ''' Clone copies each business object's table structure without its rows. Package rows
        ''' therefore have exactly the columns and types the business objects define.
        ''' </summary>
        Public Sub New()
            Me.Tables("Databases") = New DBEDatabasesBO().CurrentDataTable.Clone()
            Me.Tables("FileGroups") = New DBEFileGroupsBO().CurrentDataTable.Clone()
            Me.Tables("DataFiles") = New DBEDataFilesBO().CurrentDataTable.Clone()
            Me.Tables("Tables") = New DBETablesBO().CurrentDataTable.Clone()
            Me.Tables("Fields") = New DBEFieldsBO().CurrentDataTable.Clone()
            Me.Tables("Indexes") = New DBEIndexesBO().CurrentDataTable.Clone()
            Me.Tables("IndexFields") = New DBEIndexFieldsBO().CurrentDataTable.Clone()
            Me.Tables("Relationships") = New DBERelationshipsBO().CurrentDataTable.Clone()
            Me.Tables("Views") = New DBEViewsBO().CurrentDataTable.Clone()
            Me.Tables("ViewIndexes") = New DBEViewIndexesBO().CurrentDataTable.Clone()
            Me.Tables("ViewIndexFields") = New DBEViewIndexFieldsBO().CurrentDataTable.Clone()
            Me.Tables("Assemblies") = New DBEAssembliesBO().CurrentDataTable.Clone()
            Me.Tables("StoredProcedures") = New DBEProceduresBO().CurrentDataTable.Clone()
            Me.Tables("UserDefinedFunctions") = New DBEFunctionsBO().CurrentDataTable.Clone()
            Me.Tables("Triggers") = New DBETriggersBO().CurrentDataTable.Clone()
            Me.Tables("ProfileScripts") = New DBEScriptsBO().CurrentDataTable.Clone()
            Me.Tables("DeploymentData") = New DBEDeploymentDataBO().CurrentDataTable.Clone()
        End Sub

        ''' <summary>
        ''' Adds a row from column and value pairs.
        ''' </summary>
        Public Sub Add(ByVal Table As String, ByVal ParamArray NamesAndValues As Object())
            ' Takes name and value pairs in turn. Columns not named keep their defaults, and an
            ' odd count fails on the missing value at Index + 1.
            Dim Row As DataRow = Me.Tables(Table).NewRow()
            For Index As Integer = 0 To NamesAndValues.Length - 1 Step 2
                Row(CStr(NamesAndValues(Index))) = NamesAndValues(Index + 1)
            Next
            Me.Tables(Table).Rows.Add(Row)
        End Sub

        Public Sub AddField(ByVal FieldPK As Integer, ByVal TablePK As Integer, ByVal Name As String, ByVal Type As SqlDbType, ByVal Size As Integer, _
                            Optional ByVal Identity As Boolean = False, Optional ByVal Key As Boolean = False, Optional ByVal DefaultValue As String = "")
            ' Every field gets precision 18 and scale 2, allows nulls only when it is not a key,
            ' and takes its own key as its rank. For example, Customers' fields 100, 101 and 102
            ' rank in the order they are added.
            Me.Add("Fields", "fld_pk", FieldPK, "fld_tbl_pk", TablePK, "fld_name", Name, "fld_type", CInt(Type), "fld_size", Size, "fld_precision", 18, "fld_scale", 2, _
                   "fld_identity", Identity, "fld_identityseed", 1, "fld_identityincrement", 1, "fld_primarykey", Key, "fld_allownull", Not Key, _
                   "fld_rank", FieldPK, "fld_defaultvalue", DefaultValue)
        End Sub

        ''' <summary>
        ''' Writes each table with its schema and packs them with the password.
        ''' </summary>
        Public Function Save() As String
            ' A new GUID per call gives each Save its own folder. The package sits beside the
            ' folder under the same name plus ".pkg".
            Dim Folder As String = Path.Combine(Path.GetTempPath(), "MigratorPackage" & Guid.NewGuid().ToString("N"))
            Dim PackagePath As String = Folder & ".pkg"
            Dim Files As New List(Of String)

            Directory.CreateDirectory(Folder)
            ' WriteSchema puts each table's schema in its file along with the rows, so column
            ' types travel with the data.
            For Each Table As KeyValuePair(Of String, DataTable) In Me.Tables
                Files.Add(Path.Combine(Folder, Table.Key & ".xml"))
                Table.Value.WriteXml(Files(Files.Count - 1), XmlWriteMode.WriteSchema)
            Next
            ' Extra files are copied in under their package name. For example, ShopClr.dll is this
            ' test assembly.
            For Each Other As KeyValuePair(Of String, String) In Me.Files
                Files.Add(Path.Combine(Folder, Other.Key))
                File.Copy(Other.Value, Files(Files.Count - 1))
            Next
            ' The package is closed by the Using before its source folder is deleted.
            Using Package As New PackageFile(PackagePath, True, True, Password, CompressionType.Unknown)
                Package.AddFiles(Files.ToArray)
            End Using
            ' Only the folder is removed and the .pkg stays. Each Save makes a new package, so a
            ' test can change the tables and save again.
            Directory.Delete(Folder, True)
            Return PackagePath
        End Function
    End Class

    ''' <summary>
    ''' Two databases: Shop (Customers and Orders with their keys, the relationship between them, an
    ''' index on the foreign key, a view, a function, a procedure, the table's own insert procedure, a
    ''' trigger and a CLR assembly with a procedure for its method) and Audit (a Log table that a post-deployment script writes to), and a data set
    ''' that copies the North customers with their orders from Source.
    ''' </summary>
    Private Shared Function ShopPackage(ByVal Shop As String, ByVal Audit As String, ByVal Source As String) As PackageTables
        Dim Package As New PackageTables

        ' Shop is db_pk 1 and Audit is db_pk 2. Later rows refer to these keys: tbl_db_pk,
        ' sc_db_ToExecuteOn 2 for the Audit script, and dd_database 1 for the data set.
        Package.Add("Databases", "db_pk", 1, "db_dbe_pk", 1, "db_name", Shop, "db_desc", "Shop")
        Package.Add("Databases", "db_pk", 2, "db_dbe_pk", 1, "db_name", Audit, "db_desc", "Audit")
        Package.Add("FileGroups", "fg_pk", 1, "fg_db_pk", 1, "fg_name", "PRIMARY", "fg_default", True, "fg_readonly", False, "fg_IsFileStream", False)
        ' fil_fg_pk 1 ties this file to Shop's PRIMARY filegroup; Audit has no filegroup or file
        ' rows.
        Package.Add("DataFiles", "fil_pk", 1, "fil_fg_pk", 1, "fil_name", "$DbName$_Data", "fil_initialfilesize", 3, "fil_growthtype", CInt(DBESQLGrowthType.Percent), _
                    "fil_growthamt", 10, "fil_maxfilesize", -1)

        ' tbl_pk 10 asks for an insert procedure named Customers_Insert, which is the
        ' StoredProcedures row with sp_pk 0.
        Package.Add("Tables", "tbl_pk", 10, "tbl_db_pk", 1, "tbl_name", "Customers", "tbl_schema", "dbo", "tbl_filegroup", 1, "tbl_insertsproc", True, "tbl_insertsprocname", "Customers_Insert")
        Package.AddField(100, 10, "CustomerID", SqlDbType.Int, 4, Identity:=True, Key:=True)
        Package.AddField(101, 10, "Name", SqlDbType.NVarChar, 50)
        ' SQL Server stores this default wrapped in another pair of brackets, "(('North'))", which
        ' 684 checks. Region is the third column.
        Package.AddField(102, 10, "Region", SqlDbType.NVarChar, 10, DefaultValue:="('North')")
        Package.Add("Indexes", "idx_pk", 1, "idx_tbl_pk", 10, "idx_name", "PK_Customers", "idx_type", 0, "idx_clustered", True, "idx_unique", True)
        Package.Add("IndexFields", "idf_pk", 1, "idf_idx_pk", 1, "idf_fieldpk", 100, "idf_direction", 0)

        Package.Add("Tables", "tbl_pk", 11, "tbl_db_pk", 1, "tbl_name", "Orders", "tbl_schema", "dbo", "tbl_filegroup", 1, "tbl_insertsproc", False)
        Package.AddField(110, 11, "OrderID", SqlDbType.Int, 4, Identity:=True, Key:=True)
        Package.AddField(111, 11, "CustomerID", SqlDbType.Int, 4)
        Package.AddField(112, 11, "Amount", SqlDbType.Decimal, 9, DefaultValue:="(0)")
        ' Fill factor 80 is checked in sys.indexes at 680.
        Package.Add("Indexes", "idx_pk", 2, "idx_tbl_pk", 11, "idx_name", "IX_Orders_CustomerID", "idx_type", 2, "idx_clustered", False, "idx_unique", False, "idx_fillfactor", 80)
        Package.Add("IndexFields", "idf_pk", 2, "idf_idx_pk", 2, "idf_fieldpk", 111, "idf_direction", 0)
        ' Links Customers.CustomerID (table 10, field 100) to Orders.CustomerID (table 11, field
        ' 111) with cascading deletes.
        Package.Add("Relationships", "rl_pk", 1, "rl_tbl_pk", 10, "rl_name", "FK_Orders_Customers", "rl_PrimaryKeyTable", 10, "rl_PrimaryKeyField", 100, _
                    "rl_ForeignKeyTable", 11, "rl_ForeignKeyField", 111, "rl_CascadeUpdates", 0, "rl_CascadeDeletes", 1, "rl_checkexistingdata", True, _
                    "rl_EnforceInsertsUpdates", True, "rl_enforcereplication", True)
        ' The code holds only what follows the trigger's name. The test then expects
        ' trOrdersAmount as a TR object in Shop.
        Package.Add("Triggers", "tr_pk", 1, "tr_tbl_pk", 11, "tr_Name", "trOrdersAmount", "tr_ProcedureCode", _
                    "AFTER INSERT" & vbCrLf & "AS" & vbCrLf & "UPDATE [dbo].[Orders] SET Amount = 0 WHERE Amount < 0")

        ' The view is bound to schema because SQL Server only indexes schema-bound views. The
        ' unique clustered index at 553 is the kind SQL Server requires first on a view.
        Package.Add("Views", "vw_pk", 1, "vw_db_pk", 1, "vw_name", "NorthOrders", "vw_schema", "dbo", "vw_bindtoschema", True, "vw_priority", 1, _
                    "vw_sqltext", "SELECT o.OrderID, c.Name, o.Amount FROM dbo.Orders o INNER JOIN dbo.Customers c ON c.CustomerID = o.CustomerID WHERE c.Region = 'North'")
        Package.Add("ViewIndexes", "vidx_pk", 1, "vidx_vw_pk", 1, "vidx_name", "IX_NorthOrders", "vidx_clustered", True, "vidx_unique", True)
        ' View index fields name their column, since a view has no field rows to point at by key.
        Package.Add("ViewIndexFields", "idf_pk", 1, "idf_vidx_pk", 1, "idf_fieldname", "OrderID", "idf_direction", 0)
        ' The function text starts at its parameter list, after where its name would be.
        Package.Add("UserDefinedFunctions", "udf_pk", 1, "udf_db_pk", 1, "udf_Name", "OrderTax", "udf_Schema", "dbo", "udf_Priority", 1, _
                    "udf_Procedure", "(@Amount decimal(18, 2))" & vbCrLf & "RETURNS decimal(18, 2)" & vbCrLf & "AS" & vbCrLf & "BEGIN" & vbCrLf & "RETURN @Amount * 0.2" & vbCrLf & "END")
        ' A procedure as the package writes it, with its script header, and the table's insert
        ' procedure (sp_pk 0) that Customers asks for.
        Package.Add("StoredProcedures", "sp_pk", 1, "sp_db_pk", 1, "sp_name", "GetCustomerOrders", "sp_schema", "dbo", "sp_priority", 1, "sp_RequireVersion", False, _
                    "sp_procedure", "IF EXISTS (SELECT * FROM sys.objects WHERE name = N'GetCustomerOrders')" & vbCrLf & "DROP PROCEDURE [dbo].[GetCustomerOrders]" & vbCrLf & _
                    "GO" & vbCrLf & "SET ANSI_NULLS ON" & vbCrLf & "GO" & vbCrLf & "CREATE PROCEDURE [dbo].[GetCustomerOrders]" & vbCrLf & _
                    "@CustomerID int" & vbCrLf & "AS" & vbCrLf & "SELECT OrderID, Amount FROM dbo.Orders WHERE CustomerID = @CustomerID ORDER BY OrderID")
        Package.Add("StoredProcedures", "sp_pk", 0, "sp_db_pk", 1, "sp_name", "Customers_Insert", "sp_schema", "dbo", "sp_priority", 2, "sp_RequireVersion", False, _
                    "sp_procedure", "@CustomerID int OUTPUT, @Name nvarchar(50), @Region nvarchar(10)" & vbCrLf & "AS" & vbCrLf & "BEGIN" & vbCrLf & _
                    "INSERT INTO [dbo].[Customers] (Name, Region) VALUES (@Name, @Region);" & vbCrLf & "SELECT @CustomerID = SCOPE_IDENTITY();" & vbCrLf & "END")
        ' Orders sets tbl_insertsproc False, so this row tests that such a procedure stays out of
        ' the database.
        Package.Add("StoredProcedures", "sp_pk", -1, "sp_db_pk", 1, "sp_name", "Orders_Insert", "sp_schema", "dbo", "sp_priority", 3, "sp_RequireVersion", False, _
                    "sp_procedure", "@Amount decimal(18, 2)" & vbCrLf & "AS" & vbCrLf & "INSERT INTO [dbo].[Orders] (Amount) VALUES (@Amount)")

        ' A CLR assembly, which the package holds, with the procedure the package made for its method.
        Package.Files("ShopClr.dll") = GetType(DatabaseMigratorTests).Assembly.Location
        ' The build path ends in ShopClr.dll, the same name the file is held under in the package.
        Package.Add("Assemblies", "as_pk", 1, "as_db_pk", 1, "as_assemblypath", "C:\Build\ShopClr.dll", "as_securitylevel", 1, "as_createsps", True, "as_Rank", 1)
        Package.Add("StoredProcedures", "sp_pk", -2, "sp_db_pk", 1, "sp_name", "Ping", "sp_schema", "dbo", "sp_priority", 4, "sp_RequireVersion", False, _
                    "sp_procedure", "@Text nvarchar(100)" & vbCrLf & "AS EXTERNAL NAME [" & ClrAssemblyName & "].[Shop.Procedures].[Ping]")

        Package.Add("Tables", "tbl_pk", 20, "tbl_db_pk", 2, "tbl_name", "Log", "tbl_schema", "dbo", "tbl_filegroup", 0)
        Package.AddField(200, 20, "LogID", SqlDbType.Int, 4, Identity:=True, Key:=True)
        Package.AddField(201, 20, "Message", SqlDbType.NVarChar, 200)
        ' The script runs on Audit in two batches split by GO, so each deployment adds two Log
        ' rows. That gives 2 after the first build and 4 after the second.
        Package.Add("ProfileScripts", "sc_pk", 1, "sc_dbe_pk", 1, "sc_db_ToExecuteOn", 2, "sc_Description", "Log the deployment", "sc_Priority", 2, _
                    "sc_Type", CInt(ScriptType.PostDeployment), "sc_Sql", "INSERT INTO dbo.Log (Message) VALUES ('deployed')" & vbCrLf & "GO" & vbCrLf & _
                    "INSERT INTO dbo.Log (Message) VALUES ('second batch')")

        ' Copies North customers from Source into Shop's Customers, replacing them by MergeDelete.
        ' One child level brings their orders along through FK_Orders_Customers.
        Package.Add("DeploymentData", "dd_pk", 7, "dd_dbe_pk", 1, "dd_database", 1, "dd_table", 10, "dd_name", "North customers", "dd_desc", "With their orders", _
                    "dd_type", CInt(DBEDeploymentDataImportType.FromLiveSQLServer), "dd_serverorfilename", Server, "dd_sourcedatabase", Source, _
                    "dd_windowsauth", False, "dd_username", "sa", "dd_password", "standin", "dd_selectioncriteria", "Region = 'North'", _
                    "dd_mergetype", CInt(DBEDeploymentMergeType.MergeDelete), "dd_fld_IfExistsField", 0, "dd_childlevels", CInt(DBEDeploymentChildrenLevels.One))

        Return Package
    End Function

#End Region

#Region " The server "

    ''' <summary>
    ''' Eight GUID characters give each test its own Shop, Audit and Source databases on the shared
    ''' server.
    ''' </summary>
    Private Shared Function NewName(ByVal Prefix As String) As String
        Return Prefix & Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

    Private Shared Function Connect(ByVal Database As String) As SqlConnection
        ' With pooling off, disposing the connection ends its session instead of returning it to a
        ' pool.
        Dim Connection As New SqlConnection("Data Source=" & Server & ";Initial Catalog=" & Database & ";User ID=sa;Password=standin;Pooling=False")
        Connection.Open()
        Return Connection
    End Function

    Private Shared Function Scalar(ByVal Database As String, ByVal Sql As String, ByVal ParamArray Values As Object()) As Object
        Using Connection As SqlConnection = Connect(Database), Command As New SqlCommand(Sql, Connection)
            For Index As Integer = 0 To Values.Length - 1
                Command.Parameters.AddWithValue("@p" & Index.ToString, Values(Index))
            Next
            Return Command.ExecuteScalar()
        End Using
    End Function

    ''' <summary>
    ''' "name:type" of each object of the database, as its catalog lists them.
    ''' </summary>
    Private Shared Function Objects(ByVal Database As String) As List(Of String)
        Dim Result As New List(Of String)
        Using Connection As SqlConnection = Connect(Database), Command As New SqlCommand("SELECT name, type FROM sys.objects", Connection)
            Using Reader As SqlDataReader = Command.ExecuteReader()
                Do While Reader.Read()
                    ' sys.objects.type is char(2), so Trim turns "U " into "U" and "Customers:U"
                    ' compares equal.
                    Result.Add(Reader.GetString(0) & ":" & Reader.GetString(1).Trim)
                Loop
            End Using
        End Using
        Return Result
    End Function

    ''' <summary>
    ''' The source of the data set: three customers (two of them North) with an order each.
    ''' </summary>
    Private Shared Sub CreateSource(ByVal Source As String)
        Using Connection As SqlConnection = Connect("master")
            Using Command As New SqlCommand("CREATE DATABASE [" & Source & "]", Connection)
                Command.ExecuteNonQuery()
            End Using
            Connection.ChangeDatabase(Source)
            For Each Sql As String In New String() {
                "CREATE TABLE Customers (CustomerID int IDENTITY(1, 1) PRIMARY KEY, Name nvarchar(50), Region nvarchar(10))",
                "CREATE TABLE Orders (OrderID int IDENTITY(1, 1) PRIMARY KEY, CustomerID int, Amount decimal(18, 2))"}
                Using Command As New SqlCommand(Sql, Connection)
                    Command.ExecuteNonQuery()
                End Using
            Next
            ' The identity gives Ann 1, Bob 2 and Cid 3. The North customers are therefore 1 and
            ' 3, and their orders total 10 + 30 = 40.
            For Each Customer As Object() In New Object()() {New Object() {"Ann", "North", 10D}, New Object() {"Bob", "South", 20D}, New Object() {"Cid", "North", 30D}}
                ' SCOPE_IDENTITY ties each order to the customer inserted just before it in the
                ' same batch.
                Using Command As New SqlCommand("INSERT INTO Customers (Name, Region) VALUES (@p0, @p1); INSERT INTO Orders (CustomerID, Amount) VALUES (SCOPE_IDENTITY(), @p2)", Connection)
                    Command.Parameters.AddWithValue("@p0", Customer(0))
                    Command.Parameters.AddWithValue("@p1", Customer(1))
                    Command.Parameters.AddWithValue("@p2", Customer(2))
                    Command.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

#End Region

    <Fact>
    Public Sub DeploysBothDatabasesWithTheirObjectsThenTheDataSet()
        Dim Shop As String = NewName("Shop"), Audit As String = NewName("Audit"), Source As String = NewName("Source")
        Dim PackagePath As String = ShopPackage(Shop, Audit, Source).Save()
        ' CreateControl gives the owner a handle before the run starts. With that owner, 671
        ' expects every event on the test thread.
        Dim Owner As New Control()
        Dim Run As New MigratorRun(Owner)

        ' The source database is created first because the data set at 691 reads from it.
        CreateSource(Source)
        Owner.CreateControl()
        Run.Migrator.DeployMetaData(PackagePath, Password)
        Run.Wait()

        Assert.True(Run.Errors.Count = 0, Run.ErrorText)
        Assert.Equal(100, Run.Complete.ProgressPercent)
        Assert.Equal(New Integer() {Thread.CurrentThread.ManagedThreadId}, Run.Threads.ToArray)
        ' Comparing Progress with a sorted copy fails if any event reported a lower percent than
        ' one before it.
        Assert.True(Run.Progress.SequenceEqual(Run.Progress.OrderBy(Function(p) p)), "Progress went back.")
        Dim ShopObjects As List(Of String) = Objects(Shop)
        ' These are sys.objects type codes: U table, PK primary key, F foreign key, V view, FN
        ' scalar function, P procedure and TR trigger.
        For Each Expected As String In New String() {"Customers:U", "Orders:U", "PK_Customers:PK", "FK_Orders_Customers:F", "NorthOrders:V", "OrderTax:FN", _
                                                    "GetCustomerOrders:P", "Customers_Insert:P", "Ping:P", "trOrdersAmount:TR"}
            Assert.Contains(Expected, ShopObjects)
        Next
        ' Orders_Insert is the package's own procedure for a table that doesn't ask for it.
        Assert.DoesNotContain("Orders_Insert:P", ShopObjects)
        Assert.Equal(1, CInt(Scalar(Shop, "SELECT COUNT(*) FROM sys.indexes WHERE name = @p0 AND fill_factor = 80", "IX_Orders_CustomerID")))
        Assert.Equal(1, CInt(Scalar(Shop, "SELECT COUNT(*) FROM sys.indexes i JOIN sys.objects o ON o.object_id = i.object_id WHERE o.name = @p0 AND i.name = @p1 AND i.is_unique = 1", _
                                    "NorthOrders", "IX_NorthOrders")))
        ' OrderID is the only column of that name that is an identity, so the count is 1.
        Assert.Equal(1, CInt(Scalar(Shop, "SELECT COUNT(*) FROM sys.columns c JOIN sys.identity_columns i ON i.object_id = c.object_id AND i.column_id = c.column_id WHERE c.name = @p0", "OrderID")))
        Assert.Equal("(('North'))", Scalar(Shop, "SELECT definition FROM sys.default_constraints WHERE parent_column_id = 3 AND definition LIKE @p0", "%North%"))
        ' The assembly is registered under this test assembly's name with SAFE_ACCESS.
        Assert.Equal(1, CInt(Scalar(Shop, "SELECT COUNT(*) FROM sys.assemblies WHERE name = @p0 AND permission_set_desc = @p1", ClrAssemblyName, "SAFE_ACCESS")))
        Assert.Contains("Log:U", Objects(Audit))
        Assert.Equal(2, CInt(Scalar(Audit, "SELECT COUNT(*) FROM dbo.Log")))

        ' The data set: the North customers (1 and 3) with their orders, keys kept.
        Assert.Equal(1, DatabaseMigrator.EnumDeploymentPackages(PackagePath, Password).Count)
        Run = Deploy(PackagePath)
        Assert.True(Run.Errors.Count = 0, Run.ErrorText)
        ' Ann (1) and Cid (3) arrive with their keys kept rather than renumbered from 1.
        Assert.Equal("1,3", Scalar(Shop, "SELECT CAST(MIN(CustomerID) AS nvarchar) + ',' + CAST(MAX(CustomerID) AS nvarchar) FROM dbo.Customers"))
        Assert.Equal(2, CInt(Scalar(Shop, "SELECT COUNT(*) FROM dbo.Customers")))
        Assert.Equal(40D, CDec(Scalar(Shop, "SELECT SUM(Amount) FROM dbo.NorthOrders")))
    End Sub

    <Fact>
    Public Sub DeployingAgainBringsTheDatabasesUpToThePackageAndKeepsTheirData()
        Dim Shop As String = NewName("Shop"), Audit As String = NewName("Audit"), Source As String = NewName("Source")
        Dim Package As PackageTables = ShopPackage(Shop, Audit, Source)
        Dim Run As MigratorRun

        CreateSource(Source)
        ' Each step saves a new package from the same tables, as the next version would be packed.
        Assert.Empty(Build(Package.Save()).Errors)
        Assert.Empty(Deploy(Package.Save()).Errors)
        ' Dee is East, outside the data set's selection, so the MergeDelete at 728 leaves her row.
        Using Connection As SqlConnection = Connect(Shop), Command As New SqlCommand("INSERT INTO dbo.Customers (Name, Region) VALUES (@p0, @p1)", Connection)
            Command.Parameters.AddWithValue("@p0", "Dee")
            Command.Parameters.AddWithValue("@p1", "East")
            Command.ExecuteNonQuery()
        End Using

        ' The next version of the package adds a field and changes the view.
        Package.AddField(103, 10, "Email", SqlDbType.NVarChar, 100)
        ' Row 0 is the package's only view, NorthOrders. Its new text uses the Email column added
        ' just before.
        Package.Tables("Views").Rows(0)("vw_sqltext") = "SELECT o.OrderID, c.Email FROM dbo.Orders o INNER JOIN dbo.Customers c ON c.CustomerID = o.CustomerID WHERE c.Region = 'North'"
        Run = Build(Package.Save())
        Assert.True(Run.Errors.Count = 0, Run.ErrorText)
        ' Deploying over the existing databases gives two warnings and no errors.
        Assert.Equal(2, Run.Warnings.Count)
        Assert.Equal(1, CInt(Scalar(Shop, "SELECT COUNT(*) FROM sys.columns c JOIN sys.objects o ON o.object_id = c.object_id WHERE o.name = @p0 AND c.name = @p1", "Customers", "Email")))
        Assert.Contains("Email", CStr(Scalar(Shop, "SELECT m.definition FROM sys.sql_modules m JOIN sys.objects o ON o.object_id = m.object_id WHERE o.name = @p0", "NorthOrders")))
        Assert.Contains("FK_Orders_Customers:F", Objects(Shop))
        Assert.Contains("Ping:P", Objects(Shop))
        Assert.Equal(1, CInt(Scalar(Shop, "SELECT COUNT(*) FROM sys.indexes WHERE name = @p0", "IX_NorthOrders")))
        ' Ann and Cid from the data set plus Dee make three. The rebuild kept the table's rows
        ' while adding Email.
        Assert.Equal(3, CInt(Scalar(Shop, "SELECT COUNT(*) FROM dbo.Customers")))
        ' The post-deployment script ran again, adding its two rows to the first two.
        Assert.Equal(4, CInt(Scalar(Audit, "SELECT COUNT(*) FROM dbo.Log")))

        ' MergeDelete replaces the North rows and leaves the others.
        Run = Deploy(Package.Save())
        Assert.True(Run.Errors.Count = 0, Run.ErrorText)
        ' The two North customers are replaced and Dee stays, so there are three customers and
        ' only the North customers' two orders.
        Assert.Equal(3, CInt(Scalar(Shop, "SELECT COUNT(*) FROM dbo.Customers")))
        Assert.Equal(2, CInt(Scalar(Shop, "SELECT COUNT(*) FROM dbo.Orders")))
    End Sub

    <Fact>
    Public Sub AWrongPasswordStopsTheDeploymentAndAFailingStatementDoesNot()
        Dim Shop As String = NewName("Shop"), Audit As String = NewName("Audit")
        Dim Package As PackageTables = ShopPackage(Shop, Audit, NewName("Source"))
        Dim PackagePath As String = Package.Save()
        Dim Run As MigratorRun = Build(PackagePath, "wrong")

        ' One error names the password, and the completion message reports an error. Shop was
        ' never created.
        Assert.Single(Run.Errors)
        Assert.Contains("password", Run.Errors(0).Message)
        Assert.Contains("error", Run.Complete.Message)
        Assert.Equal(0, CInt(Scalar("master", "SELECT COUNT(*) FROM sys.databases WHERE name = @p0", Shop)))
        ' Listing the data sets with a wrong password throws InvalidDataException instead of
        ' raising an event.
        Assert.Throws(Of InvalidDataException)(Sub() DatabaseMigrator.EnumDeploymentPackages(PackagePath, "wrong"))

        ' A script before the one that logs fails; the rest of the deployment goes on.
        Package.Add("ProfileScripts", "sc_pk", 2, "sc_dbe_pk", 1, "sc_db_ToExecuteOn", 2, "sc_Description", "Broken", "sc_Priority", 1, _
                    "sc_Type", CInt(ScriptType.PostDeployment), "sc_Sql", "INSERT INTO dbo.NoSuchTable (Message) VALUES ('lost')")
        ' Priority 1 runs before the logging script's priority 2. Its error is reported in Detail,
        ' and the Log count of 2 shows the later script still ran on this first real deployment of
        ' Audit.
        Run = Build(Package.Save())
        Assert.Single(Run.Errors)
        Assert.Contains("NoSuchTable", Run.Errors(0).Detail)
        Assert.Contains("1 error", Run.Complete.Message)
        Assert.Equal(2, CInt(Scalar(Audit, "SELECT COUNT(*) FROM dbo.Log")))
        ' Shop's objects were still deployed despite the failed script.
        Assert.Contains("GetCustomerOrders:P", Objects(Shop))
    End Sub

End Class
