Imports System.Windows.Forms

Namespace UI.Windows.Forms

    ''' <summary>
    ''' The suite's button.
    ''' </summary>
    Public Class Button
        Inherits System.Windows.Forms.Button

        ''' <summary>
        ''' The property a binding would set; the forms' buttons bind none.
        ''' </summary>
        Public Property BindingProperty() As String = ""

        Public Property ParentContainer() As ContainerControl

    End Class

End Namespace
