Imports System.Drawing
Imports System.Windows.Forms

Namespace Messaging

    ''' <summary>
    ''' A small alert window that floats above the others at the bottom right of the screen without
    ''' stopping the program; it stays until its OK button or CloseAllAlerts closes it. Alerts open
    ''' at the same time stack upwards.
    ''' </summary>
    Public Class InfoBox
        Inherits MessageForm

        Private Shared _Alerts As New List(Of InfoBox)

        Private Sub New(ByVal Title As String, ByVal Message As String, ByVal Icon As MessagingIcon)
            MyBase.New(Title, Message, "", MessageFunction.OKOnly, Icon, MessagingSounds.Error_Alert)
            Me.FormBorderStyle = FormBorderStyle.FixedToolWindow
            Me.StartPosition = FormStartPosition.Manual
            Me.TopMost = True
        End Sub

#Region " Public Methods "

        ''' <summary>
        ''' Shows an error alert.
        ''' </summary>
        Public Shared Sub ErrorBox(ByVal Title As String, ByVal Message As String)
            ShowAlert(New InfoBox(Title, Message, MessagingIcon.Error))
        End Sub

        ''' <summary>
        ''' Closes every alert still open.
        ''' </summary>
        Public Shared Sub CloseAllAlerts()
            For Each box As InfoBox In _Alerts.ToArray()
                box.Close()
            Next
        End Sub

#End Region

#Region " Private Members "

        Private Shared Sub ShowAlert(ByVal Box As InfoBox)
            Dim area As Rectangle = Screen.PrimaryScreen.WorkingArea
            Dim top As Integer = area.Bottom
            For Each open As InfoBox In _Alerts
                top = Math.Min(top, open.Top)
            Next
            Box.Location = New Point(area.Right - Box.Width - 8, top - Box.Height - 8)
            _Alerts.Add(Box)
            Box.Show()
        End Sub

        Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
            _Alerts.Remove(Me)
            MyBase.OnFormClosed(e)
        End Sub

#End Region

    End Class

End Namespace
