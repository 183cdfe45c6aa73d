Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Namespace UI.Windows.Forms

    ''' <summary>
    ''' A group box drawn as a framed panel with its title on a band across the top (see
    ''' ThemedGroupBoxTitleType); the controls inside stand below the band. FillBody paints the
    ''' body in the theme's body gradient, TransparentBackground lets the parent show through.
    ''' </summary>
    Public Class ThemedGroupBox
        Inherits Panel
        Implements ISupportInitialize

        ''' <summary>
        ''' The height of the title band.
        ''' </summary>
        Private Const TitleHeight As Integer = 20

        Private _Title As String = ""
        Private _TransparentBackground As Boolean

        Public Sub New()
            MyBase.New()
            Me.SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor, True)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

#Region " Properties "

        Public Property Title() As String
            Get
                Return Me._Title
            End Get
            Set(ByVal value As String)
                Me._Title = value
                Me.Invalidate()
            End Set
        End Property

        Public Property TitleStyle() As ThemedGroupBoxTitleType = ThemedGroupBoxTitleType.ThemeHeadingGradient

        ''' <summary>
        ''' The colour the title band starts from; it ends in the active caption colour.
        ''' </summary>
        Public Property TitleHeadingGradientBegin() As Color = SystemColors.GradientInactiveCaption
        Public Property TitleHeadingGradientDirection() As LinearGradientMode = LinearGradientMode.Vertical
        Public Property TitleTextColor() As Color = SystemColors.ActiveCaptionText

        ''' <summary>
        ''' The distance of the title from the left edge.
        ''' </summary>
        Public Property TitleXOffset() As Integer = 5

        Public Property ParentContainer() As ContainerControl

        ''' <summary>
        ''' Whether the body is painted in the theme's body gradient.
        ''' </summary>
        Public Property FillBody() As Boolean

        ''' <summary>
        ''' Whether the parent shows through the body.
        ''' </summary>
        Public Property TransparentBackground() As Boolean
            Get
                Return Me._TransparentBackground
            End Get
            Set(ByVal value As Boolean)
                Me._TransparentBackground = value
                If value Then
                    Me.BackColor = Color.Transparent
                End If
            End Set
        End Property

        Public Property ThemeSupport() As ApplicationThemeSupport = ApplicationThemeSupport.Full

        ''' <summary>
        ''' The corner drawn rounded.
        ''' </summary>
        Public Property CornerStyle() As ThemedGroupBoxCornerType = ThemedGroupBoxCornerType.None

        ''' <summary>
        ''' The body, below the title band; docked controls stay inside it.
        ''' </summary>
        Public Overrides ReadOnly Property DisplayRectangle() As Rectangle
            Get
                Dim area As Rectangle = MyBase.DisplayRectangle
                If Me.TitleStyle <> ThemedGroupBoxTitleType.NoTitle Then
                    area = New Rectangle(area.X, area.Y + TitleHeight, area.Width, Math.Max(area.Height - TitleHeight, 0))
                End If
                Return area
            End Get
        End Property

#End Region

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim band As New Rectangle(0, 0, Me.Width, TitleHeight)
            Dim theme As ApplicationThemeProperties = ApplicationTheme.PropertiesInForce

            If Me.FillBody AndAlso Me.Width > 0 AndAlso Me.Height > 0 Then
                Using brush As New LinearGradientBrush(Me.ClientRectangle, theme.BodyGradientBegin, theme.BodyGradientEnd, LinearGradientMode.Vertical)
                    e.Graphics.FillRectangle(brush, Me.ClientRectangle)
                End Using
            ElseIf Not Me.TransparentBackground Then
                e.Graphics.Clear(Me.BackColor)
            End If
            If Me.TitleStyle = ThemedGroupBoxTitleType.NoTitle Then
                e.Graphics.DrawRectangle(SystemPens.ControlDark, 0, 0, Me.Width - 1, Me.Height - 1)
                MyBase.OnPaint(e)
                Return
            End If
            If Me.Width > 0 Then
                Using brush As New LinearGradientBrush(band, Me.TitleHeadingGradientBegin, SystemColors.ActiveCaption, Me.TitleHeadingGradientDirection)
                    e.Graphics.FillRectangle(brush, band)
                End Using
            End If
            Using titleFont As New Font(Me.Font, FontStyle.Bold)
                TextRenderer.DrawText(e.Graphics, Me._Title, titleFont, New Rectangle(Me.TitleXOffset, 0, Me.Width - Me.TitleXOffset, TitleHeight), Me.TitleTextColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
            End Using
            e.Graphics.DrawRectangle(SystemPens.ControlDark, 0, 0, Me.Width - 1, Me.Height - 1)
            If Me.CornerStyle = ThemedGroupBoxCornerType.BottomLeft Then
                Using background As New SolidBrush(If(Me.Parent Is Nothing, Me.BackColor, Me.Parent.BackColor))
                    e.Graphics.FillRectangle(background, 0, Me.Height - 3, 3, 3)
                End Using
                e.Graphics.DrawArc(SystemPens.ControlDark, 0, Me.Height - 7, 6, 6, 90, 90)
            End If
            MyBase.OnPaint(e)
        End Sub

        ''' <summary>
        ''' Clear when TransparentBackground is set, so that the parent shows through.
        ''' </summary>
        Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
            If Me.TransparentBackground Then
                MyBase.OnPaintBackground(e)
            End If
        End Sub

    End Class

End Namespace
