Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace UI.Windows.Forms

    ''' <summary>
    ''' A tool strip drawn in the colours of the application theme.
    ''' </summary>
    Public Class ThemedToolStrip
        Inherits ToolStrip

        Public Sub New()
            MyBase.New()
            Me.Renderer = New ThemedStripRenderer(Me)
        End Sub

        ''' <summary>
        ''' Whether the strip takes the theme's alternate (header) colours in place of its menu
        ''' strip colours.
        ''' </summary>
        Public Property UseAlternateThemeColors() As Boolean

    End Class

    ''' <summary>
    ''' A status strip drawn in the colours of the application theme.
    ''' </summary>
    Public Class ThemedStatusStrip
        Inherits StatusStrip

        Public Sub New()
            MyBase.New()
            Me.Renderer = New ThemedStripRenderer(Me)
        End Sub

    End Class

    ''' <summary>
    ''' A context menu drawn in the colours of the application theme.
    ''' </summary>
    Public Class ThemedContextMenuStrip
        Inherits ContextMenuStrip

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
            Me.Renderer = New ThemedStripRenderer(Me)
        End Sub

    End Class

    ''' <summary>
    ''' Draws a strip's background as a gradient of the theme: the status strip colours for a
    ''' status strip, the alternate header colours for a tool strip that asks for them, the menu
    ''' strip colours otherwise.
    ''' </summary>
    Friend Class ThemedStripRenderer
        Inherits ToolStripProfessionalRenderer

        Private _Strip As ToolStrip

        Public Sub New(ByVal Strip As ToolStrip)
            MyBase.New()
            Me._Strip = Strip
        End Sub

        Protected Overrides Sub OnRenderToolStripBackground(ByVal e As ToolStripRenderEventArgs)
            Dim theme As ApplicationThemeProperties = ApplicationTheme.PropertiesInForce
            Dim toolStrip As ThemedToolStrip = TryCast(Me._Strip, ThemedToolStrip)
            Dim colours() As Color

            If TypeOf Me._Strip Is ToolStripDropDown OrElse e.AffectedBounds.Width = 0 OrElse e.AffectedBounds.Height = 0 Then
                MyBase.OnRenderToolStripBackground(e)
                Return
            End If
            If TypeOf Me._Strip Is StatusStrip Then
                colours = New Color() {theme.StatusStripGradientBegin, theme.StatusStripGradientEnd}
            ElseIf toolStrip IsNot Nothing AndAlso toolStrip.UseAlternateThemeColors Then
                colours = New Color() {theme.HeaderAlternateGradientBegin, theme.HeaderAlternateGradientEnd}
            Else
                colours = New Color() {theme.MenuStripGradientBegin, theme.MenuStripGradientEnd}
            End If
            Using brush As New Drawing2D.LinearGradientBrush(e.AffectedBounds, colours(0), colours(1), theme.MenuStripGradientDirection)
                e.Graphics.FillRectangle(brush, e.AffectedBounds)
            End Using
        End Sub

    End Class

End Namespace
