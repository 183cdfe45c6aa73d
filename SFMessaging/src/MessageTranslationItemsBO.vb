' Maps rows of the dbo.MessageTranslationItems table in the ZennoRia database; each row links a
' message (mti_msg_pk) to a translation project (mti_mtp_pk) and records when the link was
' created. The class hands its base BusinessLayer the table name, schema, key and per-column
' metadata, held in shared collections built once per type, and exposes typed properties that read
' and write the current row. Every constructor runs InitializeComponent, which ties mti_mtp_pk to
' the parent MessageTranslationProjectsBO's mtp_pk, and then AddHandlers, which wires up the
' default-value and row-rule handlers. FieldDescriptor objects, built once in the shared
' constructor, let binding code read and write the four columns by enum value. IsInExistingProject
' runs its own count query through the base ExecuteScalar.
Option Strict On
Option Explicit On
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.UI.Windows.Forms
Imports VelmeNex.ZennoRia.Security
Imports System.ComponentModel
Imports System.Runtime.Serialization

<Serializable()>
Public Class MessageTranslationItemsBO
	Inherits BusinessLayer

#Region " Component Designer generated code "

	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		' The designer container is released only on explicit disposal, while the base Dispose
		' runs in both cases.
		If disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Component Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Component Designer
	'It can be modified using the Component Designer.  Do not modify it
	'using the code editor.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Private Sub InitializeComponent()
		Dim MessageTranslationProjectsBORelationship As VelmeNex.ZennoRia.Business.BusinessParentRelationship = New BusinessParentRelationship

		'
		'MessageTranslationProjectsBORelationship
		MessageTranslationProjectsBORelationship.ForeignKeyField = New String() {"mti_mtp_pk"}
		MessageTranslationProjectsBORelationship.ParentBusinessObjectType = "SFMessaging.MessageTranslationProjectsBO"
		MessageTranslationProjectsBORelationship.ParentPrimaryKeyField = New String() {"mtp_pk"}
		Me.ParentRelationship = MessageTranslationProjectsBORelationship

	End Sub

