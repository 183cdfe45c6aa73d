#Region "Namespace imports..."

Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports System.Data.SqlClient
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.Messaging
Imports VelmeNex.ZennoRia.Security
Imports VelmeNex.ZennoRia.UI.Windows.Forms

#End Region

''' <summary>
''' Business object over dbo.MessageItems in the "ZennoRia" database, keyed by msg_pk. Each
''' row is one message item for a single project and language.
''' </summary>
Public Class MessageItemsBO

	Inherits BusinessLayer

#Region "Create Table Schema Method"

	''' <summary>
	''' Used internally by the DataSet to create its table schema. This method is auto generated.
	''' </summary>
	''' <remarks></remarks>
	Protected Overrides Function CreateTableSchema() As DataColumn()
		' Adding or renaming a column means updating this schema and AllFieldNames. It also
		' requires the typed property, the field enum, both FieldDescriptor Select blocks, and
		' every dictionary filled in the shared constructor.
		Return New DataColumn() {New DataColumn("msg_pk", GetType(Integer)), _
					            New DataColumn("msg_prj_pk", GetType(Integer)), _
					            New DataColumn("msg_Category", GetType(String)), _
					            New DataColumn("msg_type", GetType(Integer)), _
					            New DataColumn("msg_key", GetType(String)), _
					            New DataColumn("msg_language", GetType(Integer)), _
					            New DataColumn("msg_text", GetType(String)), _
					            New DataColumn("msg_event", GetType(Integer)), _
					            New DataColumn("msg_title", GetType(String)), _
					            New DataColumn("msg_function", GetType(Integer)), _
					            New DataColumn("msg_icon", GetType(Integer)), _
					            New DataColumn("msg_timeout", GetType(Integer)), _
					            New DataColumn("msg_sound", GetType(Integer)), _
					            New DataColumn("msg_custombuttons", GetType(String)), _
					            New DataColumn("msg_width", GetType(Integer)), _
					            New DataColumn("msg_height", GetType(Integer)), _
					            New DataColumn("msg_IsTranslated", GetType(Boolean)), _
					            New DataColumn("msg_created", GetType(DateTime)), _
					            New DataColumn("msg_modified", GetType(DateTime)), _
					            New DataColumn("msg_Version", GetType(Integer))}
	End Function

#End Region

	Private Components As System.ComponentModel.IContainer

	Public Sub New()
		MyBase.New()


		InitializeComponent()
	End Sub

	''' <summary>
	''' Container must not be Nothing. The instance is added to it before InitializeComponent
	''' runs.
	''' </summary>
	Public Sub New(ByVal Container As System.ComponentModel.IContainer)
		MyBase.New()

		'Required for Windows.Forms Class Composition Designer support
		Container.Add(Me)

		InitializeComponent()
	End Sub

	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not Components Is Nothing Then
				Components.Dispose()
			End If
		End If

		MyBase.Dispose(disposing)
	End Sub

	Private Sub InitializeComponent()
		Dim RequiredField1 As New VelmeNex.ZennoRia.Business.RequiredField()
		Dim RequiredField2 As New VelmeNex.ZennoRia.Business.RequiredField()
		'
		'RequiredField1
		'
		RequiredField1.FieldName = "msg_key"
		RequiredField1.FieldType = System.Data.SqlDbType.Text
		'
		'RequiredField2
		'
		RequiredField2.FieldName = "msg_text"
		RequiredField2.FieldType = System.Data.SqlDbType.Text
		'
		'MessageItemsBO
		'
		Me.RequiredFields.AddRange(New VelmeNex.ZennoRia.Business.RequiredField() {RequiredField1, RequiredField2})
		Me.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.None

	End Sub

	''' <summary>
	''' Hide this property from the form designer so we can override the behavior.
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<Browsable(False)> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Overrides Property RequiredFields() As VelmeNex.ZennoRia.Business.RequiredFieldsCollection
		Get
			Return MyBase.RequiredFields
		End Get
		Set(ByVal Value As VelmeNex.ZennoRia.Business.RequiredFieldsCollection)
			MyBase.RequiredFields = Value
		End Set
	End Property

	''' <summary>
	''' Hide this property from the form designer so we can override the behavior.
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<Browsable(False)> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Overrides Property ParentRelationship() As VelmeNex.ZennoRia.Business.IBusinessParentRelationship
		Get
			Return MyBase.ParentRelationship
		End Get
		Set(ByVal Value As VelmeNex.ZennoRia.Business.IBusinessParentRelationship)
			MyBase.ParentRelationship = Value
		End Set
	End Property

	''' <summary>
	''' This bracketed list is the column list used in the SELECT statements built below. It
	''' must name the same columns as CreateTableSchema.
	''' </summary>
	Protected Overrides ReadOnly Property AllFieldNames() As String
		Get
			Return "[msg_pk],[msg_prj_pk],[msg_Category],[msg_type],[msg_key],[msg_language],[msg_text],[msg_event],[msg_title],[msg_function],[msg_icon],[msg_timeout],[msg_sound],[msg_custombuttons],[msg_width],[msg_height],[msg_IsTranslated],[msg_created],[msg_modified],[msg_Version]"
		End Get
	End Property

#Region "Abstract method implementations"

	''' <summary>
	''' The name of the database that this business object's table is contained within.
	''' </summary>
	''' <remarks></remarks>
	Public Overrides ReadOnly Property Database() As String
		Get
			Return "ZennoRia"
		End Get
	End Property

	''' <summary>
	''' Returns an array containing the names of the primary key fields.
	''' </summary>
	''' <remarks></remarks>
	Public Overrides ReadOnly Property PrimaryKeyFields() As String()
		Get
			Return _PrimaryKeyFields
		End Get
	End Property

	''' <summary>
	''' Name of the underlying table or view name that this business object represents.
	''' </summary>
	''' <remarks></remarks>
	Public Overrides ReadOnly Property TableName() As String
		Get
			Return "MessageItems"
		End Get
	End Property

	''' <summary>
	''' Schema of the underlying table or view's owner.
	''' </summary>
	''' <remarks></remarks>
	Public Overrides ReadOnly Property TableSchema() As String
		Get
			Return "dbo"
		End Get
	End Property

#End Region

#Region "Add Broken Rule Methods"

	''' <summary>
	''' Add a broken rule to the broken rule collection.
	''' This signature uses the custom field enum value to identify a field.
	''' </summary>
	''' <param name="Field">The enum value of the field.</param>
	''' <param name="ErrorMessage">The error message.</param>
	''' <remarks></remarks>
	Protected Sub AddBrokenRule(ByVal Field As MessageItemsBOFieldNames, ByVal ErrorMessage As String)
		MyBase.AddBrokenRule(Field, ErrorMessage)
	End Sub

	''' <summary>
	''' Add a broken rule to the broken rule collection.
	''' This signature uses the string field name to identify a field. Please note 
	''' that must use the name of the field as a string and NOT a database column name.
	''' </summary>
	''' <param name="FieldName">The object's property name (NOT database column name) for the field</param>
	''' <param name="ErrorMessage">The error message</param>
	''' <remarks></remarks>
	Protected Sub AddBrokenRule(ByVal FieldName As String, ByVal ErrorMessage As String)
		MyBase.AddBrokenRule(FieldName, ErrorMessage)
	End Sub

	''' <summary>
	''' Add a broken rule to the broken rule collection.
	''' This signature uses the custom field enum value to identify a field. This version of AddBrokenRule
	''' looks up the text of the error message in the language translation data using the specified key. 
	''' </summary>
	''' <param name="Field">The enum value of the field.</param>
	''' <param name="ErrorMessageKey">The key of the error message in the translation files that contains the text for this message.</param>
	''' <remarks></remarks>
	Protected Sub AddBrokenRuleByKey(ByVal Field As MessageItemsBOFieldNames, ByVal ErrorMessageKey As String)
		MyBase.AddBrokenRuleByKey(Field, ErrorMessageKey)
	End Sub

	''' <summary>
	''' Add a broken rule to the broken rule collection.
	''' This signature uses the string field name to identify a field. This version of AddBrokenRule
	''' looks up the text of the error message in the language translation data using the specified key. 
	''' </summary>
	''' <param name="FieldName">The name of the property to associate this error with, using the version of the
	''' field name defined in the ignored fields collection (if specified).</param>
	''' <param name="ErrorMessageKey">The key of the error message in the translation files that contains the text for this message.</param>
	''' <remarks></remarks>
	Protected Sub AddBrokenRuleByKey(ByVal FieldName As String, ByVal ErrorMessageKey As String)
		MyBase.AddBrokenRuleByKey(FieldName, ErrorMessageKey)
	End Sub

