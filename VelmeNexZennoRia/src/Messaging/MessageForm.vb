Imports System.Drawing
Imports System.Media
Imports System.Windows.Forms

Namespace Messaging

    ''' <summary>
    ''' A message window: an icon, the message, its code and the buttons of a MessageFunction.
    ''' ShowMessage shows it modally and returns the button pressed; closing the window counts as
    ''' the last button (No for YesNo, Cancel for OKCancel). ShowMessageByKey takes the message
    ''' from the message data.
    ''' </summary>
    Public Class MessageForm
        Inherits Form

        Private _Result As MessageFunctionType
        Private _Sound As MessagingSounds
        Private _Buttons As New FlowLayoutPanel()

#Region " Constructor "

        ''' <summary>
        ''' Lays the message out: icon at the left, the text beside it wrapped at 360 pixels, the
        ''' code and the buttons below.
        ''' </summary>
        Protected Sub New(ByVal Title As String, ByVal Message As String, ByVal Code As String, _
                          ByVal Func As MessageFunction, ByVal Icon As MessagingIcon, ByVal Sound As MessagingSounds)

            MyBase.New()
            _Sound = Sound

            Dim picIcon As New PictureBox()
            picIcon.Image = GetIcon(Icon).ToBitmap()
            picIcon.SetBounds(12, 12, 32, 32)

            Dim lblMessage As New Label()
            lblMessage.Name = "lblMessage"
            lblMessage.Text = Message
            lblMessage.Size = TextRenderer.MeasureText(Message, lblMessage.Font, New Size(360, 0), TextFormatFlags.WordBreak)
            lblMessage.Width = 360
            lblMessage.Location = New Point(56, 12)

            Dim lblCode As New Label()
            lblCode.Name = "lblCode"
            lblCode.AutoSize = True
            lblCode.ForeColor = SystemColors.GrayText
            lblCode.Text = If(Code.Length > 0, "Message Code: " & Code, "")

            _Buttons.FlowDirection = FlowDirection.RightToLeft
            _Buttons.WrapContents = False
            Select Case Func
                Case MessageFunction.YesNo
                    Me.AddButton("&No", MessageFunctionType.No)
                    Me.AddButton("&Yes", MessageFunctionType.Yes)
                Case MessageFunction.YesNoCancel
                    Me.AddButton("Cancel", MessageFunctionType.Cancel)
                    Me.AddButton("&No", MessageFunctionType.No)
                    Me.AddButton("&Yes", MessageFunctionType.Yes)
                Case MessageFunction.OKCancel
                    Me.AddButton("Cancel", MessageFunctionType.Cancel)
                    Me.AddButton("OK", MessageFunctionType.OK)
                Case Else
                    Me.AddButton("OK", MessageFunctionType.OK)
            End Select
            Me.AcceptButton = CType(_Buttons.Controls(_Buttons.Controls.Count - 1), Button)
            Me.CancelButton = CType(_Buttons.Controls(0), Button)

            Me.Text = Title
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.ShowInTaskbar = False
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.Controls.AddRange(New Control() {picIcon, lblMessage, lblCode, _Buttons})

            Dim textHeight As Integer = Math.Max(32, lblMessage.Height)
            _Buttons.SetBounds(140, textHeight + 24, 288, 32)
            lblCode.Location = New Point(12, textHeight + 32)
            Me.ClientSize = New Size(440, textHeight + 68)

        End Sub

#End Region

#Region " Public Methods "

        ''' <summary>
        ''' Shows a message modally, plays its sound and returns the button pressed.
        ''' </summary>
        Public Shared Function ShowMessage(ByVal Title As String, ByVal Message As String, ByVal Code As String, _
                                           ByVal Func As MessageFunction, ByVal Icon As MessagingIcon, _
                                           ByVal Sound As MessagingSounds) As MessageFunctionType
            Using frm As New MessageForm(Title, Message, Code, Func, Icon, Sound)
                frm.ShowDialog()
                Return frm._Result
            End Using
        End Function

        ''' <summary>
        ''' Shows the message of a key, its title and text formatted with the arguments ({0} is
        ''' the first), and returns the button pressed. The message comes from the message data
        ''' file Messages.xml in Localization.MessageXmlPath, in the language
        ''' Localization.MessageLocaleID, or in the first language the file has for the key.
        ''' </summary>
        Public Shared Function ShowMessageByKey(ByVal Key As String, ByVal ParamArray Args() As Object) As MessageFunctionType
            Dim messages As List(Of XElement) = XDocument.Load(UI.Localization.MessageXmlPath & "Messages.xml").Root.Elements("Message").Where(Function(m) CStr(m.Attribute("key")) = Key).ToList()
            Dim message As XElement = If(messages.FirstOrDefault(Function(m) CInt(m.Attribute("language")) = UI.Localization.MessageLocaleID), messages.First())

            Return ShowMessage(String.Format(CStr(message.Attribute("title")), Args), String.Format(message.Value.Trim(), Args), CStr(message.Attribute("event")), _
                               CType([Enum].Parse(GetType(MessageFunction), CStr(message.Attribute("function"))), MessageFunction), _
                               CType([Enum].Parse(GetType(MessagingIcon), CStr(message.Attribute("icon"))), MessagingIcon), _
                               CType([Enum].Parse(GetType(MessagingSounds), CStr(message.Attribute("sound"))), MessagingSounds))
        End Function

#End Region

#Region " Private Members "

        Private Sub AddButton(ByVal Text As String, ByVal Result As MessageFunctionType)
            Dim cmd As New Button()
            cmd.Text = Text
            cmd.Tag = Result
            AddHandler cmd.Click, AddressOf Me.Button_Click
            _Buttons.Controls.Add(cmd)
            If _Buttons.Controls.Count = 1 Then _Result = Result
        End Sub

        Private Sub Button_Click(ByVal sender As Object, ByVal e As EventArgs)
            _Result = CType(CType(sender, Button).Tag, MessageFunctionType)
            Me.Close()
        End Sub

        Protected Overrides Sub OnShown(ByVal e As EventArgs)
            MyBase.OnShown(e)
            Select Case _Sound
                Case MessagingSounds.Success
                    SystemSounds.Asterisk.Play()
                Case MessagingSounds.Exclamation
                    SystemSounds.Exclamation.Play()
                Case MessagingSounds.Accept
                    SystemSounds.Question.Play()
                Case MessagingSounds.Error_Alert, MessagingSounds.Error_Critical, MessagingSounds.Error
                    SystemSounds.Hand.Play()
            End Select
        End Sub

        ''' <summary>
        ''' The system icon that stands for a MessagingIcon.
        ''' </summary>
        Friend Shared Function GetIcon(ByVal Icon As MessagingIcon) As Icon
            Select Case Icon
                Case MessagingIcon.InvalidFile, MessagingIcon.DiskFailure, MessagingIcon.Error
                    Return SystemIcons.Error
                Case MessagingIcon.Alert, MessagingIcon.Warning, MessagingIcon.Key
                    Return SystemIcons.Warning
                Case MessagingIcon.DocumentDelete
                    Return SystemIcons.Question
                Case Else
                    Return SystemIcons.Information
            End Select
        End Function

#End Region

    End Class

End Namespace
