Imports System.Text

Namespace Tools

    ''' <summary>
    ''' Helpers for reporting exceptions.
    ''' </summary>
    Public NotInheritable Class Exceptions

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Creates a full text report of an exception: its type, message, source and stack trace,
        ''' followed by the same for each inner exception.
        ''' </summary>
        Public Shared Function CreateExceptionDetails(ByVal ex As Exception) As String
            Dim sb As New StringBuilder()
            Dim level As Integer = 0

            Do While ex IsNot Nothing
                If level > 0 Then
                    sb.AppendLine()
                    sb.AppendLine("---- Inner Exception (" & level.ToString() & ") ----")
                End If
                sb.AppendLine("Exception Type: " & ex.GetType().FullName)
                sb.AppendLine("Message: " & ex.Message)
                sb.AppendLine("Source: " & ex.Source)
                sb.AppendLine("Stack Trace:")
                sb.AppendLine(ex.StackTrace)
                ex = ex.InnerException
                level += 1
            Loop

            Return sb.ToString()
        End Function

    End Class

End Namespace
