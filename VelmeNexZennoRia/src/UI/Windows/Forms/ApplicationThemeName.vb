Namespace UI.Windows.Forms

    ''' <summary>
    ''' The named application themes.
    ''' </summary>
    Public Enum ApplicationThemeName As Integer
        Office2007 = 0
        Office2007Black = 1
    End Enum

End Namespace
