Namespace Business

    ''' <summary>
    ''' One broken rule of the row being saved: the field it concerns and what is wrong.
    ''' </summary>
    Public Class BrokenRule

        Private _FieldName As String
        Private _Description As String

        Public Sub New(ByVal FieldName As String, ByVal Description As String)
            Me._FieldName = FieldName
            Me._Description = Description
        End Sub

        Public ReadOnly Property FieldName() As String
            Get
                Return Me._FieldName
            End Get
        End Property

        Public ReadOnly Property Description() As String
            Get
                Return Me._Description
            End Get
        End Property

    End Class

End Namespace
