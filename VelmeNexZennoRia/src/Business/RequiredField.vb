Namespace Business

    ''' <summary>
    ''' A field that must hold a value before a row is saved: not NULL, not blank text and not
    ''' a numeric zero.
    ''' </summary>
    Public Class RequiredField

        Private _FieldName As String = ""
        Private _FieldType As SqlDbType = SqlDbType.Text

        Public Sub New()
        End Sub

        Public Property FieldName() As String
            Get
                Return Me._FieldName
            End Get
            Set(ByVal value As String)
                Me._FieldName = value
            End Set
        End Property

        Public Property FieldType() As SqlDbType
            Get
                Return Me._FieldType
            End Get
            Set(ByVal value As SqlDbType)
                Me._FieldType = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' The required fields of a business object, filled by its designer code.
    ''' </summary>
    Public Class RequiredFieldsCollection
        Inherits List(Of RequiredField)
    End Class

End Namespace
