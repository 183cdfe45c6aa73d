''' <summary>
''' One key and value of an INI file, with the section it stands in.
''' </summary>
Public Class INIItem

#Region " Properties "

    Public Property Section() As String = ""

    Public Property Key() As String = ""

    Public Property Value() As String = ""

#End Region

End Class
