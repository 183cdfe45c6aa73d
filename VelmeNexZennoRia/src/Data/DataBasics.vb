Imports System.Collections.ObjectModel

Namespace Data

    ''' <summary>
    ''' A named SQL Server connection that business objects use.
    ''' </summary>
    Public Class SqlDataSourceItem

        Private _DataSourceKey As String
        Private _ConnectionString As String

        Public Sub New(ByVal DataSourceKey As String, ByVal ConnectionString As String)
            Me._DataSourceKey = DataSourceKey
            Me._ConnectionString = ConnectionString
        End Sub

        Public ReadOnly Property DataSourceKey() As String
            Get
                Return Me._DataSourceKey
            End Get
        End Property

        Public ReadOnly Property ConnectionString() As String
            Get
                Return Me._ConnectionString
            End Get
        End Property

    End Class

    ''' <summary>
    ''' The data sources by key, in the order they were first added; adding a key again replaces
    ''' its item in place, so the default data source stays first.
    ''' </summary>
    Public Class DataSourceCollection
        Inherits KeyedCollection(Of String, SqlDataSourceItem)

        Public Sub New()
            MyBase.New(StringComparer.OrdinalIgnoreCase)
        End Sub

        Protected Overrides Function GetKeyForItem(ByVal item As SqlDataSourceItem) As String
            Return item.DataSourceKey
        End Function

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As SqlDataSourceItem)
            If Me.Contains(item.DataSourceKey) Then
                Me.SetItem(Me.IndexOf(Me(item.DataSourceKey)), item)
            Else
                MyBase.InsertItem(index, item)
            End If
        End Sub

    End Class

    ''' <summary>
    ''' The data sources of the application. The item keyed "" is the default one.
    ''' </summary>
    Public NotInheritable Class DataBasics

        Private Shared _DataSources As New DataSourceCollection()

        Private Sub New()
        End Sub

        Public Shared ReadOnly Property DataSources() As DataSourceCollection
            Get
                Return _DataSources
            End Get
        End Property

        ''' <summary>
        ''' The data source with the given key, or the default data source when no item has that
        ''' key (a business object names its database, which the default connection serves).
        ''' </summary>
        Public Shared Function GetDataSource(ByVal DataSourceKey As String) As SqlDataSourceItem
            If _DataSources.Contains(DataSourceKey) Then
                Return _DataSources(DataSourceKey)
            End If
            If _DataSources.Contains("") Then
                Return _DataSources("")
            End If
            Throw New InvalidOperationException("No connection has been set for the data source '" & DataSourceKey & "'; see ConnectionManager.SetConnections.")
        End Function

    End Class

End Namespace
