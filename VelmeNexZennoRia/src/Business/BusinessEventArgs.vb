Imports VelmeNex.ZennoRia.Security

Namespace Business

    ''' <summary>
    ''' Passed to CheckRulesOnCurrentRow. The handler reports what is wrong with the current row
    ''' through AddBrokenRule.
    ''' </summary>
    Public Class CheckRulesEventArgs
        Inherits EventArgs
    End Class

    ''' <summary>
    ''' Passed to Navigated, which is raised after the current row of a business object changed.
    ''' </summary>
    Public Class NavigatedEventArgs
        Inherits EventArgs
    End Class

    ''' <summary>
    ''' Passed to CheckFieldSecurity: the field asked about, its permission key, and the permission
    ''' that the handlers may narrow.
    ''' </summary>
    Public Class CheckFieldSecurityEventArgsBase
        Inherits EventArgs

        Private _Field As [Enum]
        Private _CustomField As String
        Private _PermissionKey As String
        Private _Permission As PermissionInfo

        Public Sub New(ByVal Field As [Enum], ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As PermissionInfo)
            Me._Field = Field
            Me._CustomField = CustomField
            Me._PermissionKey = PermissionKey
            Me._Permission = Perm
        End Sub

        ''' <summary>
        ''' The field enum value; CUSTOM_FIELD when the field is not a column (see CustomField).
        ''' </summary>
        Public ReadOnly Property Field() As [Enum]
            Get
                Return Me._Field
            End Get
        End Property

        ''' <summary>
        ''' The name of a field that is not a column, or an empty string.
        ''' </summary>
        Public ReadOnly Property CustomField() As String
            Get
                Return Me._CustomField
            End Get
        End Property

        Public ReadOnly Property PermissionKey() As String
            Get
                Return Me._PermissionKey
            End Get
        End Property

        Public ReadOnly Property Permission() As PermissionInfo
            Get
                Return Me._Permission
            End Get
        End Property

    End Class

    ''' <summary>
    ''' The typed form of CheckFieldSecurityEventArgsBase that each business object raises, with
    ''' the field as a value of its own field enum.
    ''' </summary>
    Public Class CheckFieldSecurityEventArgs(Of TEnum As Structure)
        Inherits CheckFieldSecurityEventArgsBase

        Public Sub New(ByVal Field As [Enum], ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As PermissionInfo)
            MyBase.New(Field, CustomField, PermissionKey, Perm)
        End Sub

        Public Shadows ReadOnly Property Field() As TEnum
            Get
                Return DirectCast(CObj(MyBase.Field), TEnum)
            End Get
        End Property

    End Class

End Namespace
