Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Namespace UI.Windows.Forms

    ''' <summary>
    ''' A header band, usually docked at the top of a form: a gradient from PrimaryGradient to
    ''' SecondaryGradient (or the theme's alternate header colours), a line at the bottom, the
    ''' title in bold (with a faint reflection below it when TitleReflection is set), the detail
    ''' text below it and the header image at the right.
    ''' </summary>
    Public Class GradientFormHeader
        Inherits Control

        Private _Title As String = ""
        Private _DetailText As String = ""
        Private _HeaderImage As Image
        Private _TitleFont As New Font("Tahoma", 10.0!, FontStyle.Bold)
        Private _TitleYOffset As Integer = 8

        Public Sub New(ByVal Container As IContainer)
            MyBase.New()
            Container.Add(Me)
            Me.SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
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

        Public Property DetailText() As String
            Get
                Return Me._DetailText
            End Get
            Set(ByVal value As String)
                Me._DetailText = value
                Me.Invalidate()
            End Set
        End Property

        Public Property HeaderImage() As Image
            Get
                Return Me._HeaderImage
            End Get
            Set(ByVal value As Image)
                Me._HeaderImage = value
                Me.Invalidate()
            End Set
        End Property

        Public Property TitleFont() As Font
            Get
                Return Me._TitleFont
            End Get
            Set(ByVal value As Font)
                Me._TitleFont = value
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' The distance of the title from the top.
        ''' </summary>
        Public Property TitleYOffset() As Integer
            Get
                Return Me._TitleYOffset
            End Get
            Set(ByVal value As Integer)
                Me._TitleYOffset = value
                Me.Invalidate()
            End Set
        End Property

        Public Property ParentContainer() As ContainerControl

        Public Property PrimaryGradient() As Color = SystemColors.GradientActiveCaption
        Public Property SecondaryGradient() As Color = SystemColors.Window
        Public Property LineColor() As Color = SystemColors.ControlDark

        ''' <summary>
        ''' Whether the header takes the theme's alternate header colours in place of its own.
        ''' </summary>
        Public Property UseAlternateThemeColors() As Boolean

        Public Property HeaderImageLocation() As HeaderImagePosition = HeaderImagePosition.Right

        ''' <summary>
        ''' The distance of the header image from the right edge, and from the top (the image is
        ''' centred while ImageTop is 0).
        ''' </summary>
        Public Property ImageLeft() As Integer = 10
        Public Property ImageTop() As Integer

        ''' <summary>
        ''' The distance of the title from the left edge.
        ''' </summary>
        Public Property TitleXOffset() As Integer = 10

        Public Property TitleReflection() As Boolean

        ''' <summary>
        ''' The name of the property whose text is localized.
        ''' </summary>
        Public Property PropertyToLocalize() As String = ""

#End Region

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim textLeft As Integer = Me.TitleXOffset
            Dim titleHeight As Integer = TextRenderer.MeasureText(e.Graphics, "X", Me._TitleFont).Height
            Dim textWidth As Integer = Me.Width - textLeft * 2
            Dim theme As ApplicationThemeProperties = ApplicationTheme.PropertiesInForce
            Dim titleColor As Color = If(Me.UseAlternateThemeColors, theme.HeaderAlternateTitleColor, Me.ForeColor)

            If Me.Width > 0 AndAlso Me.Height > 0 Then
                Using brush As New LinearGradientBrush(Me.ClientRectangle, If(Me.UseAlternateThemeColors, theme.HeaderAlternateGradientBegin, Me.PrimaryGradient), If(Me.UseAlternateThemeColors, theme.HeaderAlternateGradientEnd, Me.SecondaryGradient), If(Me.UseAlternateThemeColors, theme.HeaderAlternateGradientDirection, LinearGradientMode.Horizontal))
                    e.Graphics.FillRectangle(brush, Me.ClientRectangle)
                End Using
            End If
            Using line As New Pen(If(Me.UseAlternateThemeColors, theme.HeaderAlternateLineColor, Me.LineColor))
                e.Graphics.DrawLine(line, 0, Me.Height - 1, Me.Width, Me.Height - 1)
            End Using
            If Me._HeaderImage IsNot Nothing Then
                textWidth -= Me._HeaderImage.Width + Me.ImageLeft
                e.Graphics.DrawImage(Me._HeaderImage, Me.Width - Me._HeaderImage.Width - Me.ImageLeft, If(Me.ImageTop > 0, Me.ImageTop, (Me.Height - Me._HeaderImage.Height) \ 2))
            End If
            TextRenderer.DrawText(e.Graphics, Me._Title, Me._TitleFont, New Rectangle(textLeft, Me._TitleYOffset, textWidth, titleHeight), titleColor, TextFormatFlags.EndEllipsis)
            If Me.TitleReflection AndAlso titleHeight > 0 AndAlso textWidth > 0 Then
                Using reflection As New Bitmap(textWidth, titleHeight)
                    Using g As Graphics = Graphics.FromImage(reflection)
                        Using faint As New SolidBrush(Color.FromArgb(60, titleColor))
                            g.DrawString(Me._Title, Me._TitleFont, faint, 0, 0)
                        End Using
                    End Using
                    reflection.RotateFlip(RotateFlipType.RotateNoneFlipY)
                    e.Graphics.DrawImage(reflection, textLeft, Me._TitleYOffset + titleHeight - 4, textWidth, titleHeight \ 2)
                End Using
            End If
            TextRenderer.DrawText(e.Graphics, Me._DetailText, Me.Font, New Rectangle(textLeft + 10, Me._TitleYOffset + titleHeight + 2, textWidth - 10, Me.Height - Me._TitleYOffset - titleHeight - 2), titleColor, TextFormatFlags.WordBreak Or TextFormatFlags.EndEllipsis)
            MyBase.OnPaint(e)
        End Sub

    End Class

    ''' <summary>
    ''' Where a header's image stands.
    ''' </summary>
    Public Enum HeaderImagePosition As Integer
        Right = 0
    End Enum

End Namespace
