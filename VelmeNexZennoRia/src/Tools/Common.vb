Namespace Tools

    ''' <summary>
    ''' General helpers.
    ''' </summary>
    Public Module Common

        ''' <summary>
        ''' The application folder, ending in a path separator.
        ''' </summary>
        Public Function AppPath() As String
            Dim path As String = AppDomain.CurrentDomain.BaseDirectory
            If Not path.EndsWith(System.IO.Path.DirectorySeparatorChar.ToString()) Then
                path &= System.IO.Path.DirectorySeparatorChar
            End If
            Return path
        End Function

        ''' <summary>
        ''' Puts a space between a lower-case letter and the capital after it: "TextValue" gives
        ''' "Text Value".
        ''' </summary>
        Public Function SplitAtCaps(ByVal Text As String) As String
            Return System.Text.RegularExpressions.Regex.Replace(Text, "(\p{Ll})(\p{Lu})", "$1 $2")
        End Function

        ''' <summary>
        ''' The text to show for an enum value: its EnumDisplayValue, else its name with spaces
        ''' between the words.
        ''' </summary>
        Public Function GetEnumDisplayValue(ByVal Value As [Enum]) As String
            Dim field As Reflection.FieldInfo = Value.GetType().GetField(Value.ToString())
            Dim display As EnumDisplayValueAttribute = If(field Is Nothing, Nothing, CType(Attribute.GetCustomAttribute(field, GetType(EnumDisplayValueAttribute)), EnumDisplayValueAttribute))
            Return If(display Is Nothing, SplitAtCaps(Value.ToString()), display.DisplayValue)
        End Function

    End Module

    ''' <summary>
    ''' The text to show for an enum value in place of its name.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Field)> _
    Public NotInheritable Class EnumDisplayValueAttribute
        Inherits Attribute

        Private _DisplayValue As String

        Public Sub New(ByVal DisplayValue As String)
            Me._DisplayValue = DisplayValue
        End Sub

        Public ReadOnly Property DisplayValue() As String
            Get
                Return Me._DisplayValue
            End Get
        End Property

    End Class

End Namespace
