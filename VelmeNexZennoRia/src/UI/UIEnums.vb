Namespace UI

    ''' <summary>
    ''' Whether a list fills itself when its form loads.
    ''' </summary>
    Public Enum PopulateOnLoadOptions As Integer
        ''' <summary>The list is filled by Requery only.</summary>
        DoNotPopulate = 0
    End Enum

    ''' <summary>
    ''' How a column of a list is filled.
    ''' </summary>
    Public Enum ListViewColumnPopulationType As Integer
        ''' <summary>Its format string over the values of the display fields.</summary>
        FieldName = 0
    End Enum

    ''' <summary>
    ''' How a themed group box draws its title.
    ''' </summary>
    Public Enum ThemedGroupBoxTitleType As Integer
        ''' <summary>On a band at the top, shaded from the title's gradient colour.</summary>
        ThemeHeadingGradient = 0
    End Enum

End Namespace
