' Maps the dbo.MessagingSearch table of the ZennoRia_Psuedo database onto a BusinessLayer object,
' exposing its six columns as typed properties that read and write the base class's current row. A
' shared constructor builds all per-column metadata once (field list, DbTypes, enum map, lengths,
' native type codes, property descriptors), and the overriding properties hand these shared tables
' to the base class. FillWithSearchCriteria loads rows by running the dbo.Search_Messaging stored
' procedure through the base FillDataTable. Data binding reaches the column properties through the
' nested FieldDescriptor, which dispatches on the field enum. Every constructor hooks the base
' rule-check and default-value events, but both handlers are empty.
Imports System
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Data
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Runtime.Serialization
Imports VelmeNex.ZennoRia
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.Security
Imports VelmeNex.ZennoRia.Tools
Imports VelmeNex.ZennoRia.UI
Imports VelmeNex.ZennoRia.UI.Windows.Forms

''' <summary>
''' Serializable pairs with the protected SerializationInfo constructor below, which passes the
''' stored state to the base class and then hooks the event handlers again.
''' </summary>
<Serializable()> _
Public Class MessagingSearchBO
    Inherits BusinessLayer

#Region " Component Designer generated code "
#Region " Component Designer generated code "

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Required method for Designer support - do not modify
    ''' the contents of this method with the code editor.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub InitializeComponent()
    End Sub

#End Region

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Overloads Sub Dispose(ByVal disposing As Boolean)
        ' Designer components are disposed only when disposing is True; the base Dispose runs in
        ' both cases.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
#End Region

#Region " Hidden Properties "

    ''' <summary>
    ''' Passes through to the base unchanged; the override exists only to hide the property from the
    ''' property grid and from designer serialization.
    ''' </summary>
    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property RequiredFields() As RequiredFieldsCollection
        Get
            Return MyBase.RequiredFields
        End Get
        Set(ByVal value As RequiredFieldsCollection)
            MyBase.RequiredFields = value
        End Set
    End Property

    ''' <summary>
    ''' Same pass-through as RequiredFields, hidden from the designer in the same way.
    ''' </summary>
    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property ParentRelationship() As IBusinessParentRelationship
        Get
            Return MyBase.ParentRelationship
        End Get
        Set(ByVal value As IBusinessParentRelationship)
            MyBase.ParentRelationship = value
        End Set
    End Property

#End Region

#Region " Table Information "

    ''' <summary>
    ''' Names the same six columns, in the same order, as CreateTableSchema, _AllFieldsList and the
    ''' enum, so adding a column means updating all of them together.
    ''' </summary>
    Protected Overrides ReadOnly Property AllFieldNames() As String
        Get
            Return "[search_PrimaryKey],[search_Type],[search_Language],[search_Key],[search_Title],[search_Text]"
        End Get
    End Property

    Public Overrides ReadOnly Property Database() As String
        Get
            Return "ZennoRia_Psuedo"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared array, which starts empty and is never filled, so the base class is given
    ''' no key columns even though search_PrimaryKey exists.
    ''' </summary>
    Public Overrides ReadOnly Property PrimaryKeyFields() As String()
        Get
            Return _PrimaryKeyFields
        End Get
    End Property

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return "MessagingSearch"
        End Get
    End Property

    Public Overrides ReadOnly Property TableSchema() As String
        Get
            Return "dbo"
        End Get
    End Property

    ''' <summary>
    ''' These column types decide what CurrentRow holds; the property getters convert with CType to
    ''' Int32 or String and rely on them.
    ''' </summary>
    Protected Overrides Function CreateTableSchema() As DataColumn()
        Return New DataColumn() { _
            New DataColumn("search_PrimaryKey", GetType(Int32)), _
            New DataColumn("search_Type", GetType(Int32)), _
            New DataColumn("search_Language", GetType(Int32)), _
            New DataColumn("search_Key", GetType(String)), _
            New DataColumn("search_Title", GetType(String)), _
            New DataColumn("search_Text", GetType(String))}
    End Function

#End Region

