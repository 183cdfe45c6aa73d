Imports System.Windows.Forms

Namespace UI.Windows.Forms

    ''' <summary>
    ''' The suite's tab control.
    ''' </summary>
    Public Class TabControl
        Inherits System.Windows.Forms.TabControl

        Public Property ParentContainer() As ContainerControl

    End Class

    ''' <summary>
    ''' A page of the suite's tab control.
    ''' </summary>
    Public Class TabPage
        Inherits System.Windows.Forms.TabPage

        Public Property ParentContainer() As ContainerControl

    End Class

End Namespace
