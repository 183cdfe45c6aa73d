Namespace UI.Windows.Forms

    ''' <summary>
    ''' Marks a business object property as a field, one that editors and bound controls list.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Property)> _
    Public NotInheritable Class BusinessFieldDisplayInEditorAttribute
        Inherits Attribute
    End Class

End Namespace