#Region " Broken Rules "

    ''' <summary>
    ''' The enum overload lets derived code name a field without a string; both overloads forward
    ''' unchanged to the base.
    ''' </summary>
    Protected Overloads Sub AddBrokenRule(ByVal Field As MessagingSearchBOFieldNames, ByVal ErrorMessage As String)
        MyBase.AddBrokenRule(Field, ErrorMessage)
    End Sub

    Protected Overloads Sub AddBrokenRule(ByVal FieldName As String, ByVal ErrorMessage As String)
        MyBase.AddBrokenRule(FieldName, ErrorMessage)
    End Sub

    ''' <summary>
    ''' The ByKey variants pass a message key rather than message text.
    ''' </summary>
    Protected Overloads Sub AddBrokenRuleByKey(ByVal Field As MessagingSearchBOFieldNames, ByVal ErrorMessageKey As String)
        MyBase.AddBrokenRuleByKey(Field, ErrorMessageKey)
    End Sub

    Protected Overloads Sub AddBrokenRuleByKey(ByVal FieldName As String, ByVal ErrorMessageKey As String)
        MyBase.AddBrokenRuleByKey(FieldName, ErrorMessageKey)
    End Sub

#End Region

#Region " Field Information "

    ''' <summary>
    ''' Each of these metadata properties returns a shared collection built once in the shared
    ''' constructor, so every instance sees the same object.
    ''' </summary>
    Public Overrides ReadOnly Property AllFieldsList() As List(Of String)
        Get
            Return _AllFieldsList
        End Get
    End Property

    Public Overrides ReadOnly Property FieldDbTypes() As Dictionary(Of String, DbType)
        Get
            Return _FieldDbTypes
        End Get
    End Property

    Public Overrides ReadOnly Property FieldEnums() As BusinessLayerFieldEnumDictionary
        Get
            Return _FieldEnums
        End Get
    End Property

    Public Overrides ReadOnly Property FieldLengths() As Dictionary(Of String, Integer)
        Get
            Return _FieldLengths
        End Get
    End Property

    Public Overrides ReadOnly Property FieldNativeDbTypes() As Dictionary(Of String, Integer)
        Get
            Return _FieldNativeDbTypes
        End Get
    End Property

    Public Overrides ReadOnly Property FieldPermissionKeys() As Dictionary(Of String, String)
        Get
            Return _FieldPermissionKeys
        End Get
    End Property

#End Region

#Region " Data Fields "

    <Browsable(False), _
     BusinessFieldDisplayInEditor(), _
     Description("Primary Key"), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property search_PrimaryKey() As Int32
        Get
            ' Reads from whichever row the base class currently treats as current; the stored
            ' value must be convertible to Int32 or CType throws.
            Return CType(Me.CurrentRow.Item("search_PrimaryKey"), Int32)
        End Get
        Set(ByVal value As Int32)
            ' Writes straight into the current row with no validation; rule checks would come from
            ' the CheckRulesOnCurrentRow handler, which is empty.
            Me.CurrentRow.Item("search_PrimaryKey") = value
        End Set
    End Property

    <Browsable(False), _
     BusinessFieldDisplayInEditor(), _
     Description("Search Type"), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property search_Type() As Int32
        Get
            ' Same pattern as search_PrimaryKey, read from the search_Type column.
            Return CType(Me.CurrentRow.Item("search_Type"), Int32)
        End Get
        Set(ByVal value As Int32)
            Me.CurrentRow.Item("search_Type") = value
        End Set
    End Property

    <Browsable(False), _
     BusinessFieldDisplayInEditor(), _
     Description(""), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property search_Language() As Int32
        Get
            ' Language is kept as a plain Int32 here; FillWithSearchCriteria also passes its
            ' language filter as an int.
            Return CType(Me.CurrentRow.Item("search_Language"), Int32)
        End Get
        Set(ByVal value As Int32)
            Me.CurrentRow.Item("search_Language") = value
        End Set
    End Property

    <Browsable(False), _
     BusinessFieldDisplayInEditor(), _
     Description(""), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property search_Key() As String
        Get
            ' String columns use the same current-row read, converted with CType to String.
            Return CType(Me.CurrentRow.Item("search_Key"), String)
        End Get
        Set(ByVal value As String)
            Me.CurrentRow.Item("search_Key") = value
        End Set
    End Property

    <Browsable(False), _
     BusinessFieldDisplayInEditor(), _
     Description(""), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property search_Title() As String
        Get
            Return CType(Me.CurrentRow.Item("search_Title"), String)
        End Get
        Set(ByVal value As String)
            Me.CurrentRow.Item("search_Title") = value
        End Set
    End Property

    <Browsable(False), _
     BusinessFieldDisplayInEditor(), _
     Description(""), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property search_Text() As String
        Get
            Return CType(Me.CurrentRow.Item("search_Text"), String)
        End Get
        Set(ByVal value As String)
            Me.CurrentRow.Item("search_Text") = value
        End Set
    End Property

#End Region

#Region "Enums"

#Region " Field Enums "

    ''' <summary>
    ''' Members take values 0 through 6 in declaration order; CUSTOM_FIELD is not a column and
    ''' appears only in _FieldEnums, never in the field list, DbTypes or descriptors.
    ''' </summary>
    Public Enum MessagingSearchBOFieldNames
        search_PrimaryKey
        search_Type
        search_Language
        search_Key
        search_Title
        search_Text
        CUSTOM_FIELD
    End Enum

#End Region

    ''' <summary>
    ''' Tells the base class which enum names this object's fields.
    ''' </summary>
    Public Overrides Function GetFieldEnumType() As System.Type
        Return GetType(MessagingSearchBOFieldNames)
    End Function

