Namespace UI

    ''' <summary>
    ''' Where a list takes its rows from: a business object created from its type name, filled
    ''' by one of its methods, and the fields each row shows.
    ''' </summary>
    Public Class ListViewPopulationSettings

        ''' <summary>
        ''' The full name of the business object class.
        ''' </summary>
        Public Property BusinessObjectType() As String = ""

        ''' <summary>
        ''' The method that fills the business object, then the full names of its parameter
        ''' types: "Name;Type1,Type2". The ListPopulating event gives the parameters their values.
        ''' </summary>
        Public Property MethodToExecute() As String = ""

        ''' <summary>
        ''' The fields whose values the format strings show, {0} being the first.
        ''' </summary>
        Public ReadOnly Property DisplayFieldNames() As New List(Of String)

        ''' <summary>
        ''' The columns, in order, each formatted over the display fields.
        ''' </summary>
        Public ReadOnly Property FormatColumns() As New List(Of ListViewPopulationColumn)

        ''' <summary>
        ''' The format of a row shown as one text.
        ''' </summary>
        Public Property FormatString() As String = ""

        ''' <summary>
        ''' The field whose value each row keeps (in the list item's Tag).
        ''' </summary>
        Public Property ValueMember() As String = ""

    End Class

    ''' <summary>
    ''' One column of a list: its format string over the display fields.
    ''' </summary>
    Public Class ListViewPopulationColumn

        Public Property FormatString() As String = ""
        Public Property PopulationType() As ListViewColumnPopulationType = ListViewColumnPopulationType.FieldName

    End Class

    ''' <summary>
    ''' Passed to ListPopulating before a list calls the method that fills its business object:
    ''' one parameter for each parameter type the method names, for the handler to set.
    ''' </summary>
    Public Class ListPopulatingEventArgs
        Inherits EventArgs

        Private _Parameters As New List(Of ListPopulatingParameter)

        Public Sub New(ByVal ParameterCount As Integer)
            For index As Integer = 1 To ParameterCount
                Me._Parameters.Add(New ListPopulatingParameter())
            Next
        End Sub

        Public ReadOnly Property Parameters() As List(Of ListPopulatingParameter)
            Get
                Return Me._Parameters
            End Get
        End Property

    End Class

    ''' <summary>
    ''' A parameter of the method that fills a list's business object.
    ''' </summary>
    Public Class ListPopulatingParameter

        Public Property Value() As Object

    End Class

End Namespace