#End Region

#Region "Field Collection Properties..."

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

	Public Overrides ReadOnly Property FieldLengths() As Dictionary(Of String, Int32)
		Get
			Return _FieldLengths
		End Get
	End Property

	Public Overrides ReadOnly Property FieldNativeDbTypes() As Dictionary(Of String, Int32)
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

#Region "Field Descriptor Collection Fields..."

	Private Shared _PrimaryKeyFields As String() = {"msg_pk"}

#End Region

#Region "Property Declarations..."

	''' <summary>
	''' 
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<Browsable(False)> _
	<BusinessFieldDisplayInEditor()> _
	<Description("Primary Key")> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Property msg_pk() As Integer
		Get
			' A NULL in the column makes CInt throw; no null substitution happens in these
			' getters.
			Return CInt(CurrentRow("msg_pk"))
		End Get
		Set(ByVal Value As Integer)
			CurrentRow("msg_pk") = Value
		End Set
	End Property

	''' <summary>
	''' 
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<Browsable(False)> _
	<BusinessFieldDisplayInEditor()> _
	<Description("Foreign Key")> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Property msg_prj_pk() As Integer
		Get
			Return CInt(CurrentRow("msg_prj_pk"))
		End Get
		Set(ByVal Value As Integer)
			CurrentRow("msg_prj_pk") = Value
		End Set
	End Property

	''' <summary>
	''' 
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<Browsable(False)> _
	<BusinessFieldDisplayInEditor()> _
	<Description("Category")> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Property msg_Category() As String
		Get
			' A NULL in the column makes CStr throw. The same applies to the other string,
			' Boolean and date getters.
			Return CStr(CurrentRow("msg_Category"))
		End Get
		Set(ByVal Value As String)
			CurrentRow("msg_Category") = Value
		End Set
	End Property

	''' <summary>
	''' 
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<Browsable(False)> _
	<BusinessFieldDisplayInEditor()> _
	<Description("Message Type")> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Property msg_type() As MessageItemType
		Get
			' The column holds an Integer, which is exposed as MessageItemType without a range
			' check.
			Return CType(CurrentRow("msg_type"), MessageItemType)
		End Get
		Set(ByVal Value As MessageItemType)
			CurrentRow("msg_type") = Value
		End Set
	End Property

	''' <summary>
	''' 
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<Browsable(False)> _
	<BusinessFieldDisplayInEditor()> _
	<Description("Unique Key")> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Property msg_key() As String
		Get
			Return CStr(CurrentRow("msg_key"))
		End Get
		Set(ByVal Value As String)
			CurrentRow("msg_key") = Value
		End Set
	End Property

	''' <summary>
	''' 
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<Browsable(False)> _
	<BusinessFieldDisplayInEditor()> _
	<Description("Language")> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Property msg_language() As Integer
		Get
			Return CInt(CurrentRow("msg_language"))
		End Get
		Set(ByVal Value As Integer)
			CurrentRow("msg_language") = Value
		End Set
	End Property

	''' <summary>
	''' 
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<Browsable(False)> _
	<BusinessFieldDisplayInEditor()> _
	<Description("Message Text")> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Property msg_text() As String
		Get
			Return CStr(CurrentRow("msg_text"))
		End Get
		Set(ByVal Value As String)
			CurrentRow("msg_text") = Value
		End Set
	End Property

	''' <summary>
	''' 
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<Browsable(False)> _
	<BusinessFieldDisplayInEditor()> _
	<Description("Event ID")> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Property msg_event() As Integer
		Get
			Return CInt(CurrentRow("msg_event"))
		End Get
		Set(ByVal Value As Integer)
			CurrentRow("msg_event") = Value
		End Set
	End Property

	''' <summary>
	''' 
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<Browsable(False)> _
	<BusinessFieldDisplayInEditor()> _
	<Description("Message Title")> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Property msg_title() As String
		Get
			Return CStr(CurrentRow("msg_title"))
		End Get
		Set(ByVal Value As String)
			CurrentRow("msg_title") = Value
		End Set
	End Property

	''' <summary>
	''' 
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<Browsable(False)> _
	<BusinessFieldDisplayInEditor()> _
	<Description("Message Functionality")> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Property msg_function() As Integer
		Get
			Return CInt(CurrentRow("msg_function"))
		End Get
		Set(ByVal Value As Integer)
			CurrentRow("msg_function") = Value
		End Set
	End Property

	''' <summary>
	''' 
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<Browsable(False)> _
	<BusinessFieldDisplayInEditor()> _
	<Description("Icon")> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Property msg_icon() As Integer
		Get
			Return CInt(CurrentRow("msg_icon"))
		End Get
		Set(ByVal Value As Integer)
			CurrentRow("msg_icon") = Value
		End Set
	End Property

	''' <summary>
	''' 
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<Browsable(False)> _
	<BusinessFieldDisplayInEditor()> _
	<Description("Time Out")> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Property msg_timeout() As Integer
		Get
			Return CInt(CurrentRow("msg_timeout"))
		End Get
		Set(ByVal Value As Integer)
			CurrentRow("msg_timeout") = Value
		End Set
	End Property

	''' <summary>
	''' 
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<Browsable(False)> _
	<BusinessFieldDisplayInEditor()> _
	<Description("Sound")> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Property msg_sound() As Integer
		Get
			Return CInt(CurrentRow("msg_sound"))
		End Get
		Set(ByVal Value As Integer)
			CurrentRow("msg_sound") = Value
		End Set
	End Property

	''' <summary>
	''' 
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<Browsable(False)> _
	<BusinessFieldDisplayInEditor()> _
	<Description("Custom Buttons")> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Property msg_custombuttons() As String
		Get
			Return CStr(CurrentRow("msg_custombuttons"))
		End Get
		Set(ByVal Value As String)
			CurrentRow("msg_custombuttons") = Value
		End Set
	End Property

	''' <summary>
	''' Set to 0 for auto size
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<Browsable(False)> _
	<BusinessFieldDisplayInEditor()> _
	<Description("Message Form Width")> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Property msg_width() As Integer
		Get
			Return CInt(CurrentRow("msg_width"))
		End Get
		Set(ByVal Value As Integer)
			CurrentRow("msg_width") = Value
		End Set
	End Property

	''' <summary>
	''' Set to 0 for auto size
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<Browsable(False)> _
	<BusinessFieldDisplayInEditor()> _
	<Description("Message Form Height")> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Property msg_height() As Integer
		Get
			Return CInt(CurrentRow("msg_height"))
		End Get
		Set(ByVal Value As Integer)
			CurrentRow("msg_height") = Value
		End Set
	End Property

	''' <summary>
	''' Is this item translated or not translated?
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<Browsable(False)> _
	<BusinessFieldDisplayInEditor()> _
	<Description("")> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Property msg_IsTranslated() As Boolean
		Get
			Return CBool(CurrentRow("msg_IsTranslated"))
		End Get
		Set(ByVal Value As Boolean)
			CurrentRow("msg_IsTranslated") = Value
		End Set
	End Property

	''' <summary>
	''' Time the row was created
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<Browsable(False)> _
	<BusinessFieldDisplayInEditor()> _
	<Description("Create Time")> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Property msg_created() As Date
		Get
			Return CDate(CurrentRow("msg_created"))
		End Get
		Set(ByVal Value As Date)
			CurrentRow("msg_created") = Value
		End Set
	End Property

	''' <summary>
	''' Time the row was last updated
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<Browsable(False)> _
	<BusinessFieldDisplayInEditor()> _
	<Description("Last Modified Time")> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Property msg_modified() As Date
		Get
			Return CDate(CurrentRow("msg_modified"))
		End Get
		Set(ByVal Value As Date)
			CurrentRow("msg_modified") = Value
		End Set
	End Property

	''' <summary>
	''' Sql row version column
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	<Browsable(False)> _
	<BusinessFieldDisplayInEditor()> _
	<Description("Row version column")> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Property msg_Version() As Integer
		Get
			Return CInt(CurrentRow("msg_Version"))
		End Get
		Set(ByVal Value As Integer)
			CurrentRow("msg_Version") = Value
		End Set
	End Property

