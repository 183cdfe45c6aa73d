Imports System.ComponentModel
Imports System.Data.SqlClient
Imports VelmeNex.ZennoRia.DBEngine.SQL
Imports VelmeNex.ZennoRia.Security
Imports VelmeNex.ZennoRia.UI.Windows.Forms

Namespace Business

	''' <summary>
	''' Business object over dbo.DBEIndexes in the "ZennoRia" database, keyed by idx_pk.
	''' </summary>
	Public Class DBEIndexesBO
		Inherits BusinessLayer

#Region "Create Table Schema Method"

		''' <summary>
		''' The twelve columns appear in the same order and with the same types as AllFieldNames and
		''' the shared maps. The properties below read the row by these exact names, so a rename has
		''' to reach all of those places.
		''' </summary>
		Protected Overrides Function CreateTableSchema() As DataColumn()
			Return New DataColumn() {New DataColumn("idx_pk", GetType(Integer)), _
									 New DataColumn("idx_tbl_pk", GetType(Integer)), _
									 New DataColumn("idx_name", GetType(String)), _
									 New DataColumn("idx_desc", GetType(String)), _
									 New DataColumn("idx_type", GetType(Integer)), _
									 New DataColumn("idx_clustered", GetType(Boolean)), _
									 New DataColumn("idx_unique", GetType(Boolean)), _
									 New DataColumn("idx_uniquetype", GetType(Integer)), _
									 New DataColumn("idx_ignoreduplicatekey", GetType(Boolean)), _
									 New DataColumn("idx_padindex", GetType(Boolean)), _
									 New DataColumn("idx_fillfactor", GetType(Integer)), _
									 New DataColumn("idx_timestamp", GetType(DateTime))}
		End Function

#End Region

		Private Components As System.ComponentModel.IContainer

		''' <summary>
		''' The instance leaves this constructor with the parent relationship, the idx_name
		''' requirement and the concurrency option already set by InitializeComponent.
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
			Container.Add(Me)
			InitializeComponent()
		End Sub

		''' <summary>
		''' Components is disposed only when disposing is True and Components is not Nothing. The
		''' base Dispose runs last in every case.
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
			Dim idx_tbl_pkRel As New VelmeNex.ZennoRia.Business.BusinessParentRelationship()
			Dim RequiredField1 As New VelmeNex.ZennoRia.Business.RequiredField()
			idx_tbl_pkRel.ForeignKeyField = New String() {"idx_tbl_pk"}
			idx_tbl_pkRel.ParentBusinessObjectType = "VelmeNex.ZennoRia.Business.DBETablesBO"
			idx_tbl_pkRel.ParentPrimaryKeyField = New String() {"tbl_pk"}
			Me.ParentRelationship = idx_tbl_pkRel
			RequiredField1.FieldName = "idx_name"
			RequiredField1.FieldType = System.Data.SqlDbType.Text
			Me.RequiredFields.AddRange(New VelmeNex.ZennoRia.Business.RequiredField() {RequiredField1})
			Me.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.None
		End Sub

		''' <summary>
		''' This property is hidden from the property grid and from designer serialization, so its
		''' contents come only from InitializeComponent. Both accessors pass straight through to the
		''' base.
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
		''' This property is hidden in the same way as RequiredFields. InitializeComponent sets it
		''' to a relationship that ties idx_tbl_pk here to tbl_pk of DBETablesBO.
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
				' Each column name is bracket-quoted and pasted as-is after "SELECT " in GetAll.
				' The order matches CreateTableSchema, and changing a column means changing this
				' string, CreateTableSchema and every shared map together.
				Return "[idx_pk],[idx_tbl_pk],[idx_name],[idx_desc],[idx_type],[idx_clustered],[idx_unique],[idx_uniquetype],[idx_ignoreduplicatekey],[idx_padindex],[idx_fillfactor],[idx_timestamp]"
			End Get
		End Property

