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

    End Interface

End Namespace