#End Region

	''' <summary>
	''' Passes straight through to the base; the attributes hide it from the property grid and keep
	''' the designer from writing it into generated code.
	''' </summary>
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public Overrides Property RequiredFields() As RequiredFieldsCollection
		Get
			Return MyBase.RequiredFields
		End Get
		Set(ByVal Value As RequiredFieldsCollection)
			MyBase.RequiredFields = Value
		End Set
	End Property

	''' <summary>
	''' Passes through to the base; InitializeComponent assigns it on every construction.
	''' </summary>
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public Overrides Property ParentRelationship() As IBusinessParentRelationship
		Get
			Return MyBase.ParentRelationship
		End Get
		Set(ByVal Value As IBusinessParentRelationship)
			MyBase.ParentRelationship = Value
		End Set
	End Property

	''' <summary>
	''' Names the same four columns, in the same order, as AllFieldsList, CreateTableSchema and the
	''' field enum, so adding a column means updating each of them together.
	''' </summary>
	Protected Overrides ReadOnly Property AllFieldNames() As String
		Get
			Return "[mti_pk],[mti_mtp_pk],[mti_msg_pk],[mti_created]"
		End Get
	End Property

	Public Overrides ReadOnly Property Database() As String
		Get
			Return "ZennoRia"
		End Get
	End Property

	''' <summary>
	''' One shared array serves every instance, and the property returns it without copying, so
	''' changing its contents changes the key for all instances.
	''' </summary>
	Private Shared _PrimaryKeyFields As String() = New String() {"mti_pk"}
	Public Overrides ReadOnly Property PrimaryKeyFields() As String()
		Get
			Return _PrimaryKeyFields
		End Get
	End Property

	Public Overrides ReadOnly Property TableName() As String
		Get
			Return "MessageTranslationItems"
		End Get
	End Property

	Public Overrides ReadOnly Property TableSchema() As String
		Get
			Return "dbo"
		End Get
	End Property

	''' <summary>
	''' The column types here match FieldDbTypes and the CType casts in the property getters; a
	''' mismatch would make those casts fail at run time.
	''' </summary>
	Protected Overrides Function CreateTableSchema() As DataColumn()
		Return New DataColumn() { _
			New DataColumn("mti_pk", GetType(System.Int32)), _
			New DataColumn("mti_mtp_pk", GetType(System.Int32)), _
			New DataColumn("mti_msg_pk", GetType(System.Int32)), _
			New DataColumn("mti_created", GetType(System.DateTime))}
	End Function

#Region " Field Enums "

	''' <summary>
	''' Values run 0 to 4 in declaration order. CUSTOM_FIELD has no column, property or descriptor;
	''' it appears only in FieldEnums.
	''' </summary>
	Public Enum MessageTranslationItemsBOFieldNames As Integer
		mti_pk
		mti_mtp_pk
		mti_msg_pk
		mti_created
		CUSTOM_FIELD
	End Enum

#End Region

#Region " Add Broken Rule Overrides "

	''' <summary>
	''' These Shadows overloads let code in this class pass the typed enum or a plain name; both
	''' forward to the base unchanged.
	''' </summary>
	Protected Shadows Sub AddBrokenRule(ByVal Field As MessageTranslationItemsBOFieldNames, ByVal ErrorMessage As String)
		MyBase.AddBrokenRule(Field, ErrorMessage)
	End Sub

	Protected Shadows Sub AddBrokenRule(ByVal FieldName As String, ByVal ErrorMessage As String)
		MyBase.AddBrokenRule(FieldName, ErrorMessage)
	End Sub

	Protected Shadows Sub AddBrokenRuleByKey(ByVal Field As MessageTranslationItemsBOFieldNames, ByVal ErrorMessageKey As String)
		MyBase.AddBrokenRuleByKey(Field, ErrorMessageKey)
	End Sub

	Protected Shadows Sub AddBrokenRuleByKey(ByVal FieldName As String, ByVal ErrorMessageKey As String)
		MyBase.AddBrokenRuleByKey(FieldName, ErrorMessageKey)
	End Sub

#End Region

#Region " Metadata "

	Private Shared _AllFieldsList As List(Of String) = New List(Of String)(4) From {
		"mti_pk", 
		"mti_mtp_pk", 
		"mti_msg_pk", 
		"mti_created"}
	Public Overrides ReadOnly Property AllFieldsList() As List(Of String)
		Get
			Return _AllFieldsList
		End Get
	End Property

	Private Shared _FieldDbTypes As Dictionary(Of String, DbType) = New Dictionary(Of String, DbType)(4) From {
		{"mti_pk", DbType.Int32}, 
		{"mti_mtp_pk", DbType.Int32}, 
		{"mti_msg_pk", DbType.Int32}, 
		{"mti_created", DbType.DateTime}}
	Public Overrides ReadOnly Property FieldDbTypes() As Dictionary(Of String, DbType)
		Get
			Return _FieldDbTypes
		End Get
	End Property

	''' <summary>
	''' Capacity is 5 rather than 4 because CUSTOM_FIELD is included alongside the four real
	''' columns.
	''' </summary>
	Private Shared _FieldEnums As BusinessLayerFieldEnumDictionary = New BusinessLayerFieldEnumDictionary(5) From {
		{"mti_pk", MessageTranslationItemsBOFieldNames.mti_pk}, 
		{"mti_mtp_pk", MessageTranslationItemsBOFieldNames.mti_mtp_pk}, 
		{"mti_msg_pk", MessageTranslationItemsBOFieldNames.mti_msg_pk}, 
		{"mti_created", MessageTranslationItemsBOFieldNames.mti_created}, 
		{"CUSTOM_FIELD", MessageTranslationItemsBOFieldNames.CUSTOM_FIELD}}
	Public Overrides ReadOnly Property FieldEnums() As BusinessLayerFieldEnumDictionary
		Get
			Return _FieldEnums
		End Get
	End Property

	''' <summary>
	''' Storage sizes in bytes: 4 for each Int32 key and 8 for the DateTime.
	''' </summary>
	Private Shared _FieldLengths As Dictionary(Of String, Int32) = New Dictionary(Of String, Int32)(4) From {
		{"mti_pk", 4}, 
		{"mti_mtp_pk", 4}, 
		{"mti_msg_pk", 4}, 
		{"mti_created", 8}}
	Public Overrides ReadOnly Property FieldLengths() As Dictionary(Of String, Int32)
		Get
			Return _FieldLengths
		End Get
	End Property

	''' <summary>
	''' The three integer columns share one code and the DateTime column has another, matching the
	''' split in FieldDbTypes.
	''' </summary>
	Private Shared _FieldNativeDbTypes As Dictionary(Of String, Int32) = New Dictionary(Of String, Int32)(4) From {
		{"mti_pk", 8}, 
		{"mti_mtp_pk", 8}, 
		{"mti_msg_pk", 8}, 
		{"mti_created", 4}}
	Public Overrides ReadOnly Property FieldNativeDbTypes() As Dictionary(Of String, Int32)
		Get
			Return _FieldNativeDbTypes
		End Get
	End Property

	''' <summary>
	''' Left empty, so no field carries a permission key.
	''' </summary>
	Private Shared _FieldPermissionKeys As Dictionary(Of String, String) = New Dictionary(Of String, String)(4)
	Public Overrides ReadOnly Property FieldPermissionKeys() As Dictionary(Of String, String)
		Get
			Return _FieldPermissionKeys
		End Get
	End Property

#End Region

#Region " Public Properties "

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	Description("Primary Key"), _
	BusinessFieldDisplayInEditor()> _
	Public Property mti_pk() As System.Int32
		Get
			' The CType cast throws if the current row holds DBNull for this column; the other
			' getters behave the same way.
			Return CType(me.CurrentRow("mti_pk"), System.Int32)
		End Get
		Set(ByVal Value As System.Int32)
			Me.CurrentRow("mti_pk") = Value
		End Set
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	Description("Project Foreign Key"), _
	BusinessFieldDisplayInEditor()> _
	Public Property mti_mtp_pk() As System.Int32
		Get
			Return CType(me.CurrentRow("mti_mtp_pk"), System.Int32)
		End Get
		Set(ByVal Value As System.Int32)
			Me.CurrentRow("mti_mtp_pk") = Value
		End Set
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	Description("Message Foreign Key"), _
	BusinessFieldDisplayInEditor()> _
	Public Property mti_msg_pk() As System.Int32
		Get
			Return CType(me.CurrentRow("mti_msg_pk"), System.Int32)
		End Get
		Set(ByVal Value As System.Int32)
			Me.CurrentRow("mti_msg_pk") = Value
		End Set
	End Property

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	Description("Time Stamp"), _
	BusinessFieldDisplayInEditor()> _
	Public Property mti_created() As System.DateTime
		Get
			' A new row gets this value from MessageTranslationItems_SetDefaultValues.
			Return CType(me.CurrentRow("mti_created"), System.DateTime)
		End Get
		Set(ByVal Value As System.DateTime)
			Me.CurrentRow("mti_created") = Value
		End Set
	End Property

#End Region

#Region " Field Security "

	Public Overrides Function GetFieldEnumType() As System.Type
		Return GetType(MessageTranslationItemsBOFieldNames)
	End Function

	''' <summary>
	''' Builds the typed args so that CheckFieldSecurity handlers receive the field as this class's
	''' enum; OnCheckFieldSecurity casts back to this exact type, so its args have to come from this
	''' factory.
	''' </summary>
	Protected Overrides Function CreateNewFieldSecurityEventArgs(ByVal Field As System.Enum, ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As PermissionInfo) As CheckFieldSecurityEventArgsBase
		Return New CheckFieldSecurityEventArgs(Of MessageTranslationItemsBOFieldNames)(Field, CustomField, PermissionKey, Perm)
	End Function

	''' <summary>
	''' Shadows the base event so handlers get the strongly typed args.
	''' </summary>
	Public Shadows Event CheckFieldSecurity(ByVal sender As Object, ByVal e As CheckFieldSecurityEventArgs(Of MessageTranslationItemsBOFieldNames))

	Protected Overrides Sub OnCheckFieldSecurity(ByVal e As CheckFieldSecurityEventArgsBase)
		RaiseEvent CheckFieldSecurity(Me, CType(e, CheckFieldSecurityEventArgs(Of MessageTranslationItemsBOFieldNames)))
	End Sub


#End Region

#Region " Custom Property Descriptors "

    ''' <summary>
    ''' One descriptor per column. GetValue and SetValue switch on the enum and go through the typed
    ''' properties, so every read or write lands in CurrentRow. CUSTOM_FIELD falls into Case Else
    ''' and throws.
    ''' </summary>
    Private Class FieldDescriptor
        Inherits VelmeNex.ZennoRia.Business.FieldPropertyDescriptor(Of MessageTranslationItemsBOFieldNames)

		Private Shared _ComponentType As Type = GetType(MessageTranslationItemsBO)

		Public Sub New(ByVal field As MessageTranslationItemsBOFieldNames, ByVal fieldType As Type)
			MyBase.New(field, fieldType)
		End Sub

		Public Overrides Function GetValue(ByVal component As Object) As Object
			Select Case Me.Field
				Case MessageTranslationItemsBOFieldNames.mti_pk
					Return CType(component, MessageTranslationItemsBO).mti_pk
				Case MessageTranslationItemsBOFieldNames.mti_mtp_pk
					Return CType(component, MessageTranslationItemsBO).mti_mtp_pk
				Case MessageTranslationItemsBOFieldNames.mti_msg_pk
					Return CType(component, MessageTranslationItemsBO).mti_msg_pk
				Case MessageTranslationItemsBOFieldNames.mti_created
					Return CType(component, MessageTranslationItemsBO).mti_created
				Case Else
					Throw New BusinessLayerException("Field not supported.")
			End Select
		End Function

		Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
			Select Case Me.Field
				Case MessageTranslationItemsBOFieldNames.mti_pk
					' CType converts the incoming object: Nothing becomes 0, and a numeric string
					' such as "12" becomes 12. Values that cannot convert throw.
					CType(component, MessageTranslationItemsBO).mti_pk = CType(value, System.Int32)
				Case MessageTranslationItemsBOFieldNames.mti_mtp_pk
					CType(component, MessageTranslationItemsBO).mti_mtp_pk = CType(value, System.Int32)
				Case MessageTranslationItemsBOFieldNames.mti_msg_pk
					CType(component, MessageTranslationItemsBO).mti_msg_pk = CType(value, System.Int32)
				Case MessageTranslationItemsBOFieldNames.mti_created
					CType(component, MessageTranslationItemsBO).mti_created = CType(value, System.DateTime)
				Case Else
					Throw New BusinessLayerException("Field not supported.")
			End Select
		End Sub

		Public Overrides ReadOnly Property ComponentType() As System.Type
			Get
				Return _ComponentType
			End Get
		End Property
	End Class

	''' <summary>
	''' Reading this property has a side effect. The first read on any instance returns False and
	''' sets the shared flag, and every later read, on any instance, returns True.
	''' </summary>
	Private Shared _AreCustomDescriptorsEvaluated As Boolean = False
	Protected Overrides ReadOnly Property AreCustomDescriptorsEvaluated() As Boolean
		Get
			Dim savedVal As Boolean = _AreCustomDescriptorsEvaluated
			_AreCustomDescriptorsEvaluated = True
			Return savedVal
		End Get
	End Property

    Private Shared _PropertyDescriptors As PropertyDescriptorDictionary

	Protected Overrides ReadOnly Property PropertyDescriptors() As PropertyDescriptorDictionary
		Get
			Return _PropertyDescriptors
		End Get
	End Property

	''' <summary>
	''' Runs once, before the type is first used. It adds four descriptors; 9 is only the starting
	''' capacity. CUSTOM_FIELD gets no descriptor.
	''' </summary>
	Shared Sub New()
		_PropertyDescriptors = New PropertyDescriptorDictionary(9)

		_PropertyDescriptors.Add("mti_pk", New FieldDescriptor(MessageTranslationItemsBOFieldNames.mti_pk, GetType(System.Int32)))
		_PropertyDescriptors.Add("mti_mtp_pk", New FieldDescriptor(MessageTranslationItemsBOFieldNames.mti_mtp_pk, GetType(System.Int32)))
		_PropertyDescriptors.Add("mti_msg_pk", New FieldDescriptor(MessageTranslationItemsBOFieldNames.mti_msg_pk, GetType(System.Int32)))
		_PropertyDescriptors.Add("mti_created", New FieldDescriptor(MessageTranslationItemsBOFieldNames.mti_created, GetType(System.DateTime)))
	End Sub


