Imports System.Windows.Forms

Namespace UI.Windows.Forms

    ''' <summary>
    ''' A themed group box that holds a pane of the window under its title band.
    ''' </summary>
    Public Class ThemedContainer
        Inherits ThemedGroupBox

        ''' <summary>
        ''' The close button the title band shows; None shows none.
        ''' </summary>
        Public Property CloseButtonStyle() As CloseButtonType = CloseButtonType.None

    End Class

End Namespace
