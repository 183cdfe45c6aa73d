Namespace UI

    ''' <summary>
    ''' Whether a list fills itself when its form loads.
    ''' </summary>
    Public Enum PopulateOnLoadOptions As Integer
        ''' <summary>The list is filled by Requery only.</summary>
        DoNotPopulate = 0
        None = DoNotPopulate
    End Enum

    ''' <summary>
    ''' How a column of a list is filled. The forms name the formatted column and the column left
    ''' to RowPopulating under several names each; those are aliases.
    ''' </summary>
    Public Enum ListViewColumnPopulationType As Integer
        ''' <summary>Its format string over the values of the display fields.</summary>
        FieldName = 0
        FormattedString = FieldName
        DisplayField = FieldName
        Data = FieldName
        [Default] = FieldName
        TextOnly = FieldName
        AllColumnProperties = FieldName
        ''' <summary>Empty until the RowPopulating handler sets its DisplayValue.</summary>
        PopulatedThroughEvent = 1
        Manual = PopulatedThroughEvent
        ImageKey = PopulatedThroughEvent
    End Enum

    ''' <summary>
    ''' Where a combo box takes its items from: the rows of a business object (see
    ''' ListPopulationSettings) or the values of an enum (PopulationEnumName). The forms name each
    ''' of the two under several names; those are aliases.
    ''' </summary>
    Public Enum ListPopulationType As Integer
        BusinessObject = 0
        BusinessObjectUsingMethod = BusinessObject
        BusinessLayer = BusinessObject
        SpecifyBusinessObject = BusinessObject
        PopulateFromBO = BusinessObject
        DataSource = BusinessObject
        Enumeration = 1
        EnumerationType = Enumeration
        [Enum] = Enumeration
        PopulateFromEnum = Enumeration
    End Enum

    ''' <summary>
    ''' How a themed group box draws its title: on a band across the top, or not at all. The
    ''' forms name the band under many names; those are aliases.
    ''' </summary>
    Public Enum ThemedGroupBoxTitleType As Integer
        ''' <summary>On a band at the top, shaded from the title's gradient colour.</summary>
        ThemeHeadingGradient = 0
        BoldAndLargerFont = ThemeHeadingGradient
        BoldDialogFont = ThemeHeadingGradient
        [Default] = ThemeHeadingGradient
        EntireRow = ThemeHeadingGradient
        Full = ThemeHeadingGradient
        Gradient = ThemeHeadingGradient
        HalfTransparentDarkText = ThemeHeadingGradient
        Line = ThemeHeadingGradient
        MinimalLine = ThemeHeadingGradient
        Normal = ThemeHeadingGradient
        Regular = ThemeHeadingGradient
        Standard = ThemeHeadingGradient
        StandardHeader = ThemeHeadingGradient
        Superscript = ThemeHeadingGradient
        Text = ThemeHeadingGradient
        XPFrame = ThemeHeadingGradient
        ''' <summary>No band; the body takes the whole box.</summary>
        NoTitle = 1
    End Enum

    ''' <summary>
    ''' The corner of a themed group box that is drawn rounded.
    ''' </summary>
    Public Enum ThemedGroupBoxCornerType As Integer
        None = 0
        BottomLeft = 1
    End Enum

    ''' <summary>
    ''' The close button a themed container shows in its title band.
    ''' </summary>
    Public Enum CloseButtonType As Integer
        None = 0
    End Enum

    ''' <summary>
    ''' The navigation buttons of a wizard whose state can be set.
    ''' </summary>
    Public Enum WizardNavigationButtons As Integer
        Forward = 0
        Cancel = 1
    End Enum

    Public Enum WizardNavigationButtonStatus As Integer
        Enabled = 0
        Disabled = 1
    End Enum

    ''' <summary>
    ''' A welcome page shows its WelcomePageImage at the left and no header; a standard page has
    ''' the header band with its description.
    ''' </summary>
    Public Enum WizardPageType As Integer
        Standard = 0
        Welcome = 1
    End Enum

    ''' <summary>
    ''' How a wizard page fills its background: its gradient colours.
    ''' </summary>
    Public Enum WizardPageDisplayStyle As Integer
        Color = 0
    End Enum

    ''' <summary>
    ''' How Next behaves on a wizard page. Automatic: Next goes to the next page of the
    ''' collection. NextBack: the last page the user walks; Next (shown as Finish) hands back to
    ''' the program through FinishClicked, which sets the pages after it.
    ''' </summary>
    Public Enum WizardPageNavigationType As Integer
        Automatic = 0
        NextBack = 1
    End Enum

    ''' <summary>
    ''' How a progress indicator fills its background: a gradient drawn once as a bitmap.
    ''' </summary>
    Public Enum ProgressIndicatorBackgroundStyle As Integer
        Bitmap = 0
    End Enum

    ''' <summary>
    ''' An item of a progress indicator: a step, or the heading above the steps.
    ''' </summary>
    Public Enum ProgressIndicatorItemType As Integer
        [Step] = 0
        ProgressIndicator = 1
    End Enum

End Namespace