#Region "Abstract method implementations"

		Public Overrides ReadOnly Property Database() As String
			Get
				Return "ZennoRia"
			End Get
		End Property

		''' <summary>
		''' The shared array itself is returned, not a copy. Writing to an element changes the key
		''' for every instance.
		''' </summary>
		Public Overrides ReadOnly Property PrimaryKeyFields() As String()
			Get
				Return _PrimaryKeyFields
			End Get
		End Property

		Public Overrides ReadOnly Property TableName() As String
			Get
				Return "DBEIndexes"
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
		''' This overload takes a DBEIndexesBOFieldNames member instead of a string, so an invalid
		''' field name cannot compile. The enum value goes to the base unchanged, and Overloads
		''' leaves the base versions reachable.
		''' </summary>
		Protected Overloads Sub AddBrokenRule(ByVal Field As DBEIndexesBOFieldNames, ByVal ErrorMessage As String)
			MyBase.AddBrokenRule(Field, ErrorMessage)
		End Sub

		''' <summary>
		''' This works like AddBrokenRule, except that the second argument is a message key instead
		''' of the message text.
		''' </summary>
		Protected Overloads Sub AddBrokenRuleByKey(ByVal Field As DBEIndexesBOFieldNames, ByVal ErrorMessageKey As String)
			MyBase.AddBrokenRuleByKey(Field, ErrorMessageKey)
		End Sub

#End Region

#Region "Field Collection Properties..."

		''' <summary>
		''' This property and the ones after it return the shared objects built once in Shared Sub
		''' New. All instances share them, so a change made through one instance is seen by every
		''' other.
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

		Protected Overrides ReadOnly Property AreCustomDescriptorsEvaluated() As Boolean
			Get
				Return _AreCustomDescriptorsEvaluated
			End Get
		End Property

		Protected Overrides ReadOnly Property PropertyDescriptors() As PropertyDescriptorDictionary
			Get
				Return _PropertyDescriptors
			End Get
		End Property

#End Region

		''' <summary>
		''' The key has one column, and its name must match a column in CreateTableSchema and
		''' AllFieldsList.
		''' </summary>
		Private Shared _PrimaryKeyFields As String() = {"idx_pk"}

