''' <summary>
''' Holds an assembly's name, version and CLR version as strings for display in a property grid. The
''' Description, ReadOnly and Category attributes supply the grid's help text, make the grid show
''' each value as read-only, and group all three under one category.
''' </summary>
Class AssemblyDetails

#Region " Constructors "
    Public Sub New()
    End Sub
#End Region

#Region " Class Properties "

    <System.ComponentModel.Description("The version of the specified assembly."), _
    System.ComponentModel.ReadOnly(True), _
    System.ComponentModel.Category("Assembly Information")> Property Version() As String
        Get
            Return _Version
        End Get
        Set(ByVal value As String)
            _Version = value
        End Set
    End Property
    Private _Version As String


    <System.ComponentModel.Description("The name of the assembly."), _
            System.ComponentModel.ReadOnly(True), _
            System.ComponentModel.Category("Assembly Information")> Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property
    Private _Name As String


    <System.ComponentModel.Description("The version of common language runtime (CLR) assembly was compiled in and is expecting."), _
        System.ComponentModel.ReadOnly(True), _
        System.ComponentModel.Category("Assembly Information")> _
    Property CLRVersion() As String
        Get
            Return _CLR
        End Get
        Set(ByVal value As String)
            _CLR = value
        End Set
    End Property
    ''' <summary>
    ''' This backing field for CLRVersion does not follow the underscore-plus-property-name pattern
    ''' of the other two fields.
    ''' </summary>
    Private _CLR As String

#End Region

End Class
