Imports System.Windows.Forms
Imports VelmeNex.ZennoRia.Tools

Namespace Application

    ''' <summary>
    ''' The application host of the suite's programs.
    ''' </summary>
    Public NotInheritable Class ZennoRiaApplication

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Shows an exception that the program could not handle, with its full details.
        ''' </summary>
        Public Shared Sub ShowRedExceptionDialog(ByVal ex As Exception)
            MessageBox.Show(Exceptions.CreateExceptionDetails(ex), "An Error Occurred", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Sub

    End Class

End Namespace
