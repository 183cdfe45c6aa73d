Imports System.Data.SqlClient
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Threading
Imports System.Windows.Forms
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.IO.Compression

Namespace DBEngine.SQL

    ''' <summary>
    ''' Deploys a deployment package to a SQL Server. The package holds the metadata tables that the
    ''' toolkit writes (Databases.xml, Tables.xml, Fields.xml and the others, each a DataTable written
    ''' with its schema) and any file they name (assemblies, static data files).
    ''' DeployMetaData builds each database of the package; DeployData loads the package's deployment
    ''' data sets into them. Both work on a thread of their own and return at once: the events tell
    ''' what happens, raised on the owner's thread when the owner is a control, and each run ends with
    ''' BuildComplete or DeployDataComplete.
    ''' </summary>
    ''' <remarks>
    ''' A database that exists already is brought up to the package: missing tables, columns,
    ''' indexes and relationships are added (nothing is dropped, so its data stays), and the views,
    ''' functions, procedures, assemblies and triggers are dropped and created again. A statement
    ''' that fails raises ErrorReached and the deployment goes on with the next object; a package that
    ''' can't be opened or a server that can't be reached raises ErrorReached and ends the run.
    ''' </remarks>
    Public Class DatabaseMigrator

#Region " Events "

        ''' <summary>
        ''' All seven events carry one SQLManagerEventArgs built by SendEvent: the message, a detail
        ''' (the failing statement for errors, a description for DeployDataInitialProgress) and the
        ''' percent of steps done so far.
        ''' </summary>
        Public Event BuildComplete(ByVal e As SQLManagerEventArgs)
        Public Event DeployDataComplete(ByVal e As SQLManagerEventArgs)
        Public Event ErrorReached(ByVal e As SQLManagerEventArgs)
        Public Event WarningReached(ByVal e As SQLManagerEventArgs)
        Public Event ProgressUpdate(ByVal e As SQLManagerEventArgs)
        Public Event DeployDataInitialProgress(ByVal e As SQLManagerEventArgs)
        Public Event DeployDataProgress(ByVal e As SQLManagerEventArgs)

        ''' <summary>
        ''' Names each public event as a value, so SendEvent can hand the event to raise across
        ''' threads through one delegate and RaiseMigratorEvent can pick it with a Select Case.
        ''' </summary>
        Private Enum MigratorEvent
            BuildComplete
            DeployDataComplete
            ErrorReached
            WarningReached
            ProgressUpdate
            DeployDataInitialProgress
            DeployDataProgress
        End Enum

#End Region

#Region " Private Fields "

        ''' <summary>
        ''' The package's tables, by the name of their file without ".xml".
        ''' </summary>
        Private Shared ReadOnly _PackageTables As String() = {"Databases", "Tables", "Fields", "FileGroups", "DataFiles", "Indexes", _
            "IndexFields", "Relationships", "Views", "ViewIndexes", "ViewIndexFields", "Assemblies", "StoredProcedures", _
            "ProfileScripts", "DeploymentData", "UserDefinedFunctions", "Triggers"}

        ''' <summary>
        ''' The connection settings given to the constructor; OpenConnection uses them for each
        ''' connection to the destination server, while a data set's live source has settings of its
        ''' own.
        ''' </summary>
        Private _Server As String
        Private _WindowsAuthentication As Boolean
        Private _Owner As Object
        Private _UserName As String
        Private _Password As String

        ''' <summary>
        ''' The run's state: OpenPackage fills _Package and _PackageFolder and resets the counters,
        ''' and each run on an instance overwrites them, so the fields hold only the latest run's
        ''' package.
        ''' </summary>
        Private _Package As Dictionary(Of String, DataTable)
        ''' <summary>
        ''' Starts empty so that DeleteFolder does nothing when no package has been extracted yet.
        ''' </summary>
        Private _PackageFolder As String = ""
        ''' <summary>
        ''' _StepsDone over _StepsTotal gives the percent each event carries; _ErrorCount, raised by
        ''' ReportError, chooses the wording of the complete events.
        ''' </summary>
        Private _StepsTotal As Integer
        Private _StepsDone As Integer
        Private _ErrorCount As Integer
        ''' <summary>
        ''' Set by SetServerMajorVersion when the build connects; BuildProcedures compares it with a
        ''' procedure's required version.
        ''' </summary>
        Private _ServerMajorVersion As Integer

#End Region

#Region " Constructors "

        ''' <summary>
        ''' Owner is the object the events are raised for; when it is a control they are raised on
        ''' its thread. UserName and Password are the SQL login, unused with Windows authentication.
        ''' </summary>
        Public Sub New(ByVal Server As String, ByVal WindowsAuthentication As Boolean, ByVal Owner As Object, ByVal UserName As String, ByVal Password As String)
            ' The constructor only stores its arguments; nothing is connected or checked until a
            ' run starts.
            Me._Server = Server
            Me._WindowsAuthentication = WindowsAuthentication
            Me._Owner = Owner
            Me._UserName = UserName
            Me._Password = Password
        End Sub

#End Region

#Region " Public Methods "

        ''' <summary>
        ''' Builds every database of the package, then runs the profile scripts, then raises
        ''' BuildComplete.
        ''' </summary>
        Public Sub DeployMetaData(ByVal PackagePath As String, ByVal Password As String)
            ' The lambda keeps the arguments for the worker thread; BuildDatabases catches every
            ' exception itself, so none reaches the caller.
            Me.StartThread(Sub() Me.BuildDatabases(PackagePath, Password))
        End Sub

        ''' <summary>
        ''' Loads the deployment data sets whose keys are given into the deployed databases, then
        ''' raises DeployDataComplete.
        ''' </summary>
        Public Sub DeployData(ByVal PackagePath As String, ByVal Password As String, ByVal DeploymentDataPKs As Integer())
            ' DeploymentDataPKs chooses data sets by dd_pk; keys the package doesn't hold are
            ' passed over, and the sets run in dd_pk order, not in the array's order.
            Me.StartThread(Sub() Me.DeployDataSets(PackagePath, Password, DeploymentDataPKs))
        End Sub

        ''' <summary>
        ''' The deployment data sets of a package. Throws when the package can't be opened.
        ''' </summary>
        Public Shared Function EnumDeploymentPackages(ByVal PackagePath As String, ByVal Password As String) As List(Of DeployDataInfo)
            Dim Result As New List(Of DeployDataInfo)
            ' Extracted into a folder of its own rather than _PackageFolder, so the call touches
            ' no instance state; an extraction failure throws before the Try, straight to the
            ' caller.
            Dim Folder As String = ExtractPackage(PackagePath, Password)

            Try
                ' A package without a DeploymentData file reads as an empty table, so the result
                ' is then an empty list.
                For Each Row As DataRow In GetRows(ReadPackageTable(Folder, "DeploymentData"), "", "dd_pk")
                    Dim Info As New DeployDataInfo
                    Info.PrimaryKey = GetValue(Row, "dd_pk", 0)
                    Info.Name = GetValue(Row, "dd_name", "")
                    Info.Description = GetValue(Row, "dd_desc", "")
                    Result.Add(Info)
                Next
            Finally
                ' Removes the extracted files even when reading a row throws.
                DeleteFolder(Folder)
            End Try

            Return Result
        End Function

#End Region

