Imports System.Drawing
Imports System.Drawing.Drawing2D

Namespace UI.Windows.Forms

    ''' <summary>
    ''' The colours and gradient directions of a theme, read by the themed controls. A theme sets
    ''' the values in its constructor.
    ''' </summary>
    Public Class ApplicationThemeProperties

#Region "Protected Fields"

        ''' <summary>
        ''' Protected so that a theme deriving from this class can fill them in its constructor;
        ''' nothing here writes them, so any field a theme leaves unset keeps the Color default,
        ''' Color.Empty, whose ARGB value is 0 (fully transparent black).
        ''' </summary>
        Protected _BodyGradientBegin As Color
        Protected _BodyGradientEnd As Color
        Protected _BorderColor As Color
        Protected _HeaderAlternateGradientBegin As Color
        Protected _HeaderAlternateGradientEnd As Color
        Protected _HeaderAlternateLineColor As Color
        Protected _HeaderAlternateTitleColor As Color
        ''' <summary>
        ''' Begin and End fields come in pairs here; a theme that sets only one half of a pair
        ''' leaves the other Color.Empty, so a gradient drawn between them would fade into
        ''' transparency.
        ''' </summary>
        Protected _HeaderGradientBegin As Color
        Protected _HeaderGradientEnd As Color
        Protected _HeaderLineColor As Color
        Protected _HeaderTitleColor As Color
        Protected _MenuStripGradientBegin As Color
        Protected _MenuStripGradientEnd As Color
        Protected _SolidBackground As Color
        Protected _StatusStripGradientBegin As Color
        Protected _StatusStripGradientEnd As Color
        Protected _ThemedLinkMenuItemBorderColor As Color
        Protected _ThemedLinkMenuItemTextNormalColor As Color
        ''' <summary>
        ''' Unlike the other gradient colours, this End has no matching Begin field in this class.
        ''' </summary>
        Protected _ToolstripDropDownOverGradientEnd As Color
        Protected _ToolstripDropDownTextOver As Color
        ''' <summary>
        ''' LinearGradientMode fields default to Horizontal, the enum's zero value, so a theme that
        ''' sets no direction gets left-to-right gradients rather than Vertical ones.
        ''' </summary>
        Protected _HeaderAlternateGradientDirection As LinearGradientMode
        Protected _MenuStripGradientDirection As LinearGradientMode
        Protected _ThemedLinkMenuItemBackNormalDirection As LinearGradientMode

#End Region

#Region "Public Properties"

        ''' <summary>
        ''' Every property only returns its field; Color and LinearGradientMode are value types, so
        ''' a caller gets a copy and cannot change the theme through it, while a derived class can
        ''' by writing the protected field.
        ''' </summary>
        Public ReadOnly Property BodyGradientBegin() As Color
            Get
                Return Me._BodyGradientBegin
            End Get
        End Property

        Public ReadOnly Property BodyGradientEnd() As Color
            Get
                Return Me._BodyGradientEnd
            End Get
        End Property

        Public ReadOnly Property BorderColor() As Color
            Get
                Return Me._BorderColor
            End Get
        End Property

        ''' <summary>
        ''' The HeaderAlternate members mirror the Header ones (gradient pair, line and title
        ''' colour) and add a direction, which the plain Header set lacks.
        ''' </summary>
        Public ReadOnly Property HeaderAlternateGradientBegin() As Color
            Get
                Return Me._HeaderAlternateGradientBegin
            End Get
        End Property

        Public ReadOnly Property HeaderAlternateGradientEnd() As Color
            Get
                Return Me._HeaderAlternateGradientEnd
            End Get
        End Property

        Public ReadOnly Property HeaderAlternateLineColor() As Color
            Get
                Return Me._HeaderAlternateLineColor
            End Get
        End Property

        Public ReadOnly Property HeaderAlternateTitleColor() As Color
            Get
                Return Me._HeaderAlternateTitleColor
            End Get
        End Property

        ''' <summary>
        ''' ApplicationTheme.SetTheme stores a CoolBreezeTheme for both Office2007 and
        ''' Office2007Black, and PropertiesInForce builds a new one on each read while none is set,
        ''' so every value read through ApplicationTheme comes from that theme's constructor.
        ''' </summary>
        Public ReadOnly Property HeaderGradientBegin() As Color
            Get
                Return Me._HeaderGradientBegin
            End Get
        End Property

        Public ReadOnly Property HeaderGradientEnd() As Color
            Get
                Return Me._HeaderGradientEnd
            End Get
        End Property

        Public ReadOnly Property HeaderLineColor() As Color
            Get
                Return Me._HeaderLineColor
            End Get
        End Property

        Public ReadOnly Property HeaderTitleColor() As Color
            Get
                Return Me._HeaderTitleColor
            End Get
        End Property

        Public ReadOnly Property MenuStripGradientBegin() As Color
            Get
                Return Me._MenuStripGradientBegin
            End Get
        End Property

        Public ReadOnly Property MenuStripGradientEnd() As Color
            Get
                Return Me._MenuStripGradientEnd
            End Get
        End Property

        ''' <summary>
        ''' SolidBackground has no gradient partner; a theme that leaves it unset hands callers
        ''' Color.Empty rather than a system colour.
        ''' </summary>
        Public ReadOnly Property SolidBackground() As Color
            Get
                Return Me._SolidBackground
            End Get
        End Property

        Public ReadOnly Property StatusStripGradientBegin() As Color
            Get
                Return Me._StatusStripGradientBegin
            End Get
        End Property

        Public ReadOnly Property StatusStripGradientEnd() As Color
            Get
                Return Me._StatusStripGradientEnd
            End Get
        End Property

        Public ReadOnly Property ThemedLinkMenuItemBorderColor() As Color
            Get
                Return Me._ThemedLinkMenuItemBorderColor
            End Get
        End Property

        Public ReadOnly Property ThemedLinkMenuItemTextNormalColor() As Color
            Get
                Return Me._ThemedLinkMenuItemTextNormalColor
            End Get
        End Property

        Public ReadOnly Property ToolstripDropDownOverGradientEnd() As Color
            Get
                Return Me._ToolstripDropDownOverGradientEnd
            End Get
        End Property

        Public ReadOnly Property ToolstripDropDownTextOver() As Color
            Get
                Return Me._ToolstripDropDownTextOver
            End Get
        End Property

        ''' <summary>
        ''' Direction members exist only for the HeaderAlternate and MenuStrip gradients and for
        ''' ThemedLinkMenuItemBackNormal, which has no colour members in this class.
        ''' </summary>
        Public ReadOnly Property HeaderAlternateGradientDirection() As LinearGradientMode
            Get
                Return Me._HeaderAlternateGradientDirection
            End Get
        End Property

        Public ReadOnly Property MenuStripGradientDirection() As LinearGradientMode
            Get
                Return Me._MenuStripGradientDirection
            End Get
        End Property

        Public ReadOnly Property ThemedLinkMenuItemBackNormalDirection() As LinearGradientMode
            Get
                Return Me._ThemedLinkMenuItemBackNormalDirection
            End Get
        End Property

#End Region

    End Class

End Namespace
