Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

Namespace UI.Windows.Forms

    ''' <summary>
    ''' The theme of the whole application. While no theme is set, ThemeProperties is Nothing and
    ''' the controls draw with <see cref="CoolBreezeTheme"/>.
    ''' </summary>
    Public NotInheritable Class ApplicationTheme

#Region "Private Fields"

        Private Shared _Theme As ApplicationThemeName = ApplicationThemeName.Office2007
        Private Shared _ThemeProperties As ApplicationThemeProperties = Nothing

#End Region

#Region "Events"

        ''' <summary>
        ''' Raised when the application theme changes.
        ''' </summary>
        Public Shared Event ApplicationThemeChanged As EventHandler

#End Region

#Region "Constructors"

        Private Sub New()
        End Sub

#End Region

#Region "Public Properties"

        Public Shared ReadOnly Property Theme() As ApplicationThemeName
            Get
                Return _Theme
            End Get
        End Property

        Public Shared ReadOnly Property ThemeProperties() As ApplicationThemeProperties
            Get
                Return _ThemeProperties
            End Get
        End Property

        ''' <summary>
        ''' The theme's properties, or the built-in theme's while none is set.
        ''' </summary>
        Friend Shared ReadOnly Property PropertiesInForce() As ApplicationThemeProperties
            Get
                Return If(_ThemeProperties, New CoolBreezeTheme())
            End Get
        End Property

#End Region

#Region "Public Methods"

        ''' <summary>
        ''' Makes the named theme the application's and tells the controls. The Office 2007
        ''' themes draw with the blue colours of <see cref="CoolBreezeTheme"/>.
        ''' </summary>
        Friend Shared Sub SetTheme(ByVal Theme As ApplicationThemeName)
            _Theme = Theme
            _ThemeProperties = New CoolBreezeTheme()
            RaiseEvent ApplicationThemeChanged(Nothing, EventArgs.Empty)
        End Sub

        ''' <summary>
        ''' Creates a translucent glass highlight of the area's size: white, fading from the top
        ''' edge to the middle, clear below. The caller draws it over the area and disposes it. An
        ''' empty area gives a 1x1 clear image.
        ''' </summary>
        Public Shared Function RenderGlassOverlay(ByVal area As Rectangle) As Image
            Dim width As Integer = Math.Max(area.Width, 1)
            Dim height As Integer = Math.Max(area.Height, 1)
            Dim overlay As New Bitmap(width, height, PixelFormat.Format32bppArgb)

            If area.Width > 0 AndAlso area.Height > 0 Then
                Dim upperHalf As New Rectangle(0, 0, width, Math.Max(height \ 2, 1))
                Using g As Graphics = Graphics.FromImage(overlay)
                    Using glass As New LinearGradientBrush(New Rectangle(0, 0, width, upperHalf.Height + 1), Color.FromArgb(150, Color.White), Color.FromArgb(40, Color.White), LinearGradientMode.Vertical)
                        g.FillRectangle(glass, upperHalf)
                    End Using
                End Using
            End If

            Return overlay
        End Function

#End Region

    End Class

End Namespace
