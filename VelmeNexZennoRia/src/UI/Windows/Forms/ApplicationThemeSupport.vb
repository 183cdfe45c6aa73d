Namespace UI.Windows.Forms

    ''' <summary>
    ''' How far a control follows the application theme: not at all, or fully. The forms' designer
    ''' files name the full support under many names; each of those is an alias of Full.
    ''' </summary>
    Public Enum ApplicationThemeSupport As Integer
        None = 0
        Full = 1
        All = Full
        BackgroundImage = Full
        Blend = Full
        Body = Full
        Custom = Full
        Disabled = Full
        EnhancedWindowsThemeSupport = Full
        Forced = Full
        Framework = Full
        Gradient = Full
        IncludeBodyArea = Full
        Inherit = Full
        [On] = Full
        OnlyDesignBars = Full
        Smart = Full
        System = Full
        ThemeBackgroundOnly = Full
        UseApplicationSetting = Full
        UseGlobalTheme = Full
        UseWindowsThemesWhenEnabled = Full
    End Enum

End Namespace
