Imports System.Windows.Forms

Namespace UI.Windows.Forms

    ''' <summary>
    ''' The suite's label.
    ''' </summary>
    Public Class Label
        Inherits System.Windows.Forms.Label

        ''' <summary>
        ''' Whether the form leaves the label's state alone when it changes the read-only state of
        ''' its controls.
        ''' </summary>
        Public Property IgnoreManageReadOnlyState() As Boolean

        Public Property ParentContainer() As ContainerControl

    End Class

End Namespace
