''' <summary>
''' Maps rows of the dbo.MessageTranslationProjects table in the ZennoRia database onto a business
''' object with typed properties for its six columns. The shared constructor builds per-column
''' metadata (descriptors, field list, DbTypes, enum map, lengths, native types, permission keys)
''' once for the class. The base layer reaches that metadata only through the overriding properties.
''' Each instance constructor registers four required fields and attaches handlers for rule checking
''' and default values. Property access by enum value goes through the nested FieldDescriptor class,
''' and field security events are re-raised with arguments typed to this class's field enum.
''' </summary>
<Serializable()> Public Class MessageTranslationProjectsBO
    Inherits VelmeNex.ZennoRia.Business.BusinessLayer

#Region " Constructors "
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        ' This parameterless constructor calls the base parameterless constructor implicitly.
        ' Required fields are registered before the handlers are attached, the same order every
        ' constructor uses.
        Me.InitializeComponent()
        Me.AddHandlers()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        ' The base constructor runs first. The container then owns this component and disposes it
        ' when the container itself is disposed.
        MyBase.New()
        Container.Add(Me)
        Me.InitializeComponent()
        Me.AddHandlers()
    End Sub

    ''' <summary>
    ''' The serialization constructor lets the base restore its state from the stream. It then
    ''' repeats the same two setup steps, so an instance made this way also has the four required
    ''' fields and both handlers.
    ''' </summary>
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
        Me.InitializeComponent()
        Me.AddHandlers()
    End Sub

    ''' <summary>
    ''' Runs once, before the class is first used. The inline initializer of _PropertyDescriptors
    ''' runs before this body, so the Add calls below find a live dictionary. Every table here is
    ''' keyed by the same six column names. When a column is added or renamed, each table, the enum,
    ''' the typed property, both FieldDescriptor switches, AllFieldNames and CreateTableSchema must
    ''' change together, or lookups by name will miss.
    ''' </summary>
    Shared Sub New()
        _PropertyDescriptors.Add("mtp_pk", New MessageTranslationProjectsBO.FieldDescriptor(MessageTranslationProjectsBOFieldNames.mtp_pk, GetType(System.Int32)))
        _PropertyDescriptors.Add("mtp_prj_pk", New MessageTranslationProjectsBO.FieldDescriptor(MessageTranslationProjectsBOFieldNames.mtp_prj_pk, GetType(System.Int32)))
        _PropertyDescriptors.Add("mtp_title", New MessageTranslationProjectsBO.FieldDescriptor(MessageTranslationProjectsBOFieldNames.mtp_title, GetType(System.String)))
        _PropertyDescriptors.Add("mtp_fromcodepage", New MessageTranslationProjectsBO.FieldDescriptor(MessageTranslationProjectsBOFieldNames.mtp_fromcodepage, GetType(System.Int32)))
        _PropertyDescriptors.Add("mtp_tocodepage", New MessageTranslationProjectsBO.FieldDescriptor(MessageTranslationProjectsBOFieldNames.mtp_tocodepage, GetType(System.Int32)))
        _PropertyDescriptors.Add("mtp_created", New MessageTranslationProjectsBO.FieldDescriptor(MessageTranslationProjectsBOFieldNames.mtp_created, GetType(System.DateTime)))

        ' The list order matches the column order used in AllFieldNames and CreateTableSchema.
        _AllFieldsList = New System.Collections.Generic.List(Of System.String)(6)
        _AllFieldsList.Add("mtp_pk")
        _AllFieldsList.Add("mtp_prj_pk")
        _AllFieldsList.Add("mtp_title")
        _AllFieldsList.Add("mtp_fromcodepage")
        _AllFieldsList.Add("mtp_tocodepage")
        _AllFieldsList.Add("mtp_created")

        _FieldDbTypes = New System.Collections.Generic.Dictionary(Of System.String, System.Data.DbType)(6)
        _FieldDbTypes.Add("mtp_pk", System.Data.DbType.Int32)
        _FieldDbTypes.Add("mtp_prj_pk", System.Data.DbType.Int32)
        _FieldDbTypes.Add("mtp_title", System.Data.DbType.String)
        _FieldDbTypes.Add("mtp_fromcodepage", System.Data.DbType.Int32)
        _FieldDbTypes.Add("mtp_tocodepage", System.Data.DbType.Int32)
        _FieldDbTypes.Add("mtp_created", System.Data.DbType.DateTime)

        ' The capacity is seven rather than six because this map also carries the CUSTOM_FIELD
        ' entry, which has no column of its own.
        _FieldEnums = New VelmeNex.ZennoRia.Business.BusinessLayerFieldEnumDictionary(7)
        _FieldEnums.Add("mtp_pk", MessageTranslationProjectsBOFieldNames.mtp_pk)
        _FieldEnums.Add("mtp_prj_pk", MessageTranslationProjectsBOFieldNames.mtp_prj_pk)
        _FieldEnums.Add("mtp_title", MessageTranslationProjectsBOFieldNames.mtp_title)
        _FieldEnums.Add("mtp_fromcodepage", MessageTranslationProjectsBOFieldNames.mtp_fromcodepage)
        _FieldEnums.Add("mtp_tocodepage", MessageTranslationProjectsBOFieldNames.mtp_tocodepage)
        _FieldEnums.Add("mtp_created", MessageTranslationProjectsBOFieldNames.mtp_created)
        _FieldEnums.Add("CUSTOM_FIELD", MessageTranslationProjectsBOFieldNames.CUSTOM_FIELD)

        ' Holds one length per column name, stored as given and keyed like the other tables.
        _FieldLengths = New System.Collections.Generic.Dictionary(Of System.String, System.Int32)(6)
        _FieldLengths.Add("mtp_pk", 4)
        _FieldLengths.Add("mtp_prj_pk", 4)
        _FieldLengths.Add("mtp_title", 512)
        _FieldLengths.Add("mtp_fromcodepage", 4)
        _FieldLengths.Add("mtp_tocodepage", 4)
        _FieldLengths.Add("mtp_created", 8)

        ' Holds one native type code per column, recorded as given. The codes are not interpreted
        ' anywhere in this class.
        _FieldNativeDbTypes = New System.Collections.Generic.Dictionary(Of System.String, System.Int32)(6)
        _FieldNativeDbTypes.Add("mtp_pk", 8)
        _FieldNativeDbTypes.Add("mtp_prj_pk", 8)
        _FieldNativeDbTypes.Add("mtp_title", 12)
        _FieldNativeDbTypes.Add("mtp_fromcodepage", 8)
        _FieldNativeDbTypes.Add("mtp_tocodepage", 8)
        _FieldNativeDbTypes.Add("mtp_created", 4)

        ' Created empty, so no column carries a permission key unless code elsewhere adds one to
        ' this shared dictionary.
        _FieldPermissionKeys = New System.Collections.Generic.Dictionary(Of System.String, System.String)(6)
    End Sub
#End Region

#Region " Fields "
    ''' <summary>
    ''' The primary key is the single column mtp_pk. The PrimaryKeyFields property returns this
    ''' array itself.
    ''' </summary>
    Private Shared _PrimaryKeyFields() As String = {"mtp_pk"}
    ''' <summary>
    ''' This flag is shared by all instances. It flips to True on the first read of
    ''' AreCustomDescriptorsEvaluated and never goes back.
    ''' </summary>
    Private Shared _AreCustomDescriptorsEvaluated As Boolean = False
    ''' <summary>
    ''' Holds one FieldDescriptor per column, filled by the shared constructor and shared by all
    ''' instances.
    ''' </summary>
    Private Shared _PropertyDescriptors As New VelmeNex.ZennoRia.Business.PropertyDescriptorDictionary(11)
    Private Shared _AllFieldsList As System.Collections.Generic.List(Of System.String)
    Private Shared _FieldDbTypes As System.Collections.Generic.Dictionary(Of System.String, System.Data.DbType)
    Private Shared _FieldEnums As VelmeNex.ZennoRia.Business.BusinessLayerFieldEnumDictionary
    Private Shared _FieldLengths As System.Collections.Generic.Dictionary(Of System.String, System.Int32)
    Private Shared _FieldNativeDbTypes As System.Collections.Generic.Dictionary(Of System.String, System.Int32)
    Private Shared _FieldPermissionKeys As System.Collections.Generic.Dictionary(Of System.String, System.String)
#End Region

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Contained components are released only on an explicit dispose and only when the
        ' container exists. The base cleanup runs in every case.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub InitializeComponent()
        Dim required1 As VelmeNex.ZennoRia.Business.RequiredField
        Dim required2 As VelmeNex.ZennoRia.Business.RequiredField
        Dim required3 As VelmeNex.ZennoRia.Business.RequiredField
        Dim required4 As VelmeNex.ZennoRia.Business.RequiredField

        required1 = New VelmeNex.ZennoRia.Business.RequiredField()
        required2 = New VelmeNex.ZennoRia.Business.RequiredField()
        required3 = New VelmeNex.ZennoRia.Business.RequiredField()
        required4 = New VelmeNex.ZennoRia.Business.RequiredField()

        required1.FieldName = "mtp_prj_pk"
        required1.FieldType = System.Data.SqlDbType.Int
        required2.FieldName = "mtp_title"
        required2.FieldType = System.Data.SqlDbType.Text
        required3.FieldName = "mtp_fromcodepage"
        required3.FieldType = System.Data.SqlDbType.Int
        required4.FieldName = "mtp_tocodepage"
        required4.FieldType = System.Data.SqlDbType.Int
        Me.RequiredFields.AddRange(New VelmeNex.ZennoRia.Business.RequiredField() {required1, required2, required3, required4})
    End Sub

#Region " Properties "
    <System.ComponentModel.Browsable(False), _
        System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property RequiredFields() As VelmeNex.ZennoRia.Business.RequiredFieldsCollection
        Get
            ' This override only passes through to the base. It exists so the attributes above can
            ' hide the collection from the property grid and from designer code generation.
            Return MyBase.RequiredFields
        End Get
        Set(ByVal value As VelmeNex.ZennoRia.Business.RequiredFieldsCollection)
            MyBase.RequiredFields = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False), _
        System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property ParentRelationship() As VelmeNex.ZennoRia.Business.IBusinessParentRelationship
        Get
            ' This is a pass-through to the base, hidden from the designer in the same way as
            ' RequiredFields.
            Return MyBase.ParentRelationship
        End Get
        Set(ByVal value As VelmeNex.ZennoRia.Business.IBusinessParentRelationship)
            MyBase.ParentRelationship = value
        End Set
    End Property

    Protected Overrides ReadOnly Property AllFieldNames() As System.String
        Get
            ' The column list is bracketed and comma-joined in the same order as _AllFieldsList,
            ' and it must be kept in step with it by hand.
            Return "[mtp_pk],[mtp_prj_pk],[mtp_title],[mtp_fromcodepage],[mtp_tocodepage],[mtp_created]"
        End Get
    End Property

    Public Overrides ReadOnly Property Database() As System.String
        Get
            Return "ZennoRia"
        End Get
    End Property

    Public Overrides ReadOnly Property PrimaryKeyFields() As System.String()
        Get
            ' Callers get the shared array itself, so a change made through it affects every
            ' instance.
            Return _PrimaryKeyFields
        End Get
    End Property

    Public Overrides ReadOnly Property TableName() As System.String
        Get
            Return "MessageTranslationProjects"
        End Get
    End Property

    Public Overrides ReadOnly Property TableSchema() As System.String
        Get
            Return "dbo"
        End Get
    End Property

#End Region

#Region " Table ColumnNames "
    Protected Overrides Function CreateTableSchema() As System.Data.DataColumn()
        ' Column names and .NET types here must match the descriptors and _FieldDbTypes. The typed
        ' properties below cast CurrentRow values to these types.
        Return New System.Data.DataColumn() {New System.Data.DataColumn("mtp_pk", GetType(System.Int32)), _
            New System.Data.DataColumn("mtp_prj_pk", GetType(System.Int32)), _
            New System.Data.DataColumn("mtp_title", GetType(System.String)), _
            New System.Data.DataColumn("mtp_fromcodepage", GetType(System.Int32)), _
            New System.Data.DataColumn("mtp_tocodepage", GetType(System.Int32)), _
            New System.Data.DataColumn("mtp_created", GetType(System.DateTime))}
    End Function

#End Region

#Region " Convenience Methods "
    ''' <summary>
    ''' The field enum is boxed as System.Enum so that the call reaches the base overload keyed by
    ''' enum.
    ''' </summary>
    Protected Sub AddBrokenRule(ByVal Field As MessageTranslationProjectsBO.MessageTranslationProjectsBOFieldNames, ByVal ErrorMessage As String)
        MyBase.AddBrokenRule(CType(Field, System.Enum), ErrorMessage)
    End Sub

    ''' <summary>
    ''' This overload takes a plain name, for fields such as custom ones that have no enum member.
    ''' </summary>
    Protected Sub AddBrokenRule(ByVal FieldName As String, ByVal ErrorMessage As String)
        MyBase.AddBrokenRule(FieldName, ErrorMessage)
    End Sub

    ''' <summary>
    ''' Like AddBrokenRule, but it passes a message key instead of a finished message text.
    ''' </summary>
    Protected Sub AddBrokenRuleByKey(ByVal Field As MessageTranslationProjectsBO.MessageTranslationProjectsBOFieldNames, ByVal ErrorMessageKey As String)
        MyBase.AddBrokenRuleByKey(CType(Field, System.Enum), ErrorMessageKey)
    End Sub

    Protected Sub AddBrokenRuleByKey(ByVal FieldName As String, ByVal ErrorMessageKey As String)
        MyBase.AddBrokenRuleByKey(FieldName, ErrorMessageKey)
    End Sub

#End Region

#Region " Abstract Methods "
    ''' <summary>
    ''' This and the following overrides return the shared instances built in the shared
    ''' constructor, not copies. Any change made through them is seen by all instances.
    ''' </summary>
    Public Overrides ReadOnly Property AllFieldsList() As System.Collections.Generic.List(Of System.String)
        Get
            Return _AllFieldsList
        End Get
    End Property

    Public Overrides ReadOnly Property FieldDbTypes() As System.Collections.Generic.Dictionary(Of System.String, System.Data.DbType)
        Get
            Return _FieldDbTypes
        End Get
    End Property

    Public Overrides ReadOnly Property FieldEnums() As VelmeNex.ZennoRia.Business.BusinessLayerFieldEnumDictionary
        Get
            Return _FieldEnums
        End Get
    End Property

    Public Overrides ReadOnly Property FieldLengths() As System.Collections.Generic.Dictionary(Of System.String, System.Int32)
        Get
            Return _FieldLengths
        End Get
    End Property

    Public Overrides ReadOnly Property FieldNativeDbTypes() As System.Collections.Generic.Dictionary(Of System.String, System.Int32)
        Get
            Return _FieldNativeDbTypes
        End Get
    End Property

    Public Overrides ReadOnly Property FieldPermissionKeys() As System.Collections.Generic.Dictionary(Of System.String, System.String)
        Get
            Return _FieldPermissionKeys
        End Get
    End Property

#End Region

#Region " Business Layer Fields "
    <System.ComponentModel.Browsable(False), _
    VelmeNex.ZennoRia.UI.Windows.Forms.BusinessFieldDisplayInEditor(), _
        System.ComponentModel.Description("Primary Key"), _
        System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property mtp_pk() As System.Int32
        Get
            ' Unlike the code page getters, this one does not map DBNull to a default, so the cell
            ' must hold an Int32 value.
            Return CType(CurrentRow("mtp_pk"), System.Int32)
        End Get
        Set(ByVal oValue As System.Int32)
            ' The write goes straight into the current row's cell. No validation happens here;
            ' rules run later through the CheckRulesOnCurrentRow handler.
            CurrentRow("mtp_pk") = oValue
        End Set
    End Property
    <System.ComponentModel.Browsable(False), _
    VelmeNex.ZennoRia.UI.Windows.Forms.BusinessFieldDisplayInEditor(), _
        System.ComponentModel.Description("Message Project Key"), _
        System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property mtp_prj_pk() As System.Int32
        Get
            Return CType(CurrentRow("mtp_prj_pk"), System.Int32)
        End Get
        Set(ByVal oValue As System.Int32)
            CurrentRow("mtp_prj_pk") = oValue
        End Set
    End Property
    <System.ComponentModel.Browsable(False), _
    VelmeNex.ZennoRia.UI.Windows.Forms.BusinessFieldDisplayInEditor(), _
        System.ComponentModel.Description("Translation Project Title"), _
        System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property mtp_title() As System.String
        Get
            ' The title is read with a plain cast and has no DBNull handling.
            Return CType(CurrentRow("mtp_title"), System.String)
        End Get
        Set(ByVal oValue As System.String)
            CurrentRow("mtp_title") = oValue
        End Set
    End Property
    <System.ComponentModel.Browsable(False), _
    VelmeNex.ZennoRia.UI.Windows.Forms.BusinessFieldDisplayInEditor(), _
        System.ComponentModel.Description("Language From Code Page"), _
        System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property mtp_fromcodepage() As System.Int32
        Get
            Dim oValue As System.Object
            oValue = CurrentRow("mtp_fromcodepage")
            ' A DBNull cell reads as 0, so a row whose code page was never set still yields a
            ' number. The business rule below relies on that.
            If oValue Is System.DBNull.Value Then
                Return 0
            Else
                Return CType(oValue, System.Int32)
            End If
        End Get
        Set(ByVal oValue As System.Int32)
            CurrentRow("mtp_fromcodepage") = oValue
        End Set
    End Property
    <System.ComponentModel.Browsable(False), _
    VelmeNex.ZennoRia.UI.Windows.Forms.BusinessFieldDisplayInEditor(), _
        System.ComponentModel.Description("Langauge To Code Page"), _
        System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property mtp_tocodepage() As System.Int32
        Get
            Dim oValue As System.Object
            oValue = CurrentRow("mtp_tocodepage")
            ' The same DBNull-to-0 mapping as mtp_fromcodepage. If both cells are DBNull, both
            ' getters return 0 and the equality rule fires.
            If oValue Is System.DBNull.Value Then
                Return 0
            Else
                Return CType(oValue, System.Int32)
            End If
        End Get
        Set(ByVal oValue As System.Int32)
            CurrentRow("mtp_tocodepage") = oValue
        End Set
    End Property
    <System.ComponentModel.Browsable(False), _
    VelmeNex.ZennoRia.UI.Windows.Forms.BusinessFieldDisplayInEditor(), _
        System.ComponentModel.Description("Time Stamp"), _
        System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property mtp_created() As System.DateTime
        Get
            ' The getter has no DBNull check. On new rows the value comes from the
            ' SetDefaultValues handler, which sets it to the current time.
            Return CType(CurrentRow("mtp_created"), System.DateTime)
        End Get
        Set(ByVal oValue As System.DateTime)
            CurrentRow("mtp_created") = oValue
        End Set
    End Property
#End Region

#Region " VelmeNex.ZennoRia.CheckFieldSecurityDelegate "
    Public Overrides Function GetFieldEnumType() As System.Type
        ' Tells the base layer which enum names this class's fields, so it can convert between
        ' names and enum values.
        Return GetType(MessageTranslationProjectsBO.MessageTranslationProjectsBOFieldNames)
    End Function

    Protected Overrides Function CreateNewFieldSecurityEventArgs(ByVal Field As System.Enum, ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As VelmeNex.ZennoRia.Security.PermissionInfo) As VelmeNex.ZennoRia.Business.CheckFieldSecurityEventArgsBase
        ' Builds event arguments that are generic over this class's field enum, so handlers of the
        ' shadowing event get typed fields.
        Return New VelmeNex.ZennoRia.Business.CheckFieldSecurityEventArgs(Of MessageTranslationProjectsBO.MessageTranslationProjectsBOFieldNames)(Field, CustomField, PermissionKey, Perm)
    End Function
    ''' <summary>
    ''' This event shadows the base event of the same name. Handlers must subscribe through a
    ''' reference typed as this class to receive these typed arguments.
    ''' </summary>
    Public Shadows Event CheckFieldSecurity(ByVal sender As Object, ByVal e As VelmeNex.ZennoRia.Business.CheckFieldSecurityEventArgs(Of MessageTranslationProjectsBO.MessageTranslationProjectsBOFieldNames))

    Protected Overrides Sub OnCheckFieldSecurity(ByVal e As VelmeNex.ZennoRia.Business.CheckFieldSecurityEventArgsBase)
        ' The cast succeeds for arguments built by CreateNewFieldSecurityEventArgs above.
        ' Arguments of any other type would throw InvalidCastException here.
        RaiseEvent CheckFieldSecurity(Me, CType(e, VelmeNex.ZennoRia.Business.CheckFieldSecurityEventArgs(Of MessageTranslationProjectsBO.MessageTranslationProjectsBOFieldNames)))
    End Sub

#End Region

#Region " Property Descriptor Access "
    Protected Overrides ReadOnly Property AreCustomDescriptorsEvaluated() As Boolean
        Get
            ' Reading this property returns the flag as it was and marks it evaluated. The first
            ' read for the whole class gets False and every later read gets True, whichever
            ' instance asks.
            Dim llReturn As Boolean = _AreCustomDescriptorsEvaluated
            _AreCustomDescriptorsEvaluated = True
            Return llReturn
        End Get
    End Property

    Protected Overrides ReadOnly Property PropertyDescriptors() As VelmeNex.ZennoRia.Business.PropertyDescriptorDictionary
        Get
            Return _PropertyDescriptors
        End Get
    End Property
#End Region

#Region " Event Handlers "
    Private Sub AddHandlers()
        ' Both handlers are attached once per constructor call. Since each constructor calls this
        ' method exactly once, each instance has one subscription per event.
        AddHandler Me.CheckRulesOnCurrentRow, AddressOf MessageTranslationProjects_CheckRulesOnCurrentRow
        AddHandler Me.SetDefaultValues, AddressOf MessageTranslationProjects_SetDefaultValues
    End Sub

#End Region

#Region " Methods "
    ''' <summary>
    ''' Loads every row of the table, sorted by title, through the base FillDataTable method.
    ''' </summary>
    Public Sub FillAll()
        'return all records ordered by field title
        FillDataTable("SELECT * FROM messagetranslationprojects ORDER BY mtp_title")
    End Sub

