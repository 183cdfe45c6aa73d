Imports System.Windows.Forms

Namespace Win32

    ''' <summary>
    ''' The Windows API calls of the framework, one nested class a system library.
    ''' </summary>
    Public Class ApiCalls

        ''' <summary>
        ''' The common dialogs (comdlg32).
        ''' </summary>
        Public Class ComDlg32

            ''' <summary>
            ''' Asks for a file to open and returns its path, or "" on cancel. The filter is in the
            ''' API's form, description and pattern pairs each ended by Chr(0), the list by another
            ''' Chr(0); the dialog is shown over the window of Owner.
            ''' </summary>
            Public Shared Function GetOpenFileName(ByVal Title As String, ByVal Filter As String, ByVal Owner As IntPtr) As String
                Using dlg As New OpenFileDialog()
                    dlg.Title = Title
                    dlg.Filter = Filter.TrimEnd(Chr(0)).Replace(Chr(0), "|")
                    dlg.CheckFileExists = True
                    If dlg.ShowDialog(Control.FromHandle(Owner)) = DialogResult.OK Then
                        Return dlg.FileName
                    End If
                End Using
                Return ""
            End Function

        End Class

    End Class

End Namespace
