Imports System.Data.SqlClient
Imports System.Xml
Imports VelmeNex.ZennoRia.Tools

Namespace Data

    ''' <summary>
    ''' Sets the application's data sources from the connection strings stored for it. The host
    ''' names its application key and each data source it needs, then calls SetConnections.
    ''' The connection strings are stored in ConnectionSettings.xml in the application folder:
    ''' <code>
    ''' &lt;ConnectionSettings&gt;
    '''   &lt;Connection application="ZennoRiaDataStore" dataSource="" connectionString="Data Source=127.0.0.1,1433;..." /&gt;
    ''' &lt;/ConnectionSettings&gt;
    ''' </code>
    ''' </summary>
    Public NotInheritable Class ConnectionManager

#Region " Private Fields "

        Private Shared _ApplicationKey As String = ""
        Private Shared _ApplicationDefaultTitle As String = ""
        Private Shared _ApplicationDefaultDescription As String = ""
        Private Shared _RequiredDataSources As New List(Of RequiredDataSourceItem)

#End Region

        Private Sub New()
        End Sub

#Region " Properties "

        ''' <summary>
        ''' The key under which the application's connection strings are stored.
        ''' </summary>
        Public Shared Property ApplicationKey() As String
            Get
                Return _ApplicationKey
            End Get
            Set(ByVal value As String)
                _ApplicationKey = value
            End Set
        End Property

        Public Shared Property ApplicationDefaultTitle() As String
            Get
                Return _ApplicationDefaultTitle
            End Get
            Set(ByVal value As String)
                _ApplicationDefaultTitle = value
            End Set
        End Property

        Public Shared Property ApplicationDefaultDescription() As String
            Get
                Return _ApplicationDefaultDescription
            End Get
            Set(ByVal value As String)
                _ApplicationDefaultDescription = value
            End Set
        End Property

        ''' <summary>
        ''' The settings file that holds the stored connection strings.
        ''' </summary>
        Public Shared ReadOnly Property SettingsFilePath() As String
            Get
                Return Common.AppPath() & "ConnectionSettings.xml"
            End Get
        End Property

#End Region

#Region " Methods "

        ''' <summary>
        ''' Names a data source the application needs. DatabaseName is the database it connects to
        ''' when its stored connection string names none.
        ''' </summary>
        Public Shared Sub AddRequiredDataSourceItem(ByVal DataSourceKey As String, ByVal Title As String, ByVal DataSourceType As DataSourceTypeOptions, ByVal DatabaseName As String, ByVal Description As String)
            _RequiredDataSources.RemoveAll(Function(item) item.DataSourceKey = DataSourceKey)
            _RequiredDataSources.Add(New RequiredDataSourceItem(DataSourceKey, Title, DataSourceType, DatabaseName, Description))
        End Sub

        ''' <summary>
        ''' Adds to DataBasics.DataSources each required data source whose connection string is
        ''' stored for the application key. One with no stored connection string is left out.
        ''' </summary>
        Public Shared Sub SetConnections()
            Dim stored As Dictionary(Of String, String) = ReadStoredConnections()
            Dim builder As SqlConnectionStringBuilder

            For Each item As RequiredDataSourceItem In _RequiredDataSources
                If stored.ContainsKey(item.DataSourceKey) Then
                    builder = New SqlConnectionStringBuilder(stored(item.DataSourceKey))
                    If builder.InitialCatalog.Length = 0 Then
                        builder.InitialCatalog = item.DatabaseName
                    End If
                    DataBasics.DataSources.Add(New SqlDataSourceItem(item.DataSourceKey, builder.ConnectionString))
                End If
            Next
        End Sub

        ''' <summary>
        ''' The connection strings the settings file holds for the application key, by data source key.
        ''' </summary>
        Private Shared Function ReadStoredConnections() As Dictionary(Of String, String)
            Dim connections As New Dictionary(Of String, String)
            Dim document As New XmlDocument()

            If System.IO.File.Exists(SettingsFilePath) Then
                document.Load(SettingsFilePath)
                For Each node As XmlElement In document.SelectNodes("/ConnectionSettings/Connection")
                    If node.GetAttribute("application") = _ApplicationKey Then
                        connections(node.GetAttribute("dataSource")) = node.GetAttribute("connectionString")
                    End If
                Next
            End If
            Return connections
        End Function

#End Region

        ''' <summary>
        ''' A data source the application needs, as named by AddRequiredDataSourceItem.
        ''' </summary>
        Private Class RequiredDataSourceItem

            Public ReadOnly DataSourceKey As String
            Public ReadOnly Title As String
            Public ReadOnly DataSourceType As DataSourceTypeOptions
            Public ReadOnly DatabaseName As String
            Public ReadOnly Description As String

            Public Sub New(ByVal DataSourceKey As String, ByVal Title As String, ByVal DataSourceType As DataSourceTypeOptions, ByVal DatabaseName As String, ByVal Description As String)
                Me.DataSourceKey = DataSourceKey
                Me.Title = Title
                Me.DataSourceType = DataSourceType
                Me.DatabaseName = DatabaseName
                Me.Description = Description
            End Sub

        End Class

    End Class

End Namespace
