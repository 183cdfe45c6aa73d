Imports VelmeNex.ZennoRia.DBEngine.SQL

''' <summary>
''' The Tag of each node of the profile tree: what the node stands for (its type), the key of
''' that object, of its parent and of its database, and for a stored procedure category node
''' the category it groups.
''' </summary>
Public Class DBETVItem

#Region " Properties "

    ''' <summary>
    ''' The text of the node.
    ''' </summary>
    Public Property Text() As String = ""

    Public Property Type() As DBEObjectType

    ''' <summary>
    ''' The key of the object; a folder node holds 0 or the key of its database.
    ''' </summary>
    Public Property PrimaryKey() As Integer

    ''' <summary>
    ''' The key of the owner: the profile of a database, the database of a table or view, the
    ''' table of an index, relationship or trigger folder.
    ''' </summary>
    Public Property ParentPK() As Integer

    Public Property DatabasePK() As Integer

    Public Property Description() As String = ""

    ''' <summary>
    ''' The stored procedure category of a category node; empty for the "Default" category and
    ''' every other node.
    ''' </summary>
    Public Property Category() As String = ""

    Public Property IsCategoryNode() As Boolean

#End Region

End Class