#End Region

#Region " Custom Data Source Control "

#Region " Custom Data Source Control-Specific Events "

    ''' <summary>
    ''' Wraps the security arguments in the generic type keyed by this class's enum, which is the
    ''' type the shadowing CheckFieldSecurity event declares.
    ''' </summary>
    Protected Overrides Function CreateNewFieldSecurityEventArgs(ByVal Field As System.Enum, ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As PermissionInfo) As CheckFieldSecurityEventArgsBase
        Return New CheckFieldSecurityEventArgs(Of MessagingSearchBOFieldNames)(Field, CustomField, PermissionKey, Perm)
    End Function

#Region " Delegate Declarations "

    ''' <summary>
    ''' Shadows the base event with a strongly typed signature; listeners must subscribe to this
    ''' event, not the base one, to receive these notifications.
    ''' </summary>
    Public Shadows Event CheckFieldSecurity(ByVal sender As Object, ByVal e As CheckFieldSecurityEventArgs(Of MessagingSearchBOFieldNames))

#End Region

    Protected Overrides Sub OnCheckFieldSecurity(ByVal e As CheckFieldSecurityEventArgsBase)

        ' The CType assumes the arguments came from CreateNewFieldSecurityEventArgs; arguments of
        ' any other type would fail the cast.
        RaiseEvent CheckFieldSecurity(Me, CType(e, CheckFieldSecurityEventArgs(Of MessagingSearchBOFieldNames)))

    End Sub


#End Region

#End Region

#Region " Member Variables "

#Region " Property Names Constants "

#Region " Field Names "


#End Region