#End Region

#Region " Business Rules "
    Private Sub MessageTranslationProjects_CheckRulesOnCurrentRow(ByVal e As VelmeNex.ZennoRia.Business.CheckRulesEventArgs)
        ' Both getters map DBNull to 0. For example, from 0 and to 0 (both unset) count as equal,
        ' and so do from 5 and to 5. The same message is attached to both fields so that each can
        ' show the error.
        If Me.mtp_fromcodepage = Me.mtp_tocodepage Then
            AddBrokenRule(MessageTranslationProjectsBOFieldNames.mtp_tocodepage, "The From and To languages cannot be the same.")
            AddBrokenRule(MessageTranslationProjectsBOFieldNames.mtp_fromcodepage, "The From and To languages cannot be the same.")
        End If
    End Sub

    Private Sub MessageTranslationProjects_SetDefaultValues()
        ' The time is local, not UTC. The value is written when the base raises SetDefaultValues,
        ' overwriting any earlier value in that row.
        Me.mtp_created = System.DateTime.Now
    End Sub

#End Region

#Region " Property Descriptors "
    ''' <summary>
    ''' Exposes each column as a property descriptor for data binding, dispatching on the field enum
    ''' value it was built with. There is one instance per column, all held in _PropertyDescriptors.
    ''' </summary>
    Private Class FieldDescriptor
        Inherits VelmeNex.ZennoRia.Business.FieldPropertyDescriptor(Of MessageTranslationProjectsBO.MessageTranslationProjectsBOFieldNames)

        ''' <summary>
        ''' Shared by all descriptors of this class. Every descriptor reports the same component
        ''' type.
        ''' </summary>
        Private Shared _ComponentType As Type = GetType(MessageTranslationProjectsBO)

        Public Sub New(ByVal field As MessageTranslationProjectsBO.MessageTranslationProjectsBOFieldNames, ByVal fieldType As Type)
            MyBase.New(field, fieldType)
        End Sub

        Public Overrides Function GetValue(ByVal component As Object) As Object
            ' The component must be a MessageTranslationProjectsBO, or the cast throws
            ' InvalidCastException. Values come through the typed getters, so the code page
            ' DBNull-to-0 mapping applies here as well.
            Select Case Me.Field
                Case MessageTranslationProjectsBOFieldNames.mtp_pk
                    Return CType(component, MessageTranslationProjectsBO).mtp_pk
                Case MessageTranslationProjectsBOFieldNames.mtp_prj_pk
                    Return CType(component, MessageTranslationProjectsBO).mtp_prj_pk
                Case MessageTranslationProjectsBOFieldNames.mtp_title
                    Return CType(component, MessageTranslationProjectsBO).mtp_title
                Case MessageTranslationProjectsBOFieldNames.mtp_fromcodepage
                    Return CType(component, MessageTranslationProjectsBO).mtp_fromcodepage
                Case MessageTranslationProjectsBOFieldNames.mtp_tocodepage
                    Return CType(component, MessageTranslationProjectsBO).mtp_tocodepage
                Case MessageTranslationProjectsBOFieldNames.mtp_created
                    Return CType(component, MessageTranslationProjectsBO).mtp_created
                Case Else
                    ' CUSTOM_FIELD, and any value outside the six columns, ends up here.
                    Throw New VelmeNex.ZennoRia.Business.BusinessLayerException("Field not supported.")
            End Select
        End Function

        Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
            ' The value is converted with CType before it goes through the typed setter. A Nothing
            ' value for a numeric field becomes 0 under Visual Basic conversion rules.
            Select Case Me.Field
                Case MessageTranslationProjectsBOFieldNames.mtp_pk
                    CType(component, MessageTranslationProjectsBO).mtp_pk = CType(value, System.Int32)
                    Exit Sub
                Case MessageTranslationProjectsBOFieldNames.mtp_prj_pk
                    CType(component, MessageTranslationProjectsBO).mtp_prj_pk = CType(value, System.Int32)
                    Exit Sub
                Case MessageTranslationProjectsBOFieldNames.mtp_title
                    CType(component, MessageTranslationProjectsBO).mtp_title = CType(value, System.String)
                    Exit Sub
                Case MessageTranslationProjectsBOFieldNames.mtp_fromcodepage
                    CType(component, MessageTranslationProjectsBO).mtp_fromcodepage = CType(value, System.Int32)
                    Exit Sub
                Case MessageTranslationProjectsBOFieldNames.mtp_tocodepage
                    CType(component, MessageTranslationProjectsBO).mtp_tocodepage = CType(value, System.Int32)
                    Exit Sub
                Case MessageTranslationProjectsBOFieldNames.mtp_created
                    CType(component, MessageTranslationProjectsBO).mtp_created = CType(value, System.DateTime)
                    Exit Sub
                Case Else
                    Throw New VelmeNex.ZennoRia.Business.BusinessLayerException("Field not supported.")
            End Select
        End Sub

        Public Overrides ReadOnly Property ComponentType() As System.Type
            Get
                ' Returns the shared type object for MessageTranslationProjectsBO rather than
                ' calling GetType on each access.
                Return _ComponentType
            End Get
        End Property
    End Class
#End Region

#Region " Enums "
    ''' <summary>
    ''' The members follow the column order, with CUSTOM_FIELD last. CUSTOM_FIELD stands for a field
    ''' outside the table, so it has a _FieldEnums entry but no descriptor, property or column.
    ''' </summary>
    Public Enum MessageTranslationProjectsBOFieldNames
        mtp_pk
        mtp_prj_pk
        mtp_title
        mtp_fromcodepage
        mtp_tocodepage
        mtp_created
        CUSTOM_FIELD
    End Enum

#End Region

End Class
