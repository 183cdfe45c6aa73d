Imports System.Windows.Forms

Namespace UI.Windows.Forms

    ''' <summary>
    ''' A radio button of a RadioButtonGroup: MyValue is the group's Value while it is checked.
    ''' </summary>
    Public Class RadioButton
        Inherits System.Windows.Forms.RadioButton

        Public Property MyValue() As Integer

        ''' <summary>
        ''' Set by the designer once MyValue was given.
        ''' </summary>
        Public Property MyValueInitialized() As Boolean

        Public Property ParentContainer() As ContainerControl

    End Class

    ''' <summary>
    ''' A panel of radio buttons whose Value is the MyValue of the one checked; setting Value
    ''' checks the button of that value.
    ''' </summary>
    Public Class RadioButtonGroup
        Inherits Panel

        Private _Value As Integer

        ''' <summary>
        ''' Raised when another button is checked or Value is set.
        ''' </summary>
        Public Event ValueChanged As EventHandler

        Public Property Value() As Integer
            Get
                Return Me._Value
            End Get
            Set(ByVal value As Integer)
                Me._Value = value
                For Each button As RadioButton In Me.Controls.OfType(Of RadioButton)()
                    button.Checked = (button.MyValue = value)
                Next
                RaiseEvent ValueChanged(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>
        ''' Set by the designer once it has read the business object's fields.
        ''' </summary>
        Public Property BusinessObjectEvaluated() As Boolean

        Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            Dim button As RadioButton = TryCast(e.Control, RadioButton)
            If button IsNot Nothing Then
                AddHandler button.CheckedChanged, AddressOf Me.Button_CheckedChanged
            End If
        End Sub

        Private Sub Button_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
            Dim button As RadioButton = CType(sender, RadioButton)
            If button.Checked AndAlso button.MyValueInitialized AndAlso button.MyValue <> Me._Value Then
                Me._Value = button.MyValue
                RaiseEvent ValueChanged(Me, EventArgs.Empty)
            End If
        End Sub

    End Class

End Namespace