#End Region

#Region "MessageItemsBO Enum..."

	''' <summary>
	''' The members follow the column order. CUSTOM_FIELD is last; it appears in _FieldEnums but
	''' has no column, and the descriptor Get and Set throw for it.
	''' </summary>
	Enum MessageItemsBOFieldNames
		msg_pk
		msg_prj_pk
		msg_Category
		msg_type
		msg_key
		msg_language
		msg_text
		msg_event
		msg_title
		msg_function
		msg_icon
		msg_timeout
		msg_sound
		msg_custombuttons
		msg_width
		msg_height
		msg_IsTranslated
		msg_created
		msg_modified
		msg_Version
		CUSTOM_FIELD
	End Enum

	''' <summary>
	''' Return the data type of the MessageItemsBOFieldNames enum.
	''' </summary>
	''' <returns>Type of the enum.</returns>
	''' <remarks></remarks>
	Public Overrides Function GetFieldEnumType() As System.Type
		Return GetType(MessageItemsBOFieldNames)
	End Function

#End Region

#Region "ICustomTypeDescriptor..."

#Region "CheckFieldSecurity..."

	''' <summary>
	''' Creates a new instance of CheckFieldSecurityEventArgs. This method is overriden because
	''' the auto-generated code here in the BO must cast from the enumeration of the class to the
	''' generic object type. If we called the New() method of CheckFieldSecurityEventArgs directly
	''' in this class the enum cast operation would be prohibited.
	''' </summary>
	''' <param name="Field"></param>
	''' <param name="CustomField"></param>
	''' <param name="PermissionKey"></param>
	''' <param name="Perm"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Protected Overrides Function CreateNewFieldSecurityEventArgs(ByVal Field As [Enum], ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As PermissionInfo) As CheckFieldSecurityEventArgsBase
		' Field arrives as [Enum] and is converted here to the typed argument class, so that
		' OnCheckFieldSecurity can cast it back.
		Return New CheckFieldSecurityEventArgs(Of MessageItemsBOFieldNames)(Field, CustomField, PermissionKey, Perm)
	End Function

	Event CheckFieldSecurity(ByVal sender As Object, _
	                         ByVal e As CheckFieldSecurityEventArgs(Of MessageItemsBOFieldNames))

	Protected Overrides Sub OnCheckFieldSecurity(ByVal e As CheckFieldSecurityEventArgsBase)
		' The DirectCast succeeds only for arguments built by CreateNewFieldSecurityEventArgs.
		RaiseEvent CheckFieldSecurity(Me, DirectCast(e, CheckFieldSecurityEventArgs(Of MessageItemsBOFieldNames)))
	End Sub

#End Region

	''' <summary>
	''' Implements the field property descriptor class for the Messages BO class.
	''' </summary>
	''' <remarks></remarks>
	Private Class FieldDescriptor

		Inherits FieldPropertyDescriptor(Of MessageItemsBOFieldNames)

		Private Shared _ComponentType As Type = GetType(MessageItemsBO)

		Public Sub New(ByVal [field] As MessageItemsBOFieldNames, ByVal fieldType As Type)
			MyBase.new([field], fieldType)
		End Sub

		''' <summary>
		''' Returns the generic type of the field.
		''' </summary>
		''' <remarks></remarks>
		Public Overrides ReadOnly Property ComponentType() As System.Type
			Get
				Return _ComponentType
			End Get
		End Property

		''' <summary>
		''' Returns the value of the field from the component.
		''' </summary>
		''' <param name="component">Component to retrieve the value from.</param>
		''' <returns>Field value.</returns>
		''' <remarks></remarks>
		Public Overrides Function GetValue(ByVal component As Object) As Object
			Dim value As Object

			' Any field outside the twenty columns, including CUSTOM_FIELD, throws
			' BusinessLayerException.
			Select Case Field
				Case MessageItemsBOFieldNames.msg_pk
					value = DirectCast(component, MessageItemsBO).msg_pk
				Case MessageItemsBOFieldNames.msg_prj_pk
					value = DirectCast(component, MessageItemsBO).msg_prj_pk
				Case MessageItemsBOFieldNames.msg_Category
					value = DirectCast(component, MessageItemsBO).msg_Category
				Case MessageItemsBOFieldNames.msg_type
					value = DirectCast(component, MessageItemsBO).msg_type
				Case MessageItemsBOFieldNames.msg_key
					value = DirectCast(component, MessageItemsBO).msg_key
				Case MessageItemsBOFieldNames.msg_language
					value = DirectCast(component, MessageItemsBO).msg_language
				Case MessageItemsBOFieldNames.msg_text
					value = DirectCast(component, MessageItemsBO).msg_text
				Case MessageItemsBOFieldNames.msg_event
					value = DirectCast(component, MessageItemsBO).msg_event
				Case MessageItemsBOFieldNames.msg_title
					value = DirectCast(component, MessageItemsBO).msg_title
				Case MessageItemsBOFieldNames.msg_function
					value = DirectCast(component, MessageItemsBO).msg_function
				Case MessageItemsBOFieldNames.msg_icon
					value = DirectCast(component, MessageItemsBO).msg_icon
				Case MessageItemsBOFieldNames.msg_timeout
					value = DirectCast(component, MessageItemsBO).msg_timeout
				Case MessageItemsBOFieldNames.msg_sound
					value = DirectCast(component, MessageItemsBO).msg_sound
				Case MessageItemsBOFieldNames.msg_custombuttons
					value = DirectCast(component, MessageItemsBO).msg_custombuttons
				Case MessageItemsBOFieldNames.msg_width
					value = DirectCast(component, MessageItemsBO).msg_width
				Case MessageItemsBOFieldNames.msg_height
					value = DirectCast(component, MessageItemsBO).msg_height
				Case MessageItemsBOFieldNames.msg_IsTranslated
					value = DirectCast(component, MessageItemsBO).msg_IsTranslated
				Case MessageItemsBOFieldNames.msg_created
					value = DirectCast(component, MessageItemsBO).msg_created
				Case MessageItemsBOFieldNames.msg_modified
					value = DirectCast(component, MessageItemsBO).msg_modified
				Case MessageItemsBOFieldNames.msg_Version
					value = DirectCast(component, MessageItemsBO).msg_Version
				Case Else
					Throw New BusinessLayerException("Field not supported.")
			End Select

			Return value
		End Function

		''' <summary>
		''' Sets the value of the field on the component.
		''' </summary>
		''' <param name="component">The component to set the value on.</param>
		''' <param name="value">The value to set.</param>
		''' <remarks></remarks>
		Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
			' Values are converted with CInt, CStr, CBool, CDate or CType. A value that cannot
			' convert to the field's type throws.
			Select Case Field
				Case MessageItemsBOFieldNames.msg_pk
					DirectCast(component, MessageItemsBO).msg_pk = CInt(value)
				Case MessageItemsBOFieldNames.msg_prj_pk
					DirectCast(component, MessageItemsBO).msg_prj_pk = CInt(value)
				Case MessageItemsBOFieldNames.msg_Category
					DirectCast(component, MessageItemsBO).msg_Category = CStr(value)
				Case MessageItemsBOFieldNames.msg_type
					DirectCast(component, MessageItemsBO).msg_type = CType(value, MessageItemType)
				Case MessageItemsBOFieldNames.msg_key
					DirectCast(component, MessageItemsBO).msg_key = CStr(value)
				Case MessageItemsBOFieldNames.msg_language
					DirectCast(component, MessageItemsBO).msg_language = CInt(value)
				Case MessageItemsBOFieldNames.msg_text
					DirectCast(component, MessageItemsBO).msg_text = CStr(value)
				Case MessageItemsBOFieldNames.msg_event
					DirectCast(component, MessageItemsBO).msg_event = CInt(value)
				Case MessageItemsBOFieldNames.msg_title
					DirectCast(component, MessageItemsBO).msg_title = CStr(value)
				Case MessageItemsBOFieldNames.msg_function
					DirectCast(component, MessageItemsBO).msg_function = CInt(value)
				Case MessageItemsBOFieldNames.msg_icon
					DirectCast(component, MessageItemsBO).msg_icon = CInt(value)
				Case MessageItemsBOFieldNames.msg_timeout
					DirectCast(component, MessageItemsBO).msg_timeout = CInt(value)
				Case MessageItemsBOFieldNames.msg_sound
					DirectCast(component, MessageItemsBO).msg_sound = CInt(value)
				Case MessageItemsBOFieldNames.msg_custombuttons
					DirectCast(component, MessageItemsBO).msg_custombuttons = CStr(value)
				Case MessageItemsBOFieldNames.msg_width
					DirectCast(component, MessageItemsBO).msg_width = CInt(value)
				Case MessageItemsBOFieldNames.msg_height
					DirectCast(component, MessageItemsBO).msg_height = CInt(value)
				Case MessageItemsBOFieldNames.msg_IsTranslated
					DirectCast(component, MessageItemsBO).msg_IsTranslated = CBool(value)
				Case MessageItemsBOFieldNames.msg_created
					DirectCast(component, MessageItemsBO).msg_created = CDate(value)
				Case MessageItemsBOFieldNames.msg_modified
					DirectCast(component, MessageItemsBO).msg_modified = CDate(value)
				Case MessageItemsBOFieldNames.msg_Version
					DirectCast(component, MessageItemsBO).msg_Version = CInt(value)
				Case Else
					Throw New BusinessLayerException("Field not supported.")
			End Select
		End Sub

	End Class

#End Region

	Private Shared _AllFieldsList As List(Of String)
	Private Shared _FieldDbTypes As Dictionary(Of String, DbType)
	Private Shared _FieldEnums As BusinessLayerFieldEnumDictionary
	Private Shared _FieldLengths As Dictionary(Of String, Int32)
	Private Shared _FieldNativeDbTypes As Dictionary(Of String, Int32)
	Private Shared _FieldPermissionKeys As Dictionary(Of String, String)
	Private Shared _AreCustomDescriptorsEvaluated As Boolean = False
	Private Shared _PropertyDescriptors As PropertyDescriptorDictionary

	''' <summary>
	''' Runs once per process. It builds field metadata that every instance shares and none of
	''' them may modify. The constructor sizes are only initial capacities.
	''' </summary>
	Shared Sub New()


		'Instantiate the property descriptors.
		_PropertyDescriptors = New PropertyDescriptorDictionary(25)

		_PropertyDescriptors.Add("msg_pk", New FieldDescriptor(MessageItemsBOFieldNames.msg_pk, GetType(Integer)))
		_PropertyDescriptors.Add("msg_prj_pk", New FieldDescriptor(MessageItemsBOFieldNames.msg_prj_pk, GetType(Integer)))
		_PropertyDescriptors.Add("msg_Category", New FieldDescriptor(MessageItemsBOFieldNames.msg_Category, GetType(String)))
		_PropertyDescriptors.Add("msg_type", New FieldDescriptor(MessageItemsBOFieldNames.msg_type, GetType(MessageItemType)))
		_PropertyDescriptors.Add("msg_key", New FieldDescriptor(MessageItemsBOFieldNames.msg_key, GetType(String)))
		_PropertyDescriptors.Add("msg_language", New FieldDescriptor(MessageItemsBOFieldNames.msg_language, GetType(Integer)))
		_PropertyDescriptors.Add("msg_text", New FieldDescriptor(MessageItemsBOFieldNames.msg_text, GetType(String)))
		_PropertyDescriptors.Add("msg_event", New FieldDescriptor(MessageItemsBOFieldNames.msg_event, GetType(Integer)))
		_PropertyDescriptors.Add("msg_title", New FieldDescriptor(MessageItemsBOFieldNames.msg_title, GetType(String)))
		_PropertyDescriptors.Add("msg_function", New FieldDescriptor(MessageItemsBOFieldNames.msg_function, GetType(Integer)))
		_PropertyDescriptors.Add("msg_icon", New FieldDescriptor(MessageItemsBOFieldNames.msg_icon, GetType(Integer)))
		_PropertyDescriptors.Add("msg_timeout", New FieldDescriptor(MessageItemsBOFieldNames.msg_timeout, GetType(Integer)))
		_PropertyDescriptors.Add("msg_sound", New FieldDescriptor(MessageItemsBOFieldNames.msg_sound, GetType(Integer)))
		_PropertyDescriptors.Add("msg_custombuttons", New FieldDescriptor(MessageItemsBOFieldNames.msg_custombuttons, GetType(String)))
		_PropertyDescriptors.Add("msg_width", New FieldDescriptor(MessageItemsBOFieldNames.msg_width, GetType(Integer)))
		_PropertyDescriptors.Add("msg_height", New FieldDescriptor(MessageItemsBOFieldNames.msg_height, GetType(Integer)))
		_PropertyDescriptors.Add("msg_IsTranslated", New FieldDescriptor(MessageItemsBOFieldNames.msg_IsTranslated, GetType(Boolean)))
		_PropertyDescriptors.Add("msg_created", New FieldDescriptor(MessageItemsBOFieldNames.msg_created, GetType(DateTime)))
		_PropertyDescriptors.Add("msg_modified", New FieldDescriptor(MessageItemsBOFieldNames.msg_modified, GetType(DateTime)))
		_PropertyDescriptors.Add("msg_Version", New FieldDescriptor(MessageItemsBOFieldNames.msg_Version, GetType(Integer)))


		'Instantiate the fields list collection class.
		_AllFieldsList = New List(Of String)(20)

		'Add field names to collection.
		_AllFieldsList.Add("msg_pk")
		_AllFieldsList.Add("msg_prj_pk")
		_AllFieldsList.Add("msg_Category")
		_AllFieldsList.Add("msg_type")
		_AllFieldsList.Add("msg_key")
		_AllFieldsList.Add("msg_language")
		_AllFieldsList.Add("msg_text")
		_AllFieldsList.Add("msg_event")
		_AllFieldsList.Add("msg_title")
		_AllFieldsList.Add("msg_function")
		_AllFieldsList.Add("msg_icon")
		_AllFieldsList.Add("msg_timeout")
		_AllFieldsList.Add("msg_sound")
		_AllFieldsList.Add("msg_custombuttons")
		_AllFieldsList.Add("msg_width")
		_AllFieldsList.Add("msg_height")
		_AllFieldsList.Add("msg_IsTranslated")
		_AllFieldsList.Add("msg_created")
		_AllFieldsList.Add("msg_modified")
		_AllFieldsList.Add("msg_Version")


		'Instantiate a new dictionary array to store field names and their
		'associated ADO.NET database types.
		_FieldDbTypes = New Dictionary(Of String, DbType)(20)

		'Populate the dictionary array with field names and their associated types.
		_FieldDbTypes.Add("msg_pk", DbType.Int32)
		_FieldDbTypes.Add("msg_prj_pk", DbType.Int32)
		_FieldDbTypes.Add("msg_Category", DbType.String)
		_FieldDbTypes.Add("msg_type", DbType.Int32)
		_FieldDbTypes.Add("msg_key", DbType.String)
		_FieldDbTypes.Add("msg_language", DbType.Int32)
		_FieldDbTypes.Add("msg_text", DbType.String)
		_FieldDbTypes.Add("msg_event", DbType.Int32)
		_FieldDbTypes.Add("msg_title", DbType.String)
		_FieldDbTypes.Add("msg_function", DbType.Int32)
		_FieldDbTypes.Add("msg_icon", DbType.Int32)
		_FieldDbTypes.Add("msg_timeout", DbType.Int32)
		_FieldDbTypes.Add("msg_sound", DbType.Int32)
		_FieldDbTypes.Add("msg_custombuttons", DbType.String)
		_FieldDbTypes.Add("msg_width", DbType.Int32)
		_FieldDbTypes.Add("msg_height", DbType.Int32)
		_FieldDbTypes.Add("msg_IsTranslated", DbType.Boolean)
		_FieldDbTypes.Add("msg_created", DbType.DateTime)
		_FieldDbTypes.Add("msg_modified", DbType.DateTime)
		_FieldDbTypes.Add("msg_Version", DbType.Int32)


		'Instantiate a new dictionary array to store field names and their
		'associated BO enumeration value.
		_FieldEnums = New BusinessLayerFieldEnumDictionary(21)

		'Populate the dictionary array with field names and their associated 
		'BO enumeration values.
		_FieldEnums.Add("msg_pk", MessageItemsBOFieldNames.msg_pk)
		_FieldEnums.Add("msg_prj_pk", MessageItemsBOFieldNames.msg_prj_pk)
		_FieldEnums.Add("msg_Category", MessageItemsBOFieldNames.msg_Category)
		_FieldEnums.Add("msg_type", MessageItemsBOFieldNames.msg_type)
		_FieldEnums.Add("msg_key", MessageItemsBOFieldNames.msg_key)
		_FieldEnums.Add("msg_language", MessageItemsBOFieldNames.msg_language)
		_FieldEnums.Add("msg_text", MessageItemsBOFieldNames.msg_text)
		_FieldEnums.Add("msg_event", MessageItemsBOFieldNames.msg_event)
		_FieldEnums.Add("msg_title", MessageItemsBOFieldNames.msg_title)
		_FieldEnums.Add("msg_function", MessageItemsBOFieldNames.msg_function)
		_FieldEnums.Add("msg_icon", MessageItemsBOFieldNames.msg_icon)
		_FieldEnums.Add("msg_timeout", MessageItemsBOFieldNames.msg_timeout)
		_FieldEnums.Add("msg_sound", MessageItemsBOFieldNames.msg_sound)
		_FieldEnums.Add("msg_custombuttons", MessageItemsBOFieldNames.msg_custombuttons)
		_FieldEnums.Add("msg_width", MessageItemsBOFieldNames.msg_width)
		_FieldEnums.Add("msg_height", MessageItemsBOFieldNames.msg_height)
		_FieldEnums.Add("msg_IsTranslated", MessageItemsBOFieldNames.msg_IsTranslated)
		_FieldEnums.Add("msg_created", MessageItemsBOFieldNames.msg_created)
		_FieldEnums.Add("msg_modified", MessageItemsBOFieldNames.msg_modified)
		_FieldEnums.Add("msg_Version", MessageItemsBOFieldNames.msg_Version)
		_FieldEnums.Add("CUSTOM_FIELD", MessageItemsBOFieldNames.CUSTOM_FIELD)


		'Instantiate a new dictionary array to store field lengths
		_FieldLengths = New Dictionary(Of String, Int32)(20)

		'Populate the dictionary array with field names and their associated length.
		_FieldLengths.Add("msg_pk", 4)
		_FieldLengths.Add("msg_prj_pk", 4)
		_FieldLengths.Add("msg_Category", -1)
		_FieldLengths.Add("msg_type", 4)
		_FieldLengths.Add("msg_key", 255)
		_FieldLengths.Add("msg_language", 4)
		_FieldLengths.Add("msg_text", -1)
		_FieldLengths.Add("msg_event", 4)
		_FieldLengths.Add("msg_title", 255)
		_FieldLengths.Add("msg_function", 4)
		_FieldLengths.Add("msg_icon", 4)
		_FieldLengths.Add("msg_timeout", 4)
		_FieldLengths.Add("msg_sound", 4)
		_FieldLengths.Add("msg_custombuttons", -1)
		_FieldLengths.Add("msg_width", 4)
		_FieldLengths.Add("msg_height", 4)
		_FieldLengths.Add("msg_IsTranslated", 1)
		_FieldLengths.Add("msg_created", 8)
		_FieldLengths.Add("msg_modified", 8)
		_FieldLengths.Add("msg_Version", 4)


		'Instantiate a new dictionary array to store field names and their
		'associated UDT database types (defined in the Visual Studio Server Explorer).
		_FieldNativeDbTypes = New Dictionary(Of String, Int32)(20)

		'Populate the dictionary array with field names and their associated types.
		_FieldNativeDbTypes.Add("msg_pk", 8)
		_FieldNativeDbTypes.Add("msg_prj_pk", 8)
		_FieldNativeDbTypes.Add("msg_Category", 12)
		_FieldNativeDbTypes.Add("msg_type", 8)
		_FieldNativeDbTypes.Add("msg_key", 12)
		_FieldNativeDbTypes.Add("msg_language", 8)
		_FieldNativeDbTypes.Add("msg_text", 12)
		_FieldNativeDbTypes.Add("msg_event", 8)
		_FieldNativeDbTypes.Add("msg_title", 12)
		_FieldNativeDbTypes.Add("msg_function", 8)
		_FieldNativeDbTypes.Add("msg_icon", 8)
		_FieldNativeDbTypes.Add("msg_timeout", 8)
		_FieldNativeDbTypes.Add("msg_sound", 8)
		_FieldNativeDbTypes.Add("msg_custombuttons", 12)
		_FieldNativeDbTypes.Add("msg_width", 8)
		_FieldNativeDbTypes.Add("msg_height", 8)
		_FieldNativeDbTypes.Add("msg_IsTranslated", 2)
		_FieldNativeDbTypes.Add("msg_created", 4)
		_FieldNativeDbTypes.Add("msg_modified", 4)
		_FieldNativeDbTypes.Add("msg_Version", 8)


		' No entries are added, so no field carries a permission key.
		_FieldPermissionKeys = New Dictionary(Of String, String)(20)

	End Sub

#Region "Implementation Methods..."

	''' <summary>
	''' Implements the code required to cause the custom descriptor fields to be
	''' populated once at runtime. This method is generated by Code Smith because
	''' we no longer have any custom properties in the property descriptor collection.
	''' </summary>
	''' <value>True indicating they were already evaluated, false indicating they were not.</value>
	''' <remarks></remarks>
	Protected Overrides ReadOnly Property AreCustomDescriptorsEvaluated() As Boolean
		Get
			' Reading this property also sets the flag, so only the first read in the process
			' returns False and every later read returns True. The flag is Shared, so all
			' instances share that single first read.
			Dim Evaluated As Boolean = _AreCustomDescriptorsEvaluated
			_AreCustomDescriptorsEvaluated = True
			Return Evaluated
		End Get
	End Property

	''' <summary>
	''' Implements the code required to return the property descriptors.
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	Protected Overrides ReadOnly Property PropertyDescriptors() As PropertyDescriptorDictionary
		Get
			Return _PropertyDescriptors
		End Get
	End Property

