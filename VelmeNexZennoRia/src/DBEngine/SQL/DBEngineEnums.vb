Imports VelmeNex.ZennoRia.Tools

Namespace DBEngine.SQL

    ''' <summary>
    ''' The kinds of object a deployment profile holds: the nodes of the profile editor's tree, the
    ''' lists it shows, and the objects history entries (dbh_type) and version bumps name. The
    ''' parts name one concept several ways, so every name of a concept is an alias of one value.
    ''' </summary>
    Public Enum DBEObjectType As Integer
        Profile = 0
        ''' <summary>A database node; its list shows the database's tables.</summary>
        Database = 1
        Databases = 1
        DBEDatabase = 1
        ''' <summary>The Tables folder of a database; its list shows the tables.</summary>
        Tables = 2
        TablesFolder = 2
        DBERecycleBinTable = 2
        StaticTable = 2
        TemporaryTable = 2
        History = 2
        ''' <summary>A table node; its list shows the table's fields.</summary>
        Table = 3
        TableType = 3
        DBETable = 3
        DBEField = 3
        TableField = 3
        Field = 4
        ''' <summary>The Indexes folder of a table.</summary>
        Index = 5
        DBEIndex = 5
        SQLTableIndex = 5
        ''' <summary>No object (yet).</summary>
        None = 6
        InvalidType = 6
        Relationship = 7
        DBERelationship = 7
        Trigger = 8
        DBETrigger = 8
        ''' <summary>The Views folder of a database; its list shows the views.</summary>
        Views = 9
        View = 9
        DBEView = 9
        DBEFolders = 9
        ''' <summary>A view node; its list shows the view's fields.</summary>
        DBEViewField = 10
        ViewColumn = 10
        Udf = 10
        ''' <summary>The Indexes folder of a view.</summary>
        ViewIndexes = 11
        DBEViewIndex = 11
        ProcedureParameter = 11
        StoredProcedures = 12
        StoredProcedure = 12
        DBEStoredProcedure = 12
        DBEProcedure = 12
        Procedure = 12
        Assemblies = 13
        Assembly = 13
        DBEAssembly = 13
        FileGroups = 14
        FileGroup = 14
        DBEFileGroup = 14
        UserDefinedFunctions = 15
        UserDefinedFunction = 15
        DBEUserDefinedFunction = 15
        DBEFunction = 15
        DeploymentPackage = 16
        DBEDeploymentItems = 16
        DBEDeploymentData = 16
        ''' <summary>The Object Name History node.</summary>
        DBEHistory = 17
        HistoryFilter = 17
        ProfileScript = 18
        DBEScript = 18
        Script = 18
    End Enum

    ''' <summary>
    ''' What a history entry records (dbh_historytype): an object renamed or deleted.
    ''' </summary>
    Public Enum DBEHistoryType As Integer
        Renamed = 0
        ModifyObject = 0
        Deleted = 1
        Delete = 1
        ObjectDeletion = 1
    End Enum

    ''' <summary>
    ''' The kind of a table index (idx_type, vidx_indextype): the primary key, a unique key or any
    ''' other index. The primary key index is not a user index, hence None.
    ''' </summary>
    Public Enum SQLIndexType As Integer
        PrimaryKey = 0
        None = 0
        Unique = 1
        NonUnique = 2
    End Enum

    ''' <summary>
    ''' Whether an index is a unique one (idx_uniquetype).
    ''' </summary>
    Public Enum SQLIndexUniqueType As Integer
        Unique = 0
        NotUnique = 1
    End Enum

    ''' <summary>
    ''' The sort order of an index field (idf_direction).
    ''' </summary>
    Public Enum IndexOrder As Integer
        Ascending = 0
        Descending = 1
    End Enum

    ''' <summary>
    ''' Where a deployment data set (dd_type) takes its rows from.
    ''' </summary>
    Public Enum DBEDeploymentDataImportType As Integer
        <EnumDisplayValue("Static XML file")> FromStaticXMLFile = 0
        <EnumDisplayValue("Live SQL Server")> FromLiveSQLServer = 1
        <EnumDisplayValue("Live DBE data connection")> FromLiveDBEDataConnection = 2
    End Enum

    ''' <summary>
    ''' The kinds of deployment data set, as the profile editor's list tells them apart.
    ''' </summary>
    Public Enum DBEDeploymentType As Integer
        StaticData = DBEDeploymentDataImportType.FromStaticXMLFile
    End Enum

    ''' <summary>
    ''' How deployed rows meet the rows a table already holds (dd_mergetype).
    ''' </summary>
    Public Enum DBEDeploymentMergeType As Integer
        <EnumDisplayValue("Delete the existing rows, then insert")> MergeDelete = 0
        <EnumDisplayValue("Skip a row when its field value exists")> IfExistsUseField = 1
    End Enum

    ''' <summary>
    ''' How many levels of child tables (through relationships) a deployment data set takes with
    ''' its table (dd_childlevels).
    ''' </summary>
    Public Enum DBEDeploymentChildrenLevels As Integer
        <EnumDisplayValue("None")> None = 0
        <EnumDisplayValue("1 level")> One = 1
        <EnumDisplayValue("2 levels")> Two = 2
        <EnumDisplayValue("3 levels")> Three = 3
        <EnumDisplayValue("All levels")> All = 99
    End Enum

    ''' <summary>
    ''' How a data file grows (fil_growthtype), numbered as SQL Server's file growth types
    ''' (KB = 0, Percent = 1, None = 99), so that values read from a server keep their meaning.
    ''' </summary>
    Public Enum DBESQLGrowthType As Integer
        <EnumDisplayValue("Megabytes")> Megabytes = 0
        <EnumDisplayValue("Megabytes")> VALUE_GROWTH = 0
        <EnumDisplayValue("Percent")> Percent = 1
        <EnumDisplayValue("Percent")> PERCENTAGE_GROWTH = 1
        <EnumDisplayValue("None")> None = 99
        <EnumDisplayValue("None")> NEVER_GROW = 99
    End Enum

    ''' <summary>
    ''' The source of an import; -1 stands for none chosen.
    ''' </summary>
    Public Enum DatabaseType As Integer
        SQLServer = 0
        SQLServerDatabase = 0
        Database = 0
        Access = 1
        AccessDatabase = 1
        VisualFoxPro = 2
        VFPDatabase = 2
        Package = 3
        FDPackage = 3
        SaveFile = 3
        ''' <summary>A SQL Server 2005 source.</summary>
        SQLServer2005 = 4
    End Enum

    ''' <summary>
    ''' A SQL Server instance found on the network.
    ''' </summary>
    Public Structure SQLServerInfo
        Public Server As String
        Public InstanceName As String
        Public IsClustered As Boolean
        Public IsLocal As Boolean
        Public Version As String
        Public Name As String
    End Structure

    ''' <summary>
    ''' A field of a view: the table it comes from and its name.
    ''' </summary>
    Public Class ViewFieldDefinition

        Private _TableName As String
        Private _FieldName As String

        Public Sub New(ByVal TableName As String, ByVal FieldName As String)
            Me._TableName = TableName
            Me._FieldName = FieldName
        End Sub

        Public ReadOnly Property TableName() As String
            Get
                Return Me._TableName
            End Get
        End Property

        Public ReadOnly Property FieldName() As String
            Get
                Return Me._FieldName
            End Get
        End Property

    End Class

End Namespace
