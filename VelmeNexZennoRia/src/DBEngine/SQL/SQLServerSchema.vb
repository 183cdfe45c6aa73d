' Connects to a SQL Server instance through SMO, keeps the Server object and its database
' collection, and reports a SqlException from connecting through ErrorOccurred and ErrorMessage
' rather than throwing it. Connect must run first: IsDatabase and Databases use the Server and
' collection it loads. Disconnect and Dispose clear the Server so Connect can run again.
' IsValidConnection reuses Connect in check-only mode, which connects and then disconnects at
' once. LoadSQLServerList needs no connection and browses for instances.
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports System.Data.SqlClient

Namespace DBEngine.SQL

    Public Class SQLServerSchema
        Implements IDisposable

        ''' <summary>
        ''' Not Nothing exactly while a connection is held; IsConnected, IsDatabase and the guard in
        ''' Connect all test it.
        ''' </summary>
        Private _Server As Server = Nothing
        ''' <summary>
        ''' Set only when Connect runs without CheckConnectionOnly; Nothing until then.
        ''' </summary>
        Private _Databases As DatabaseCollection = Nothing
        Private _ErrorOccurred As Boolean = False
        Private _ErrorMessage As String = ""

        Public ReadOnly Property Databases() As DatabaseCollection
            Get
                Return _Databases
            End Get
        End Property

        Public ReadOnly Property ErrorOccurred() As Boolean
            Get
                Return _ErrorOccurred
            End Get
        End Property

        Public ReadOnly Property ErrorMessage() As String
            Get
                Return _ErrorMessage
            End Get
        End Property

        Public ReadOnly Property IsConnected() As Boolean
            Get
                Dim result As Boolean = False
                If _Server IsNot Nothing Then
                    result = True
                End If
                Return result
            End Get
        End Property

        Public Function Disconnect() As Boolean
            Dim result As Boolean

            ' False tells the caller there was nothing to disconnect.
            If _Server Is Nothing Then
                result = False
            Else
                ' An error while closing is swallowed and the reference is cleared anyway, so the
                ' object is back in the unconnected state either way.
                Try
                    _Server.ConnectionContext.Disconnect()
                Catch ex As Exception
                End Try

                _Server = Nothing
                result = True
            End If

            Return result
        End Function

        Public Function Connect(SQLServername As String, Optional UserName As String = "", Optional Password As String = "", Optional CheckConnectionOnly As Boolean = False) As Boolean
            Dim result As Boolean = True

            ' A second Connect while connected returns False and leaves the existing connection as
            ' it is; call Disconnect first.
            If _Server IsNot Nothing Then
                result = False
            Else
                Dim sc As ServerConnection

                ' With both empty, the SMO connection uses Windows authentication; if either is
                ' given, SQL authentication with the pair is used.
                If UserName.Length = 0 AndAlso Password.Length = 0 Then
                    sc = New ServerConnection(SQLServername)
                Else
                    sc = New ServerConnection(SQLServername, UserName, Password)
                End If

                Try
                    _Server = New Server(sc)
                    _Server.ConnectionContext.Connect()
                    ' In check-only mode the database collection is not loaded, and the connection
                    ' is closed straight after it succeeds.
                    If Not CheckConnectionOnly Then
                        LoadDatabases()
                    Else
                        Disconnect()
                    End If
                Catch ex As SqlException
                    _Server = Nothing
                    _ErrorOccurred = True
                    _ErrorMessage = ex.Message.Trim()
                    result = False
                End Try

            End If

            Return result
        End Function

        Private Sub LoadDatabases()
            _Databases = _Server.Databases
        End Sub

        Public Function IsDatabase(DatabaseName As String) As Boolean
            Dim result As Boolean = False

            If _Server Is Nothing Then
                result = False
            Else
                For Each database As Database In _Databases
                    ' Both names are trimmed and uppercased, so " sales " matches "SALES".
                    If database.Name.Trim().ToUpper.CompareTo(DatabaseName.Trim().ToUpper) = 0 Then
                        result = True
                        Exit For
                    End If
                Next
            End If

            Return result

        End Function

        Public Function LoadSQLServerList() As List(Of DBEngine.SQL.SQLServerInfo)
            Dim result As New List(Of DBEngine.SQL.SQLServerInfo)
            ' False asks SMO to list instances found on the network, not only local ones.
            Dim AvailableServers As DataTable = SmoApplication.EnumAvailableSqlServers(False)

            If AvailableServers.Rows.Count > 0 Then
                Dim DR As DataRow
                Dim Server As DBEngine.SQL.SQLServerInfo
                Dim Exists As Boolean

                For Row As Integer = 0 To AvailableServers.Rows.Count - 1
                    DR = AvailableServers.Rows(Row)
                    Exists = False

                    ' Rows are de-duplicated by name, ignoring case: if "SRV1" and "srv1" both
                    ' appear, only the first row is kept.
                    For Each Server In result
                        If Server.Server.ToUpper.CompareTo(CType(DR("name"), String).ToUpper) = 0 Then
                            Exists = True
                            Exit For
                        End If
                    Next

                    If Not Exists Then
                        Server = New DBEngine.SQL.SQLServerInfo
                        Server.Server = CType(DR("Name"), String)
                        ' A missing Instance or Version value makes the cast throw; the catch
                        ' blocks fill in "" and "Unknown" instead.
                        Try
                            Server.InstanceName = CType(DR("Instance"), String)
                        Catch ex As Exception
                            Server.InstanceName = ""
                        End Try
                        Server.IsClustered = CType(DR("IsClustered"), Boolean)
                        Server.IsLocal = CType(DR("IsLocal"), Boolean)
                        Try
                            Server.Version = CType(DR("Version"), String)
                        Catch ex As Exception
                            Server.Version = "Unknown"
                        End Try
                        Server.Name = CType(DR("Name"), String)

                        result.Add(Server)
                    End If

                Next
            End If

            Return result

        End Function

        ''' <summary>
        ''' Returns False for any exception, and also when this object already holds a connection,
        ''' because Connect refuses in that case.
        ''' </summary>
        Public Function IsValidConnection(SQLServerName As String, Optional UserName As String = "", Optional Password As String = "") As Boolean
            Dim result As Boolean = False

            Try
                result = Connect(SQLServerName, UserName, Password, True)
            Catch ex As Exception
                result = False
            End Try

            Return result

        End Function

    #Region "Constructor and Destructor"

        Public Sub New()
        End Sub

        Public Sub New(SQLServername As String, Optional UserName As String = "", Optional Password As String = "")
            ' A SqlException does not escape the constructor; check IsConnected or ErrorOccurred
            ' afterwards.
            Connect(SQLServername, UserName, Password, False)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Dispose is a no-op when nothing is connected.
            If _Server IsNot Nothing Then
                Disconnect()
            End If
        End Sub

    #End Region

    End Class

End Namespace
