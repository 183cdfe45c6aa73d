Imports System.Drawing
Imports System.Windows.Forms

Namespace Messaging

    ''' <summary>
    ''' A small alert window that floats above the others without stopping the program; it stays
    ''' until its OK button or CloseAllAlerts closes it. By default it opens at the bottom right of
    ''' the screen, alerts open at the same time stacking upwards; see MessagingCardinalPosition.
    ''' </summary>
    Public Class InfoBox
        Inherits MessageForm

        Private Shared _Alerts As New List(Of InfoBox)
        Private Shared _AlertBoxSettings As New InfoBoxSettings()
        Private Shared _ErrorBoxSettings As New InfoBoxSettings()
        Private Shared _DefaultSpecialEffect As InfoBoxSpecialEffect = InfoBoxSpecialEffect.Sound

        Private _SpecialEffect As InfoBoxSpecialEffect
        Private _GlowColor As Color

        ''' <summary>
        ''' The box plays its sound only when its effect is Sound.
        ''' </summary>
        Private Sub New(ByVal Title As String, ByVal Message As String, ByVal Icon As MessagingIcon, ByVal Sound As MessagingSounds, ByVal Settings As InfoBoxSettings)
            MyBase.New(Title, Message, "", MessageFunction.OKOnly, Icon, If(Settings.EffectInForce = InfoBoxSpecialEffect.Sound, Sound, CType(0, MessagingSounds)))
            Me._SpecialEffect = Settings.EffectInForce
            Me._GlowColor = If(Icon = MessagingIcon.Error, Color.Red, SystemColors.Highlight)
            Me.FormBorderStyle = FormBorderStyle.FixedToolWindow
            Me.StartPosition = FormStartPosition.Manual
            Me.TopMost = True
        End Sub