#Region "Property Declarations..."

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Primary Key"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property idx_pk() As Integer
			Get
				' CInt throws InvalidCastException when the column holds DBNull. Every Integer
				' getter below behaves the same way.
				Return CInt(CurrentRow("idx_pk"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("idx_pk") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Table"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property idx_tbl_pk() As Integer
			Get
				Return CInt(CurrentRow("idx_tbl_pk"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("idx_tbl_pk") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Index Name"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property idx_name() As String
			Get
				' CStr returns a stored string unchanged, but it throws InvalidCastException on
				' DBNull instead of giving Nothing or an empty string.
				Return CStr(CurrentRow("idx_name"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("idx_name") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Description"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property idx_desc() As String
			Get
				' The getter behaves like idx_name's getter, including the failure on DBNull.
				Return CStr(CurrentRow("idx_desc"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("idx_desc") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Index Type"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property idx_type() As Integer
			Get
				Return CInt(CurrentRow("idx_type"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("idx_type") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Clustered"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property idx_clustered() As Boolean
			Get
				' CBool throws InvalidCastException on DBNull. The other Boolean getters below
				' behave the same way.
				Return CBool(CurrentRow("idx_clustered"))
			End Get
			Set(ByVal Value As Boolean)
				CurrentRow("idx_clustered") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Unique"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property idx_unique() As Boolean
			Get
				Return CBool(CurrentRow("idx_unique"))
			End Get
			Set(ByVal Value As Boolean)
				CurrentRow("idx_unique") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Unique Type"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property idx_uniquetype() As Integer
			Get
				Return CInt(CurrentRow("idx_uniquetype"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("idx_uniquetype") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Ignore Duplicate Keys"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property idx_ignoreduplicatekey() As Boolean
			Get
				Return CBool(CurrentRow("idx_ignoreduplicatekey"))
			End Get
			Set(ByVal Value As Boolean)
				CurrentRow("idx_ignoreduplicatekey") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Pad Index"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property idx_padindex() As Boolean
			Get
				Return CBool(CurrentRow("idx_padindex"))
			End Get
			Set(ByVal Value As Boolean)
				CurrentRow("idx_padindex") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Fill Factor"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property idx_fillfactor() As Integer
			Get
				Return CInt(CurrentRow("idx_fillfactor"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("idx_fillfactor") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Modified"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property idx_timestamp() As DateTime
			Get
				Return CDate(CurrentRow("idx_timestamp"))
			End Get
			Set(ByVal Value As DateTime)
				CurrentRow("idx_timestamp") = Value
			End Set
		End Property

#End Region

#Region "DBEIndexesBO Enum..."

		''' <summary>
		''' Members take the values 0 to 12 in declaration order. The first twelve match the
		''' columns. CUSTOM_FIELD has no column, and the descriptor's GetValue and SetValue throw
		''' for it.
		''' </summary>
		Enum DBEIndexesBOFieldNames
			idx_pk
			idx_tbl_pk
			idx_name
			idx_desc
			idx_type
			idx_clustered
			idx_unique
			idx_uniquetype
			idx_ignoreduplicatekey
			idx_padindex
			idx_fillfactor
			idx_timestamp
			CUSTOM_FIELD
		End Enum

		''' <summary>
		''' This returns the same enum type used by FieldEnums, the broken-rule overloads and the
		''' security event args.
		''' </summary>
		Public Overrides Function GetFieldEnumType() As System.Type
			Return GetType(DBEIndexesBOFieldNames)
		End Function

#End Region

#Region "ICustomTypeDescriptor..."

		''' <summary>
		''' The args are created typed by this class's enum. The DirectCast in OnCheckFieldSecurity
		''' depends on that exact type.
		''' </summary>
		Protected Overrides Function CreateNewFieldSecurityEventArgs(ByVal Field As [Enum], ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As PermissionInfo) As CheckFieldSecurityEventArgsBase
			Return New CheckFieldSecurityEventArgs(Of DBEIndexesBOFieldNames)(Field, CustomField, PermissionKey, Perm)
		End Function

		''' <summary>
		''' Shadows hides the base event of the same name, so handlers attached through a
		''' DBEIndexesBO reference get the typed args.
		''' </summary>
		Shadows Event CheckFieldSecurity(ByVal sender As Object, ByVal e As CheckFieldSecurityEventArgs(Of DBEIndexesBOFieldNames))

		Protected Overrides Sub OnCheckFieldSecurity(ByVal e As CheckFieldSecurityEventArgsBase)
			' The cast works for args made by CreateNewFieldSecurityEventArgs. Args of any other
			' type throw InvalidCastException.
			RaiseEvent CheckFieldSecurity(Me, DirectCast(e, CheckFieldSecurityEventArgs(Of DBEIndexesBOFieldNames)))
		End Sub

		''' <summary>
		''' Each descriptor is a property descriptor for one column, fixed by the enum member given
		''' at construction. The shared constructor creates twelve of them, keyed by column name.
		''' </summary>
		Private Class FieldDescriptor
			Inherits FieldPropertyDescriptor(Of DBEIndexesBOFieldNames)

			Private Shared _ComponentType As Type = GetType(DBEIndexesBO)

			Public Sub New(ByVal [field] As DBEIndexesBOFieldNames, ByVal fieldType As Type)
				MyBase.New([field], fieldType)
			End Sub

			Public Overrides ReadOnly Property ComponentType() As System.Type
				Get
					Return _ComponentType
				End Get
			End Property

			''' <summary>
			''' The branch is picked from the stored enum member, and the value is read through the
			''' typed property, so that property's conversion failures on DBNull surface here. A
			''' component that is not a DBEIndexesBO fails the DirectCast, and CUSTOM_FIELD falls to
			''' Case Else.
			''' </summary>
			Public Overrides Function GetValue(ByVal component As Object) As Object
				Select Case Field
					Case DBEIndexesBOFieldNames.idx_pk
						Return DirectCast(component, DBEIndexesBO).idx_pk
					Case DBEIndexesBOFieldNames.idx_tbl_pk
						Return DirectCast(component, DBEIndexesBO).idx_tbl_pk
					Case DBEIndexesBOFieldNames.idx_name
						Return DirectCast(component, DBEIndexesBO).idx_name
					Case DBEIndexesBOFieldNames.idx_desc
						Return DirectCast(component, DBEIndexesBO).idx_desc
					Case DBEIndexesBOFieldNames.idx_type
						Return DirectCast(component, DBEIndexesBO).idx_type
					Case DBEIndexesBOFieldNames.idx_clustered
						Return DirectCast(component, DBEIndexesBO).idx_clustered
					Case DBEIndexesBOFieldNames.idx_unique
						Return DirectCast(component, DBEIndexesBO).idx_unique
					Case DBEIndexesBOFieldNames.idx_uniquetype
						Return DirectCast(component, DBEIndexesBO).idx_uniquetype
					Case DBEIndexesBOFieldNames.idx_ignoreduplicatekey
						Return DirectCast(component, DBEIndexesBO).idx_ignoreduplicatekey
					Case DBEIndexesBOFieldNames.idx_padindex
						Return DirectCast(component, DBEIndexesBO).idx_padindex
					Case DBEIndexesBOFieldNames.idx_fillfactor
						Return DirectCast(component, DBEIndexesBO).idx_fillfactor
					Case DBEIndexesBOFieldNames.idx_timestamp
						Return DirectCast(component, DBEIndexesBO).idx_timestamp
					Case Else
						Throw New BusinessLayerException("Field not supported.")
				End Select
			End Function

			''' <summary>
			''' The value is converted before it is assigned. CInt(2.5) gives 2 because of banker's
			''' rounding. CBool(0) is False and any other number is True. CBool("True") is True,
			''' while CBool("abc") throws InvalidCastException. CStr(Nothing) stays Nothing.
			''' </summary>
			Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
				Select Case Field
					Case DBEIndexesBOFieldNames.idx_pk
						DirectCast(component, DBEIndexesBO).idx_pk = CInt(value)
					Case DBEIndexesBOFieldNames.idx_tbl_pk
						DirectCast(component, DBEIndexesBO).idx_tbl_pk = CInt(value)
					Case DBEIndexesBOFieldNames.idx_name
						DirectCast(component, DBEIndexesBO).idx_name = CStr(value)
					Case DBEIndexesBOFieldNames.idx_desc
						DirectCast(component, DBEIndexesBO).idx_desc = CStr(value)
					Case DBEIndexesBOFieldNames.idx_type
						DirectCast(component, DBEIndexesBO).idx_type = CInt(value)
					Case DBEIndexesBOFieldNames.idx_clustered
						DirectCast(component, DBEIndexesBO).idx_clustered = CBool(value)
					Case DBEIndexesBOFieldNames.idx_unique
						DirectCast(component, DBEIndexesBO).idx_unique = CBool(value)
					Case DBEIndexesBOFieldNames.idx_uniquetype
						DirectCast(component, DBEIndexesBO).idx_uniquetype = CInt(value)
					Case DBEIndexesBOFieldNames.idx_ignoreduplicatekey
						DirectCast(component, DBEIndexesBO).idx_ignoreduplicatekey = CBool(value)
					Case DBEIndexesBOFieldNames.idx_padindex
						DirectCast(component, DBEIndexesBO).idx_padindex = CBool(value)
					Case DBEIndexesBOFieldNames.idx_fillfactor
						DirectCast(component, DBEIndexesBO).idx_fillfactor = CInt(value)
					Case DBEIndexesBOFieldNames.idx_timestamp
						DirectCast(component, DBEIndexesBO).idx_timestamp = CDate(value)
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
		''' This runs once, before the class is first used. Every map must use exactly the twelve
		''' column names of CreateTableSchema, because all lookups go by name.
		''' </summary>
		Shared Sub New()
			_PropertyDescriptors = New PropertyDescriptorDictionary(12)
			_PropertyDescriptors.Add("idx_pk", New FieldDescriptor(DBEIndexesBOFieldNames.idx_pk, GetType(Integer)))
			_PropertyDescriptors.Add("idx_tbl_pk", New FieldDescriptor(DBEIndexesBOFieldNames.idx_tbl_pk, GetType(Integer)))
			_PropertyDescriptors.Add("idx_name", New FieldDescriptor(DBEIndexesBOFieldNames.idx_name, GetType(String)))
			_PropertyDescriptors.Add("idx_desc", New FieldDescriptor(DBEIndexesBOFieldNames.idx_desc, GetType(String)))
			_PropertyDescriptors.Add("idx_type", New FieldDescriptor(DBEIndexesBOFieldNames.idx_type, GetType(Integer)))
			_PropertyDescriptors.Add("idx_clustered", New FieldDescriptor(DBEIndexesBOFieldNames.idx_clustered, GetType(Boolean)))
			_PropertyDescriptors.Add("idx_unique", New FieldDescriptor(DBEIndexesBOFieldNames.idx_unique, GetType(Boolean)))
			_PropertyDescriptors.Add("idx_uniquetype", New FieldDescriptor(DBEIndexesBOFieldNames.idx_uniquetype, GetType(Integer)))
			_PropertyDescriptors.Add("idx_ignoreduplicatekey", New FieldDescriptor(DBEIndexesBOFieldNames.idx_ignoreduplicatekey, GetType(Boolean)))
			_PropertyDescriptors.Add("idx_padindex", New FieldDescriptor(DBEIndexesBOFieldNames.idx_padindex, GetType(Boolean)))
			_PropertyDescriptors.Add("idx_fillfactor", New FieldDescriptor(DBEIndexesBOFieldNames.idx_fillfactor, GetType(Integer)))
			_PropertyDescriptors.Add("idx_timestamp", New FieldDescriptor(DBEIndexesBOFieldNames.idx_timestamp, GetType(DateTime)))

			_AllFieldsList = New List(Of String)(12)
			_AllFieldsList.Add("idx_pk")
			_AllFieldsList.Add("idx_tbl_pk")
			_AllFieldsList.Add("idx_name")
			_AllFieldsList.Add("idx_desc")
			_AllFieldsList.Add("idx_type")
			_AllFieldsList.Add("idx_clustered")
			_AllFieldsList.Add("idx_unique")
			_AllFieldsList.Add("idx_uniquetype")
			_AllFieldsList.Add("idx_ignoreduplicatekey")
			_AllFieldsList.Add("idx_padindex")
			_AllFieldsList.Add("idx_fillfactor")
			_AllFieldsList.Add("idx_timestamp")

			_FieldDbTypes = New Dictionary(Of String, DbType)(12)
			_FieldDbTypes.Add("idx_pk", DbType.Int32)
			_FieldDbTypes.Add("idx_tbl_pk", DbType.Int32)
			_FieldDbTypes.Add("idx_name", DbType.String)
			_FieldDbTypes.Add("idx_desc", DbType.String)
			_FieldDbTypes.Add("idx_type", DbType.Int32)
			_FieldDbTypes.Add("idx_clustered", DbType.Boolean)
			_FieldDbTypes.Add("idx_unique", DbType.Boolean)
			_FieldDbTypes.Add("idx_uniquetype", DbType.Int32)
			_FieldDbTypes.Add("idx_ignoreduplicatekey", DbType.Boolean)
			_FieldDbTypes.Add("idx_padindex", DbType.Boolean)
			_FieldDbTypes.Add("idx_fillfactor", DbType.Int32)
			_FieldDbTypes.Add("idx_timestamp", DbType.DateTime)

			' The capacity is 13, one more than the others, because CUSTOM_FIELD gets an entry
			' here although it has no column.
			_FieldEnums = New BusinessLayerFieldEnumDictionary(13)
			_FieldEnums.Add("idx_pk", DBEIndexesBOFieldNames.idx_pk)
			_FieldEnums.Add("idx_tbl_pk", DBEIndexesBOFieldNames.idx_tbl_pk)
			_FieldEnums.Add("idx_name", DBEIndexesBOFieldNames.idx_name)
			_FieldEnums.Add("idx_desc", DBEIndexesBOFieldNames.idx_desc)
			_FieldEnums.Add("idx_type", DBEIndexesBOFieldNames.idx_type)
			_FieldEnums.Add("idx_clustered", DBEIndexesBOFieldNames.idx_clustered)
			_FieldEnums.Add("idx_unique", DBEIndexesBOFieldNames.idx_unique)
			_FieldEnums.Add("idx_uniquetype", DBEIndexesBOFieldNames.idx_uniquetype)
			_FieldEnums.Add("idx_ignoreduplicatekey", DBEIndexesBOFieldNames.idx_ignoreduplicatekey)
			_FieldEnums.Add("idx_padindex", DBEIndexesBOFieldNames.idx_padindex)
			_FieldEnums.Add("idx_fillfactor", DBEIndexesBOFieldNames.idx_fillfactor)
			_FieldEnums.Add("idx_timestamp", DBEIndexesBOFieldNames.idx_timestamp)
			_FieldEnums.Add("CUSTOM_FIELD", DBEIndexesBOFieldNames.CUSTOM_FIELD)

			_FieldLengths = New Dictionary(Of String, Int32)(12)
			_FieldLengths.Add("idx_pk", 4)
			_FieldLengths.Add("idx_tbl_pk", 4)
			' The two text columns carry different lengths, 128 for idx_name and -1 for idx_desc.
			' idx_desc is the only entry below zero.
			_FieldLengths.Add("idx_name", 128)
			_FieldLengths.Add("idx_desc", -1)
			_FieldLengths.Add("idx_type", 4)
			_FieldLengths.Add("idx_clustered", 1)
			_FieldLengths.Add("idx_unique", 1)
			_FieldLengths.Add("idx_uniquetype", 4)
			_FieldLengths.Add("idx_ignoreduplicatekey", 1)
			_FieldLengths.Add("idx_padindex", 1)
			_FieldLengths.Add("idx_fillfactor", 4)
			_FieldLengths.Add("idx_timestamp", 8)

			_FieldNativeDbTypes = New Dictionary(Of String, Int32)(12)
			_FieldNativeDbTypes.Add("idx_pk", 8)
			_FieldNativeDbTypes.Add("idx_tbl_pk", 8)
			_FieldNativeDbTypes.Add("idx_name", 12)
			_FieldNativeDbTypes.Add("idx_desc", 12)
			_FieldNativeDbTypes.Add("idx_type", 8)
			_FieldNativeDbTypes.Add("idx_clustered", 2)
			_FieldNativeDbTypes.Add("idx_unique", 2)
			_FieldNativeDbTypes.Add("idx_uniquetype", 8)
			_FieldNativeDbTypes.Add("idx_ignoreduplicatekey", 2)
			_FieldNativeDbTypes.Add("idx_padindex", 2)
			_FieldNativeDbTypes.Add("idx_fillfactor", 8)
			_FieldNativeDbTypes.Add("idx_timestamp", 4)

			' The map is empty, so no field of this object carries a permission key.
			_FieldPermissionKeys = New Dictionary(Of String, String)(0)
		End Sub

#Region "Custom Methods"

		''' <summary>
		''' This handles the base SetDefaultValues event. It sets two integer columns from enum
		''' members and stamps the row with local time. The flags, fill factor and text columns get
		''' no default here.
		''' </summary>
		Private Sub DBEIndexesBO_SetDefaultValues() Handles Me.SetDefaultValues
			' An enum member widens to Integer, so the column stores the member's numeric value.
			' Whatever reads idx_type back has to use the same enum.
			Me.idx_type = SQLIndexType.NonUnique
			Me.idx_uniquetype = SQLIndexUniqueType.NotUnique
			Me.idx_timestamp = DateTime.Now
		End Sub

		''' <summary>
		''' Fills the indexes of a table, the primary key first.
		''' </summary>
		Public Sub GetAll(ByVal TablePK As Int32)
			' TablePK is sent as a typed parameter. Rows are sorted by the stored idx_type number,
			' and indexes of equal type are sorted by name under the database's collation. For
			' example, GetAll(3) fills only the indexes whose idx_tbl_pk is 3.
			Dim command As New SqlCommand("SELECT " & AllFieldNames & " FROM " & TableNameAndSchema & " WHERE idx_tbl_pk = @tablePk ORDER BY idx_type, idx_name")
			command.Parameters.Add("@tablePk", SqlDbType.Int).Value = TablePK
			FillDataTable(command)
		End Sub

		''' <summary>
		''' Deletes the primary key index of a table (its fields go with it).
		''' </summary>
		Public Sub DeletePrimaryKeyIndex(ByVal TablePK As Integer)
			' This deletes every row of the table whose idx_type equals the PrimaryKey member's
			' value, so if several such rows exist, all of them go. If none match, nothing is
			' removed.
			Dim command As New SqlCommand("DELETE FROM " & TableNameAndSchema & " WHERE idx_tbl_pk = @tablePk AND idx_type = @primaryKey")
			command.Parameters.Add("@tablePk", SqlDbType.Int).Value = TablePK
			command.Parameters.Add("@primaryKey", SqlDbType.Int).Value = SQLIndexType.PrimaryKey
			ExecuteNonQuery(command)
		End Sub

		''' <summary>
		''' The number of clustered indexes of the table other than the given one.
		''' </summary>
		Public Function GetClusteredCount(ByVal IndexPK As Integer, ByVal TablePK As Integer) As Integer
			' The index being edited is excluded by key. For example, if table 3 has clustered
			' indexes 10 and 11, GetClusteredCount(10, 3) returns 1. An IndexPK that matches no
			' row, such as 99, returns 2. IndexPK comes first in the argument list, and a swapped
			' call still compiles because both arguments are Integer.
			Dim command As New SqlCommand("SELECT COUNT(*) FROM " & TableNameAndSchema & " WHERE idx_tbl_pk = @tablePk AND idx_pk <> @indexPk AND idx_clustered = 1")
			command.Parameters.Add("@tablePk", SqlDbType.Int).Value = TablePK
			command.Parameters.Add("@indexPk", SqlDbType.Int).Value = IndexPK
			' CInt converts the single value that ExecuteScalar returns. A COUNT(*) result is 0
			' when no row matches.
			Return CInt(ExecuteScalar(command))
		End Function

#End Region

	End Class

End Namespace
