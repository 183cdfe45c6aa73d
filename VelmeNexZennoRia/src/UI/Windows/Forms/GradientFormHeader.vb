Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Namespace UI.Windows.Forms

    ''' <summary>
    ''' A header band, usually docked at the top of a form: a gradient from the active caption
    ''' colour to the window colour, the title in bold, the detail text below it and the header
    ''' image at the right.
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

        ''' <summary>
        ''' The name of the property whose text is localized.
        ''' </summary>
        Public Property PropertyToLocalize() As String = ""

#End Region

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim textLeft As Integer = 10
            Dim titleHeight As Integer = TextRenderer.MeasureText(e.Graphics, "X", Me._TitleFont).Height
            Dim textWidth As Integer = Me.Width - textLeft * 2

            If Me.Width > 0 AndAlso Me.Height > 0 Then
                Using brush As New LinearGradientBrush(Me.ClientRectangle, SystemColors.GradientActiveCaption, SystemColors.Window, LinearGradientMode.Horizontal)
                    e.Graphics.FillRectangle(brush, Me.ClientRectangle)
                End Using
            End If
            e.Graphics.DrawLine(SystemPens.ControlDark, 0, Me.Height - 1, Me.Width, Me.Height - 1)
            If Me._HeaderImage IsNot Nothing Then
                textWidth -= Me._HeaderImage.Width + textLeft
                e.Graphics.DrawImage(Me._HeaderImage, Me.Width - Me._HeaderImage.Width - textLeft, (Me.Height - Me._HeaderImage.Height) \ 2)
            End If
            TextRenderer.DrawText(e.Graphics, Me._Title, Me._TitleFont, New Rectangle(textLeft, Me._TitleYOffset, textWidth, titleHeight), Me.ForeColor, TextFormatFlags.EndEllipsis)
            TextRenderer.DrawText(e.Graphics, Me._DetailText, Me.Font, New Rectangle(textLeft + 10, Me._TitleYOffset + titleHeight + 2, textWidth - 10, Me.Height - Me._TitleYOffset - titleHeight - 2), Me.ForeColor, TextFormatFlags.WordBreak Or TextFormatFlags.EndEllipsis)
            MyBase.OnPaint(e)
        End Sub

    End Class

End Namespace
