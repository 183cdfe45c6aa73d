Imports System.Windows.Forms
Imports VelmeNex.ZennoRia.Business

Namespace UI.Windows.Forms

    ''' <summary>
    ''' A numeric box bound to a numeric field of a business object (see IBusinessBindable): its
    ''' Value shows the field of the current row, and changing it sets the field.
    ''' </summary>
    Public Class NumericUpDown
        Inherits System.Windows.Forms.NumericUpDown
        Implements IBusinessBindable

        Private _BusinessObject As BusinessLayerBase

#Region " Binding Properties "

        Public Property BindingField() As String = "" Implements IBusinessBindable.BindingField

        Public Property BindingProperty() As String = "Value" Implements IBusinessBindable.BindingProperty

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

        ''' <summary>
        ''' Whether the field may be edited through the control.
        ''' </summary>
        Public Property BindingEditable() As Boolean = True Implements IBusinessBindable.BindingEditable

        Public Property BindingFormat() As String = "" Implements IBusinessBindable.BindingFormat

        Public Property ControlSourceUpdateMode() As ControlUpdateMode = ControlUpdateMode.OnPropertyChanged Implements IBusinessBindable.ControlSourceUpdateMode

        Private Function ShouldSerializeBindingUpdateMode() As Boolean Implements IBusinessBindable.ShouldSerializeBindingUpdateMode
            Return False
        End Function

        Private Sub ResetBindingUpdateMode() Implements IBusinessBindable.ResetBindingUpdateMode
        End Sub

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
