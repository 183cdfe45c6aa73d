Imports System.Windows.Forms

Namespace UI.Windows.Forms

    ''' <summary>
    ''' The suite's group box.
    ''' </summary>
    Public Class GroupBox
        Inherits System.Windows.Forms.GroupBox

        ''' <summary>
        ''' Whether the form leaves the box's state alone when it changes the read-only state of
        ''' its controls.
        ''' </summary>
        Public Property IgnoreManageReadOnlyState() As Boolean

        Public Property ParentContainer() As ContainerControl

    End Class

End Namespace
