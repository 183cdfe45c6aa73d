Imports System.ComponentModel

Namespace UI.Windows.Forms

    ''' <summary>
    ''' A component that sets the application theme (see ApplicationTheme) from a form's
    ''' designer.
    ''' </summary>
    Public Class DefaultApplicationTheme
        Inherits Component

        Public Sub New(ByVal Container As IContainer)
            MyBase.New()
            Container.Add(Me)
        End Sub

        ''' <summary>
        ''' The object whose thread the themed controls draw on, usually the form.
        ''' </summary>
        Public Property SynchronizingObject() As ISynchronizeInvoke

        Public Property Theme() As ApplicationThemeName
            Get
                Return ApplicationTheme.Theme
            End Get
            Set(ByVal value As ApplicationThemeName)
                ApplicationTheme.SetTheme(value)
            End Set
        End Property

    End Class

End Namespace