#Region " Building the Databases "

        Private Sub BuildDatabases(ByVal PackagePath As String, ByVal Password As String)
            ' Anything not handled deeper, from opening the package, connecting, or an exception
            ' other than SqlException, ends the whole build at this Catch with one error.
            Try
                Me.OpenPackage(PackagePath, Password)
                ' The connection starts on master, where the existence checks and CREATE DATABASE
                ' run; BuildDatabase switches it to each database and back.
                Using Connection As SqlConnection = Me.OpenConnection("master")
                    Me.SetServerMajorVersion(Connection)
                    ' Pre-deployment scripts whose target database key is 0 run on master before
                    ' any database is built; those for a database run inside BuildDatabase.
                    Me.RunProfileScripts(Connection, ScriptType.PreDeployment, 0)
                    For Each Database As DataRow In GetRows(_Package("Databases"), "", "db_name")
                        Me.BuildDatabase(Connection, Database)
                    Next
                    ' With -1 every post-deployment script runs, each on its own database, after
                    ' all databases are built.
                    Me.RunProfileScripts(Connection, ScriptType.PostDeployment, -1)
                End Using
            Catch ex As Exception
                Me.ReportError("The deployment of " & Path.GetFileName(PackagePath) & " stopped: " & ex.Message, "")
            Finally
                ' Runs on success and failure alike, so the extracted files never outlast the run.
                DeleteFolder(_PackageFolder)
            End Try

            ' The step count can fall short of the total (skipped objects, a run that stopped), so
            ' it is set to the total for the final event to report 100 percent.
            _StepsDone = _StepsTotal
            Me.SendEvent(MigratorEvent.BuildComplete, If(_ErrorCount = 0, "Databases built successfully...", _
                "Databases built with " & _ErrorCount.ToString & " error(s)..."), "")
        End Sub

        Private Sub BuildDatabase(ByVal Connection As SqlConnection, ByVal Database As DataRow)
            Dim DatabasePK As Integer = GetValue(Database, "db_pk", 0)
            Dim Name As String = GetValue(Database, "db_name", "").Trim
            Dim FileGroups As New List(Of String)
            ' Read once and walked several times below, in tbl_name order each time.
            Dim Tables As DataRow() = GetRows(_Package("Tables"), "tbl_db_pk = " & DatabasePK.ToString, "tbl_name")
            Dim Exists As Object

            Me.SendEvent(MigratorEvent.ProgressUpdate, "Building database " & Name & "...", "")
            ' Nothing means the query failed and ErrorReached is already raised, so the database
            ' is skipped; 0 means it must be created; more means it exists and is updated in
            ' place.
            Exists = Me.Scalar(Connection, "SELECT COUNT(*) FROM sys.databases WHERE name = @p0", Name)
            If Exists Is Nothing Then
                Return
            ElseIf CInt(Exists) = 0 Then
                ' When CREATE DATABASE fails there is nothing to switch to, so the rest of the
                ' database is skipped.
                If Not Me.CreateDatabase(Connection, Database, FileGroups) Then Return
            Else
                Me.SendEvent(MigratorEvent.WarningReached, "Database " & Name & " exists already; its objects are brought up to the package...", "")
            End If
            ' Counts the database row of the step total.
            Me.StepDone()

            ' Every statement from here on runs in the database; the Finally returns the shared
            ' connection to master for the next database and the post-deployment scripts.
            Connection.ChangeDatabase(Name)
            Try
                ' For an existing database the file groups come from the server, so
                ' GetFileGroupClause only places new tables in groups the database has; for a new
                ' one CreateDatabase has filled the list.
                If CInt(Exists) > 0 Then
                    For Each Row As DataRow In Me.Query(Connection, "SELECT name FROM sys.filegroups").Rows
                        FileGroups.Add(CStr(Row("name")))
                    Next
                End If
                Me.RunProfileScripts(Connection, ScriptType.PreDeployment, DatabasePK)
                ' Tables are created first, then indexes, then foreign keys, so that each foreign
                ' key finds both its tables and the key it references whatever order the tables
                ' come in.
                For Each Table As DataRow In Tables
                    Me.BuildTable(Connection, Table, FileGroups)
                Next
                For Each Table As DataRow In Tables
                    Me.BuildIndexes(Connection, Table)
                Next
                For Each Table As DataRow In Tables
                    Me.BuildRelationships(Connection, Table)
                Next
                ' Functions come before views, which can call them; assemblies before procedures,
                ' since a CLR procedure names its assembly; triggers last, after anything their
                ' code may use.
                Me.BuildFunctions(Connection, DatabasePK)
                Me.BuildViews(Connection, DatabasePK)
                Me.BuildAssemblies(Connection, DatabasePK)
                Me.BuildProcedures(Connection, DatabasePK, Tables)
                ' Each assembly's post-deploy script runs after the procedures, so it can use both
                ' the assembly and the procedures built over it.
                For Each Assembly As DataRow In GetRows(_Package("Assemblies"), "as_db_pk = " & DatabasePK.ToString, "as_pk")
                    Me.RunBatches(Connection, GetValue(Assembly, "as_PostDeployScript", ""))
                Next
                For Each Table As DataRow In Tables
                    Me.BuildTriggers(Connection, Table)
                Next
                ' Marking file groups read-only comes last, after every table meant for them is in
                ' place; groups the database doesn't have are passed over.
                For Each FileGroup As DataRow In GetRows(_Package("FileGroups"), "fg_db_pk = " & DatabasePK.ToString, "fg_pk")
                    If GetValue(FileGroup, "fg_readonly", False) AndAlso FileGroups.Contains(GetValue(FileGroup, "fg_name", "")) Then
                        Me.Execute(Connection, "ALTER DATABASE " & Quote(Name) & " MODIFY FILEGROUP " & Quote(GetValue(FileGroup, "fg_name", "")) & " READ_ONLY")
                    End If
                Next
            Finally
                Connection.ChangeDatabase("master")
            End Try
        End Sub

        ''' <summary>
        ''' Creates the database with its file groups and data files when the server tells where
        ''' its data files go, else with the server's defaults. FileGroups gets the groups made.
        ''' </summary>
        Private Function CreateDatabase(ByVal Connection As SqlConnection, ByVal Database As DataRow, ByVal FileGroups As List(Of String)) As Boolean
            Dim Name As String = GetValue(Database, "db_name", "").Trim
            Dim Collation As String = GetValue(Database, "db_collation", "").Trim
            ' Empty when the server doesn't say; the warning below then applies.
            Dim DataPath As String = Me.GetDataPath(Connection)
            Dim Groups As New List(Of DataRow)(GetRows(_Package("FileGroups"), "fg_db_pk = " & GetValue(Database, "db_pk", 0).ToString, "fg_pk"))
            Dim Sql As New StringBuilder("CREATE DATABASE " & Quote(Name))
            Dim DefaultGroup As String = ""

            ' PRIMARY comes first, as CREATE DATABASE wants it.
            Groups.Sort(Function(a, b) -String.Equals(GetValue(a, "fg_name", ""), "PRIMARY", StringComparison.OrdinalIgnoreCase).CompareTo( _
                String.Equals(GetValue(b, "fg_name", ""), "PRIMARY", StringComparison.OrdinalIgnoreCase)))
            ' The sort puts a group named PRIMARY, in any case, first; when the first is still
            ' another name the package has no PRIMARY group, and all groups are dropped so the
            ' database gets the server's default files.
            If Groups.Count > 0 AndAlso Not String.Equals(GetValue(Groups(0), "fg_name", ""), "PRIMARY", StringComparison.OrdinalIgnoreCase) Then
                Groups.Clear()
            End If

            If DataPath.Length = 0 AndAlso Groups.Count > 0 Then
                Me.SendEvent(MigratorEvent.WarningReached, "The server does not tell where its data files go; " & Name & " is created with its defaults and without its file groups...", "")
            ElseIf Groups.Count > 0 Then
                Dim Clauses As New List(Of String)
                For Each Group As DataRow In Groups
                    Dim GroupName As String = GetValue(Group, "fg_name", "")
                    Dim FileStream As Boolean = GetValue(Group, "fg_IsFileStream", False)
                    Dim Files As New List(Of String)
                    For Each DataFile As DataRow In GetRows(_Package("DataFiles"), "fil_fg_pk = " & GetValue(Group, "fg_pk", 0).ToString, "fil_pk")
                        ' Only the first file of the first group that has files gets .mdf; every
                        ' other data file gets .ndf, and FILESTREAM containers get no extension.
                        Files.Add(Me.GetDataFileSpecification(DataFile, Name, DataPath, FileStream, Clauses.Count = 0 AndAlso Files.Count = 0))
                    Next
                    ' A group without data files can't be declared, so it is left out and never
                    ' joins FileGroups; tables meant for it go to the default group.
                    If Files.Count = 0 Then Continue For
                    ' The first clause opens with PRIMARY; later ones name their group, e.g.
                    ' FILEGROUP [Archive] (...), (...), with CONTAINS FILESTREAM for FILESTREAM
                    ' groups.
                    Clauses.Add(If(Clauses.Count = 0, "PRIMARY ", "FILEGROUP " & Quote(GroupName) & If(FileStream, " CONTAINS FILESTREAM ", " ")) & String.Join(", ", Files.ToArray))
                    ' FileGroups gets only the groups declared, which GetFileGroupClause and the
                    ' read-only step rely on.
                    FileGroups.Add(GroupName)
                    If GetValue(Group, "fg_default", False) Then DefaultGroup = GroupName
                Next
                If Clauses.Count > 0 Then Sql.Append(" ON " & String.Join(", ", Clauses.ToArray))
            End If

            ' A collation is appended only when it is one word of letters, digits and underscores,
            ' e.g. Latin1_General_CI_AS; anything else leaves the server's default collation.
            If Regex.IsMatch(Collation, "^\w+$") Then Sql.Append(" COLLATE " & Collation)

            ' On failure the list is emptied so nothing is placed in groups that don't exist, and
            ' False tells BuildDatabase to skip the database.
            If Not Me.Execute(Connection, Sql.ToString) Then
                FileGroups.Clear()
                Return False
            End If
            ' A new database's default group is PRIMARY, so only another default group needs
            ' changing, and only once it exists.
            If DefaultGroup.Length > 0 AndAlso Not String.Equals(DefaultGroup, "PRIMARY", StringComparison.OrdinalIgnoreCase) Then
                Me.Execute(Connection, "ALTER DATABASE " & Quote(Name) & " MODIFY FILEGROUP " & Quote(DefaultGroup) & " DEFAULT")
            End If
            If GetValue(Database, "db_enablebroker", False) Then
                Me.Execute(Connection, "ALTER DATABASE " & Quote(Name) & " SET ENABLE_BROKER")
            End If
            Return True
        End Function

        ''' <summary>
        ''' One data file of CREATE DATABASE: "$DbName$" in its name stands for the database's
        ''' name; sizes are in MB, a maximum of -1 is unlimited.
        ''' </summary>
        Private Function GetDataFileSpecification(ByVal DataFile As DataRow, ByVal DatabaseName As String, ByVal DataPath As String, ByVal FileStream As Boolean, ByVal IsFirst As Boolean) As String
            ' E.g. fil_name "$DbName$_Data" for database Sales gives the logical name Sales_Data
            ' and, with data path C:\Data\, the file C:\Data\Sales_Data.mdf.
            Dim LogicalName As String = GetValue(DataFile, "fil_name", "").Replace("$DbName$", DatabaseName)
            Dim Spec As New StringBuilder("(NAME = " & Literal(LogicalName) & ", FILENAME = " & _
                Literal(DataPath & LogicalName & If(FileStream, "", If(IsFirst, ".mdf", ".ndf"))))

            ' FILESTREAM containers are folders and take no size options.
            If Not FileStream Then
                Dim Size As Integer = GetValue(DataFile, "fil_initialfilesize", 0)
                Dim MaxSize As Integer = GetValue(DataFile, "fil_maxfilesize", -1)
                Dim Growth As Integer = GetValue(DataFile, "fil_growthamt", 0)
                ' A size of 0 or less leaves SIZE out, so the server chooses it.
                If Size > 0 Then Spec.Append(", SIZE = " & Size.ToString & "MB")
                ' E.g. a maximum of 500 gives MAXSIZE = 500MB; the default -1, used when the
                ' column is null, gives UNLIMITED.
                Spec.Append(", MAXSIZE = " & If(MaxSize < 0, "UNLIMITED", MaxSize.ToString & "MB"))
                ' 1 is a percent, 0 an amount in MB, and any other value, such as 99, turns growth
                ' off.
                Select Case CType(GetValue(DataFile, "fil_growthtype", 0), DBESQLGrowthType)
                    Case DBESQLGrowthType.Percent
                        Spec.Append(", FILEGROWTH = " & Growth.ToString & "%")
                    Case DBESQLGrowthType.Megabytes
                        Spec.Append(", FILEGROWTH = " & Growth.ToString & "MB")
                    Case Else
                        Spec.Append(", FILEGROWTH = 0")
                End Select
            End If

            Return Spec.Append(")").ToString
        End Function

        Private Sub BuildTable(ByVal Connection As SqlConnection, ByVal Table As DataRow, ByVal FileGroups As List(Of String))
            Dim Schema As String = GetSchema(Table, "tbl_schema")
            Dim Name As String = GetValue(Table, "tbl_name", "")
            ' Fields come in fld_rank order, which becomes the order of the columns in CREATE
            ' TABLE.
            Dim Fields As DataRow() = GetRows(_Package("Fields"), "fld_tbl_pk = " & GetValue(Table, "tbl_pk", 0).ToString, "fld_rank")

            Me.SendEvent(MigratorEvent.ProgressUpdate, "Building table " & Schema & "." & Name & "...", "")
            ' The schema must exist before the table can be created in it.
            Me.CreateSchema(Connection, Schema)

            If Me.ObjectExists(Connection, Schema, Name, "U") Then
                Dim Columns As New List(Of String)
                ' A table that exists keeps its columns, constraints and data; only the package's
                ' fields missing from it are added, compared by name without regard to case.
                For Each Row As DataRow In Me.Query(Connection, "SELECT c.name FROM sys.columns c JOIN sys.objects o ON o.object_id = c.object_id " & _
                        "JOIN sys.schemas s ON s.schema_id = o.schema_id WHERE s.name = @p0 AND o.name = @p1", Schema, Name).Rows
                    Columns.Add(CStr(Row("name")).ToUpperInvariant)
                Next
                For Each Field As DataRow In Fields
                    If Not Columns.Contains(GetValue(Field, "fld_name", "").ToUpperInvariant) Then
                        ' Each missing column is a statement of its own, so one that fails raises
                        ' ErrorReached and the others are still added.
                        Me.Execute(Connection, "ALTER TABLE " & Quote(Schema, Name) & " ADD " & GetColumnDefinition(Field))
                    End If
                Next
            Else
                Dim Items As New List(Of String)
                For Each Field As DataRow In Fields
                    Items.Add(GetColumnDefinition(Field))
                Next
                Dim PrimaryKey As String = Me.GetPrimaryKeyConstraint(Table, Fields)
                If PrimaryKey.Length > 0 Then Items.Add(PrimaryKey)
                ' E.g. CREATE TABLE [dbo].[Orders] ( [ID] int IDENTITY(1, 1) NOT NULL, CONSTRAINT
                ' [PK_Orders] PRIMARY KEY CLUSTERED ([ID] ASC) ) ON [Archive], the ON clause only
                ' when the table's group is one the database has.
                Me.Execute(Connection, "CREATE TABLE " & Quote(Schema, Name) & " (" & vbCrLf & vbTab & String.Join("," & vbCrLf & vbTab, Items.ToArray) & vbCrLf & ")" & _
                    Me.GetFileGroupClause(GetValue(Table, "tbl_filegroup", 0), FileGroups))
            End If
            ' Counts one table of the step total whether it was created, updated or failed.
            Me.StepDone()
        End Sub

        ''' <summary>
        ''' "[name] type [IDENTITY(seed, increment)] [NOT] NULL [DEFAULT (value)]".
        ''' </summary>
        Private Shared Function GetColumnDefinition(ByVal Field As DataRow) As String
            Dim Sql As New StringBuilder(Quote(GetValue(Field, "fld_name", "")) & " " & GetTypeName(Field))
            Dim DefaultValue As String = GetValue(Field, "fld_defaultvalue", "").Trim

            If GetValue(Field, "fld_identity", False) Then
                ' The seed and increment are read as Long, each defaulting to 1.
                Sql.Append(" IDENTITY(" & GetValue(Field, "fld_identityseed", 1L).ToString & ", " & GetValue(Field, "fld_identityincrement", 1L).ToString & ")")
            End If
            ' Identity and key columns are always NOT NULL whatever fld_allownull says; a field
            ' whose fld_allownull is null counts as nullable.
            Sql.Append(If(GetValue(Field, "fld_allownull", True) AndAlso Not GetValue(Field, "fld_identity", False) AndAlso Not GetValue(Field, "fld_primarykey", False), " NULL", " NOT NULL"))
            If DefaultValue.Length > 0 Then
                ' A default already in parentheses, e.g. (getdate()), is kept as is; 0 becomes
                ' (0), giving e.g. [Qty] int NULL DEFAULT (0).
                Sql.Append(" DEFAULT " & If(DefaultValue.StartsWith("("), DefaultValue, "(" & DefaultValue & ")"))
            End If

            Return Sql.ToString
        End Function

        ''' <summary>
        ''' The T-SQL type of a field: fld_type is an SqlDbType, fld_size -1 stands for MAX.
        ''' </summary>
        Private Shared Function GetTypeName(ByVal Field As DataRow) As String
            ' fld_type holds an SqlDbType value; a missing value gives int.
            Dim Type As SqlDbType = CType(GetValue(Field, "fld_type", CInt(SqlDbType.Int)), SqlDbType)
            Dim Size As Integer = GetValue(Field, "fld_size", 0)

            Select Case Type
                Case SqlDbType.Binary, SqlDbType.VarBinary, SqlDbType.Char, SqlDbType.VarChar, SqlDbType.NChar, SqlDbType.NVarChar
                    ' The enum's names in lower case are T-SQL type names: NVarChar with size 50
                    ' gives nvarchar(50), -1 gives nvarchar(MAX), and 0 leaves the length to the
                    ' server.
                    Return Type.ToString.ToLowerInvariant & If(Size < 0, "(MAX)", If(Size > 0, "(" & Size.ToString & ")", ""))
                Case SqlDbType.Decimal
                    ' Precision defaults to 18 and scale to 0 when missing, e.g. decimal(18, 0).
                    Return "decimal(" & GetValue(Field, "fld_precision", 18).ToString & ", " & GetValue(Field, "fld_scale", 0).ToString & ")"
                Case SqlDbType.Time, SqlDbType.DateTime2, SqlDbType.DateTimeOffset
                    ' fld_size holds the fractional seconds here: 0 to 6 is written, e.g.
                    ' datetime2(3); 7 or any other value leaves the server's default.
                    Return Type.ToString.ToLowerInvariant & If(Size >= 0 AndAlso Size < 7, "(" & Size.ToString & ")", "")
                Case SqlDbType.Variant
                    ' The enum's name Variant is not a T-SQL type name, so it is mapped.
                    Return "sql_variant"
                Case Else
                    ' Covers the types whose enum name is already the T-SQL name, e.g.
                    ' UniqueIdentifier gives uniqueidentifier.
                    Return Type.ToString.ToLowerInvariant
            End Select
        End Function

        ''' <summary>
        ''' The table's primary key: its index of type 0 with that index's fields, or else the
        ''' fields marked as key; empty when it has neither.
        ''' </summary>
        Private Function GetPrimaryKeyConstraint(ByVal Table As DataRow, ByVal Fields As DataRow()) As String
            Dim TablePK As Integer = GetValue(Table, "tbl_pk", 0)
            ' Index type 0 is the primary key; the first by idx_pk is taken when there are
            ' several.
            Dim Index As DataRow = GetRows(_Package("Indexes"), "idx_tbl_pk = " & TablePK.ToString & " AND idx_type = 0", "idx_pk").FirstOrDefault
            Dim Columns As New List(Of String)

            If Index IsNot Nothing Then
                ' The index's own field list decides the columns and their directions.
                Columns.AddRange(Me.GetIndexColumns(Index))
            Else
                ' Without a key index the fields marked fld_primarykey form the key, in fld_rank
                ' order, all ascending.
                For Each Field As DataRow In Fields
                    If GetValue(Field, "fld_primarykey", False) Then Columns.Add(Quote(GetValue(Field, "fld_name", "")) & " ASC")
                Next
            End If
            If Columns.Count = 0 Then Return ""

            ' E.g. for table Orders with key field ID and no index: CONSTRAINT [PK_Orders] PRIMARY
            ' KEY CLUSTERED ([ID] ASC); GetValue on the missing index gives 0 and False, so such a
            ' key has no WITH options.
            Return "CONSTRAINT " & Quote(If(Index Is Nothing, "PK_" & GetValue(Table, "tbl_name", ""), GetValue(Index, "idx_name", ""))) & _
                " PRIMARY KEY " & If(Index Is Nothing OrElse GetValue(Index, "idx_clustered", True), "CLUSTERED", "NONCLUSTERED") & _
                " (" & String.Join(", ", Columns.ToArray) & ")" & GetIndexOptions(GetValue(Index, "idx_fillfactor", 0), GetValue(Index, "idx_padindex", False), False)
        End Function

        ''' <summary>
        ''' "[field] ASC|DESC" for each field of an index, in the order they were added.
        ''' </summary>
        Private Function GetIndexColumns(ByVal Index As DataRow) As List(Of String)
            Dim Columns As New List(Of String)
            ' idf_pk order keeps the fields in the order they were added; each entry names its
            ' field by fld_pk.
            For Each IndexField As DataRow In GetRows(_Package("IndexFields"), "idf_idx_pk = " & GetValue(Index, "idx_pk", 0).ToString, "idf_pk")
                Dim Field As DataRow = GetRows(_Package("Fields"), "fld_pk = " & GetValue(IndexField, "idf_fieldpk", 0).ToString, "").FirstOrDefault
                ' An index field whose field the package doesn't hold is left out of the list.
                If Field IsNot Nothing Then
                    ' E.g. fields Name and Date, the second descending, give "[Name] ASC" and
                    ' "[Date] DESC", which callers join with commas.
                    Columns.Add(Quote(GetValue(Field, "fld_name", "")) & If(GetValue(IndexField, "idf_direction", 0) = IndexOrder.Descending, " DESC", " ASC"))
                End If
            Next
            Return Columns
        End Function

        ''' <summary>
        ''' " WITH (PAD_INDEX = ON, FILLFACTOR = n, IGNORE_DUP_KEY = ON)" as far as the index asks
        ''' for them; empty when it asks for none.
        ''' </summary>
        Private Shared Function GetIndexOptions(ByVal FillFactor As Integer, ByVal PadIndex As Boolean, ByVal IgnoreDuplicates As Boolean) As String
            Dim Options As New List(Of String)

            ' A fill factor outside 1 to 100, such as the default 0, sets no option, and PAD_INDEX
            ' is only written together with a fill factor.
            If FillFactor > 0 AndAlso FillFactor <= 100 Then
                If PadIndex Then Options.Add("PAD_INDEX = ON")
                Options.Add("FILLFACTOR = " & FillFactor.ToString)
            End If
            If IgnoreDuplicates Then Options.Add("IGNORE_DUP_KEY = ON")

            ' E.g. (80, True, False) gives " WITH (PAD_INDEX = ON, FILLFACTOR = 80)"; (0, True,
            ' True) gives " WITH (IGNORE_DUP_KEY = ON)".
            Return If(Options.Count = 0, "", " WITH (" & String.Join(", ", Options.ToArray) & ")")
        End Function

        Private Function GetFileGroupClause(ByVal FileGroupPK As Integer, ByVal FileGroups As List(Of String)) As String
            ' tbl_filegroup holds the group's fg_pk; when no group has it, GetValue of the missing
            ' row gives an empty name.
            Dim FileGroup As DataRow = GetRows(_Package("FileGroups"), "fg_pk = " & FileGroupPK.ToString, "").FirstOrDefault
            Dim Name As String = GetValue(FileGroup, "fg_name", "")

            ' A group not in FileGroups, whether undeclared or not found on the server, gives no
            ' clause, so the table goes to the database's default group.
            Return If(Name.Length > 0 AndAlso FileGroups.Contains(Name), " ON " & Quote(Name), "")
        End Function

        ''' <summary>
        ''' The indexes other than the primary key: type 1 is a unique key constraint, any other a
        ''' unique or plain index. An index that exists already is kept.
        ''' </summary>
        Private Sub BuildIndexes(ByVal Connection As SqlConnection, ByVal Table As DataRow)
            Dim Schema As String = GetSchema(Table, "tbl_schema")
            Dim Name As String = GetValue(Table, "tbl_name", "")

            ' Type 0, the primary key, is built with the table by GetPrimaryKeyConstraint.
            For Each Index As DataRow In GetRows(_Package("Indexes"), "idx_tbl_pk = " & GetValue(Table, "tbl_pk", 0).ToString & " AND idx_type <> 0", "idx_pk")
                Dim IndexName As String = GetValue(Index, "idx_name", "")
                Dim Columns As String = String.Join(", ", Me.GetIndexColumns(Index).ToArray)
                Dim Clustered As String = If(GetValue(Index, "idx_clustered", False), "CLUSTERED", "NONCLUSTERED")
                ' The check is by schema, table and index name, so an index of the same name with
                ' other columns is kept as it stands.
                Dim Exists As Object = Me.Scalar(Connection, "SELECT COUNT(*) FROM sys.indexes i JOIN sys.objects o ON o.object_id = i.object_id " & _
                    "JOIN sys.schemas s ON s.schema_id = o.schema_id WHERE s.name = @p0 AND o.name = @p1 AND i.name = @p2", Schema, Name, IndexName)

                Me.SendEvent(MigratorEvent.ProgressUpdate, "Building index " & IndexName & " on " & Schema & "." & Name & "...", "")
                ' Nothing means the check failed and is already reported; the index is then left
                ' alone.
                If Exists IsNot Nothing AndAlso CInt(Exists) = 0 Then
                    ' A missing idx_type counts as a plain index.
                    If GetValue(Index, "idx_type", CInt(SQLIndexType.NonUnique)) = SQLIndexType.Unique Then
                        ' E.g. ALTER TABLE [dbo].[Customers] ADD CONSTRAINT [UQ_Code] UNIQUE
                        ' NONCLUSTERED ([Code] ASC).
                        Me.Execute(Connection, "ALTER TABLE " & Quote(Schema, Name) & " ADD CONSTRAINT " & Quote(IndexName) & " UNIQUE " & Clustered & _
                            " (" & Columns & ")" & GetIndexOptions(GetValue(Index, "idx_fillfactor", 0), GetValue(Index, "idx_padindex", False), False))
                    Else
                        ' E.g. CREATE UNIQUE NONCLUSTERED INDEX [IX_Name] ON [dbo].[Customers]
                        ' ([Name] ASC) WITH (IGNORE_DUP_KEY = ON); IGNORE_DUP_KEY is asked for
                        ' only on unique indexes, the only ones it applies to.
                        Me.Execute(Connection, "CREATE " & If(GetValue(Index, "idx_unique", False), "UNIQUE ", "") & Clustered & " INDEX " & Quote(IndexName) & _
                            " ON " & Quote(Schema, Name) & " (" & Columns & ")" & _
                            GetIndexOptions(GetValue(Index, "idx_fillfactor", 0), GetValue(Index, "idx_padindex", False), _
                                            GetValue(Index, "idx_unique", False) AndAlso GetValue(Index, "idx_ignoreduplicatekey", False)))
                    End If
                End If
                ' Counts each index row, whether built, kept or failed.
                Me.StepDone()
            Next
        End Sub

        ''' <summary>
        ''' The foreign keys whose foreign key side is this table. A foreign key that exists
        ''' already is kept.
        ''' </summary>
        Private Sub BuildRelationships(ByVal Connection As SqlConnection, ByVal Table As DataRow)
            Dim Schema As String = GetSchema(Table, "tbl_schema")
            Dim Name As String = GetValue(Table, "tbl_name", "")

            ' rl_ForeignKeyTable and rl_PrimaryKeyTable hold tbl_pk values, and the field columns
            ' hold fld_pk values.
            For Each Relationship As DataRow In GetRows(_Package("Relationships"), "rl_ForeignKeyTable = " & GetValue(Table, "tbl_pk", 0).ToString, "rl_pk")
                Dim PrimaryTable As DataRow = Me.GetTable(GetValue(Relationship, "rl_PrimaryKeyTable", 0))
                Dim ForeignKeyName As String = GetValue(Relationship, "rl_name", "")
                Dim Exists As Object

                ' A relationship to a table the package doesn't hold can't be written and is
                ' passed over.
                If PrimaryTable Is Nothing Then Continue For
                ' E.g. table OrderLines referencing Orders gets FK_OrderLines_Orders.
                If ForeignKeyName.Length = 0 Then ForeignKeyName = "FK_" & Name & "_" & GetValue(PrimaryTable, "tbl_name", "")
                Me.SendEvent(MigratorEvent.ProgressUpdate, "Building relationship " & ForeignKeyName & "...", "")
                ' Foreign key names are checked across the whole database, not per table.
                Exists = Me.Scalar(Connection, "SELECT COUNT(*) FROM sys.foreign_keys WHERE name = @p0", ForeignKeyName)
                If Exists IsNot Nothing AndAlso CInt(Exists) = 0 Then
                    ' E.g. ALTER TABLE [dbo].[OrderLines] WITH CHECK ADD CONSTRAINT
                    ' [FK_OrderLines_Orders] FOREIGN KEY ([OrderID]) REFERENCES [dbo].[Orders]
                    ' ([OrderID]) ON DELETE CASCADE ON UPDATE NO ACTION; WITH NOCHECK skips
                    ' checking the rows already there.
                    If Me.Execute(Connection, "ALTER TABLE " & Quote(Schema, Name) & If(GetValue(Relationship, "rl_checkexistingdata", True), " WITH CHECK", " WITH NOCHECK") & _
                            " ADD CONSTRAINT " & Quote(ForeignKeyName) & " FOREIGN KEY (" & Quote(Me.GetFieldName(GetValue(Relationship, "rl_ForeignKeyField", 0))) & ")" & _
                            " REFERENCES " & Quote(GetSchema(PrimaryTable, "tbl_schema"), GetValue(PrimaryTable, "tbl_name", "")) & _
                            " (" & Quote(Me.GetFieldName(GetValue(Relationship, "rl_PrimaryKeyField", 0))) & ")" & _
                            " ON DELETE " & GetForeignKeyAction(GetValue(Relationship, "rl_CascadeDeletes", 0)) & _
                            " ON UPDATE " & GetForeignKeyAction(GetValue(Relationship, "rl_CascadeUpdates", 0)) & _
                            If(GetValue(Relationship, "rl_enforcereplication", True), "", " NOT FOR REPLICATION")) AndAlso _
                       Not GetValue(Relationship, "rl_EnforceInsertsUpdates", True) Then
                        ' Reached only when the constraint was created (AndAlso), and then
                        ' disables it so inserts and updates are no longer checked against it.
                        Me.Execute(Connection, "ALTER TABLE " & Quote(Schema, Name) & " NOCHECK CONSTRAINT " & Quote(ForeignKeyName))
                    End If
                End If
                Me.StepDone()
            Next
        End Sub

        Private Shared Function GetForeignKeyAction(ByVal Action As Integer) As String
            ' rl_CascadeDeletes and rl_CascadeUpdates hold SMO ForeignKeyAction values; any value
            ' that isn't one of the three below gives NO ACTION.
            Select Case CType(Action, Microsoft.SqlServer.Management.Smo.ForeignKeyAction)
                Case Microsoft.SqlServer.Management.Smo.ForeignKeyAction.Cascade
                    Return "CASCADE"
                Case Microsoft.SqlServer.Management.Smo.ForeignKeyAction.SetNull
                    Return "SET NULL"
                Case Microsoft.SqlServer.Management.Smo.ForeignKeyAction.SetDefault
                    Return "SET DEFAULT"
                Case Else
                    Return "NO ACTION"
            End Select
        End Function

        Private Sub BuildFunctions(ByVal Connection As SqlConnection, ByVal DatabasePK As Integer)
            ' Lower udf_Priority first, then by name; a function that another one uses needs the
            ' lower priority to be created first.
            For Each Func As DataRow In GetRows(_Package("UserDefinedFunctions"), "udf_db_pk = " & DatabasePK.ToString, "udf_Priority, udf_Name")
                ' The text goes through GetCreateStatement, so it may hold the whole CREATE or
                ' only what follows the name.
                Me.BuildProgrammableObject(Connection, "FUNCTION", GetSchema(Func, "udf_Schema"), GetValue(Func, "udf_Name", ""), _
                    GetValue(Func, "udf_PreCreate", ""), GetCreateStatement("FUNCTION", GetSchema(Func, "udf_Schema"), GetValue(Func, "udf_Name", ""), GetValue(Func, "udf_Procedure", "")))
            Next
        End Sub

        ''' <summary>
        ''' The views by priority; vw_sqltext is what follows AS. The indexes of a view bound to its
        ''' schema follow it.
        ''' </summary>
        Private Sub BuildViews(ByVal Connection As SqlConnection, ByVal DatabasePK As Integer)
            ' Ordered like the functions, so a view over another view needs the higher priority.
            For Each View As DataRow In GetRows(_Package("Views"), "vw_db_pk = " & DatabasePK.ToString, "vw_priority, vw_name")
                Dim Schema As String = GetSchema(View, "vw_schema")
                Dim Name As String = GetValue(View, "vw_name", "")
                Dim Bound As Boolean = GetValue(View, "vw_bindtoschema", False)

                ' The view is dropped and created again and its indexes go with the drop, so they
                ' are created after it each time.
                If Me.BuildProgrammableObject(Connection, "VIEW", Schema, Name, "", "CREATE VIEW " & Quote(Schema, Name) & _
                        If(Bound, " WITH SCHEMABINDING", "") & vbCrLf & "AS" & vbCrLf & GetValue(View, "vw_sqltext", "")) AndAlso Bound Then
                    ' Only schema-bound views take indexes, and only once the view was created;
                    ' the server accepts other indexes on a view only after a unique clustered
                    ' one.
                    For Each Index As DataRow In GetRows(_Package("ViewIndexes"), "vidx_vw_pk = " & GetValue(View, "vw_pk", 0).ToString, "vidx_pk")
                        Dim Columns As New List(Of String)
                        For Each IndexField As DataRow In GetRows(_Package("ViewIndexFields"), "idf_vidx_pk = " & GetValue(Index, "vidx_pk", 0).ToString, "idf_pk")
                            ' View index fields hold the column name itself rather than a field
                            ' key, as a view's columns are not package fields.
                            Columns.Add(Quote(GetValue(IndexField, "idf_fieldname", "")) & If(GetValue(IndexField, "idf_direction", 0) = IndexOrder.Descending, " DESC", " ASC"))
                        Next
                        Me.Execute(Connection, "CREATE " & If(GetValue(Index, "vidx_unique", False), "UNIQUE ", "") & _
                            If(GetValue(Index, "vidx_clustered", False), "CLUSTERED", "NONCLUSTERED") & " INDEX " & Quote(GetValue(Index, "vidx_name", "")) & _
                            " ON " & Quote(Schema, Name) & " (" & String.Join(", ", Columns.ToArray) & ")" & _
                            GetIndexOptions(GetValue(Index, "vidx_fillfactor", 0), GetValue(Index, "vidx_padindex", False), False))
                    Next
                End If
            Next
        End Sub

        ''' <summary>
        ''' The CLR assemblies, from the file of the same name in the package or else from their
        ''' path, each under its own assembly name (the name its procedures' EXTERNAL NAME gives).
        ''' One that exists already is dropped first, with the package's procedures over it.
        ''' </summary>
        Private Sub BuildAssemblies(ByVal Connection As SqlConnection, ByVal DatabasePK As Integer)
            For Each Assembly As DataRow In GetRows(_Package("Assemblies"), "as_db_pk = " & DatabasePK.ToString, "as_Rank, as_pk")
                Dim AssemblyPath As String = GetValue(Assembly, "as_assemblypath", "")
                ' E.g. C:\Lib\Utils.dll gives Utils.dll and the name Utils; a path without
                ' separators is taken whole.
                Dim FileName As String = AssemblyPath.Substring(AssemblyPath.LastIndexOfAny(New Char() {"\"c, "/"c}) + 1)
                Dim Name As String = Path.GetFileNameWithoutExtension(FileName)
                ' A file of that name in the package wins over the file at the stored path.
                Dim Found As String = Me.FindPackageFile(FileName, AssemblyPath)
                Dim Exists As Object

                Me.SendEvent(MigratorEvent.ProgressUpdate, "Building assembly " & Name & "...", "")
                If Found Is Nothing Then
                    ' A missing file counts as an error and a step, and the next assembly is
                    ' built.
                    Me.ReportError("The assembly " & FileName & " is neither in the package nor at " & AssemblyPath & "...", "")
                    Me.StepDone()
                    Continue For
                End If
                Try
                    ' The name inside the file wins over the file name, as it is the name EXTERNAL
                    ' NAME must use; a file that isn't a .NET assembly keeps the file name.
                    Name = System.Reflection.AssemblyName.GetAssemblyName(Found).Name
                Catch ex As BadImageFormatException
                End Try

                Exists = Me.Scalar(Connection, "SELECT COUNT(*) FROM sys.assemblies WHERE name = @p0", Name)
                ' The server won't drop an assembly that procedures still use, so the package's
                ' CLR procedures over it are dropped first; BuildProcedures, which runs next,
                ' creates them again.
                If Exists IsNot Nothing AndAlso CInt(Exists) > 0 Then
                    For Each Procedure As DataRow In GetRows(_Package("StoredProcedures"), "sp_db_pk = " & DatabasePK.ToString, "")
                        ' P and PC are the sys.objects types of T-SQL and CLR procedures.
                        If IsClrProcedure(Procedure, Name) AndAlso Me.ObjectExists(Connection, GetSchema(Procedure, "sp_schema"), GetValue(Procedure, "sp_name", ""), "P", "PC") Then
                            Me.Execute(Connection, "DROP PROCEDURE " & Quote(GetSchema(Procedure, "sp_schema"), GetValue(Procedure, "sp_name", "")))
                        End If
                    Next
                    Me.Execute(Connection, "DROP ASSEMBLY " & Quote(Name))
                End If

                ' The file's bytes go in as a parameter, so the file needn't be reachable from the
                ' server itself.
                Me.Execute(Connection, "CREATE ASSEMBLY " & Quote(Name) & " FROM @p0 WITH PERMISSION_SET = " & _
                    GetPermissionSet(GetValue(Assembly, "as_securitylevel", 1)), File.ReadAllBytes(Found))
                Me.StepDone()
            Next
        End Sub

        Private Shared Function GetPermissionSet(ByVal SecurityLevel As Integer) As String
            ' as_securitylevel holds an SMO AssemblySecurityLevel value; any other value gives
            ' SAFE.
            Select Case CType(SecurityLevel, Microsoft.SqlServer.Management.Smo.AssemblySecurityLevel)
                Case Microsoft.SqlServer.Management.Smo.AssemblySecurityLevel.External
                    Return "EXTERNAL_ACCESS"
                Case Microsoft.SqlServer.Management.Smo.AssemblySecurityLevel.Unrestricted
                    Return "UNSAFE"
                Case Else
                    Return "SAFE"
            End Select
        End Function

        Private Shared Function IsClrProcedure(ByVal Procedure As DataRow, ByVal AssemblyName As String) As Boolean
            ' Matches EXTERNAL NAME followed by the assembly name, bracketed or not, and a dot:
            ' e.g. "EXTERNAL NAME [Utils].[Utils.Procs].[Run]" matches Utils. With Nothing any
            ' name matches, so the call then tells whether the procedure is a CLR one at all.
            Return Regex.IsMatch(GetValue(Procedure, "sp_procedure", ""), "EXTERNAL\s+NAME\s+\[?" & If(AssemblyName Is Nothing, "[^\].]+", Regex.Escape(AssemblyName)) & "\]?\s*\.", RegexOptions.IgnoreCase)
        End Function

        ''' <summary>
        ''' The stored procedures by priority. Of the procedures the package made itself (sp_pk of
        ''' 0 or less) only those over a CLR method and the insert, update and delete procedures
        ''' that a table of this database asks for are built. A procedure that needs a newer
        ''' server than this one is left out with a warning.
        ''' </summary>
        Private Sub BuildProcedures(ByVal Connection As SqlConnection, ByVal DatabasePK As Integer, ByVal Tables As DataRow())
            Dim TableProcedures As New List(Of String)

            ' Table rows mark which of their insert, update and delete procedures are wanted
            ' (tbl_insertsproc with tbl_insertsprocname, and so on); the names are kept in upper
            ' case for a case-blind match.
            For Each Table As DataRow In Tables
                For Each Operation As String In New String() {"insert", "update", "delete"}
                    If GetValue(Table, "tbl_" & Operation & "sproc", False) Then
                        TableProcedures.Add(GetValue(Table, "tbl_" & Operation & "sprocname", "").ToUpperInvariant)
                    End If
                Next
            Next

            ' Lower sp_priority first, then by name.
            For Each Procedure As DataRow In GetRows(_Package("StoredProcedures"), "sp_db_pk = " & DatabasePK.ToString, "sp_priority, sp_name")
                Dim Schema As String = GetSchema(Procedure, "sp_schema")
                Dim Name As String = GetValue(Procedure, "sp_name", "")

                ' Procedures with a positive sp_pk are always built; generated ones only when a
                ' table of this database names them or they are CLR procedures.
                If GetValue(Procedure, "sp_pk", 0) <= 0 AndAlso Not TableProcedures.Contains(Name.ToUpperInvariant) AndAlso Not IsClrProcedure(Procedure, Nothing) Then
                    Continue For
                End If
                ' With a major version of 0, when it couldn't be read, every procedure that
                ' requires a version is left out.
                If GetValue(Procedure, "sp_RequireVersion", False) AndAlso GetValue(Procedure, "sp_RequiredMajorVersion", 0) > _ServerMajorVersion Then
                    Me.SendEvent(MigratorEvent.WarningReached, "The procedure " & Schema & "." & Name & " needs SQL Server version " & _
                        GetValue(Procedure, "sp_RequiredMajorVersion", 0).ToString & " or later and is left out...", "")
                    Me.StepDone()
                    Continue For
                End If
                Me.BuildProgrammableObject(Connection, "PROCEDURE", Schema, Name, GetValue(Procedure, "sp_precreate", ""), _
                    GetCreateStatement("PROCEDURE", Schema, Name, GetValue(Procedure, "sp_procedure", "")))
            Next
        End Sub

        Private Sub BuildTriggers(ByVal Connection As SqlConnection, ByVal Table As DataRow)
            Dim Schema As String = GetSchema(Table, "tbl_schema")

            ' Triggers are created in their table's schema, in name order.
            For Each Trigger As DataRow In GetRows(_Package("Triggers"), "tr_tbl_pk = " & GetValue(Table, "tbl_pk", 0).ToString, "tr_Name")
                ' The code follows the line CREATE TRIGGER [schema].[name] ON [schema].[table], so
                ' it begins with the trigger's FOR, AFTER or INSTEAD OF clause.
                Me.BuildProgrammableObject(Connection, "TRIGGER", Schema, GetValue(Trigger, "tr_Name", ""), GetValue(Trigger, "tr_PreCreate", ""), _
                    "CREATE TRIGGER " & Quote(Schema, GetValue(Trigger, "tr_Name", "")) & " ON " & Quote(Schema, GetValue(Table, "tbl_name", "")) & _
                    vbCrLf & GetValue(Trigger, "tr_ProcedureCode", ""))
            Next
        End Sub

        ''' <summary>
        ''' Drops a view, function, procedure or trigger that exists, runs its pre-create code and
        ''' creates it. Returns whether it was created.
        ''' </summary>
        Private Function BuildProgrammableObject(ByVal Connection As SqlConnection, ByVal Kind As String, ByVal Schema As String, ByVal Name As String, _
                                                 ByVal PreCreate As String, ByVal CreateStatement As String) As Boolean
            Dim Created As Boolean

            Me.SendEvent(MigratorEvent.ProgressUpdate, "Building " & Kind.ToLowerInvariant & " " & Schema & "." & Name & "...", "")
            Me.CreateSchema(Connection, Schema)
            ' No type is given, so an object of any kind with that schema and name counts as
            ' existing.
            If Me.ObjectExists(Connection, Schema, Name) Then
                Me.Execute(Connection, "DROP " & Kind & " " & Quote(Schema, Name))
            End If
            ' The pre-create code runs between drop and create, split at GO lines; it may be
            ' empty.
            Me.RunBatches(Connection, PreCreate)
            Created = Me.Execute(Connection, CreateStatement)
            ' One step for each view, function, procedure or trigger, whether or not it was
            ' created.
            Me.StepDone()

            Return Created
        End Function

        ''' <summary>
        ''' CREATE PROCEDURE or FUNCTION [schema].[name] followed by the text the package holds:
        ''' the script header that the package may carry (IF EXISTS ... DROP ... GO ... GO ...
        ''' CREATE ... [schema].[name]) is taken off first, as the import does; a text that still
        ''' starts with CREATE is taken as it is.
        ''' </summary>
        Private Shared Function GetCreateStatement(ByVal Kind As String, ByVal Schema As String, ByVal Name As String, ByVal Text As String) As String
            ' E.g. "IF EXISTS (...) DROP PROCEDURE [dbo].[GetX]\r\nGO\r\n...\r\nGO\r\nCREATE
            ' PROCEDURE [dbo].[GetX]\r\n@Id int AS ..." loses everything up to and with the CREATE
            ' line, leaving "@Id int AS ..."; the lazy patterns take the shortest such header.
            Text = Regex.Replace(Text, "IF EXISTS.*?DROP " & Kind & ".*?GO.*?GO.*?CREATE " & Kind & " \[.*?\]\.\[.*?\]\r\n", String.Empty, RegexOptions.Singleline Or RegexOptions.IgnoreCase)
            ' A full CREATE statement is run as it stands, keeping its own schema and name.
            If Regex.IsMatch(Text, "^\s*CREATE\s", RegexOptions.IgnoreCase) Then Return Text
            ' Else the name is put back in front, e.g. CREATE PROCEDURE [dbo].[GetX] followed by
            ' "@Id int AS ...".
            Return "CREATE " & Kind & " " & Quote(Schema, Name) & vbCrLf & Text
        End Function

        ''' <summary>
        ''' The profile scripts of the type by priority, each on its database (0 is master): those of
        ''' DatabasePK only, or all with -1. Pre-deployment scripts run before the objects of their
        ''' database are built (those on master before any), post-deployment ones after all.
        ''' </summary>
        Private Sub RunProfileScripts(ByVal Connection As SqlConnection, ByVal Type As ScriptType, ByVal DatabasePK As Integer)
            ' The database the connection is on when called; each script switches away and the
            ' Finally switches back, so the caller's context holds afterwards.
            Dim Current As String = Connection.Database

            ' sc_Type holds the ScriptType value; lower sc_Priority runs first.
            For Each Script As DataRow In GetRows(_Package("ProfileScripts"), "sc_Type = " & CInt(Type).ToString & _
                    If(DatabasePK < 0, "", " AND sc_db_ToExecuteOn = " & DatabasePK.ToString), "sc_Priority")
                ' A target of 0, or one the package doesn't hold, runs on master.
                Dim Database As DataRow = GetRows(_Package("Databases"), "db_pk = " & GetValue(Script, "sc_db_ToExecuteOn", 0).ToString, "").FirstOrDefault
                Dim DatabaseName As String = If(Database Is Nothing, "master", GetValue(Database, "db_name", "").Trim)

                Me.SendEvent(MigratorEvent.ProgressUpdate, "Running script " & GetValue(Script, "sc_Description", "") & " on " & DatabaseName & "...", "")
                Try
                    ' A database that doesn't exist makes ChangeDatabase throw a SqlException,
                    ' which the Catch reports as the script failing.
                    Connection.ChangeDatabase(DatabaseName)
                    ' A batch that fails is reported by Execute and doesn't stop the script's
                    ' other batches.
                    Me.RunBatches(Connection, GetValue(Script, "sc_Sql", ""))
                Catch ex As SqlException
                    Me.ReportError("The script " & GetValue(Script, "sc_Description", "") & " could not run: " & ex.Message, "")
                Finally
                    Connection.ChangeDatabase(Current)
                End Try
                Me.StepDone()
            Next
        End Sub

#End Region

#Region " Deploying Data "

        ''' <summary>
        ''' One table of a deployment data set: the root table, or a child table whose foreign key
        ''' points at the primary key of the level above it.
        ''' </summary>
        Private Class DataLevel
            ''' <summary>
            ''' The package's Tables row for this level.
            ''' </summary>
            Public Table As DataRow
            ''' <summary>
            ''' Nothing for the root.
            ''' </summary>
            Public Parent As DataLevel
            ''' <summary>
            ''' The child's column that points at ParentKeyField of the parent's table; both names
            ''' come from the relationship's fld_pk values.
            ''' </summary>
            Public ForeignKeyField As String
            Public ParentKeyField As String
            ''' <summary>
            ''' The WHERE condition that chooses this level's rows, in the source and in the
            ''' destination alike; empty for all rows.
            ''' </summary>
            Public Condition As String
            ''' <summary>
            ''' Filled by LoadSourceRows; InsertRows writes them to the destination.
            ''' </summary>
            Public Rows As DataRow()
        End Class

        Private Sub DeployDataSets(ByVal PackagePath As String, ByVal Password As String, ByVal DeploymentDataPKs As Integer())
            Try
                ' Opening resets the counters and the error count, as for a build.
                Me.OpenPackage(PackagePath, Password)
                Dim DataSets As New List(Of DataRow)
                For Each DataSet As DataRow In GetRows(_Package("DeploymentData"), "", "dd_pk")
                    If Array.IndexOf(DeploymentDataPKs, GetValue(DataSet, "dd_pk", 0)) >= 0 Then DataSets.Add(DataSet)
                Next
                ' The step count of OpenPackage is replaced: each data set is one step, e.g. after
                ' 1 of 4 the percent is 25; Max keeps the divisor above 0 when nothing is chosen.
                _StepsTotal = Math.Max(1, DataSets.Count)
                For Each DataSet As DataRow In DataSets
                    Me.DeployDataSet(DataSet)
                    Me.StepDone()
                Next
            Catch ex As Exception
                Me.ReportError("The data deployment of " & Path.GetFileName(PackagePath) & " stopped: " & ex.Message, "")
            Finally
                DeleteFolder(_PackageFolder)
            End Try

            ' As for the build, the final event reports 100 percent.
            _StepsDone = _StepsTotal
            Me.SendEvent(MigratorEvent.DeployDataComplete, If(_ErrorCount = 0, "Data deployed successfully...", _
                "Data deployed with " & _ErrorCount.ToString & " error(s)..."), "")
        End Sub

        ''' <summary>
        ''' Loads one data set: the rows of its table that its selection criteria choose and, as
        ''' deep as its children levels say, the rows of the tables whose foreign keys point at
        ''' them. MergeDelete deletes the destination's rows in the same selection (children first)
        ''' and inserts the source's; IfExistsUseField inserts only the rows whose "if exists" field
        ''' value (a child's key) the destination doesn't hold yet. Rows keep their identity values.
        ''' All of it is one transaction, undone when a statement fails.
        ''' </summary>
        Private Sub DeployDataSet(ByVal DataSet As DataRow)
            Dim Name As String = GetValue(DataSet, "dd_name", "")
            ' dd_database and dd_table hold db_pk and tbl_pk values.
            Dim Database As DataRow = GetRows(_Package("Databases"), "db_pk = " & GetValue(DataSet, "dd_database", 0).ToString, "").FirstOrDefault
            Dim Root As New DataLevel
            Dim Levels As New List(Of DataLevel)
            Dim MergeType As DBEDeploymentMergeType = CType(GetValue(DataSet, "dd_mergetype", 0), DBEDeploymentMergeType)
            Dim Statement As String = ""

            Me.SendEvent(MigratorEvent.DeployDataInitialProgress, "Deploying data " & Name & "...", GetValue(DataSet, "dd_desc", ""))
            Root.Table = Me.GetTable(GetValue(DataSet, "dd_table", 0))
            ' Such a data set is reported and skipped; the others still run.
            If Database Is Nothing OrElse Root.Table Is Nothing Then
                Me.ReportError("The data " & Name & " names a database or table that the package doesn't hold...", "")
                Return
            End If
            ' The criteria are used as they stand: as a T-SQL WHERE condition on a live source and
            ' in the destination, and as a DataTable filter on an XML source.
            Root.Condition = GetValue(DataSet, "dd_selectioncriteria", "").Trim
            Levels.Add(Root)
            ' Levels ends up in depth-first order, the root, then each child followed by its own
            ' children, so every level comes after the level it points at.
            Me.AddChildLevels(Levels, Root, GetValue(DataSet, "dd_childlevels", 0))

            Try
                ' Source rows are read before the destination is opened, so a source that fails
                ' leaves the destination untouched.
                Me.LoadSourceRows(DataSet, Levels)

                Using Connection As SqlConnection = Me.OpenConnection(GetValue(Database, "db_name", "").Trim)
                    Dim Transaction As SqlTransaction = Connection.BeginTransaction()
                    Try
                        If MergeType = DBEDeploymentMergeType.MergeDelete Then
                            ' Deletes go from the last level back to the root, so child rows go
                            ' before the rows they point at, and a child's condition, which
                            ' selects through its parent's table, still finds its parent rows.
                            For Index As Integer = Levels.Count - 1 To 0 Step -1
                                Statement = "DELETE FROM " & Quote(GetSchema(Levels(Index).Table, "tbl_schema"), GetValue(Levels(Index).Table, "tbl_name", "")) & _
                                    If(Levels(Index).Condition.Length > 0, " WHERE " & Levels(Index).Condition, "")
                                Me.ExecuteData(Connection, Transaction, Statement, Nothing, Nothing)
                            Next
                        End If
                        ' Inserts go from the root down, so parent rows exist before the child
                        ' rows that point at them.
                        For Each Level As DataLevel In Levels
                            Dim MatchFields As New List(Of String)
                            If MergeType = DBEDeploymentMergeType.IfExistsUseField Then
                                ' The root matches on the data set's "if exists" field, a child on
                                ' its primary key fields; e.g. a root whose dd_fld_IfExistsField
                                ' names Code gets ["Code"].
                                MatchFields = If(Level Is Root, New List(Of String)(New String() {Me.GetFieldName(GetValue(DataSet, "dd_fld_IfExistsField", 0))}), Me.GetKeyFields(Level.Table))
                                ' Fields the package doesn't hold come back as empty names and are
                                ' removed; with none left every row is inserted.
                                MatchFields.RemoveAll(Function(Field) Field.Length = 0)
                            End If
                            ' Statement is passed by reference, so it holds the last statement
                            ' tried when an exception reaches the Catch below.
                            Me.InsertRows(Connection, Transaction, Level, MatchFields, Statement)
                            ' The count is the level's source rows, including any that matched and
                            ' were not inserted.
                            Me.SendEvent(MigratorEvent.DeployDataProgress, Level.Rows.Length.ToString & " row(s) of " & GetValue(Level.Table, "tbl_name", "") & " deployed...", "")
                        Next
                        Transaction.Commit()
                    Catch
                        ' Any failure undoes the whole data set, deletes included, before the
                        ' error is reported below.
                        Transaction.Rollback()
                        Throw
                    End Try
                End Using
            Catch ex As Exception
                ' The last statement tried goes in as the detail; the data set counts one error
                ' and the next data set runs.
                Me.ReportError("The data " & Name & " could not be deployed: " & ex.Message, Statement)
            End Try
        End Sub

        ''' <summary>
        ''' Adds the child tables of Level, and theirs, down to Depth levels below it; a table is
        ''' taken once.
        ''' </summary>
        Private Sub AddChildLevels(ByVal Levels As List(Of DataLevel), ByVal Level As DataLevel, ByVal Depth As Integer)
            ' Depth comes from dd_childlevels: 0 takes no children and All, 99, takes as many
            ' levels as the relationships reach.
            If Depth <= 0 Then Return

            ' Children are the tables whose foreign keys point at this level's table.
            For Each Relationship As DataRow In GetRows(_Package("Relationships"), "rl_PrimaryKeyTable = " & GetValue(Level.Table, "tbl_pk", 0).ToString, "rl_pk")
                Dim Child As New DataLevel
                Child.Table = Me.GetTable(GetValue(Relationship, "rl_ForeignKeyTable", 0))
                ' A table already among the levels is not taken again, which also keeps a table
                ' that references itself, or a cycle, from recursing.
                If Child.Table Is Nothing OrElse Levels.Exists(Function(Other) Other.Table Is Child.Table) Then Continue For
                Child.Parent = Level
                Child.ForeignKeyField = Me.GetFieldName(GetValue(Relationship, "rl_ForeignKeyField", 0))
                Child.ParentKeyField = Me.GetFieldName(GetValue(Relationship, "rl_PrimaryKeyField", 0))
                ' E.g. Orders with condition CustomerID = 5 and child OrderLines over OrderID
                ' gives [OrderID] IN (SELECT [OrderID] FROM [dbo].[Orders] WHERE CustomerID = 5);
                ' a grandchild nests this condition in its own.
                Child.Condition = Quote(Child.ForeignKeyField) & " IN (SELECT " & Quote(Child.ParentKeyField) & " FROM " & _
                    Quote(GetSchema(Level.Table, "tbl_schema"), GetValue(Level.Table, "tbl_name", "")) & If(Level.Condition.Length > 0, " WHERE " & Level.Condition, "") & ")"
                Levels.Add(Child)
                ' Recursing before the next sibling gives the depth-first order that the deletes
                ' and inserts rely on.
                Me.AddChildLevels(Levels, Child, Depth - 1)
            Next
        End Sub

        ''' <summary>
        ''' Reads each level's rows from the data set's source: a live SQL Server database, or a
        ''' static XML file (from the package when it holds a file of that name), whose tables are
        ''' named as the package's tables; there the root's criteria are a row filter and a child's
        ''' rows are those whose foreign key holds a key of the level above.
        ''' </summary>
        Private Sub LoadSourceRows(ByVal DataSet As DataRow, ByVal Levels As List(Of DataLevel))
            Dim Source As String = GetValue(DataSet, "dd_serverorfilename", "")

            ' Every other type, a live DBE data connection included, is read over a SQL Server
            ' connection.
            If CType(GetValue(DataSet, "dd_type", 0), DBEDeploymentDataImportType) = DBEDeploymentDataImportType.FromStaticXMLFile Then
                ' Only the file name is looked for in the package; the full path is the fallback
                ' on this machine.
                Dim FileName As String = Source.Substring(Source.LastIndexOfAny(New Char() {"\"c, "/"c}) + 1)
                Dim Data As New DataSet
                Dim Found As String = Me.FindPackageFile(FileName, Source)
                ' Throwing here reaches DeployDataSet's Catch, which reports the data set and
                ' skips it.
                If Found Is Nothing Then Throw New FileNotFoundException("The data file " & Source & " is neither in the package nor on this machine.")
                Data.ReadXml(Found)
                For Each Level As DataLevel In Levels
                    ' The file's tables are matched to levels by tbl_name.
                    Dim Table As DataTable = Data.Tables(GetValue(Level.Table, "tbl_name", ""))
                    ' Only the root falls back to the file's first table when none is named after
                    ' it; a child without its table gets no rows.
                    If Table Is Nothing AndAlso Level.Parent Is Nothing AndAlso Data.Tables.Count > 0 Then Table = Data.Tables(0)
                    If Table Is Nothing Then
                        Level.Rows = New DataRow() {}
                    ElseIf Level.Parent Is Nothing Then
                        ' The condition is a DataTable filter expression here, and an empty one
                        ' selects all rows.
                        Level.Rows = Table.Select(Level.Condition)
                    Else
                        Dim Keys As New List(Of String)
                        For Each Row As DataRow In Level.Parent.Rows
                            ' Keys are compared as strings, e.g. an Int32 7 and an Int64 7 both
                            ' become "7", so the two tables' column types need not agree.
                            Keys.Add(Convert.ToString(Row(Level.ParentKeyField)))
                        Next
                        Dim Rows As New List(Of DataRow)
                        For Each Row As DataRow In Table.Rows
                            ' A child's T-SQL condition isn't used here; its rows are those whose
                            ' foreign key holds one of the keys of the parent level's chosen rows.
                            If Keys.Contains(Convert.ToString(Row(Level.ForeignKeyField))) Then Rows.Add(Row)
                        Next
                        Level.Rows = Rows.ToArray
                    End If
                Next
            Else
                ' The source has its own server, database and login, from the data set's dd_
                ' columns.
                Using Connection As New SqlConnection(GetConnectionString(Source, GetValue(DataSet, "dd_sourcedatabase", ""), _
                        GetValue(DataSet, "dd_windowsauth", False), GetValue(DataSet, "dd_username", ""), GetValue(DataSet, "dd_password", "")))
                    Connection.Open()
                    For Each Level As DataLevel In Levels
                        Dim Table As New DataTable
                        ' E.g. SELECT * FROM [dbo].[OrderLines] WHERE [OrderID] IN (SELECT ...);
                        ' the conditions select through the source's own parent tables.
                        Using Command As New SqlCommand("SELECT * FROM " & Quote(GetSchema(Level.Table, "tbl_schema"), GetValue(Level.Table, "tbl_name", "")) & _
                                If(Level.Condition.Length > 0, " WHERE " & Level.Condition, ""), Connection)
                            Using Adapter As New SqlDataAdapter(Command)
                                Adapter.Fill(Table)
                            End Using
                        End Using
                        ' Select() with no filter returns all the table's rows as an array.
                        Level.Rows = Table.Select()
                    Next
                End Using
            End If
        End Sub

        ''' <summary>
        ''' Inserts the level's rows, with their identity values, but those that match a row of the
        ''' destination on all of MatchFields.
        ''' </summary>
        Private Sub InsertRows(ByVal Connection As SqlConnection, ByVal Transaction As SqlTransaction, ByVal Level As DataLevel, ByVal MatchFields As List(Of String), ByRef Statement As String)
            Dim TableName As String = Quote(GetSchema(Level.Table, "tbl_schema"), GetValue(Level.Table, "tbl_name", ""))
            Dim Columns As New List(Of String)
            Dim Identity As Boolean = False

            ' Nothing to insert, and no IDENTITY_INSERT to switch.
            If Level.Rows.Length = 0 Then Return
            ' The inserted columns are the package's fields of the table, in fld_rank order, that
            ' the source rows also hold.
            For Each Field As DataRow In GetRows(_Package("Fields"), "fld_tbl_pk = " & GetValue(Level.Table, "tbl_pk", 0).ToString, "fld_rank")
                Dim FieldName As String = GetValue(Field, "fld_name", "")
                ' Timestamp (rowversion) columns are set by the server and can't be inserted.
                If GetValue(Field, "fld_type", 0) = SqlDbType.Timestamp OrElse Not Level.Rows(0).Table.Columns.Contains(FieldName) Then Continue For
                Columns.Add(FieldName)
                ' One identity column among them is enough to need IDENTITY_INSERT.
                Identity = Identity OrElse GetValue(Field, "fld_identity", False)
            Next

            ' The server lets only one table per session have IDENTITY_INSERT on, so it is
            ' switched on per level and off again before the next.
            If Identity Then
                Statement = "SET IDENTITY_INSERT " & TableName & " ON"
                Me.ExecuteData(Connection, Transaction, Statement, Nothing, Nothing)
            End If
            For Each Row As DataRow In Level.Rows
                If MatchFields.Count > 0 Then
                    ' E.g. MatchFields ["Code"] on [dbo].[Customers] gives SELECT COUNT(*) FROM
                    ' [dbo].[Customers] WHERE [Code] = @p0, with @p0 the row's Code.
                    Statement = "SELECT COUNT(*) FROM " & TableName & " WHERE " & _
                        String.Join(" AND ", MatchFields.ConvertAll(Function(Field) Quote(Field) & " = @p" & MatchFields.IndexOf(Field).ToString).ToArray)
                    ' The count runs inside the transaction, so it sees the rows this data set has
                    ' already deleted or inserted.
                    If CInt(Me.ExecuteData(Connection, Transaction, Statement, Row, MatchFields)) > 0 Then Continue For
                End If
                ' E.g. columns ID and Name give INSERT INTO [dbo].[Customers] ([ID], [Name])
                ' VALUES (@p0, @p1), the parameters bound in the same order by ExecuteData.
                Statement = "INSERT INTO " & TableName & " (" & String.Join(", ", Columns.ConvertAll(Function(Column) Quote(Column)).ToArray) & ") VALUES (" & _
                    String.Join(", ", Columns.ConvertAll(Function(Column) "@p" & Columns.IndexOf(Column).ToString).ToArray) & ")"
                Me.ExecuteData(Connection, Transaction, Statement, Row, Columns)
            Next
            If Identity Then
                Statement = "SET IDENTITY_INSERT " & TableName & " OFF"
                Me.ExecuteData(Connection, Transaction, Statement, Nothing, Nothing)
            End If
        End Sub

        ''' <summary>
        ''' Runs a statement of the data deployment with the row's values of Fields as @p0, @p1 ...;
        ''' returns its first value.
        ''' </summary>
        Private Function ExecuteData(ByVal Connection As SqlConnection, ByVal Transaction As SqlTransaction, ByVal Statement As String, ByVal Row As DataRow, ByVal Fields As List(Of String)) As Object
            ' The command joins the data set's transaction; a SqlException isn't caught here but
            ' ends the data set.
            Using Command As New SqlCommand(Statement, Connection, Transaction)
                If Fields IsNot Nothing Then
                    For Index As Integer = 0 To Fields.Count - 1
                        ' Parameter n takes the row's value of Fields(n); a null arrives as
                        ' DBNull.
                        Dim Parameter As SqlParameter = Command.Parameters.AddWithValue("@p" & Index.ToString, Row(Fields(Index)))
                        ' A DBNull parameter carries no binary type of its own, so a Byte()
                        ' column's null is sent as VarBinary to match a binary destination column.
                        If Row.IsNull(Fields(Index)) AndAlso Row.Table.Columns(Fields(Index)).DataType Is GetType(Byte()) Then Parameter.SqlDbType = SqlDbType.VarBinary
                    Next
                End If
                ' Returns the count for SELECT COUNT(*); the other statements return no rows, so
                ' their result is Nothing and unused.
                Return Command.ExecuteScalar()
            End Using
        End Function

#End Region

#Region " Package "

        ''' <summary>
        ''' Extracts the package into a folder of its own and reads its tables; counts the steps of
        ''' the deployment for its progress.
        ''' </summary>
        Private Sub OpenPackage(ByVal PackagePath As String, ByVal Password As String)
            ' Counters start over for each run; _StepsTotal is 1 while opening so the opening
            ' event reports 0 percent.
            _ErrorCount = 0
            _StepsDone = 0
            _StepsTotal = 1
            Me.SendEvent(MigratorEvent.ProgressUpdate, "Opening package " & Path.GetFileName(PackagePath) & "...", "")
            _PackageFolder = ExtractPackage(PackagePath, Password)
            ' Case-blind keys, so any spelling of a table's name finds it.
            _Package = New Dictionary(Of String, DataTable)(StringComparer.OrdinalIgnoreCase)
            For Each Name As String In _PackageTables
                ' Every table is read, a missing file giving an empty one.
                _Package(Name) = ReadPackageTable(_PackageFolder, Name)
            Next
            ' Thrown to the run's Catch, which reports it and ends the run.
            If _Package("Databases").Rows.Count = 0 Then Throw New InvalidDataException("The package holds no databases.")

            _StepsTotal = 0
            ' One step for each row of these tables, matched by the StepDone calls of the build;
            ' e.g. 1 database, 10 tables and 5 indexes give a total of 16.
            For Each Name As String In New String() {"Databases", "Tables", "Indexes", "Relationships", "Views", "UserDefinedFunctions", "Assemblies", _
                                                    "StoredProcedures", "Triggers", "ProfileScripts"}
                _StepsTotal += _Package(Name).Rows.Count
            Next
        End Sub

        ''' <summary>
        ''' Extracts every file of the package into a new temporary folder and returns it. Throws
        ''' when the package can't be opened, its password is wrong or a file is damaged.
        ''' </summary>
        Private Shared Function ExtractPackage(ByVal PackagePath As String, ByVal Password As String) As String
            ' TickCount and a new GUID give a folder name no other run uses, e.g. _PKG123456_
            ' followed by 32 hex digits.
            Dim Folder As String = Path.Combine(Path.GetTempPath(), "_PKG" & Environment.TickCount.ToString & "_" & Guid.NewGuid.ToString("N"))
            Dim Results As PackageExtractionResultDetails

            Using Package As New PackageFile(PackagePath, True, False, Password, CompressionType.Unknown)
                Results = Package.ExtractAllFiles(PackageExtractionType.SingleFolder, Folder, True)
            End Using

            ' Only success returns the folder; every failure throws, for the caller to report.
            Select Case Results.Results
                Case PackageExtractionResult.Success
                    Return Folder
                Case PackageExtractionResult.FailedPasswordError
                    Throw New InvalidDataException("The password specified for the package is invalid.")
                Case PackageExtractionResult.FailedNoFiles
                    Throw New InvalidDataException("The package holds no files.")
                Case Else
                    DeleteFolder(Folder)
                    Throw New InvalidDataException("The package's files could not all be extracted: " & String.Join(", ", Results.FilesSkippedDueToError))
            End Select
        End Function

        ''' <summary>
        ''' Reads Name.xml of the package folder (a DataTable written with its schema, under the name of
        ''' its business object); a table the package doesn't hold is empty.
        ''' </summary>
        Private Shared Function ReadPackageTable(ByVal Folder As String, ByVal Name As String) As DataTable
            Dim Data As New DataSet
            Dim FileName As String = Path.Combine(Folder, Name & ".xml")

            ' ReadSchema takes the column types from the file, so GetValue's conversions start
            ' from typed values.
            If File.Exists(FileName) Then Data.ReadXml(FileName, XmlReadMode.ReadSchema)
            ' A table read from the file keeps the name it was written with; one the package
            ' doesn't hold is empty with no columns, which GetRows treats as no rows.
            Return If(Data.Tables.Count > 0, Data.Tables(0), New DataTable(Name))
        End Function

        ''' <summary>
        ''' The package's file of that name, else the file at OtherPath, else Nothing.
        ''' </summary>
        Private Function FindPackageFile(ByVal FileName As String, ByVal OtherPath As String) As String
            If FileName.Length > 0 Then
                ' Only the folder's top level is searched, where the single-folder extraction puts
                ' every file; names compare without regard to case.
                For Each Found As String In Directory.GetFiles(_PackageFolder)
                    If String.Equals(Path.GetFileName(Found), FileName, StringComparison.OrdinalIgnoreCase) Then Return Found
                Next
            End If
            If OtherPath.Length > 0 AndAlso File.Exists(OtherPath) Then Return OtherPath
            Return Nothing
        End Function

        Private Shared Sub DeleteFolder(ByVal Folder As String)
            Try
                ' Deletes the folder with all its contents; an IOException, such as a file still
                ' open, leaves the folder behind rather than failing the run.
                If Folder.Length > 0 AndAlso Directory.Exists(Folder) Then Directory.Delete(Folder, True)
            Catch ex As IOException
            End Try
        End Sub

        ''' <summary>
        ''' The table's rows that the filter chooses, in the sort's order; none when the package
        ''' doesn't hold the table.
        ''' </summary>
        Private Shared Function GetRows(ByVal Table As DataTable, ByVal Filter As String, ByVal Sort As String) As DataRow()
            ' A table with no columns can't evaluate a filter on its columns, so it gives no rows
            ' at once.
            If Table.Columns.Count = 0 Then Return New DataRow() {}
            ' A sort on a column the table lacks would throw, so one such column drops the whole
            ' sort and rows come in table order; e.g. "udf_Priority, udf_Name" without
            ' udf_Priority gives no sort at all.
            For Each Column As String In Sort.Split(","c)
                If Column.Trim.Length > 0 AndAlso Not Table.Columns.Contains(Column.Trim) Then Sort = ""
            Next
            ' DataTable.Select takes filter expression syntax, e.g. "fld_tbl_pk = 3 AND
            ' fld_primarykey = True".
            Return Table.Select(Filter, Sort)
        End Function

        ''' <summary>
        ''' The row's value of the column, or DefaultValue when it is null or the package's table
        ''' doesn't have the column.
        ''' </summary>
        Private Shared Function GetValue(Of T)(ByVal Row As DataRow, ByVal Column As String, ByVal DefaultValue As T) As T
            ' A Nothing row, from a lookup that found none, also gives the default.
            If Row Is Nothing OrElse Not Row.Table.Columns.Contains(Column) OrElse Row.IsNull(Column) Then Return DefaultValue
            ' The value is converted to the default's type: e.g. an Int16 1 read with a Boolean
            ' default gives True, and an Int32 seed read with 1L gives a Long.
            Return CType(Convert.ChangeType(Row(Column), GetType(T)), T)
        End Function

        Private Shared Function GetSchema(ByVal Row As DataRow, ByVal Column As String) As String
            Dim Schema As String = GetValue(Row, Column, "").Trim
            ' An empty or blank schema means dbo.
            Return If(Schema.Length = 0, "dbo", Schema)
        End Function

        Private Function GetTable(ByVal TablePK As Integer) As DataRow
            ' Nothing when no table has that key.
            Return GetRows(_Package("Tables"), "tbl_pk = " & TablePK.ToString, "").FirstOrDefault
        End Function

        Private Function GetFieldName(ByVal FieldPK As Integer) As String
            ' Empty when no field has that key, since GetValue of Nothing gives the default.
            Return GetValue(GetRows(_Package("Fields"), "fld_pk = " & FieldPK.ToString, "").FirstOrDefault, "fld_name", "")
        End Function

        Private Function GetKeyFields(ByVal Table As DataRow) As List(Of String)
            Dim Keys As New List(Of String)
            ' The fields marked as key, in fld_rank order; empty when the table has none.
            For Each Field As DataRow In GetRows(_Package("Fields"), "fld_tbl_pk = " & GetValue(Table, "tbl_pk", 0).ToString & " AND fld_primarykey = True", "fld_rank")
                Keys.Add(GetValue(Field, "fld_name", ""))
            Next
            Return Keys
        End Function

#End Region

#Region " Server "

        Private Shared Function GetConnectionString(ByVal Server As String, ByVal Database As String, ByVal WindowsAuthentication As Boolean, _
                                                    ByVal UserName As String, ByVal Password As String) As String
            Dim Builder As New SqlConnectionStringBuilder()

            Builder.DataSource = Server
            Builder.InitialCatalog = Database
            ' With Windows authentication no user name or password is set, so the process's
            ' account connects.
            Builder.IntegratedSecurity = WindowsAuthentication
            If Not WindowsAuthentication Then
                Builder.UserID = UserName
                Builder.Password = Password
            End If

            Return Builder.ConnectionString
        End Function

        Private Function OpenConnection(ByVal Database As String) As SqlConnection
            ' Opens at once, so a server that can't be reached throws here, to the run's Catch.
            Dim Connection As New SqlConnection(GetConnectionString(_Server, Database, _WindowsAuthentication, _UserName, _Password))
            Connection.Open()
            Return Connection
        End Function

        Private Sub SetServerMajorVersion(ByVal Connection As SqlConnection)
            ' ServerVersion reads like 15.00.2000, whose part before the first dot becomes 15;
            ' text that doesn't parse leaves 0.
            Integer.TryParse(Connection.ServerVersion.Split("."c)(0), _ServerMajorVersion)
        End Sub

        ''' <summary>
        ''' The folder the server puts new data files in, ending in its separator; empty when the
        ''' server doesn't tell.
        ''' </summary>
        Private Function GetDataPath(ByVal Connection As SqlConnection) As String
            Dim Folder As String = ""

            Try
                ' The property is NULL on servers that don't know it, and Convert.ToString turns
                ' the DBNull into an empty string.
                Using Command As New SqlCommand("SELECT CAST(SERVERPROPERTY('InstanceDefaultDataPath') AS nvarchar(260))", Connection)
                    Folder = Convert.ToString(Command.ExecuteScalar())
                End Using
                If Folder.Length = 0 Then
                    ' Else the folder of master's first file: e.g. C:\Data\master.mdf gives
                    ' C:\Data\; a path without a separator gives an empty string.
                    Using Command As New SqlCommand("SELECT physical_name FROM sys.master_files WHERE database_id = 1 AND file_id = 1", Connection)
                        Folder = Convert.ToString(Command.ExecuteScalar())
                    End Using
                    Folder = Folder.Substring(0, Folder.LastIndexOfAny(New Char() {"\"c, "/"c}) + 1)
                End If
            Catch ex As SqlException
                ' A failure here only means the server doesn't tell, so CreateDatabase falls back
                ' to the defaults instead of an error being reported.
                Folder = ""
            End Try

            ' E.g. C:\Data becomes C:\Data\, so file names can be appended directly.
            If Folder.Length > 0 AndAlso Not Folder.EndsWith("\") AndAlso Not Folder.EndsWith("/") Then Folder &= "\"
            Return Folder
        End Function

        Private Sub CreateSchema(ByVal Connection As SqlConnection, ByVal Schema As String)
            ' dbo always exists.
            If String.Equals(Schema, "dbo", StringComparison.OrdinalIgnoreCase) Then Return
            Dim Count As Object = Me.Scalar(Connection, "SELECT COUNT(*) FROM sys.schemas WHERE name = @p0", Schema)
            ' A failed check (Nothing) creates nothing.
            If Count IsNot Nothing AndAlso CInt(Count) = 0 Then Me.Execute(Connection, "CREATE SCHEMA " & Quote(Schema))
        End Sub

        ''' <summary>
        ''' Whether the database holds an object of this schema and name (of one of the types when
        ''' any are given).
        ''' </summary>
        Private Function ObjectExists(ByVal Connection As SqlConnection, ByVal Schema As String, ByVal Name As String, ByVal ParamArray Types As String()) As Boolean
            Dim Values As New List(Of Object)(New Object() {Schema, Name})
            Dim Sql As String = "SELECT COUNT(*) FROM sys.objects o JOIN sys.schemas s ON s.schema_id = o.schema_id WHERE s.name = @p0 AND o.name = @p1"

            If Types.Length > 0 Then
                ' The types become parameters after schema and name: e.g. types P and PC give AND
                ' o.type IN (@p2, @p3); sys.objects pads types to two characters and the
                ' comparison ignores trailing spaces, so "P" matches.
                Sql &= " AND o.type IN (" & String.Join(", ", Array.ConvertAll(Types, Function(Type) "@p" & (Values.Count + Array.IndexOf(Types, Type)).ToString)) & ")"
                Values.AddRange(Types)
            End If
            Dim Count As Object = Me.Scalar(Connection, Sql, Values.ToArray)

            Return Count IsNot Nothing AndAlso CInt(Count) > 0
        End Function

        ''' <summary>
        ''' Runs a script batch by batch, split at the lines that hold only GO.
        ''' </summary>
        Private Sub RunBatches(ByVal Connection As SqlConnection, ByVal Script As String)
            ' E.g. "A\r\nGO\r\nB" splits into "A\r\n" and "\nB"; GO matches in any case with
            ' spaces or tabs around it, but only alone on its line, and \r? covers both kinds of
            ' line end.
            For Each Batch As String In Regex.Split(Script, "^[ \t]*GO[ \t]*\r?$", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
                ' Empty batches, such as after a trailing GO, are skipped; each batch runs on its
                ' own, and one that fails doesn't stop the rest.
                If Batch.Trim.Length > 0 Then Me.Execute(Connection, Batch)
            Next
        End Sub

        Private Function NewCommand(ByVal Connection As SqlConnection, ByVal Sql As String, ByVal Values As Object()) As SqlCommand
            Dim Command As New SqlCommand(Sql, Connection)
            ' A timeout of 0 waits as long as a statement takes, as creating a database or index
            ' can.
            Command.CommandTimeout = 0
            For Index As Integer = 0 To Values.Length - 1
                ' Values(n) becomes @pn, matching the names the statements use.
                Command.Parameters.AddWithValue("@p" & Index.ToString, Values(Index))
            Next
            Return Command
        End Function

        ''' <summary>
        ''' Runs a statement with the values as @p0, @p1 ...; when it fails, raises ErrorReached
        ''' with the statement as the detail and returns False.
        ''' </summary>
        Private Function Execute(ByVal Connection As SqlConnection, ByVal Sql As String, ByVal ParamArray Values As Object()) As Boolean
            Try
                Using Command As SqlCommand = Me.NewCommand(Connection, Sql, Values)
                    Command.ExecuteNonQuery()
                End Using
                Return True
            Catch ex As SqlException
                Me.ReportError(ex.Message, Sql)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' The first value a query returns; Nothing, after ErrorReached, when it fails.
        ''' </summary>
        Private Function Scalar(ByVal Connection As SqlConnection, ByVal Sql As String, ByVal ParamArray Values As Object()) As Object
            Try
                Using Command As SqlCommand = Me.NewCommand(Connection, Sql, Values)
                    ' The COUNT(*) queries used here always return a row, so Nothing from them
                    ' means only a failure.
                    Return Command.ExecuteScalar()
                End Using
            Catch ex As SqlException
                Me.ReportError(ex.Message, Sql)
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' The rows a query returns; none, after ErrorReached, when it fails.
        ''' </summary>
        Private Function Query(ByVal Connection As SqlConnection, ByVal Sql As String, ByVal ParamArray Values As Object()) As DataTable
            ' A failed query leaves this table to be returned, so a caller's loop over its rows
            ' simply finds nothing.
            Dim Table As New DataTable
            Try
                Using Command As SqlCommand = Me.NewCommand(Connection, Sql, Values)
                    Using Adapter As New SqlDataAdapter(Command)
                        Adapter.Fill(Table)
                    End Using
                End Using
            Catch ex As SqlException
                Me.ReportError(ex.Message, Sql)
            End Try
            Return Table
        End Function

        ''' <summary>
        ''' [Name] with any ] doubled; [Schema].[Name] with two.
        ''' </summary>
        Private Shared Function Quote(ByVal Name As String, Optional ByVal SecondName As String = Nothing) As String
            ' E.g. a]b gives [a]]b], and ("dbo", "T") gives [dbo].[T].
            Dim Result As String = "[" & Name.Replace("]", "]]") & "]"
            If SecondName IsNot Nothing Then Result &= ".[" & SecondName.Replace("]", "]]") & "]"
            Return Result
        End Function

        ''' <summary>
        ''' N'text' with any ' doubled, for the file names of CREATE DATABASE, which can't be
        ''' parameters.
        ''' </summary>
        Private Shared Function Literal(ByVal Text As String) As String
            ' E.g. O'Brien gives N'O''Brien'.
            Return "N'" & Text.Replace("'", "''") & "'"
        End Function

#End Region

#Region " Events and Progress "

        Private Sub StartThread(ByVal Work As ThreadStart)
            Dim Worker As New Thread(Work)
            ' A background thread doesn't keep the process running once its other threads end.
            Worker.IsBackground = True
            Worker.Start()
        End Sub

        Private Sub StepDone()
            ' Each counted step calls this once; the percent is worked out only when an event is
            ' sent.
            _StepsDone += 1
        End Sub

        Private Sub ReportError(ByVal Message As String, ByVal Detail As String)
            ' Every error, from a failed statement or a caught exception, counts toward the total
            ' the complete event names.
            _ErrorCount += 1
            ' The detail is put on a new line below the message.
            Me.SendEvent(MigratorEvent.ErrorReached, Message, If(Detail.Length > 0, vbCrLf & Detail, ""))
        End Sub

        ''' <summary>
        ''' Raises the event with the progress so far, on the owner's thread when the owner is a
        ''' control.
        ''' </summary>
        Private Sub SendEvent(ByVal Kind As MigratorEvent, ByVal Message As String, ByVal Detail As String)
            ' E.g. 7 of 40 steps gives 700 \ 40 = 17 percent; the product is a Long so it can't
            ' overflow, and a total of 0 or less gives 0.
            Dim e As New SQLManagerEventArgs(Message, Detail, If(_StepsTotal <= 0, 0, CInt(_StepsDone * 100L \ _StepsTotal)))
            ' Any other owner, or none, raises the event on the worker thread.
            Dim Owner As Control = TryCast(_Owner, Control)

            If Owner IsNot Nothing AndAlso Owner.InvokeRequired Then
                ' Invoke waits until the handlers have run on the control's thread, so the worker
                ' pauses for each event and its counters don't move on meanwhile.
                Owner.Invoke(New Action(Of MigratorEvent, SQLManagerEventArgs)(AddressOf Me.RaiseMigratorEvent), Kind, e)
            Else
                ' Raised directly when the owner isn't a control or the call is already on its
                ' thread.
                Me.RaiseMigratorEvent(Kind, e)
            End If
        End Sub

        Private Sub RaiseMigratorEvent(ByVal Kind As MigratorEvent, ByVal e As SQLManagerEventArgs)
            Select Case Kind
                Case MigratorEvent.BuildComplete
                    RaiseEvent BuildComplete(e)
                Case MigratorEvent.DeployDataComplete
                    RaiseEvent DeployDataComplete(e)
                Case MigratorEvent.ErrorReached
                    RaiseEvent ErrorReached(e)
                Case MigratorEvent.WarningReached
                    RaiseEvent WarningReached(e)
                Case MigratorEvent.ProgressUpdate
                    RaiseEvent ProgressUpdate(e)
                Case MigratorEvent.DeployDataInitialProgress
                    RaiseEvent DeployDataInitialProgress(e)
                Case MigratorEvent.DeployDataProgress
                    RaiseEvent DeployDataProgress(e)
            End Select
        End Sub

#End Region

    End Class

End Namespace
