Imports VelmeNex.ZennoRia.DBEngine.SQL

''' <summary>
''' What the history list shows of one object name history row: the icon, the current name of
''' the object and the name of its owner, and the object and history types.
''' </summary>
Public Class DBEHistoryDetail

#Region " Properties "

    Public Property ImageKey() As String = ""

    Public Property CurrentName() As String

    Public Property OwnerName() As String

    Public Property ObjectType() As DBEObjectType

    Public Property HistoryType() As DBEHistoryType

#End Region

End Class
