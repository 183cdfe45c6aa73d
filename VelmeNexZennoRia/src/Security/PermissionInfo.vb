Namespace Security

    ''' <summary>
    ''' The access a user has to something guarded by a permission key, such as a business
    ''' object field. Everything is allowed until a handler of CheckFieldSecurity narrows it.
    ''' </summary>
    Public Class PermissionInfo

        Private _ReadAllowed As Boolean = True
        Private _EditAllowed As Boolean = True

        Public Property ReadAllowed() As Boolean
            Get
                Return Me._ReadAllowed
            End Get
            Set(ByVal value As Boolean)
                Me._ReadAllowed = value
            End Set
        End Property

        Public Property EditAllowed() As Boolean
            Get
                Return Me._EditAllowed
            End Get
            Set(ByVal value As Boolean)
                Me._EditAllowed = value
            End Set
        End Property

    End Class

End Namespace
