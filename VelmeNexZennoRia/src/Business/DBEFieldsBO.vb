Imports System.ComponentModel
Imports System.Data.SqlClient
Imports VelmeNex.ZennoRia.DBEngine.SQL
Imports VelmeNex.ZennoRia.Security
Imports VelmeNex.ZennoRia.UI.Windows.Forms

Namespace Business

	''' <summary>
	''' Business object over dbo.DBEFields in the "ZennoRia" database, keyed by fld_pk.
	''' </summary>
	Public Class DBEFieldsBO
		Inherits BusinessLayer

#Region "Create Table Schema Method"

		''' <summary>
		''' Returns 18 typed columns, in the same order as AllFieldNames, the DBEFieldsBOFieldNames
		''' members and the shared maps built in Shared Sub New. The property getters cast to these
		''' same types, so adding, removing or retyping a column means changing every one of those
		''' lists together.
		''' </summary>
		Protected Overrides Function CreateTableSchema() As DataColumn()
			Return New DataColumn() {New DataColumn("fld_pk", GetType(Integer)), _
									 New DataColumn("fld_tbl_pk", GetType(Integer)), _
									 New DataColumn("fld_name", GetType(String)), _
									 New DataColumn("fld_desc", GetType(String)), _
									 New DataColumn("fld_comment", GetType(String)), _
									 New DataColumn("fld_type", GetType(Integer)), _
									 New DataColumn("fld_size", GetType(Integer)), _
									 New DataColumn("fld_precision", GetType(Integer)), _
									 New DataColumn("fld_scale", GetType(Integer)), _
									 New DataColumn("fld_identity", GetType(Boolean)), _
									 New DataColumn("fld_identityseed", GetType(Integer)), _
									 New DataColumn("fld_identityincrement", GetType(Integer)), _
									 New DataColumn("fld_primarykey", GetType(Boolean)), _
									 New DataColumn("fld_PrimaryKeyUpdatable", GetType(Boolean)), _
									 New DataColumn("fld_allownull", GetType(Boolean)), _
									 New DataColumn("fld_rank", GetType(Integer)), _
									 New DataColumn("fld_defaultvalue", GetType(String)), _
									 New DataColumn("fld_timestamp", GetType(DateTime))}
		End Function

#End Region

		Private Components As System.ComponentModel.IContainer

		''' <summary>
		''' Calls the base constructor, then InitializeComponent. InitializeComponent links
		''' fld_tbl_pk to tbl_pk of DBETablesBO as the parent relationship, adds fld_name as the
		''' only required field, and sets update concurrency to None.
		''' </summary>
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
			' Registering with the container comes before InitializeComponent, so the instance is
			' already in the container while its relationship and required fields are being set
			' up.
			Container.Add(Me)
			InitializeComponent()
		End Sub

		''' <summary>
		''' When disposing is True, the call comes from an explicit Dispose and Components is
		''' released if it was ever set. When it is False, the managed container is left alone. The
		''' base Dispose runs in both cases, so its own cleanup is never skipped.
		''' </summary>
		Protected Overrides Sub Dispose(ByVal disposing As Boolean)
			If disposing Then
				If Not Components Is Nothing Then
					Components.Dispose()
				End If
			End If
			MyBase.Dispose(disposing)
		End Sub

		Private Sub InitializeComponent()
			Dim fld_tbl_pkRel As New VelmeNex.ZennoRia.Business.BusinessParentRelationship()
			Dim RequiredField1 As New VelmeNex.ZennoRia.Business.RequiredField()
			fld_tbl_pkRel.ForeignKeyField = New String() {"fld_tbl_pk"}
			fld_tbl_pkRel.ParentBusinessObjectType = "VelmeNex.ZennoRia.Business.DBETablesBO"
			fld_tbl_pkRel.ParentPrimaryKeyField = New String() {"tbl_pk"}
			Me.ParentRelationship = fld_tbl_pkRel
			RequiredField1.FieldName = "fld_name"
			RequiredField1.FieldType = System.Data.SqlDbType.Text
			Me.RequiredFields.AddRange(New VelmeNex.ZennoRia.Business.RequiredField() {RequiredField1})
			Me.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.None
		End Sub

		''' <summary>
		''' Only forwards to the base property. The attributes hide it from the property grid and
		''' stop the designer from serializing it, because InitializeComponent fills it in code.
		''' </summary>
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
		''' Passes straight through to the base property. The attributes keep the relationship,
		''' which InitializeComponent builds in code, out of the property grid and out of designer
		''' serialization.
		''' </summary>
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
		''' The column list of the SELECT statements; the same columns as CreateTableSchema.
		''' </summary>
		Protected Overrides ReadOnly Property AllFieldNames() As String
			Get
				' The bracketed names are pasted verbatim into the SELECT in GetAll. The
				' mixed-case fld_PrimaryKeyUpdatable must match the DataColumn name exactly, or
				' the loaded table would not line up with the schema.
				Return "[fld_pk],[fld_tbl_pk],[fld_name],[fld_desc],[fld_comment],[fld_type],[fld_size],[fld_precision],[fld_scale],[fld_identity],[fld_identityseed],[fld_identityincrement],[fld_primarykey],[fld_PrimaryKeyUpdatable],[fld_allownull],[fld_rank],[fld_defaultvalue],[fld_timestamp]"
			End Get
		End Property

#Region "Abstract method implementations"

		''' <summary>
		''' The database name handed to the base class; every query in this class is sent through
		''' base helpers that use this class's settings.
		''' </summary>
		Public Overrides ReadOnly Property Database() As String
			Get
				Return "ZennoRia"
			End Get
		End Property

		''' <summary>
		''' Returns the shared array itself, not a copy. Changing an element through this property
		''' changes the key for every DBEFieldsBO instance.
		''' </summary>
		Public Overrides ReadOnly Property PrimaryKeyFields() As String()
			Get
				Return _PrimaryKeyFields
			End Get
		End Property

		''' <summary>
		''' Combined with TableSchema through TableNameAndSchema, which is concatenated into each
		''' SQL string below. It is therefore never a parameter and must stay a constant.
		''' </summary>
		Public Overrides ReadOnly Property TableName() As String
			Get
				Return "DBEFields"
			End Get
		End Property

		Public Overrides ReadOnly Property TableSchema() As String
			Get
				Return "dbo"
			End Get
		End Property

#End Region

#Region "Add Broken Rule Methods"

		''' <summary>
		''' Narrows the field argument to this class's own enum, so callers cannot name a field of
		''' another business object. The value goes to the base overload unchanged.
		''' </summary>
		Protected Overloads Sub AddBrokenRule(ByVal Field As DBEFieldsBOFieldNames, ByVal ErrorMessage As String)
			MyBase.AddBrokenRule(Field, ErrorMessage)
		End Sub

		''' <summary>
		''' Same narrowing as AddBrokenRule, but it takes a message key instead of message text.
		''' Both are passed to the base method as is.
		''' </summary>
		Protected Overloads Sub AddBrokenRuleByKey(ByVal Field As DBEFieldsBOFieldNames, ByVal ErrorMessageKey As String)
			MyBase.AddBrokenRuleByKey(Field, ErrorMessageKey)
		End Sub

#End Region

#Region "Field Collection Properties..."

		''' <summary>
		''' Like the other properties in this region, it returns a shared collection built once in
		''' Shared Sub New. All instances see the same object, so mutating it affects every
		''' DBEFieldsBO.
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

		''' <summary>
		''' Returns a shared flag that starts as False. Nothing in this class changes it.
		''' </summary>
		Protected Overrides ReadOnly Property AreCustomDescriptorsEvaluated() As Boolean
			Get
				Return _AreCustomDescriptorsEvaluated
			End Get
		End Property

		''' <summary>
		''' Maps each column name to the FieldDescriptor created for it in Shared Sub New. There are
		''' 18 entries and none for CUSTOM_FIELD.
		''' </summary>
		Protected Overrides ReadOnly Property PropertyDescriptors() As PropertyDescriptorDictionary
			Get
				Return _PropertyDescriptors
			End Get
		End Property