#End Region

	''' <summary>
	''' Loads every item in the project, across all languages and types.
	''' </summary>
	Public Sub FillAll(ByVal MessageProjectPK As Integer)
		Dim Command As New SqlCommand("SELECT * FROM dbo.MessageItems WHERE msg_prj_pk = @primaryKey")
		Command.Parameters.Add("@primaryKey", SqlDbType.Int).Value = MessageProjectPK
		FillDataTable(Command)
	End Sub

	''' <summary>
	''' Loads one project restricted to a single language.
	''' </summary>
	Public Sub FillAll(ByVal MessageProjectPK As Integer, ByVal CodePage As Integer)
		Dim cmd As New SqlClient.SqlCommand()

		cmd.CommandText = "SELECT " & AllFieldNames & " FROM " & TableNameAndSchema & " WHERE msg_prj_pk = @msg_prj_pk AND msg_language = @msg_language"
		cmd.Parameters.Add("@msg_prj_pk", SqlDbType.Int)
		cmd.Parameters.Add("@msg_language", SqlDbType.Int)
		cmd.Parameters("@msg_prj_pk").Value = MessageProjectPK
		cmd.Parameters("@msg_language").Value = CodePage

		Me.FillDataTable(cmd)
	End Sub
	Public Sub FillAll(ByVal MessageProjectPK As Integer, ByVal ItemType As MessageItemType, ByVal TitleFilter As String)
		' A title that is empty or only whitespace means no title filter, so every title of
		' the item type is returned. A non-blank title is matched exactly as given, without
		' trimming.
		If TitleFilter.Trim().Length > 0 Then
			Dim cmd As New SqlCommand()

			cmd.Parameters.Add("@msg_title", SqlDbType.VarChar)
			cmd.CommandText = "SELECT " & AllFieldNames & " FROM " & TableNameAndSchema & " WHERE msg_prj_pk=" & MessageProjectPK.ToString() & " AND msg_title = @msg_title AND msg_type=" & CInt(ItemType).ToString()
			cmd.Parameters("@msg_title").Value = TitleFilter

			FillDataTable(cmd)
		Else
			FillDataTable("SELECT " & AllFieldNames & " FROM " & TableNameAndSchema & " WHERE msg_prj_pk=" & MessageProjectPK.ToString() & " AND msg_type=" & CInt(ItemType).ToString())
		End If
	End Sub
