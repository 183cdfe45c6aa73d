Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Windows.Forms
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
        ''' Shows the stored connection string of each required data source, for the user to
        ''' change and test (Test opens a connection with it). OK stores them for the application
        ''' key in the settings file (the other applications' entries stay) and returns True;
        ''' Cancel returns False and stores nothing. The caller sets the connections again.
        ''' </summary>
        Public Shared Function ShowAvailableConnectionStrings() As Boolean
            Dim stored As Dictionary(Of String, String) = ReadStoredConnections()
            Dim boxes As New Dictionary(Of String, TextBox)
            Dim top As Integer = 12

            Using dialog As New Form()
                dialog.Text = If(_ApplicationDefaultTitle.Length > 0, _ApplicationDefaultTitle, "Database Connection")
                dialog.FormBorderStyle = FormBorderStyle.FixedDialog
                dialog.MaximizeBox = False
                dialog.MinimizeBox = False
                dialog.ShowInTaskbar = False
                dialog.StartPosition = FormStartPosition.CenterParent

                For Each item As RequiredDataSourceItem In _RequiredDataSources
                    Dim group As New GroupBox()
                    Dim description As New Label()
                    Dim connection As New TextBox()
                    Dim test As New Button()

                    group.Text = item.Title
                    group.SetBounds(12, top, 476, 110)
                    description.Text = item.Description
                    description.SetBounds(10, 18, 456, 40)
                    connection.Name = "txtConnection"
                    connection.Text = If(stored.ContainsKey(item.DataSourceKey), stored(item.DataSourceKey), "Data Source=127.0.0.1;Initial Catalog=" & item.DatabaseName & ";Integrated Security=True")
                    connection.SetBounds(10, 66, 370, 20)
                    test.Text = "&Test"
                    test.SetBounds(386, 64, 80, 24)
                    AddHandler test.Click, Sub() TestConnection(dialog, connection.Text)
                    group.Controls.AddRange(New Control() {description, connection, test})
                    dialog.Controls.Add(group)
                    boxes(item.DataSourceKey) = connection
                    top += 118
                Next

                Dim ok As New Button()
                Dim cancel As New Button()
                ok.Text = "OK"
                ok.DialogResult = DialogResult.OK
                ok.SetBounds(322, top + 4, 80, 24)
                cancel.Text = "Cancel"
                cancel.DialogResult = DialogResult.Cancel
                cancel.SetBounds(408, top + 4, 80, 24)
                dialog.Controls.AddRange(New Control() {ok, cancel})
                dialog.AcceptButton = ok
                dialog.CancelButton = cancel
                dialog.ClientSize = New Size(500, top + 40)

                If dialog.ShowDialog() <> DialogResult.OK Then
                    Return False
                End If
                WriteStoredConnections(boxes.ToDictionary(Function(pair) pair.Key, Function(pair) pair.Value.Text))
                Return True
            End Using
        End Function

        ''' <summary>
        ''' Opens a connection with the string and tells whether it succeeded.
        ''' </summary>
        Private Shared Sub TestConnection(ByVal Owner As Form, ByVal ConnectionString As String)
            Try
                Using connection As New SqlConnection(ConnectionString)
                    connection.Open()
                End Using
                MessageBox.Show(Owner, "The connection succeeded.", "Test Connection", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch ex As Exception
                MessageBox.Show(Owner, "The connection failed: " & ex.Message, "Test Connection", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Sub

        ''' <summary>
        ''' Stores the connection strings for the application key, by data source key, in place of
        ''' those stored for it before.
        ''' </summary>
        Private Shared Sub WriteStoredConnections(ByVal Connections As Dictionary(Of String, String))
            Dim document As New XmlDocument()
            Dim element As XmlElement

            If System.IO.File.Exists(SettingsFilePath) Then
                document.Load(SettingsFilePath)
            Else
                document.AppendChild(document.CreateElement("ConnectionSettings"))
            End If
            For Each node As XmlElement In document.SelectNodes("/ConnectionSettings/Connection").Cast(Of XmlElement)().ToList()
                If node.GetAttribute("application") = _ApplicationKey AndAlso Connections.ContainsKey(node.GetAttribute("dataSource")) Then
                    node.ParentNode.RemoveChild(node)
                End If
            Next
            For Each pair As KeyValuePair(Of String, String) In Connections
                element = document.CreateElement("Connection")
                element.SetAttribute("application", _ApplicationKey)
                element.SetAttribute("dataSource", pair.Key)
                element.SetAttribute("connectionString", pair.Value)
                document.DocumentElement.AppendChild(element)
            Next
            document.Save(SettingsFilePath)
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