#End Region

    ''' <summary>
    ''' Shared metadata, assigned once in the shared constructor before any instance is created.
    ''' </summary>
    Private Shared _AllFieldsList As List(Of String)
    Private Shared _FieldDbTypes As Dictionary(Of String, DbType)
    Private Shared _FieldEnums As BusinessLayerFieldEnumDictionary
    Private Shared _FieldLengths As Dictionary(Of String, Integer)
    Private Shared _FieldNativeDbTypes As Dictionary(Of String, Integer)
    Private Shared _FieldPermissionKeys As Dictionary(Of String, String)

#Region " PropertyDescriptors "

    Private Shared _PrimaryKeyFields As String() = New String() {}
    ''' <summary>
    ''' Process-wide flag read and set by AreCustomDescriptorsEvaluated; it is not per instance.
    ''' </summary>
    Private Shared _AreCustomDescriptorsEvaluated As Boolean = False
    ''' <summary>
    ''' This returns all PropertyDescriptor objects that Windows or Web Forms will use for easy
    ''' dynamic databinding between the UI and business object.  This collection is a read-only
    ''' copy, so you cannot modify it in any way to affect the property descriptors of your
    ''' business object.
    ''' </summary>
    ''' <value>A PropertyDescriptorDictionary.</value>
    Private Shared _PropertyDescriptors As New PropertyDescriptorDictionary(11)

    ''' <summary>
    ''' Adds any attribute metadata that could not be easily represented in your code
    ''' </summary>
    Shared Sub New()

        ' add any attribute metadata that could not be easily represented in your code

        _PropertyDescriptors.Add("search_PrimaryKey", New FieldDescriptor(MessagingSearchBOFieldNames.search_PrimaryKey, GetType(Int32)))
        ' Each column name maps to a FieldDescriptor carrying its enum member and CLR type, which
        ' data binding uses to reach the typed properties.
        _PropertyDescriptors.Add("search_Type", New FieldDescriptor(MessagingSearchBOFieldNames.search_Type, GetType(Int32)))
        _PropertyDescriptors.Add("search_Language", New FieldDescriptor(MessagingSearchBOFieldNames.search_Language, GetType(Int32)))
        _PropertyDescriptors.Add("search_Key", New FieldDescriptor(MessagingSearchBOFieldNames.search_Key, GetType(String)))
        _PropertyDescriptors.Add("search_Title", New FieldDescriptor(MessagingSearchBOFieldNames.search_Title, GetType(String)))
        _PropertyDescriptors.Add("search_Text", New FieldDescriptor(MessagingSearchBOFieldNames.search_Text, GetType(String)))

        ' Order follows the column order of AllFieldNames and CreateTableSchema.
        _AllFieldsList = New List(Of String)(6)
        _AllFieldsList.Add("search_PrimaryKey")
        _AllFieldsList.Add("search_Type")
        _AllFieldsList.Add("search_Language")
        _AllFieldsList.Add("search_Key")
        _AllFieldsList.Add("search_Title")
        _AllFieldsList.Add("search_Text")

        ' Int32 columns map to DbType.Int32 and the three text columns to DbType.AnsiString.
        _FieldDbTypes = New Dictionary(Of String, DbType)(6)
        _FieldDbTypes.Add("search_PrimaryKey", DbType.Int32)
        _FieldDbTypes.Add("search_Type", DbType.Int32)
        _FieldDbTypes.Add("search_Language", DbType.Int32)
        _FieldDbTypes.Add("search_Key", DbType.AnsiString)
        _FieldDbTypes.Add("search_Title", DbType.AnsiString)
        _FieldDbTypes.Add("search_Text", DbType.AnsiString)

        ' Capacity 7 leaves room for the six columns plus the CUSTOM_FIELD entry.
        _FieldEnums = New BusinessLayerFieldEnumDictionary(7)
        _FieldEnums.Add("search_PrimaryKey", MessagingSearchBOFieldNames.search_PrimaryKey)
        _FieldEnums.Add("search_Type", MessagingSearchBOFieldNames.search_Type)
        _FieldEnums.Add("search_Language", MessagingSearchBOFieldNames.search_Language)
        _FieldEnums.Add("search_Key", MessagingSearchBOFieldNames.search_Key)
        _FieldEnums.Add("search_Title", MessagingSearchBOFieldNames.search_Title)
        _FieldEnums.Add("search_Text", MessagingSearchBOFieldNames.search_Text)
        _FieldEnums.Add("CUSTOM_FIELD", MessagingSearchBOFieldNames.CUSTOM_FIELD)

        ' The three Int32 columns are given length 4 and the three string columns length 10.
        _FieldLengths = New Dictionary(Of String, Integer)(6)
        _FieldLengths.Add("search_PrimaryKey", 4)
        _FieldLengths.Add("search_Type", 4)
        _FieldLengths.Add("search_Language", 4)
        _FieldLengths.Add("search_Key", 10)
        _FieldLengths.Add("search_Title", 10)
        _FieldLengths.Add("search_Text", 10)

        ' The three integer columns share one native type code and the three string columns
        ' another.
        _FieldNativeDbTypes = New Dictionary(Of String, Integer)(6)
        _FieldNativeDbTypes.Add("search_PrimaryKey", 8)
        _FieldNativeDbTypes.Add("search_Type", 8)
        _FieldNativeDbTypes.Add("search_Language", 8)
        _FieldNativeDbTypes.Add("search_Key", 22)
        _FieldNativeDbTypes.Add("search_Title", 22)
        _FieldNativeDbTypes.Add("search_Text", 22)

        ' Created with no entries, so no field has a permission key.
        _FieldPermissionKeys = New Dictionary(Of String, String)(6)

    End Sub

    ''' <summary>
    ''' Reading has a side effect: the first read in the process returns False and sets the shared
    ''' flag, and every later read from any instance returns True, so the base class sees False at
    ''' most once.
    ''' </summary>
    Protected Overrides ReadOnly Property AreCustomDescriptorsEvaluated() As Boolean
        Get
            Dim evaluated As Boolean = _AreCustomDescriptorsEvaluated
            _AreCustomDescriptorsEvaluated = True
            Return evaluated
        End Get
    End Property

    ''' <summary>
    ''' Returns the single shared dictionary filled in the shared constructor.
    ''' </summary>
    Protected Overrides ReadOnly Property PropertyDescriptors() As PropertyDescriptorDictionary
        Get
            Return _PropertyDescriptors
        End Get
    End Property