#Region " Public Methods "

        ''' <summary>
        ''' The settings the callers of AlertBox pass on.
        ''' </summary>
        Public Shared ReadOnly Property AlertBoxSettings() As InfoBoxSettings
            Get
                Return _AlertBoxSettings
            End Get
        End Property

        ''' <summary>
        ''' The settings of the error alerts.
        ''' </summary>
        Public Shared ReadOnly Property ErrorBoxSettings() As InfoBoxSettings
            Get
                Return _ErrorBoxSettings
            End Get
        End Property

        ''' <summary>
        ''' The effect of the alerts whose settings name none.
        ''' </summary>
        Public Shared Property DefaultSpecialEffect() As InfoBoxSpecialEffect
            Get
                Return _DefaultSpecialEffect
            End Get
            Set(ByVal value As InfoBoxSpecialEffect)
                _DefaultSpecialEffect = value
            End Set
        End Property

        ''' <summary>
        ''' Shows an error alert.
        ''' </summary>
        Public Shared Sub ErrorBox(ByVal Title As String, ByVal Message As String)
            ShowAlert(New InfoBox(Title, Message, MessagingIcon.Error, MessagingSounds.Error_Alert, _ErrorBoxSettings), Nothing, MessagingCardinalPosition.BottomRight)
        End Sub

        ''' <summary>
        ''' Shows an error alert at a position relative to the owner's form, with an image in
        ''' place of the icon's when one is given.
        ''' </summary>
        Public Shared Sub ErrorBox(ByVal Title As String, ByVal Message As String, ByVal Owner As Control, ByVal CustomImage As Image, _
                                   ByVal Position As MessagingCardinalPosition, ByVal Icon As MessagingIcon)
            ShowAlert(New InfoBox(Title, Message, Icon, MessagingSounds.Error_Alert, _ErrorBoxSettings), Owner, Position, CustomImage)
        End Sub

        ''' <summary>
        ''' Shows an alert that reports success, placed as ErrorBox places it.
        ''' </summary>
        Public Shared Sub AlertBox(ByVal Title As String, ByVal Message As String, ByVal Owner As Control, ByVal CustomImage As Image, _
                                   ByVal Position As MessagingCardinalPosition, ByVal Icon As MessagingIcon)
            ShowAlert(New InfoBox(Title, Message, Icon, MessagingSounds.Success, _AlertBoxSettings), Owner, Position, CustomImage)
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

        Private Shared Sub ShowAlert(ByVal Box As InfoBox, ByVal Owner As Control, ByVal Position As MessagingCardinalPosition, Optional ByVal CustomImage As Image = Nothing)
            Dim area As Rectangle = Screen.PrimaryScreen.WorkingArea
            Dim top As Integer = area.Bottom
            If CustomImage IsNot Nothing Then
                Box.Controls.OfType(Of PictureBox)().First().Image = CustomImage
            End If
            If Position = MessagingCardinalPosition.InsideFormTop AndAlso Owner IsNot Nothing Then
                Box.Location = InsideFormTop(Owner.FindForm(), Box.Size)
            ElseIf Position = MessagingCardinalPosition.Center Then
                Box.Location = CenterOf(If(Owner Is Nothing, Nothing, Owner.FindForm()), Box.Size)
            Else
                For Each open As InfoBox In _Alerts
                    top = Math.Min(top, open.Top)
                Next
                Box.Location = New Point(area.Right - Box.Width - 8, top - Box.Height - 8)
            End If
            _Alerts.Add(Box)
            Box.Show()
        End Sub

        ''' <summary>
        ''' Where a window of the size goes to stand centred inside the top of the form, below
        ''' its title bar.
        ''' </summary>
        Friend Shared Function InsideFormTop(ByVal Owner As Form, ByVal Size As Size) As Point
            Return New Point(Owner.Left + (Owner.Width - Size.Width) \ 2, Owner.PointToScreen(Point.Empty).Y + 8)
        End Function

        ''' <summary>
        ''' Where a window of the size goes to stand centred over the form, or over the screen
        ''' without one.
        ''' </summary>
        Friend Shared Function CenterOf(ByVal Owner As Form, ByVal Size As Size) As Point
            Dim area As Rectangle = If(Owner Is Nothing, Screen.PrimaryScreen.WorkingArea, Owner.Bounds)
            Return New Point(area.Left + (area.Width - Size.Width) \ 2, area.Top + (area.Height - Size.Height) \ 2)
        End Function

        ''' <summary>
        ''' A glowing border: bands of the icon's colour, fading towards the inside.
        ''' </summary>
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If Me._SpecialEffect = InfoBoxSpecialEffect.GlowBorder Then
                For band As Integer = 0 To 3
                    Using pen As New Pen(Color.FromArgb(200 - band * 50, Me._GlowColor))
                        e.Graphics.DrawRectangle(pen, band, band, Me.ClientSize.Width - 1 - band * 2, Me.ClientSize.Height - 1 - band * 2)
                    End Using
                Next
            End If
        End Sub

        Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
            _Alerts.Remove(Me)
            MyBase.OnFormClosed(e)
        End Sub

#End Region

    End Class

    ''' <summary>
    ''' How a kind of alert is shown.
    ''' </summary>
    Public Class InfoBoxSettings

        Private _CardinalPosition As MessagingCardinalPosition = MessagingCardinalPosition.BottomRight

        ''' <summary>
        ''' The effect of this kind of alert; InfoBox.DefaultSpecialEffect while not set.
        ''' </summary>
        Public Property SpecialEffect() As InfoBoxSpecialEffect?

        Friend ReadOnly Property EffectInForce() As InfoBoxSpecialEffect
            Get
                Return If(Me.SpecialEffect, InfoBox.DefaultSpecialEffect)
            End Get
        End Property

        Public Property CardinalPosition() As MessagingCardinalPosition
            Get
                Return Me._CardinalPosition
            End Get
            Set(ByVal value As MessagingCardinalPosition)
                Me._CardinalPosition = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' How an alert draws attention: a glowing border, or its sound.
    ''' </summary>
    Public Enum InfoBoxSpecialEffect As Integer
        GlowBorder = 1
        Sound = 2
    End Enum

End Namespace
