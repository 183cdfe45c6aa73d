Imports System.Windows.Forms
Imports VelmeNex.ZennoRia.Business

Namespace UI.Windows.Forms

    ''' <summary>
    ''' A text box bound to a field of a business object (see IBusinessBindable): it shows the
    ''' field of the current row as its Text, and what the user types goes back to the field.
    ''' </summary>
    Public Class Textbox
        Inherits System.Windows.Forms.TextBox
        Implements IBusinessBindable

        Private _BusinessObject As BusinessLayerBase

#Region " Binding Properties "

        Public Property BindingField() As String = "" Implements IBusinessBindable.BindingField

        Public Property BindingProperty() As String = "Text" Implements IBusinessBindable.BindingProperty

        Public Property BusinessObject() As BusinessLayerBase Implements IBusinessBindable.BusinessObject
            Get
                Return Me._BusinessObject
            End Get
            Set(ByVal value As BusinessLayerBase)
                Me._BusinessObject = value
                If value IsNot Nothing AndAlso Not Me.DesignMode Then
                    value.AddToListOfBoundControls(Me)
                End If
            End Set
        End Property

        Public Property BindingFormat() As String = "" Implements IBusinessBindable.BindingFormat

        Public Property ControlSourceUpdateMode() As ControlUpdateMode = ControlUpdateMode.OnPropertyChanged Implements IBusinessBindable.ControlSourceUpdateMode

        Private Function ShouldSerializeBindingUpdateMode() As Boolean Implements IBusinessBindable.ShouldSerializeBindingUpdateMode
            Return False
        End Function

        Private Sub ResetBindingUpdateMode() Implements IBusinessBindable.ResetBindingUpdateMode
        End Sub

        ''' <summary>
        ''' Whether the field may be edited through the control.
        ''' </summary>
        Public Property BindingEditable() As Boolean Implements IBusinessBindable.BindingEditable

        ''' <summary>
        ''' Set by the designer once it has read the business object's fields.
        ''' </summary>
        Public Property BusinessObjectEvaluated() As Boolean

        ''' <summary>
        ''' Whether the form leaves the control's read-only state alone.
        ''' </summary>
        Public Property IgnoreManageReadOnlyState() As Boolean

#End Region

    End Class

End Namespace
