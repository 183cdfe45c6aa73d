Namespace Strings

    ''' <summary>
    ''' Basic string helpers.
    ''' </summary>
    Public Module StringBasics

        ''' <summary>
        ''' Returns the path with a trailing directory separator, adding the platform's one
        ''' ("\" on Windows, "/" on Linux) when the path does not already end in one.
        ''' </summary>
        Public Function AddBS(ByVal Path As String) As String
            If Path.EndsWith(Global.System.IO.Path.DirectorySeparatorChar) OrElse _
               Path.EndsWith(Global.System.IO.Path.AltDirectorySeparatorChar) Then
                Return Path
            End If
            Return Path & Global.System.IO.Path.DirectorySeparatorChar
        End Function

    End Module

End Namespace
