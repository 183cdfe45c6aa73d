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

    ''' <summary>
    ''' Passed to BusinessRulesChecked, raised by Save after the rules of the rows to save were
    ''' checked: the rules found broken, by business object. Setting IgnoreRulesAndForceSave saves
    ''' the rows in spite of them.
    ''' </summary>
    Public Class BusinessRulesCheckedEventArgs
        Inherits EventArgs

        Private _BusinessObject As BusinessLayer
        Private _AllBrokenRules As New Dictionary(Of BusinessLayer, List(Of BrokenRule))
        Private _IgnoreRulesAndForceSave As Boolean = False

        Public Sub New(ByVal BusinessObject As BusinessLayer, ByVal BrokenRules As List(Of BrokenRule))
            Me._BusinessObject = BusinessObject
            Me._AllBrokenRules.Add(BusinessObject, New List(Of BrokenRule)(BrokenRules))
        End Sub

        ''' <summary>
        ''' The business object whose rows were checked.
        ''' </summary>
        Public ReadOnly Property BusinessObject() As BusinessLayer
            Get
                Return Me._BusinessObject
            End Get
        End Property

        ''' <summary>
        ''' The broken rules of each business object checked.
        ''' </summary>
        Public ReadOnly Property AllBrokenRules() As Dictionary(Of BusinessLayer, List(Of BrokenRule))
            Get
                Return Me._AllBrokenRules
            End Get
        End Property

        Public ReadOnly Property CountOfBrokenRulesTotal() As Integer
            Get
                Dim total As Integer = 0
                For Each rules As List(Of BrokenRule) In Me._AllBrokenRules.Values
                    total += rules.Count
                Next
                Return total
            End Get
        End Property

        Public Property IgnoreRulesAndForceSave() As Boolean
            Get
                Return Me._IgnoreRulesAndForceSave
            End Get
            Set(ByVal value As Boolean)
                Me._IgnoreRulesAndForceSave = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Passed to a form's UnsavedChangesExist when it closes with unsaved changes; the handler
    ''' says what happens through ExitStatus.
    ''' </summary>
    Public Class UnsavedChangesExistEventArgs
        Inherits EventArgs

        Private _ExitStatus As ExitStatus

        Public Sub New(ByVal Status As ExitStatus)
            Me._ExitStatus = Status
        End Sub

        Public Property ExitStatus() As ExitStatus
            Get
                Return Me._ExitStatus
            End Get
            Set(ByVal value As ExitStatus)
                Me._ExitStatus = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Passed to a form's ErrorSaving when saving its business objects failed.
    ''' </summary>
    Public Class ErrorSavingByFormEventArgs
        Inherits EventArgs

        Private _Exception As Exception

        Public Sub New(ByVal Exception As Exception)
            Me._Exception = Exception
        End Sub

        Public ReadOnly Property Exception() As Exception
            Get
                Return Me._Exception
            End Get
        End Property

    End Class

End Namespace
