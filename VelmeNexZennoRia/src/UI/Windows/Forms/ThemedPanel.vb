Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Namespace UI.Windows.Forms

    ''' <summary>
    ''' A panel painted in the application theme: its solid background, or its body gradient.
    ''' </summary>
    Public Class ThemedPanel
        Inherits Panel

        Public Sub New()
            MyBase.New()
            ' Double buffering with all painting done in WM_PAINT keeps the gradient from
            ' flickering, and ResizeRedraw repaints the whole panel on resize, because the
            ' gradient spans the full client height and changes with it.
            Me.SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.ResizeRedraw, True)
        End Sub

        Public Property RenderAsSolidBackground() As Boolean

        Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
            ' The theme is read at each paint, so a changed theme shows at the next repaint.
            Dim theme As ApplicationThemeProperties = ApplicationTheme.PropertiesInForce
            ' A zero width or height falls back to a plain clear, since a gradient brush cannot be
            ' built over an empty rectangle.
            If Me.RenderAsSolidBackground OrElse Me.Width = 0 OrElse Me.Height = 0 Then
                e.Graphics.Clear(theme.SolidBackground)
            Else
                ' Vertical mode runs BodyGradientBegin at the top to BodyGradientEnd at the
                ' bottom.
                Using brush As New LinearGradientBrush(Me.ClientRectangle, theme.BodyGradientBegin, theme.BodyGradientEnd, LinearGradientMode.Vertical)
                    e.Graphics.FillRectangle(brush, Me.ClientRectangle)
                End Using
            End If
        End Sub

    End Class

End Namespace
