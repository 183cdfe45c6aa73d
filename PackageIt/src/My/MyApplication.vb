Imports VelmeNex.ZennoRia

Namespace My

    Partial Class MyApplication

        ''' <summary>
        ''' When the application is ending, make sure and close out
        ''' all the alerts so that nothing is left floating.
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Private Sub MyApplication_Shutdown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shutdown

            'make sure that all messages will be closed
            Try
                'make sure that all messages will be closed
                Messaging.InfoBox.CloseAllAlerts()

            Catch ex As Exception
                'do nothing
            End Try

        End Sub

    End Class

End Namespace