''' <summary>
''' This overload and the title overload differ only in the type of the third argument. An
''' Integer selects this one and a String selects the title filter.
''' </summary>
Public Sub FillAll(ByVal MessageProjectPK As Integer, ByVal ItemType As MessageItemType, ByVal LocaleID As Integer)
	Dim cmd As New SqlCommand()

	cmd.CommandText = "SELECT * FROM " & TableNameAndSchema & " WHERE msg_prj_pk = @msg_prj_pk AND msg_language = @msg_language AND msg_type = @msg_type"
	cmd.Parameters.Add("@msg_prj_pk", SqlDbType.Int)
	cmd.Parameters.Add("@msg_language", SqlDbType.Int)
	cmd.Parameters.Add("@msg_type", SqlDbType.Int)
	cmd.Parameters("@msg_prj_pk").Value = MessageProjectPK
	cmd.Parameters("@msg_language").Value = LocaleID
	cmd.Parameters("@msg_type").Value = CInt(ItemType)

	FillDataTable(cmd)
End Sub
''' <summary>
''' Same rule as the three-argument title overload: a blank title drops the title filter, but
''' the language filter still applies.
''' </summary>
Public Sub FillAll(ByVal MessageProjectPK As Integer, ByVal ItemType As MessageItemType, ByVal TitleFilter As String, ByVal LanguageCodePage As Integer)
		If TitleFilter.Trim.Length > 0 Then
			Dim cmd As New SqlCommand()

			cmd.Parameters.Add("@msg_title", SqlDbType.VarChar)
			cmd.CommandText = "SELECT " & AllFieldNames & " FROM " & TableNameAndSchema & " WHERE msg_prj_pk=" & MessageProjectPK.ToString() & " AND msg_title = @msg_title" & " AND msg_type=" & CInt(ItemType).ToString & " AND msg_language=" & LanguageCodePage.ToString
			cmd.Parameters("@msg_title").Value = TitleFilter

			FillDataTable(cmd)
		Else
			FillDataTable("SELECT " & AllFieldNames & " FROM " & TableNameAndSchema & " WHERE msg_prj_pk=" & MessageProjectPK.ToString() & " AND msg_type=" & CInt(ItemType).ToString & " AND msg_language=" & LanguageCodePage.ToString)
		End If
	End Sub

	''' <summary>
	''' The query selects only msg_title, so that is the only field filled from the database for
	''' these rows.
	''' </summary>
	Public Sub FillDistinctApplicationTitles(ByVal MessageProjectPK As Integer, ByVal ItemType As MessageItemType)
		FillDataTable("SELECT DISTINCT msg_title FROM " & TableNameAndSchema & " WHERE msg_prj_pk=" & MessageProjectPK.ToString() & " AND msg_type=" & CInt(ItemType).ToString() & " ORDER BY msg_title")
	End Sub

	''' <summary>
	''' SQL Server's LEN ignores trailing spaces and returns NULL for NULL. As a result, empty,
	''' all-space and NULL categories are all left out.
	''' </summary>
	Public Sub FillDistinctCategories(ByVal MessageProjectPK As Integer, ByVal ItemType As MessageItemType)
		Dim command As New SqlCommand("SELECT DISTINCT msg_category FROM " & TableNameAndSchema _
			& " WHERE LEN(msg_Category) > 0 AND msg_prj_pk= @projectPk" _
			& " AND msg_type= @messageType ORDER BY msg_category")

		command.Parameters.Add("@projectPk", SqlDbType.Int).Value = MessageProjectPK
		command.Parameters.Add("@messageType", SqlDbType.Int).Value = ItemType

		FillDataTable(command)
	End Sub

	''' <summary>
	''' Fills this object with whatever rows the stored procedure returns for the given
	''' translation project.
	''' </summary>
	Public Sub FillWithUntranslatedByMatchingSameText(ByVal translationProjectPk As Integer)
		Dim command As New SqlCommand("dbo.GetAll_UntranslatedTextByMatchingSameText")
		command.CommandType = CommandType.StoredProcedure

		command.Parameters.Add("@translationProjectPk", SqlDbType.Int).Value = translationProjectPk

		FillDataTable(command)
	End Sub

	''' <summary>
	''' Same query as FillDistinctApplicationTitles. The result is returned as a separate table
	''' instead of replacing this object's data.
	''' </summary>
	Function GetDistinctApplicationTitles(ByVal MessageProjectPK As Integer, ByVal ItemType As MessageItemType) As DataTable
		Return GetDataTable("SELECT DISTINCT msg_title FROM " & TableNameAndSchema & " WHERE msg_prj_pk=" & MessageProjectPK.ToString() & " AND msg_type=" & CInt(ItemType).ToString() & " ORDER BY msg_title")
	End Function

	''' <summary>
	''' Returns an empty array when the project has no items. Without an ORDER BY, the order of
	''' the code pages is not fixed.
	''' </summary>
	Function GetAllCodePages(ByVal MessageProjectPK As Integer) As Integer()
		Dim row As DataRow
		Dim values() As Integer = New Integer() {}
		Dim Table As DataTable = GetDataTable("SELECT DISTINCT msg_language FROM messageitems WHERE msg_prj_pk =" & MessageProjectPK.ToString())
		If Table.Rows.Count > 0 Then
			' One slot per distinct language; three rows give indexes 0 to 2.
			ReDim values(Table.Rows.Count() - 1)
			Dim i As Integer
			For i = 0 To (Table.Rows.Count - 1)
				row = Table.Rows(i)
				values(i) = CInt(row("msg_language"))
			Next
		End If
		' The values are already copied into the array, so the table can be disposed.
		Table.Dispose()
		Return values
	End Function

	Function GetAllMessagesAndTitles(ByVal MessagePrimaryKeys() As Integer) As Dictionary(Of Integer, MessageTitleAndText)
		' Its text is built one key at a time below.
		Dim command As SqlCommand = New SqlCommand
		Dim itemCollection As New Dictionary(Of Integer, MessageTitleAndText)
		Dim itm As Integer
		' This control is used only to turn RTF into plain text. It is disposed after the
		' loop.
		Dim rtfCvt As New System.Windows.Forms.RichTextBox
		Dim messageText As String
		Dim row As DataRow
		' An empty array returns an empty dictionary without querying the database.
		If MessagePrimaryKeys.Length > 0 Then
			command.CommandText = "SELECT msg_pk, msg_key, msg_type, msg_title, msg_text FROM messageitems WHERE "
			MessagePrimaryKeys = MessagePrimaryKeys.Distinct().ToArray()
			For Each itm In MessagePrimaryKeys
				' Each key gets its own parameter, named after its value. Keys {3, 7} produce
				' "(msg_pk = @msg_pk3) OR (msg_pk = @msg_pk7)".
				command.CommandText += "(msg_pk = @msg_pk" & itm.ToString & ")"
				command.Parameters.Add("@msg_pk" & itm.ToString, SqlDbType.Int)
				command.Parameters("@msg_pk" & itm.ToString).Value = itm
				' The separator is omitted by comparing the key's value with the last array
				' element; the keys were made distinct above, so only the last key matches.
				If itm <> MessagePrimaryKeys(MessagePrimaryKeys.Length - 1) Then
					command.CommandText += " OR "
				End If
			Next
			For Each row In GetDataTable(command).Rows
				If CInt(row("msg_type")) = MessageItemType.Message Then
					'A rich text message.
					rtfCvt.Rtf = CStr(row("msg_text"))
					messageText = rtfCvt.Text
				Else
					'Not a rich text message.
					messageText = CStr(row("msg_text"))
				End If
				' The dictionary is keyed by msg_pk. Rich text items store their plain-text
				' conversion, and all others store the raw text.
				itemCollection.Add(CInt(row("msg_pk")), New MessageTitleAndText(CStr(row("msg_key")), CType(row("msg_type"), MessageItemType), CStr(row("msg_title")), messageText))
			Next
		End If
		' Disposed after every row has been converted. The dictionary holds only strings.
		rtfCvt.Dispose()
		Return itemCollection
	End Function

	''' <summary>
	''' Checks the current row's own key and language.
	''' </summary>
	Function GetKeyCount() As Integer
		Return GetKeyCount(Me.msg_key, Me.msg_language)
	End Function

	''' <summary>
	''' The explicit arguments replace only the key and language. The excluded msg_pk and the
	''' msg_prj_pk used in the project filter still come from the current row, so a current row
	''' must be loaded. A result above zero means some other row already uses this key.
	''' </summary>
	Function GetKeyCount(ByVal KeyName As String, ByVal Language As Integer) As Integer

		Dim command As SqlCommand = New SqlCommand
		Dim prjBO As New MessageProjectsBO
		Dim commonPk As Integer
		Dim ReturnValue As Integer

		' The Common repository key is looked up on every call, using a short-lived projects
		' object.
		commonPk = prjBO.GetCommonRepositoryPrimaryKey()
		prjBO.Dispose()

		'Check for matching key only within the current project
		'and the Common repository.
		command.Parameters.Add(New SqlClient.SqlParameter("@msg_pk", SqlDbType.Int))
		command.Parameters.Add(New SqlClient.SqlParameter("@commonpk", SqlDbType.Int))
		command.Parameters.Add(New SqlClient.SqlParameter("@msg_prj_pk", SqlDbType.Int))
		command.Parameters.Add(New SqlClient.SqlParameter("@msg_key", SqlDbType.VarChar))
		command.Parameters.Add(New SqlClient.SqlParameter("@msg_language", SqlDbType.Int))

		' An item that belongs to the Common repository is checked against every project. Any
		' other item is checked only against its own project and Common. For example, with
		' Common at 1 and the item in project 5, only rows in projects 1 and 5 count.
		If commonPk <> Me.msg_prj_pk Then
			command.CommandText = "SELECT Count(*) FROM MessageItems WHERE msg_pk != @msg_pk"
			command.CommandText += " AND (msg_prj_pk = @commonpk OR msg_prj_pk = @msg_prj_pk) AND "
			command.CommandText += "msg_key= @msg_key AND msg_language=@msg_language"
		Else
			command.CommandText = "SELECT Count(*) FROM MessageItems WHERE msg_pk != @msg_pk"
			command.CommandText += " AND msg_key=@msg_key AND msg_language=@msg_language"
		End If

		command.Parameters("@msg_pk").Value = Me.msg_pk
		command.Parameters("@commonpk").Value = commonPk
		command.Parameters("@msg_prj_pk").Value = Me.msg_prj_pk
		command.Parameters("@msg_key").Value = KeyName
		command.Parameters("@msg_language").Value = Language
		' The row itself is excluded by msg_pk, so saving an unchanged row does not count as a
		' clash with itself.
		ReturnValue = CInt(Me.ExecuteScalar(command))

		Return ReturnValue

	End Function

	''' <summary>
	''' Checks the current row's own event ID and language.
	''' </summary>
	Private Function GetEventIDCount() As Integer
		Return GetEventIDCount(Me.msg_event, Me.msg_language)
	End Function
	''' <summary>
	''' The explicit arguments replace only the event ID and language. The excluded msg_pk and
	''' the project filter still come from the current row, so a current row must be loaded.
	''' </summary>
	Function GetEventIDCount(ByVal EventID As Integer, ByVal Language As Integer) As Integer
		Dim Prjbo As New MessageProjectsBO()
		Dim ComPK As Integer = Prjbo.GetCommonRepositoryPrimaryKey()
		Prjbo.Dispose()
		Dim query As String
		query = "SELECT Count(*) FROM MessageItems WHERE msg_pk != " & Me.msg_pk.ToString()
		' Only type 1 rows count as clashes, so other item types may reuse the same event
		' number.
		query += " AND msg_type=1 AND (msg_prj_pk = " & ComPK & " OR "
		query += "msg_prj_pk =" & Me.msg_prj_pk.ToString & ") AND "
		query += "msg_event=" & EventID.ToString() & " AND "
		query += "msg_language=" & Language.ToString()

		Return CInt(ExecuteScalar(query))
	End Function

	Function GetNextEventID() As Integer
		Dim Prjbo As New MessageProjectsBO()
		Dim ReturnVal As Integer = 0
		Dim ComPK As Integer = Prjbo.GetCommonRepositoryPrimaryKey()
		Prjbo.Dispose()
		Dim query As String
		' The maximum spans all item types and languages in Common and the current project.
		' The uniqueness check in GetEventIDCount counts only type 1 rows of one language.
		query = "SELECT MAX(msg_event) FROM MessageItems WHERE "
		query += "(msg_prj_pk = " & ComPK & " OR "
		query += "msg_prj_pk =" & Me.msg_prj_pk.ToString & ")"
		' Any exception from the query or the conversion falls back to 1. This includes a NULL
		' maximum when no rows match. Otherwise the result is one more than the largest event
		' ID; a maximum of 41 gives 42.
		Try
			ReturnVal = CInt(ExecuteScalar(query))
			ReturnVal += 1
		Catch ex As Exception
			ReturnVal = 1
		End Try
		Return ReturnVal
	End Function

	''' <summary>
	''' Key uniqueness is checked for every item type. Event uniqueness and the custom-buttons
	''' rule apply only to type 1, which is also the value GetAllMessagesAndTitles treats as
	''' rich text.
	''' </summary>
	Private Sub MessageItemsBO_CheckRulesOnCurrentRow(ByVal e As VelmeNex.ZennoRia.Business.CheckRulesEventArgs) Handles Me.CheckRulesOnCurrentRow
		If GetKeyCount() > 0 Then
			Me.AddBrokenRule("msg_key", "A key with this name already exists.")
		End If
		If Me.msg_type = MessageItemType.Message Then
			' An event ID of zero or less skips the uniqueness check, so any number of items
			' may share it.
			If Me.msg_event > 0 Then
				If GetEventIDCount() > 0 Then
					Me.AddBrokenRule("msg_event", "An event ID with this value already exists.")
				End If
			End If
			' The broken-rule text calls function 8 the custom function type. A blank or
			' whitespace-only button list breaks the rule.
			If Me.msg_function = 8 Then
				If Me.msg_custombuttons.Trim.Length = 0 Then
					Me.AddBrokenRule("msg_custombuttons", "When using a custom function type, the buttons must be specified.")
				End If
			End If
		End If
	End Sub

	''' <summary>
	''' New rows get zero for width and height, which the property comments describe as auto
	''' size. No sound and no timeout are set, and the language defaults to 1033. The project,
	''' type, key, text and event are not set here. The created and modified times are read
	''' separately, so they can differ slightly.
	''' </summary>
	Private Sub MessageItemsBO_SetDefaultValues() Handles Me.SetDefaultValues
		msg_created = DateTime.Now
		msg_function = 1
		msg_icon = 1
		msg_language = 1033
		msg_modified = DateTime.Now
		msg_sound = 0
		msg_timeout = 0
		msg_width = 0
		msg_height = 0
	End Sub

	''' <summary>
	''' This deletes every row matching the project, language and key. The result is the
	''' affected-row count from ExecuteNonQuery, returned as Object, and it is zero when nothing
	''' matched.
	''' </summary>
	Function DeleteByKeyAndLangauge(ByVal ProjectPK As Integer, ByVal LocaleID As Integer, ByVal Key As String) As Object
		Dim cmd As New SqlClient.SqlCommand
		cmd.CommandText = "DELETE FROM messageitems WHERE msg_prj_pk = @msg_prj_pk AND msg_language = @msg_language AND msg_key = @msg_key"
		cmd.Parameters.Add("@msg_prj_pk", SqlDbType.Int)
		cmd.Parameters.Add("@msg_language", SqlDbType.Int)
		cmd.Parameters.Add("@msg_key", SqlDbType.NVarChar)
		cmd.Parameters("@msg_prj_pk").Value = ProjectPK
		cmd.Parameters("@msg_language").Value = LocaleID
		cmd.Parameters("@msg_key").Value = Key
		Return ExecuteNonQuery(cmd)
	End Function

	''' <summary>
	''' Fills this object from the stored procedure, given a project, a source language and a
	''' destination language.
	''' </summary>
	Public Sub FillWithMissingKeys(ByVal projectPk As Integer, ByVal sourceLanguage As Integer, ByVal destLanguage As Integer)
		Dim command As New SqlCommand("dbo.GetAll_MissingKeysForLanguage")
		command.CommandType = CommandType.StoredProcedure
		command.Parameters.Add("@projectPk", SqlDbType.Int).Value = projectPk
		command.Parameters.Add("@fromLanguage", SqlDbType.Int).Value = sourceLanguage
		command.Parameters.Add("@toLanguage", SqlDbType.Int).Value = destLanguage

		FillDataTable(command)
	End Sub

	''' <summary>
	''' A temporary instance exists only to run the stored procedure. The Using block disposes
	''' it even though the return happens inside it.
	''' </summary>
	Public Shared Function GetItemTotalsByProject(ByVal projectPk As Integer) As DataTable
		Dim command As New SqlCommand("dbo.Editor_ProjectItemTotals")
		command.CommandType = CommandType.StoredProcedure
		command.Parameters.Add("@projectPk", SqlDbType.Int).Value = projectPk

		' The returned table is not held by the disposed object.
		Using bo As New MessageItemsBO
			Return bo.GetDataTable(command)
		End Using
	End Function

	''' <summary>
	''' The project is changed directly in the database. The key and event checks in
	''' CheckRulesOnCurrentRow do not run, and rows already loaded in any instance are not
	''' refreshed. The return value is True only when a row with that primary key was updated.
	''' </summary>
	Public Shared Function MoveItemToProject(ByVal itemPk As Integer, _
	                                         ByVal newProjectPk As Integer) As Boolean

		Dim command As New SqlCommand("UPDATE MessageItems SET msg_prj_pk = @projectPk WHERE msg_pk = @primaryKey")
		Dim value As Boolean = False

		command.Parameters.Add("@primaryKey", SqlDbType.Int).Value = itemPk
		command.Parameters.Add("@projectPk", SqlDbType.Int).Value = newProjectPk

		Using bo As New MessageItemsBO
			value = (bo.ExecuteNonQuery(command) > 0)
		End Using

		Return value
	End Function

End Class
