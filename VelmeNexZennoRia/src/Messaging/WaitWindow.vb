Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace Messaging

    ''' <summary>
    ''' A small "please wait" window without borders, shown while the program works: a title and a
    ''' message, placed by WaitWindowLocation on the form of SynchronizingObject (or on the screen
    ''' with ShowInScreen). ShowWaitWindow lets it paint at once, so it shows during work that
    ''' keeps the program's thread busy.
    ''' </summary>
    Public Class WaitWindow
        Inherits Component

        Private _Window As Form

        Public Sub New(ByVal Container As IContainer)
            MyBase.New()
            Container.Add(Me)
        End Sub

#Region " Properties "

        Public Property Title() As String = ""
        Public Property Message() As String = ""
        Public Property TitleFont() As Font = New Font("Arial", 10.0!, FontStyle.Bold)
        Public Property MessageFont() As Font = New Font("Arial", 9.0!)

        ''' <summary>
        ''' Whether the title is shown above the message.
        ''' </summary>
        Public Property DisplayTitle() As Boolean = True

        ''' <summary>
        ''' Whether the window takes the size of its text; otherwise it is 300 by 80.
        ''' </summary>
        Public Property AutoSizeForm() As Boolean = True

        ''' <summary>
        ''' Whether the window is centred on the screen rather than placed on the form.
        ''' </summary>
        Public Property ShowInScreen() As Boolean = False

        ''' <summary>
        ''' The form the window belongs to.
        ''' </summary>
        Public Property SynchronizingObject() As ISynchronizeInvoke

        Public Property WaitWindowLocation() As MessagingCardinalPosition = MessagingCardinalPosition.InsideFormTop

#End Region

#Region " Public Methods "

        ''' <summary>
        ''' Shows the window with the current Title and Message.
        ''' </summary>
        Public Sub ShowWaitWindow()
            Dim owner As Form = TryCast(Me.SynchronizingObject, Form)
            Dim textPanel As New FlowLayoutPanel()

            Me.HideWaitWindow()
            Me._Window = New Form()
            Me._Window.FormBorderStyle = FormBorderStyle.FixedSingle
            Me._Window.ControlBox = False
            Me._Window.ShowInTaskbar = False
            Me._Window.StartPosition = FormStartPosition.Manual
            Me._Window.BackColor = SystemColors.Info
            Me._Window.Padding = New Padding(12)
            textPanel.FlowDirection = FlowDirection.TopDown
            textPanel.Dock = DockStyle.Fill
            textPanel.AutoSize = True
            If Me.DisplayTitle Then
                textPanel.Controls.Add(CreateLabel(Me.Title, Me.TitleFont))
            End If
            textPanel.Controls.Add(CreateLabel(Me.Message, Me.MessageFont))
            Me._Window.Controls.Add(textPanel)
            If Me.AutoSizeForm Then
                Me._Window.AutoSize = True
                Me._Window.AutoSizeMode = AutoSizeMode.GrowAndShrink
            Else
                Me._Window.ClientSize = New Size(300, 80)
            End If

            If Me.ShowInScreen OrElse owner Is Nothing Then
                Me._Window.StartPosition = FormStartPosition.CenterScreen
                Me._Window.Show()
            Else
                Me._Window.Show(owner)
                If Me.WaitWindowLocation = MessagingCardinalPosition.InsideFormTop Then
                    Me._Window.Location = InfoBox.InsideFormTop(owner, Me._Window.Size)
                ElseIf Me.WaitWindowLocation = MessagingCardinalPosition.Center Then
                    Me._Window.Location = InfoBox.CenterOf(owner, Me._Window.Size)
                Else
                    Me._Window.Location = New Point(owner.Right - Me._Window.Width - 8, owner.Bottom - Me._Window.Height - 8)
                End If
            End If
            ' The window is mapped and painted before the caller's work holds the thread.
            System.Windows.Forms.Application.DoEvents()
        End Sub

        ''' <summary>
        ''' Shows the window with the given title and message, which it keeps.
        ''' </summary>
        Public Sub ShowWaitWindow(ByVal Title As String, ByVal Message As String)
            Me.Title = Title
            Me.Message = Message
            Me.ShowWaitWindow()
        End Sub

        Public Sub HideWaitWindow()
            If Me._Window IsNot Nothing Then
                Me._Window.Dispose()
                Me._Window = Nothing
            End If
        End Sub

#End Region

#Region " Private Members "

        Private Shared Function CreateLabel(ByVal Text As String, ByVal TextFont As Font) As Label
            Dim lbl As New Label()
            lbl.AutoSize = True
            lbl.Font = TextFont
            lbl.Text = Text
            Return lbl
        End Function

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                Me.HideWaitWindow()
            End If
            MyBase.Dispose(disposing)
        End Sub

#End Region

    End Class

End Namespace
