Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Namespace UI.Windows.Forms

    ''' <summary>
    ''' A group box drawn as a framed panel with its title on a band across the top (see
    ''' ThemedGroupBoxTitleType); the controls inside stand below the band.
    ''' </summary>
    Public Class ThemedGroupBox
        Inherits Panel

        ''' <summary>
        ''' The height of the title band.
        ''' </summary>
        Private Const TitleHeight As Integer = 20

        Private _Title As String = ""

        Public Sub New()
            MyBase.New()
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

#End Region

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim band As New Rectangle(0, 0, Me.Width, TitleHeight)

            e.Graphics.Clear(Me.BackColor)
            If Me.Width > 0 Then
                Using brush As New LinearGradientBrush(band, Me.TitleHeadingGradientBegin, SystemColors.ActiveCaption, Me.TitleHeadingGradientDirection)
                    e.Graphics.FillRectangle(brush, band)
                End Using
            End If
            Using titleFont As New Font(Me.Font, FontStyle.Bold)
                TextRenderer.DrawText(e.Graphics, Me._Title, titleFont, New Rectangle(Me.TitleXOffset, 0, Me.Width - Me.TitleXOffset, TitleHeight), Me.TitleTextColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
            End Using
            e.Graphics.DrawRectangle(SystemPens.ControlDark, 0, 0, Me.Width - 1, Me.Height - 1)
            MyBase.OnPaint(e)
        End Sub

    End Class

End Namespace