#End Region

#Region " Constructor "

	<DebuggerNonUserCode()> _
	Public Sub New()
		MyBase.New()

		'This call is required by the Component Designer.
		InitializeComponent()
		' Called once per constructor, after InitializeComponent, so each instance registers each
		' handler exactly once.
		AddHandlers()

	End Sub

	<DebuggerNonUserCode()> _
	Public Sub New(ByVal Container As System.ComponentModel.IContainer)
		MyBase.New()

		'Required for Windows.Form Class Composition Designer support
		Container.Add(Me)

		'This call is required by the Component Designer.
		InitializeComponent()
		AddHandlers()

	End Sub

	''' <summary>
	''' Reruns InitializeComponent and AddHandlers so a deserialized object ends up with the same
	''' parent relationship and handlers as one built with New.
	''' </summary>
	Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		MyBase.New(info, context)

		'This call is required by the Component Designer.
		InitializeComponent()
		AddHandlers()

	End Sub

	Private Sub AddHandlers()
        AddHandler CheckRulesOnCurrentRow, AddressOf MessageTranslationItems_CheckRulesOnCurrentRow
        AddHandler SetDefaultValues, AddressOf MessageTranslationItems_SetDefaultValues
    End Sub

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Example: if message 7 has rows in projects 3 and 5, calling with (7, 3) counts the project 5
    ''' row and returns True. If message 7 is only in project 3, calling with (7, 3) counts 0 and
    ''' returns False.
    ''' </summary>
    Public Function IsInExistingProject(ByVal MessageItemPK As Integer, ByVal ExcludeMessageProjectPK As Integer) As Boolean
        'Returns true if the message already exist in a project other than the supplied project

        Dim cmd As New SqlClient.SqlCommand
        ' Both values are passed as parameters rather than joined into the SQL text. The command
        ' is given no connection here and relies on the base ExecuteScalar to run it.
        cmd.CommandText = "SELECT COUNT(*) FROM MessageTranslationItems WHERE mti_msg_pk = @mti_msg_pk AND mti_mtp_pk != @mti_mtp_pk"
        cmd.Parameters.Add("@mti_msg_pk", SqlDbType.Int)
        cmd.Parameters.Add("@mti_mtp_pk", SqlDbType.Int)
        cmd.Parameters("@mti_msg_pk").Value = MessageItemPK
        cmd.Parameters("@mti_mtp_pk").Value = ExcludeMessageProjectPK

        ' COUNT(*) always returns a number, even when no row matches, so the Integer cast receives
        ' 0 rather than DBNull.
        Return _
            CType(ExecuteScalar(cmd), Integer) > 0
    End Function


#End Region

#Region " CheckRulesField Overrides "

	''' <summary>
	''' Adds no broken rules, so a row passes this check with whatever values it holds.
	''' </summary>
	Private Sub MessageTranslationItems_CheckRulesOnCurrentRow(ByVal e As CheckRulesEventArgs)

	End Sub


#End Region

#Region " SetDefaultValues Overrides "

	''' <summary>
	''' Runs when the base raises SetDefaultValues and stamps the row with the local clock time, not
	''' UTC.
	''' </summary>
	Private Sub MessageTranslationItems_SetDefaultValues()

        mti_created = Date.Now

    End Sub


#End Region

End Class
