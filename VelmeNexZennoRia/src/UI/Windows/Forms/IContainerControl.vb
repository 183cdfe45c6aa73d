Namespace UI.Windows.Forms

    ''' <summary>
    ''' A form or container that holds the suite's bound controls and business objects; they
    ''' name it as their ParentContainer.
    ''' </summary>
    Public Interface IContainerControl
    End Interface

End Namespace
