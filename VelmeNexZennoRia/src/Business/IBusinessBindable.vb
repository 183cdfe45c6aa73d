Namespace Business

    ''' <summary>
    ''' A control bound to a field of a business object (see
    ''' BusinessLayerBase.AddToListOfBoundControls): the business object shows the field of its
    ''' current row in the control's BindingProperty and writes the property back when the control
    ''' raises the property's Changed event (TextChanged for Text, and so on).
    ''' </summary>
    Public Interface IBusinessBindable

        Property BusinessObject() As BusinessLayerBase

        ''' <summary>
        ''' The field of the business object; none while empty.
        ''' </summary>
        Property BindingField() As String

        ''' <summary>
        ''' The property of the control that shows the field.
        ''' </summary>
        Property BindingProperty() As String

        ''' <summary>
        ''' Whether the field may be edited through the control.
        ''' </summary>
        Property BindingEditable() As Boolean

        ''' <summary>
        ''' The format the field's value is shown in; as it is while empty.
        ''' </summary>
        Property BindingFormat() As String

        ''' <summary>
        ''' When the control shows a change of the field (see ControlUpdateMode).
        ''' </summary>
        Property ControlSourceUpdateMode() As System.Windows.Forms.ControlUpdateMode

        ''' <summary>
        ''' For the designer: whether the data source update mode differs from its default, and
        ''' putting it back.
        ''' </summary>
        Function ShouldSerializeBindingUpdateMode() As Boolean
        Sub ResetBindingUpdateMode()

    End Interface

End Namespace