#End Region

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Default constructor: base setup, the empty designer initializer, then handler registration.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()

        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call
        AddHandlers()

    End Sub

    ''' <summary>
    ''' Registers with the container before initializing, so the container's disposal also disposes
    ''' this object.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)

        MyBase.New()

        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)

        'This call is required by the Component Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call
        AddHandlers()

    End Sub

    ''' <summary>
    ''' Deserialization constructor; the base restores state from info, and handlers are hooked
    ''' again here.
    ''' </summary>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

        MyBase.New(info, context)

        'This call is required by the Component Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call
        AddHandlers()

    End Sub

#End Region


#Region " Private Methods "

    ''' <summary>
    ''' Each constructor calls this exactly once, so each instance subscribes to each base event
    ''' exactly once.
    ''' </summary>
    Private Sub AddHandlers()

        AddHandler MyBase.CheckRulesOnCurrentRow, AddressOf MessagingSearchBO_CheckRulesOnCurrentRow
        AddHandler MyBase.SetDefaultValues, AddressOf MessagingSearchBO_SetDefaultValues

    End Sub

    ''' <summary>
    ''' Empty, so checking rules on the current row adds no broken rules for this object.
    ''' </summary>
    Private Sub MessagingSearchBO_CheckRulesOnCurrentRow(ByVal e As CheckRulesEventArgs)
        ' NOTE: Be sure to call the business object delegate methods for any of your
        ' child relationship properties.  Otherwise the corresponding child object's
        ' CheckAllRules method will not be called.

    End Sub

    ''' <summary>
    ''' Empty, so rows added through the base class get no default values from this object.
    ''' </summary>
    Private Sub MessagingSearchBO_SetDefaultValues()
        ' Add any logic here that needs to set default values in the current row when
        ' a row is added (not when values are loaded from the database).

    End Sub

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Replaces the loaded data with the results of dbo.Search_Messaging; the five include flags
    ''' and the language are passed through as given, and the filtering on them happens in the
    ''' procedure.
    ''' </summary>
    Public Sub FillWithSearchCriteria(ByVal projectPk As Integer, ByVal queryText As String, ByVal includeKeys As Boolean, ByVal includeTitles As Boolean, ByVal includeTextAreas As Boolean, ByVal includeMessages As Boolean, ByVal includeTextValues As Boolean, ByVal language As Integer)
        ' No connection is set here; the command is handed to FillDataTable, which must supply one
        ' before executing.
        Dim cmd As New SqlClient.SqlCommand("dbo.Search_Messaging")
        cmd.CommandType = CommandType.StoredProcedure

        ' The query text is wrapped in %, the SQL LIKE wildcard, before it is sent, so callers
        ' pass bare text; for example "save" is sent as "%save%". Any % or _ already in the text
        ' are passed through as they are.
        queryText = "%" & queryText & "%"

        ' Parameter names and SQL types must match the stored procedure's declaration; booleans
        ' travel as Bit and numbers as Int.
        cmd.Parameters.Add("@projectPk", SqlDbType.Int).Value = projectPk
        cmd.Parameters.Add("@queryText", SqlDbType.NVarChar).Value = queryText
        cmd.Parameters.Add("@includeKeys", SqlDbType.Bit).Value = includeKeys
        cmd.Parameters.Add("@includeTitles", SqlDbType.Bit).Value = includeTitles
        cmd.Parameters.Add("@includeTextAreas", SqlDbType.Bit).Value = includeTextAreas
        cmd.Parameters.Add("@includeMessages", SqlDbType.Bit).Value = includeMessages
        cmd.Parameters.Add("@includeTextValues", SqlDbType.Bit).Value = includeTextValues
        cmd.Parameters.Add("@language", SqlDbType.Int).Value = language

        ' The base FillDataTable executes the command and loads its rows into this object's table.
        Me.FillDataTable(cmd)

    End Sub