#End Region

		''' <summary>
		''' Holds the single key column. It must name a column from CreateTableSchema, and the
		''' parent relationship and GetFieldName both rely on fld_pk being unique.
		''' </summary>
		Private Shared _PrimaryKeyFields As String() = {"fld_pk"}

#Region "Property Declarations..."

		''' <summary>
		''' Each property reads and writes the current DataRow by column name. The getter's CInt,
		''' CStr, CBool or CDate throws InvalidCastException when the stored value is DBNull, so a
		''' column left null can be written but not read through its property.
		''' </summary>
		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Primary Key"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property fld_pk() As Integer
			Get
				Return CInt(CurrentRow("fld_pk"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("fld_pk") = Value
			End Set
		End Property

		''' <summary>
		''' Foreign key to tbl_pk of DBETablesBO, as declared in InitializeComponent. GetAll,
		''' GetPrimaryKeyFields, IsFieldNameInUse and MoveByFieldName all filter on it.
		''' </summary>
		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Table"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property fld_tbl_pk() As Integer
			Get
				Return CInt(CurrentRow("fld_tbl_pk"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("fld_tbl_pk") = Value
			End Set
		End Property

		''' <summary>
		''' The one required field. Its declared length of 128 in FieldLengths matches the
		''' NVarChar(128) parameter in IsFieldNameInUse.
		''' </summary>
		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Field Name"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property fld_name() As String
			Get
				Return CStr(CurrentRow("fld_name"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("fld_name") = Value
			End Set
		End Property

		''' <summary>
		''' Its FieldLengths entry is -1, shared only with fld_comment and fld_defaultvalue, the
		''' other two text columns without a fixed length.
		''' </summary>
		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Description"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property fld_desc() As String
			Get
				Return CStr(CurrentRow("fld_desc"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("fld_desc") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Comment"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property fld_comment() As String
			Get
				Return CStr(CurrentRow("fld_comment"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("fld_comment") = Value
			End Set
		End Property

		''' <summary>
		''' Stored as a plain Integer code with no enum here. Its meaning is decided by whatever
		''' code reads it.
		''' </summary>
		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Data Type"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property fld_type() As Integer
			Get
				Return CInt(CurrentRow("fld_type"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("fld_type") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Size"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property fld_size() As Integer
			Get
				Return CInt(CurrentRow("fld_size"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("fld_size") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Precision"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property fld_precision() As Integer
			Get
				Return CInt(CurrentRow("fld_precision"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("fld_precision") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Scale"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property fld_scale() As Integer
			Get
				Return CInt(CurrentRow("fld_scale"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("fld_scale") = Value
			End Set
		End Property

		''' <summary>
		''' SetDefaultValues leaves this unset, while it does set the seed and increment below to 1.
		''' A new row therefore has seed 1 and increment 1 whether or not it is an identity.
		''' </summary>
		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Identity"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property fld_identity() As Boolean
			Get
				Return CBool(CurrentRow("fld_identity"))
			End Get
			Set(ByVal Value As Boolean)
				CurrentRow("fld_identity") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Identity Seed"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property fld_identityseed() As Integer
			Get
				Return CInt(CurrentRow("fld_identityseed"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("fld_identityseed") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Identity Increment"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property fld_identityincrement() As Integer
			Get
				Return CInt(CurrentRow("fld_identityincrement"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("fld_identityincrement") = Value
			End Set
		End Property

		''' <summary>
		''' GetPrimaryKeyFields selects the rows where this is 1.
		''' </summary>
		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Primary Key Field"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property fld_primarykey() As Boolean
			Get
				Return CBool(CurrentRow("fld_primarykey"))
			End Get
			Set(ByVal Value As Boolean)
				CurrentRow("fld_primarykey") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Primary Key Updatable"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property fld_PrimaryKeyUpdatable() As Boolean
			Get
				Return CBool(CurrentRow("fld_PrimaryKeyUpdatable"))
			End Get
			Set(ByVal Value As Boolean)
				CurrentRow("fld_PrimaryKeyUpdatable") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Allow Nulls"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property fld_allownull() As Boolean
			Get
				Return CBool(CurrentRow("fld_allownull"))
			End Get
			Set(ByVal Value As Boolean)
				CurrentRow("fld_allownull") = Value
			End Set
		End Property

		''' <summary>
		''' GetAll and GetPrimaryKeyFields order by this value first and by fld_pk second. Equal
		''' ranks are still returned in a stable order.
		''' </summary>
		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Rank"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property fld_rank() As Integer
			Get
				Return CInt(CurrentRow("fld_rank"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("fld_rank") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Default Value"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property fld_defaultvalue() As String
			Get
				Return CStr(CurrentRow("fld_defaultvalue"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("fld_defaultvalue") = Value
			End Set
		End Property

		''' <summary>
		''' SetDefaultValues fills this with DateTime.Now, which is local machine time, not UTC.
		''' </summary>
		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Modified"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property fld_timestamp() As DateTime
			Get
				Return CDate(CurrentRow("fld_timestamp"))
			End Get
			Set(ByVal Value As DateTime)
				CurrentRow("fld_timestamp") = Value
			End Set
		End Property

#End Region

#Region "DBEFieldsBO Enum..."

		''' <summary>
		''' Members get implicit values 0 to 18, in column order. CUSTOM_FIELD has no column: it is
		''' in FieldEnums but has no PropertyDescriptor, and FieldDescriptor rejects it with
		''' BusinessLayerException.
		''' </summary>
		Enum DBEFieldsBOFieldNames
			fld_pk
			fld_tbl_pk
			fld_name
			fld_desc
			fld_comment
			fld_type
			fld_size
			fld_precision
			fld_scale
			fld_identity
			fld_identityseed
			fld_identityincrement
			fld_primarykey
			fld_PrimaryKeyUpdatable
			fld_allownull
			fld_rank
			fld_defaultvalue
			fld_timestamp
			CUSTOM_FIELD
		End Enum

		''' <summary>
		''' Exposes DBEFieldsBOFieldNames as a runtime Type, so code holding only a BusinessLayer
		''' can reach this class's field enum.
		''' </summary>
		Public Overrides Function GetFieldEnumType() As System.Type
			Return GetType(DBEFieldsBOFieldNames)
		End Function

#End Region

#Region "ICustomTypeDescriptor..."

		''' <summary>
		''' Builds the event args generically over this class's enum. OnCheckFieldSecurity relies on
		''' this, because it casts the args back to exactly this type.
		''' </summary>
		Protected Overrides Function CreateNewFieldSecurityEventArgs(ByVal Field As [Enum], ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As PermissionInfo) As CheckFieldSecurityEventArgsBase
			Return New CheckFieldSecurityEventArgs(Of DBEFieldsBOFieldNames)(Field, CustomField, PermissionKey, Perm)
		End Function

		''' <summary>
		''' Shadows hides the base event of the same name, and OnCheckFieldSecurity raises only this
		''' one. A handler attached through a BusinessLayer-typed reference is bound to the base
		''' event and is not invoked by that call.
		''' </summary>
		Shadows Event CheckFieldSecurity(ByVal sender As Object, ByVal e As CheckFieldSecurityEventArgs(Of DBEFieldsBOFieldNames))

		''' <summary>
		''' The DirectCast succeeds for args created by CreateNewFieldSecurityEventArgs. Args of any
		''' other type throw InvalidCastException before any handler runs.
		''' </summary>
		Protected Overrides Sub OnCheckFieldSecurity(ByVal e As CheckFieldSecurityEventArgsBase)
			RaiseEvent CheckFieldSecurity(Me, DirectCast(e, CheckFieldSecurityEventArgs(Of DBEFieldsBOFieldNames)))
		End Sub

		''' <summary>
		''' One instance per column, each remembering its enum value in Field. GetValue and SetValue
		''' pick the matching typed property with Select Case, so binding and the property grid read
		''' and write through the same properties as code does.
		''' </summary>
		Private Class FieldDescriptor
			Inherits FieldPropertyDescriptor(Of DBEFieldsBOFieldNames)

			''' <summary>
			''' Shared because every descriptor describes the same component type.
			''' </summary>
			Private Shared _ComponentType As Type = GetType(DBEFieldsBO)

			Public Sub New(ByVal [field] As DBEFieldsBOFieldNames, ByVal fieldType As Type)
				MyBase.New([field], fieldType)
			End Sub

			Public Overrides ReadOnly Property ComponentType() As System.Type
				Get
					Return _ComponentType
				End Get
			End Property

			''' <summary>
			''' DirectCast throws InvalidCastException if component is not a DBEFieldsBO. The
			''' property's value is returned boxed, so the DBNull rule of the property getters
			''' applies here too.
			''' </summary>
			Public Overrides Function GetValue(ByVal component As Object) As Object
				Select Case Field
					Case DBEFieldsBOFieldNames.fld_pk
						Return DirectCast(component, DBEFieldsBO).fld_pk
					Case DBEFieldsBOFieldNames.fld_tbl_pk
						Return DirectCast(component, DBEFieldsBO).fld_tbl_pk
					Case DBEFieldsBOFieldNames.fld_name
						Return DirectCast(component, DBEFieldsBO).fld_name
					Case DBEFieldsBOFieldNames.fld_desc
						Return DirectCast(component, DBEFieldsBO).fld_desc
					Case DBEFieldsBOFieldNames.fld_comment
						Return DirectCast(component, DBEFieldsBO).fld_comment
					Case DBEFieldsBOFieldNames.fld_type
						Return DirectCast(component, DBEFieldsBO).fld_type
					Case DBEFieldsBOFieldNames.fld_size
						Return DirectCast(component, DBEFieldsBO).fld_size
					Case DBEFieldsBOFieldNames.fld_precision
						Return DirectCast(component, DBEFieldsBO).fld_precision
					Case DBEFieldsBOFieldNames.fld_scale
						Return DirectCast(component, DBEFieldsBO).fld_scale
					Case DBEFieldsBOFieldNames.fld_identity
						Return DirectCast(component, DBEFieldsBO).fld_identity
					Case DBEFieldsBOFieldNames.fld_identityseed
						Return DirectCast(component, DBEFieldsBO).fld_identityseed
					Case DBEFieldsBOFieldNames.fld_identityincrement
						Return DirectCast(component, DBEFieldsBO).fld_identityincrement
					Case DBEFieldsBOFieldNames.fld_primarykey
						Return DirectCast(component, DBEFieldsBO).fld_primarykey
					Case DBEFieldsBOFieldNames.fld_PrimaryKeyUpdatable
						Return DirectCast(component, DBEFieldsBO).fld_PrimaryKeyUpdatable
					Case DBEFieldsBOFieldNames.fld_allownull
						Return DirectCast(component, DBEFieldsBO).fld_allownull
					Case DBEFieldsBOFieldNames.fld_rank
						Return DirectCast(component, DBEFieldsBO).fld_rank
					Case DBEFieldsBOFieldNames.fld_defaultvalue
						Return DirectCast(component, DBEFieldsBO).fld_defaultvalue
					Case DBEFieldsBOFieldNames.fld_timestamp
						Return DirectCast(component, DBEFieldsBO).fld_timestamp
					' Reached only for CUSTOM_FIELD, or for a value outside the enum.
					Case Else
						Throw New BusinessLayerException("Field not supported.")
				End Select
			End Function

			''' <summary>
			''' Converts value with VB conversion rules before assigning. For example, the string
			''' "42" becomes 42, CInt(2.5) rounds to even and gives 2, and "abc" throws
			''' InvalidCastException. Nothing, or DBNull, cannot reach a column as null through this
			''' path.
			''' </summary>
			Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
				Select Case Field
					Case DBEFieldsBOFieldNames.fld_pk
						DirectCast(component, DBEFieldsBO).fld_pk = CInt(value)
					Case DBEFieldsBOFieldNames.fld_tbl_pk
						DirectCast(component, DBEFieldsBO).fld_tbl_pk = CInt(value)
					Case DBEFieldsBOFieldNames.fld_name
						DirectCast(component, DBEFieldsBO).fld_name = CStr(value)
					Case DBEFieldsBOFieldNames.fld_desc
						DirectCast(component, DBEFieldsBO).fld_desc = CStr(value)
					Case DBEFieldsBOFieldNames.fld_comment
						DirectCast(component, DBEFieldsBO).fld_comment = CStr(value)
					Case DBEFieldsBOFieldNames.fld_type
						DirectCast(component, DBEFieldsBO).fld_type = CInt(value)
					Case DBEFieldsBOFieldNames.fld_size
						DirectCast(component, DBEFieldsBO).fld_size = CInt(value)
					Case DBEFieldsBOFieldNames.fld_precision
						DirectCast(component, DBEFieldsBO).fld_precision = CInt(value)
					Case DBEFieldsBOFieldNames.fld_scale
						DirectCast(component, DBEFieldsBO).fld_scale = CInt(value)
					Case DBEFieldsBOFieldNames.fld_identity
						DirectCast(component, DBEFieldsBO).fld_identity = CBool(value)
					Case DBEFieldsBOFieldNames.fld_identityseed
						DirectCast(component, DBEFieldsBO).fld_identityseed = CInt(value)
					Case DBEFieldsBOFieldNames.fld_identityincrement
						DirectCast(component, DBEFieldsBO).fld_identityincrement = CInt(value)
					Case DBEFieldsBOFieldNames.fld_primarykey
						DirectCast(component, DBEFieldsBO).fld_primarykey = CBool(value)
					Case DBEFieldsBOFieldNames.fld_PrimaryKeyUpdatable
						DirectCast(component, DBEFieldsBO).fld_PrimaryKeyUpdatable = CBool(value)
					Case DBEFieldsBOFieldNames.fld_allownull
						DirectCast(component, DBEFieldsBO).fld_allownull = CBool(value)
					Case DBEFieldsBOFieldNames.fld_rank
						DirectCast(component, DBEFieldsBO).fld_rank = CInt(value)
					Case DBEFieldsBOFieldNames.fld_defaultvalue
						DirectCast(component, DBEFieldsBO).fld_defaultvalue = CStr(value)
					Case DBEFieldsBOFieldNames.fld_timestamp
						DirectCast(component, DBEFieldsBO).fld_timestamp = CDate(value)
					' Same rule as in GetValue: CUSTOM_FIELD and unknown values are not settable.
					Case Else
						Throw New BusinessLayerException("Field not supported.")
				End Select
			End Sub

		End Class

#End Region

		''' <summary>
		''' These shared fields are the backing stores for the overridden collection properties.
		''' They are written only in Shared Sub New.
		''' </summary>
		Private Shared _AllFieldsList As List(Of String)
		Private Shared _FieldDbTypes As Dictionary(Of String, DbType)
		Private Shared _FieldEnums As BusinessLayerFieldEnumDictionary
		Private Shared _FieldLengths As Dictionary(Of String, Int32)
		Private Shared _FieldNativeDbTypes As Dictionary(Of String, Int32)
		Private Shared _FieldPermissionKeys As Dictionary(Of String, String)
		Private Shared _AreCustomDescriptorsEvaluated As Boolean = False
		Private Shared _PropertyDescriptors As PropertyDescriptorDictionary

		''' <summary>
		''' Runs once per AppDomain before first use of the class, so every instance shares the same
		''' descriptor and metadata maps. Each map is keyed by the exact column names from
		''' CreateTableSchema, and a duplicate key would make Add throw. The constructor arguments
		''' are only capacity hints: 18 for the columns, and 19 for FieldEnums to make room for
		''' CUSTOM_FIELD.
		''' </summary>
		Shared Sub New()
			_PropertyDescriptors = New PropertyDescriptorDictionary(18)
			_PropertyDescriptors.Add("fld_pk", New FieldDescriptor(DBEFieldsBOFieldNames.fld_pk, GetType(Integer)))
			_PropertyDescriptors.Add("fld_tbl_pk", New FieldDescriptor(DBEFieldsBOFieldNames.fld_tbl_pk, GetType(Integer)))
			_PropertyDescriptors.Add("fld_name", New FieldDescriptor(DBEFieldsBOFieldNames.fld_name, GetType(String)))
			_PropertyDescriptors.Add("fld_desc", New FieldDescriptor(DBEFieldsBOFieldNames.fld_desc, GetType(String)))
			_PropertyDescriptors.Add("fld_comment", New FieldDescriptor(DBEFieldsBOFieldNames.fld_comment, GetType(String)))
			_PropertyDescriptors.Add("fld_type", New FieldDescriptor(DBEFieldsBOFieldNames.fld_type, GetType(Integer)))
			_PropertyDescriptors.Add("fld_size", New FieldDescriptor(DBEFieldsBOFieldNames.fld_size, GetType(Integer)))
			_PropertyDescriptors.Add("fld_precision", New FieldDescriptor(DBEFieldsBOFieldNames.fld_precision, GetType(Integer)))
			_PropertyDescriptors.Add("fld_scale", New FieldDescriptor(DBEFieldsBOFieldNames.fld_scale, GetType(Integer)))
			_PropertyDescriptors.Add("fld_identity", New FieldDescriptor(DBEFieldsBOFieldNames.fld_identity, GetType(Boolean)))
			_PropertyDescriptors.Add("fld_identityseed", New FieldDescriptor(DBEFieldsBOFieldNames.fld_identityseed, GetType(Integer)))
			_PropertyDescriptors.Add("fld_identityincrement", New FieldDescriptor(DBEFieldsBOFieldNames.fld_identityincrement, GetType(Integer)))
			_PropertyDescriptors.Add("fld_primarykey", New FieldDescriptor(DBEFieldsBOFieldNames.fld_primarykey, GetType(Boolean)))
			_PropertyDescriptors.Add("fld_PrimaryKeyUpdatable", New FieldDescriptor(DBEFieldsBOFieldNames.fld_PrimaryKeyUpdatable, GetType(Boolean)))
			_PropertyDescriptors.Add("fld_allownull", New FieldDescriptor(DBEFieldsBOFieldNames.fld_allownull, GetType(Boolean)))
			_PropertyDescriptors.Add("fld_rank", New FieldDescriptor(DBEFieldsBOFieldNames.fld_rank, GetType(Integer)))
			_PropertyDescriptors.Add("fld_defaultvalue", New FieldDescriptor(DBEFieldsBOFieldNames.fld_defaultvalue, GetType(String)))
			_PropertyDescriptors.Add("fld_timestamp", New FieldDescriptor(DBEFieldsBOFieldNames.fld_timestamp, GetType(DateTime)))

			' Entries are added in column order, so code that walks this list visits fields the
			' same way as AllFieldNames.
			_AllFieldsList = New List(Of String)(18)
			_AllFieldsList.Add("fld_pk")
			_AllFieldsList.Add("fld_tbl_pk")
			_AllFieldsList.Add("fld_name")
			_AllFieldsList.Add("fld_desc")
			_AllFieldsList.Add("fld_comment")
			_AllFieldsList.Add("fld_type")
			_AllFieldsList.Add("fld_size")
			_AllFieldsList.Add("fld_precision")
			_AllFieldsList.Add("fld_scale")
			_AllFieldsList.Add("fld_identity")
			_AllFieldsList.Add("fld_identityseed")
			_AllFieldsList.Add("fld_identityincrement")
			_AllFieldsList.Add("fld_primarykey")
			_AllFieldsList.Add("fld_PrimaryKeyUpdatable")
			_AllFieldsList.Add("fld_allownull")
			_AllFieldsList.Add("fld_rank")
			_AllFieldsList.Add("fld_defaultvalue")
			_AllFieldsList.Add("fld_timestamp")

			' Each DbType matches the .NET type of the column in CreateTableSchema: Integer maps
			' to Int32, String to String, Boolean to Boolean, and DateTime to DateTime.
			_FieldDbTypes = New Dictionary(Of String, DbType)(18)
			_FieldDbTypes.Add("fld_pk", DbType.Int32)
			_FieldDbTypes.Add("fld_tbl_pk", DbType.Int32)
			_FieldDbTypes.Add("fld_name", DbType.String)
			_FieldDbTypes.Add("fld_desc", DbType.String)
			_FieldDbTypes.Add("fld_comment", DbType.String)
			_FieldDbTypes.Add("fld_type", DbType.Int32)
			_FieldDbTypes.Add("fld_size", DbType.Int32)
			_FieldDbTypes.Add("fld_precision", DbType.Int32)
			_FieldDbTypes.Add("fld_scale", DbType.Int32)
			_FieldDbTypes.Add("fld_identity", DbType.Boolean)
			_FieldDbTypes.Add("fld_identityseed", DbType.Int32)
			_FieldDbTypes.Add("fld_identityincrement", DbType.Int32)
			_FieldDbTypes.Add("fld_primarykey", DbType.Boolean)
			_FieldDbTypes.Add("fld_PrimaryKeyUpdatable", DbType.Boolean)
			_FieldDbTypes.Add("fld_allownull", DbType.Boolean)
			_FieldDbTypes.Add("fld_rank", DbType.Int32)
			_FieldDbTypes.Add("fld_defaultvalue", DbType.String)
			_FieldDbTypes.Add("fld_timestamp", DbType.DateTime)

			' The only map with 19 entries, because CUSTOM_FIELD is included here so its name can
			' be resolved to the enum value.
			_FieldEnums = New BusinessLayerFieldEnumDictionary(19)
			_FieldEnums.Add("fld_pk", DBEFieldsBOFieldNames.fld_pk)
			_FieldEnums.Add("fld_tbl_pk", DBEFieldsBOFieldNames.fld_tbl_pk)
			_FieldEnums.Add("fld_name", DBEFieldsBOFieldNames.fld_name)
			_FieldEnums.Add("fld_desc", DBEFieldsBOFieldNames.fld_desc)
			_FieldEnums.Add("fld_comment", DBEFieldsBOFieldNames.fld_comment)
			_FieldEnums.Add("fld_type", DBEFieldsBOFieldNames.fld_type)
			_FieldEnums.Add("fld_size", DBEFieldsBOFieldNames.fld_size)
			_FieldEnums.Add("fld_precision", DBEFieldsBOFieldNames.fld_precision)
			_FieldEnums.Add("fld_scale", DBEFieldsBOFieldNames.fld_scale)
			_FieldEnums.Add("fld_identity", DBEFieldsBOFieldNames.fld_identity)
			_FieldEnums.Add("fld_identityseed", DBEFieldsBOFieldNames.fld_identityseed)
			_FieldEnums.Add("fld_identityincrement", DBEFieldsBOFieldNames.fld_identityincrement)
			_FieldEnums.Add("fld_primarykey", DBEFieldsBOFieldNames.fld_primarykey)
			_FieldEnums.Add("fld_PrimaryKeyUpdatable", DBEFieldsBOFieldNames.fld_PrimaryKeyUpdatable)
			_FieldEnums.Add("fld_allownull", DBEFieldsBOFieldNames.fld_allownull)
			_FieldEnums.Add("fld_rank", DBEFieldsBOFieldNames.fld_rank)
			_FieldEnums.Add("fld_defaultvalue", DBEFieldsBOFieldNames.fld_defaultvalue)
			_FieldEnums.Add("fld_timestamp", DBEFieldsBOFieldNames.fld_timestamp)
			_FieldEnums.Add("CUSTOM_FIELD", DBEFieldsBOFieldNames.CUSTOM_FIELD)

			' Fixed-size columns carry their storage size in bytes: 4 for the Integer columns, 1
			' for the Boolean columns and 8 for fld_timestamp. fld_name is limited to 128, and -1
			' marks the three open-length text columns.
			_FieldLengths = New Dictionary(Of String, Int32)(18)
			_FieldLengths.Add("fld_pk", 4)
			_FieldLengths.Add("fld_tbl_pk", 4)
			_FieldLengths.Add("fld_name", 128)
			_FieldLengths.Add("fld_desc", -1)
			_FieldLengths.Add("fld_comment", -1)
			_FieldLengths.Add("fld_type", 4)
			_FieldLengths.Add("fld_size", 4)
			_FieldLengths.Add("fld_precision", 4)
			_FieldLengths.Add("fld_scale", 4)
			_FieldLengths.Add("fld_identity", 1)
			_FieldLengths.Add("fld_identityseed", 4)
			_FieldLengths.Add("fld_identityincrement", 4)
			_FieldLengths.Add("fld_primarykey", 1)
			_FieldLengths.Add("fld_PrimaryKeyUpdatable", 1)
			_FieldLengths.Add("fld_allownull", 1)
			_FieldLengths.Add("fld_rank", 4)
			_FieldLengths.Add("fld_defaultvalue", -1)
			_FieldLengths.Add("fld_timestamp", 8)

			' Columns of the same .NET type share the same code: 8 for every Integer column, 12
			' for every String column, 2 for every Boolean column, and 4 for fld_timestamp.
			_FieldNativeDbTypes = New Dictionary(Of String, Int32)(18)
			_FieldNativeDbTypes.Add("fld_pk", 8)
			_FieldNativeDbTypes.Add("fld_tbl_pk", 8)
			_FieldNativeDbTypes.Add("fld_name", 12)
			_FieldNativeDbTypes.Add("fld_desc", 12)
			_FieldNativeDbTypes.Add("fld_comment", 12)
			_FieldNativeDbTypes.Add("fld_type", 8)
			_FieldNativeDbTypes.Add("fld_size", 8)
			_FieldNativeDbTypes.Add("fld_precision", 8)
			_FieldNativeDbTypes.Add("fld_scale", 8)
			_FieldNativeDbTypes.Add("fld_identity", 2)
			_FieldNativeDbTypes.Add("fld_identityseed", 8)
			_FieldNativeDbTypes.Add("fld_identityincrement", 8)
			_FieldNativeDbTypes.Add("fld_primarykey", 2)
			_FieldNativeDbTypes.Add("fld_PrimaryKeyUpdatable", 2)
			_FieldNativeDbTypes.Add("fld_allownull", 2)
			_FieldNativeDbTypes.Add("fld_rank", 8)
			_FieldNativeDbTypes.Add("fld_defaultvalue", 12)
			_FieldNativeDbTypes.Add("fld_timestamp", 4)

			' Created empty with capacity 0, so no field of this object has a permission key.
			_FieldPermissionKeys = New Dictionary(Of String, String)(0)
		End Sub

#Region "Custom Methods"

		''' <summary>
		''' Plain instance state, not a column. It is not in the schema, is not loaded or saved with
		''' the table, and is not copied between rows.
		''' </summary>
		Private _ParentProfile As DBEProfileBO

		''' <summary>
		''' The profile business object of the form, if any.
		''' </summary>
		Public Property ParentProfile() As DBEProfileBO
			Get
				Return _ParentProfile
			End Get
			Set(ByVal value As DBEProfileBO)
				_ParentProfile = value
			End Set
		End Property

		''' <summary>
		''' Handles the base class's SetDefaultValues event. It fills only these four fields.
		''' fld_name, the required field, and fld_tbl_pk must still be set by the caller before the
		''' record is valid.
		''' </summary>
		Private Sub DBEFieldsBO_SetDefaultValues() Handles Me.SetDefaultValues
			Me.fld_allownull = True
			Me.fld_identityseed = 1
			Me.fld_identityincrement = 1
			Me.fld_timestamp = DateTime.Now
		End Sub

		''' <summary>
		''' Fills the fields of a table, in their order.
		''' </summary>
		Public Sub GetAll(ByVal TablePK As Int32)
			' Only the table key travels as a parameter. The column list and table name come from
			' constant properties. Rows are ordered by rank, then key. For example, ranks 1, 1, 2
			' with keys 7, 5, 3 come back as 5, 7, 3.
			Dim command As New SqlCommand("SELECT " & AllFieldNames & " FROM " & TableNameAndSchema & " WHERE fld_tbl_pk = @tablePk ORDER BY fld_rank, fld_pk")
			command.Parameters.Add("@tablePk", SqlDbType.Int).Value = TablePK
			FillDataTable(command)
		End Sub

		''' <summary>
		''' The name of a field; an empty string when there is none with the key.
		''' </summary>
		Public Function GetFieldName(ByVal FieldPK As Integer) As String
			Dim command As New SqlCommand("SELECT fld_name FROM " & TableNameAndSchema & " WHERE fld_pk = @fieldPk")
			command.Parameters.Add("@fieldPk", SqlDbType.Int).Value = FieldPK
			' ExecuteScalar yields Nothing when no row matches, and DBNull when fld_name is null.
			' TryCast turns both into Nothing, and If maps that to "". With key 999 missing, the
			' result is "".
			Return If(TryCast(ExecuteScalar(command), String), "")
		End Function

		''' <summary>
		''' The primary key fields of a table (column fld_pk), in their order.
		''' </summary>
		Public Function GetPrimaryKeyFields(ByVal TablePK As Integer) As DataTable
			' Returns a table holding only the fld_pk column, filtered to fld_primarykey = 1 and
			' ordered like GetAll. This gives composite-key fields in rank order.
			Dim command As New SqlCommand("SELECT fld_pk FROM " & TableNameAndSchema & " WHERE fld_tbl_pk = @tablePk AND fld_primarykey = 1 ORDER BY fld_rank, fld_pk")
			command.Parameters.Add("@tablePk", SqlDbType.Int).Value = TablePK
			Return GetDataTable(command)
		End Function

		''' <summary>
		''' True when the table has a field with the name (any case).
		''' </summary>
		Public Function IsFieldNameInUse(ByVal TablePK As Integer, ByVal FieldName As String) As Boolean
			' Wrapping both sides in UPPER makes the match ignore case, whatever the column's
			' collation. "CustName" and "CUSTNAME" collide. The count includes every row of the
			' table, so a record being renamed also matches its own stored name.
			Dim command As New SqlCommand("SELECT COUNT(*) FROM " & TableNameAndSchema & " WHERE fld_tbl_pk = @tablePk AND UPPER(fld_name) = UPPER(@name)")
			command.Parameters.Add("@tablePk", SqlDbType.Int).Value = TablePK
			command.Parameters.Add("@name", SqlDbType.NVarChar, 128).Value = FieldName
			' COUNT(*) always returns one integer row, so the CInt conversion cannot meet Nothing
			' here.
			Return CInt(ExecuteScalar(command)) > 0
		End Function

		''' <summary>
		''' Makes current the row held for the table's field with the name. Returns False when no
		''' row holds it.
		''' </summary>
		Public Function MoveByFieldName(ByVal TablePK As Integer, ByVal FieldName As String) As Boolean
			' Builds a filter string rather than SQL parameters, so quotes are doubled to keep the
			' literal intact: O'Brien becomes 'O''Brien'. Unlike IsFieldNameInUse, no UPPER is
			' applied, so case matching follows Seek's own rules. A FieldName of Nothing throws
			' NullReferenceException at Replace.
			Return Me.Seek("fld_tbl_pk = " & TablePK.ToString() & " AND fld_name = '" & FieldName.Replace("'", "''") & "'")
		End Function

#End Region

	End Class

End Namespace
