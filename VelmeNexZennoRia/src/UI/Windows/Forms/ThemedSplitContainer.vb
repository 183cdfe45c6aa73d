Imports System.Drawing
Imports System.Windows.Forms

Namespace UI.Windows.Forms

    ''' <summary>
    ''' A split container whose splitter is drawn in the theme's border colour: flat, or with a
    ''' few tick marks in its middle.
    ''' </summary>
    Public Class ThemedSplitContainer
        Inherits SplitContainer

        Public Property DrawFlat() As Boolean

        Public Property TickMarks() As Boolean

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            ' The base paint runs first, so the border and ticks are drawn over it.
            MyBase.OnPaint(e)
            Dim splitter As Rectangle = Me.SplitterRectangle
            Dim theme As ApplicationThemeProperties = ApplicationTheme.PropertiesInForce
            ' Integer division finds the splitter's centre; for example, Left 100 and Width 4 give
            ' middle.X 102.
            Dim middle As Point = New Point(splitter.Left + splitter.Width \ 2, splitter.Top + splitter.Height \ 2)

            If Not Me.DrawFlat Then
                Using pen As New Pen(theme.BorderColor)
                    ' The width and height are one less because DrawRectangle outlines one pixel
                    ' beyond the given size, and the full size would push the right and bottom
                    ' edges past the splitter.
                    e.Graphics.DrawRectangle(pen, splitter.X, splitter.Y, splitter.Width - 1, splitter.Height - 1)
                End Using
            End If
            If Me.TickMarks Then
                Using brush As New SolidBrush(theme.BorderColor)
                    ' Five 2×2 squares at offsets -8, -4, 0, 4 and 8 from the middle: stacked
                    ' along Y for a vertical splitter bar, each centred on X by the -1.
                    For tick As Integer = -2 To 2
                        If Me.Orientation = Orientation.Vertical Then
                            e.Graphics.FillRectangle(brush, middle.X - 1, middle.Y + tick * 4, 2, 2)
                        Else
                            ' A horizontal splitter spreads the same five squares along X, centred
                            ' on Y.
                            e.Graphics.FillRectangle(brush, middle.X + tick * 4, middle.Y - 1, 2, 2)
                        End If
                    Next
                End Using
            End If
        End Sub

    End Class

End Namespace