#End Region

#Region " FieldDescriptor Nested Class "

    ''' <summary>
    ''' Property descriptor for one field, used by data binding to get and set values on a
    ''' MessagingSearchBO without reflection.
    ''' </summary>
    Private Class FieldDescriptor
        Inherits FieldPropertyDescriptor(Of MessagingSearchBOFieldNames)

        ''' <summary>
        ''' Reported through ComponentType so binding knows which component type this descriptor
        ''' applies to.
        ''' </summary>
        Private Shared _ComponentType As Type = GetType(MessagingSearchBO)

        Public Sub New(ByVal field As MessagingSearchBOFieldNames, ByVal fieldType As Type)
            MyBase.New(field, fieldType)

        End Sub
        ''' <summary>
        ''' DirectCast throws InvalidCastException if the component is not a MessagingSearchBO; the
        ''' boxed value comes from the typed property getter.
        ''' </summary>
        Public Overrides Function GetValue(ByVal component As Object) As Object

            Dim result As Object = Nothing

            Select Case Me.Field

                Case MessagingSearchBOFieldNames.search_PrimaryKey
                    result = DirectCast(component, MessagingSearchBO).search_PrimaryKey
                Case MessagingSearchBOFieldNames.search_Type
                    result = DirectCast(component, MessagingSearchBO).search_Type
                Case MessagingSearchBOFieldNames.search_Language
                    result = DirectCast(component, MessagingSearchBO).search_Language
                Case MessagingSearchBOFieldNames.search_Key
                    result = DirectCast(component, MessagingSearchBO).search_Key
                Case MessagingSearchBOFieldNames.search_Title
                    result = DirectCast(component, MessagingSearchBO).search_Title
                Case MessagingSearchBOFieldNames.search_Text
                    result = DirectCast(component, MessagingSearchBO).search_Text

                Case Else
                    ' Reached only for CUSTOM_FIELD, the one enum member with no property.
                    Throw New BusinessLayerException("Field not supported.")
            End Select

            Return result

        End Function

        ''' <summary>
        ''' Converts the incoming value with CType to the column's type, so a value that cannot
        ''' convert throws before the row is touched; each case returns right after its single
        ''' assignment.
        ''' </summary>
        Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)

            Select Case Me.Field

                Case MessagingSearchBOFieldNames.search_PrimaryKey
                    DirectCast(component, MessagingSearchBO).search_PrimaryKey = CType(value, Int32)
                    Return
                Case MessagingSearchBOFieldNames.search_Type
                    DirectCast(component, MessagingSearchBO).search_Type = CType(value, Int32)
                    Return
                Case MessagingSearchBOFieldNames.search_Language
                    DirectCast(component, MessagingSearchBO).search_Language = CType(value, Int32)
                    Return
                Case MessagingSearchBOFieldNames.search_Key
                    DirectCast(component, MessagingSearchBO).search_Key = CType(value, String)
                    Return
                Case MessagingSearchBOFieldNames.search_Title
                    DirectCast(component, MessagingSearchBO).search_Title = CType(value, String)
                    Return
                Case MessagingSearchBOFieldNames.search_Text
                    DirectCast(component, MessagingSearchBO).search_Text = CType(value, String)
                    Return

                Case Else
                    ' As in GetValue, only CUSTOM_FIELD can reach this branch.
                    Throw New BusinessLayerException("Field not supported.")
            End Select

        End Sub
        Public Overrides ReadOnly Property ComponentType() As Type
            Get
                Return _ComponentType
            End Get
        End Property

    End Class

#End Region

End Class
