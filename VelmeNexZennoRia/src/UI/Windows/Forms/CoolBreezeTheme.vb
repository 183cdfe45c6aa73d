Imports System.Drawing
Imports System.Drawing.Drawing2D

Namespace UI.Windows.Forms

    ''' <summary>
    ''' The built-in light blue theme, used by the controls whenever no application theme is set.
    ''' </summary>
    Public Class CoolBreezeTheme
        Inherits ApplicationThemeProperties

#Region "Constructors"

        ''' <summary>
        ''' The constructor writes straight into the backing fields it inherits from
        ''' ApplicationThemeProperties, after the base constructor has run, so these values replace
        ''' the base's; any field not set here keeps the base's value.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            ' Color.FromArgb with three arguments gives a fully opaque colour (alpha 255).
            Me._BodyGradientBegin = Color.FromArgb(240, 246, 253)
            Me._BodyGradientEnd = Color.FromArgb(208, 225, 246)
            Me._BorderColor = Color.FromArgb(118, 146, 189)
            ' GradientFormHeader.OnPaint reads the four HeaderAlternate values only when its
            ' UseAlternateThemeColors is set: gradient begin to end, bottom line, and title and
            ' detail text colour.
            Me._HeaderAlternateGradientBegin = Color.FromArgb(232, 240, 251)
            Me._HeaderAlternateGradientEnd = Color.FromArgb(193, 213, 241)
            Me._HeaderAlternateLineColor = Color.FromArgb(118, 146, 189)
            Me._HeaderAlternateTitleColor = Color.FromArgb(21, 66, 139)
            Me._HeaderGradientBegin = Color.FromArgb(110, 152, 214)
            Me._HeaderGradientEnd = Color.FromArgb(52, 96, 170)
            Me._HeaderLineColor = Color.FromArgb(40, 75, 140)
            Me._HeaderTitleColor = Color.White
            Me._MenuStripGradientBegin = Color.FromArgb(253, 254, 255)
            Me._MenuStripGradientEnd = Color.FromArgb(218, 231, 248)
            Me._SolidBackground = Color.FromArgb(247, 250, 254)
            Me._StatusStripGradientBegin = Color.FromArgb(227, 237, 251)
            Me._StatusStripGradientEnd = Color.FromArgb(196, 215, 242)
            Me._ThemedLinkMenuItemBorderColor = Color.FromArgb(118, 146, 189)
            Me._ThemedLinkMenuItemTextNormalColor = Color.FromArgb(21, 66, 139)
            Me._ToolstripDropDownOverGradientEnd = Color.FromArgb(51, 153, 255)
            Me._ToolstripDropDownTextOver = Color.White
            ' Vertical runs the gradient from the top edge to the bottom, whereas a header using
            ' its own colours shades horizontally.
            Me._HeaderAlternateGradientDirection = LinearGradientMode.Vertical
            Me._MenuStripGradientDirection = LinearGradientMode.Vertical
            Me._ThemedLinkMenuItemBackNormalDirection = LinearGradientMode.Vertical
        End Sub

#End Region

    End Class

End Namespace
