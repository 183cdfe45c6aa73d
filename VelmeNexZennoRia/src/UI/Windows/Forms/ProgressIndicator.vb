Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Namespace UI.Windows.Forms

    ''' <summary>
    ''' The steps of a wizard down its left side: the heading item, then each step's title, the
    ''' current step (CurrentItemKey) in bold with its description in the area of DescriptionHeight
    ''' at the bottom.
    ''' </summary>
    Public Class ProgressIndicator
        Inherits Control

        Private _Items As New List(Of ProgressIndicatorItem)
        Private _CurrentItemKey As String = ""

        ''' <summary>
        ''' Double buffering with all painting done in OnPaint avoids flicker, and ResizeRedraw
        ''' repaints the whole control on resize, so the bottom description area and the title
        ''' widths follow the new size.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor, True)
        End Sub

        Public ReadOnly Property ItemCollection() As List(Of ProgressIndicatorItem)
            Get
                Return Me._Items
            End Get
        End Property

        Public Property BackgroundStyle() As ProgressIndicatorBackgroundStyle = ProgressIndicatorBackgroundStyle.Bitmap
        Public Property DescriptionHeight() As Integer = 100
        Public Property ShowBorder() As Boolean = True

        ''' <summary>
        ''' The key of the current step.
        ''' </summary>
        Public Property CurrentItemKey() As String
            Get
                Return Me._CurrentItemKey
            End Get
            Set(ByVal value As String)
                ' Nothing is kept as an empty string so the key comparison in OnPaint never meets
                ' a null, and Invalidate repaints so the bold step moves at once.
                Me._CurrentItemKey = If(value, "")
                Me.Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim theme As ApplicationThemeProperties = ApplicationTheme.PropertiesInForce
            Dim top As Integer = 6
            ' The first item whose Key matches; when none matches, no step is bold and no
            ' description is drawn.
            Dim current As ProgressIndicatorItem = Me._Items.FirstOrDefault(Function(item) item.Key = Me._CurrentItemKey)

            ' A gradient brush cannot be made over an empty rectangle, so the fill is skipped
            ' while the control has no size.
            If Me.Width > 0 AndAlso Me.Height > 0 Then
                Using brush As New LinearGradientBrush(Me.ClientRectangle, theme.BodyGradientBegin, theme.BodyGradientEnd, LinearGradientMode.Vertical)
                    e.Graphics.FillRectangle(brush, Me.ClientRectangle)
                End Using
            End If
            For Each item As ProgressIndicatorItem In Me._Items
                ' Heading items sit at x 6 in bold title colour; steps are indented to x 14, bold
                ' in title colour when current, else regular grey text.
                Dim heading As Boolean = item.ItemType = ProgressIndicatorItemType.ProgressIndicator
                Using itemFont As New Font(Me.Font, If(heading OrElse item Is current, FontStyle.Bold, FontStyle.Regular))
                    TextRenderer.DrawText(e.Graphics, item.Title, itemFont, New Rectangle(If(heading, 6, 14), top, Me.Width - 20, 18), If(item Is current OrElse heading, theme.HeaderAlternateTitleColor, SystemColors.GrayText), TextFormatFlags.EndEllipsis)
                End Using
                ' A heading takes 26 pixels and a step 20: a heading then two steps are drawn at
                ' tops 6, 32 and 52.
                top += If(heading, 26, 20)
            Next
            If current IsNot Nothing AndAlso current.Description IsNot Nothing Then
                ' The description fills the bottom DescriptionHeight pixels less a 6-pixel margin:
                ' Height 400 and DescriptionHeight 100 give a box from y 300, 94 high,
                ' word-wrapped.
                TextRenderer.DrawText(e.Graphics, current.Description, Me.Font, New Rectangle(6, Me.Height - Me.DescriptionHeight, Me.Width - 12, Me.DescriptionHeight - 6), Me.ForeColor, TextFormatFlags.WordBreak)
            End If
            If Me.ShowBorder Then
                Using border As New Pen(theme.BorderColor)
                    ' Width - 1 and Height - 1 keep the right and bottom edges inside the client
                    ' area.
                    e.Graphics.DrawRectangle(border, 0, 0, Me.Width - 1, Me.Height - 1)
                End Using
            End If
            ' The base call comes last, so Paint handlers draw over the items.
            MyBase.OnPaint(e)
        End Sub

    End Class

    ''' <summary>
    ''' A step of a progress indicator, or its heading.
    ''' </summary>
    Public Class ProgressIndicatorItem

        Public Property Key() As String = ""
        Public Property Title() As String = ""
        Public Property Description() As String = ""
        Public Property ItemType() As ProgressIndicatorItemType = ProgressIndicatorItemType.Step

    End Class

End Namespace
