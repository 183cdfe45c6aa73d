Namespace Business

    ''' <summary>
    ''' Describes the parent of a business object: which of its fields hold the parent's key.
    ''' </summary>
    Public Interface IBusinessParentRelationship
        Property ForeignKeyField() As String()
        Property ParentBusinessObjectType() As String
        Property ParentPrimaryKeyField() As String()
    End Interface

    ''' <summary>
    ''' The parent relationship a business object's designer code sets: the foreign key fields,
    ''' the parent business object's type name and the parent's primary key fields, in the same
    ''' order.
    ''' </summary>
    Public Class BusinessParentRelationship
        Implements IBusinessParentRelationship

        Private _ForeignKeyField As String() = New String() {}
        Private _ParentBusinessObjectType As String = ""
        Private _ParentPrimaryKeyField As String() = New String() {}

        Public Sub New()
        End Sub

        Public Property ForeignKeyField() As String() Implements IBusinessParentRelationship.ForeignKeyField
            Get
                Return Me._ForeignKeyField
            End Get
            Set(ByVal value As String())
                Me._ForeignKeyField = value
            End Set
        End Property

        Public Property ParentBusinessObjectType() As String Implements IBusinessParentRelationship.ParentBusinessObjectType
            Get
                Return Me._ParentBusinessObjectType
            End Get
            Set(ByVal value As String)
                Me._ParentBusinessObjectType = value
            End Set
        End Property

        Public Property ParentPrimaryKeyField() As String() Implements IBusinessParentRelationship.ParentPrimaryKeyField
            Get
                Return Me._ParentPrimaryKeyField
            End Get
            Set(ByVal value As String())
                Me._ParentPrimaryKeyField = value
            End Set
        End Property

    End Class

End Namespace
