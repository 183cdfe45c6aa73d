Imports System.ComponentModel

Namespace Business

    ''' <summary>
    ''' The base of the property descriptor each business object declares for its fields, so that
    ''' bound controls read and write a field through the typed property without reflection. The
    ''' business object supplies GetValue, SetValue and ComponentType.
    ''' </summary>
    Public MustInherit Class FieldPropertyDescriptor(Of TEnum As Structure)
        Inherits PropertyDescriptor

        Private _Field As TEnum
        Private _FieldType As Type

        Public Sub New(ByVal Field As TEnum, ByVal FieldType As Type)
            MyBase.New(Field.ToString(), Nothing)
            Me._Field = Field
            Me._FieldType = FieldType
        End Sub

        ''' <summary>
        ''' The field this descriptor stands for.
        ''' </summary>
        Public ReadOnly Property Field() As TEnum
            Get
                Return Me._Field
            End Get
        End Property

        Public Overrides ReadOnly Property PropertyType() As Type
            Get
                Return Me._FieldType
            End Get
        End Property

        Public Overrides ReadOnly Property IsReadOnly() As Boolean
            Get
                Return False
            End Get
        End Property

        Public Overrides Function CanResetValue(ByVal component As Object) As Boolean
            Return False
        End Function

        Public Overrides Sub ResetValue(ByVal component As Object)
        End Sub

        Public Overrides Function ShouldSerializeValue(ByVal component As Object) As Boolean
            Return False
        End Function

    End Class

    ''' <summary>
    ''' The field property descriptors of a business object class, by field name.
    ''' </summary>
    Public Class PropertyDescriptorDictionary
        Inherits Dictionary(Of String, PropertyDescriptor)

        Public Sub New(ByVal Capacity As Integer)
            MyBase.New(Capacity)
        End Sub

    End Class

    ''' <summary>
    ''' The field enum value of each field of a business object class, by field name.
    ''' </summary>
    Public Class BusinessLayerFieldEnumDictionary
        Inherits Dictionary(Of String, [Enum])

        Public Sub New(ByVal Capacity As Integer)
            MyBase.New(Capacity)
        End Sub

    End Class

End Namespace
