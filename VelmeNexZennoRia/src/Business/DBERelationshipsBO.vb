Imports System.ComponentModel
Imports System.Data.SqlClient
Imports VelmeNex.ZennoRia.DBEngine.SQL
Imports VelmeNex.ZennoRia.Security
Imports VelmeNex.ZennoRia.UI.Windows.Forms

Namespace Business

	''' <summary>
	''' Business object over dbo.DBERelationships in the "ZennoRia" database, keyed by rl_pk.
	''' </summary>
	Public Class DBERelationshipsBO
		Inherits BusinessLayer

#Region "Create Table Schema Method"

		''' <summary>
		''' Defines fourteen columns, whose order and types must match AllFieldNames, the
		''' properties, the enum and the shared tables in Shared Sub New. The table and field
		''' references and the two rule columns are Integer, the three check and enforce flags are
		''' Boolean, and rl_timestamp is DateTime.
		''' </summary>
		Protected Overrides Function CreateTableSchema() As DataColumn()
			Return New DataColumn() {New DataColumn("rl_pk", GetType(Integer)), _
									 New DataColumn("rl_tbl_pk", GetType(Integer)), _
									 New DataColumn("rl_name", GetType(String)), _
									 New DataColumn("rl_desc", GetType(String)), _
									 New DataColumn("rl_PrimaryKeyTable", GetType(Integer)), _
									 New DataColumn("rl_PrimaryKeyField", GetType(Integer)), _
									 New DataColumn("rl_ForeignKeyTable", GetType(Integer)), _
									 New DataColumn("rl_ForeignKeyField", GetType(Integer)), _
									 New DataColumn("rl_CascadeUpdates", GetType(Integer)), _
									 New DataColumn("rl_CascadeDeletes", GetType(Integer)), _
									 New DataColumn("rl_checkexistingdata", GetType(Boolean)), _
									 New DataColumn("rl_EnforceInsertsUpdates", GetType(Boolean)), _
									 New DataColumn("rl_enforcereplication", GetType(Boolean)), _
									 New DataColumn("rl_timestamp", GetType(DateTime))}
		End Function

#End Region

		Private Components As System.ComponentModel.IContainer

		''' <summary>
		''' Parameterless constructor. It runs the same InitializeComponent setup, including the
		''' parent relationship, without adding the instance to any container.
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
		''' Components is disposed only when disposing is True. MyBase.Dispose is always called, so
		''' the base gets its cleanup call either way.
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
			Dim rl_tbl_pkRel As New VelmeNex.ZennoRia.Business.BusinessParentRelationship()
			Dim RequiredField1 As New VelmeNex.ZennoRia.Business.RequiredField()
			rl_tbl_pkRel.ForeignKeyField = New String() {"rl_tbl_pk"}
			rl_tbl_pkRel.ParentBusinessObjectType = "VelmeNex.ZennoRia.Business.DBETablesBO"
			rl_tbl_pkRel.ParentPrimaryKeyField = New String() {"tbl_pk"}
			Me.ParentRelationship = rl_tbl_pkRel
			RequiredField1.FieldName = "rl_name"
			RequiredField1.FieldType = System.Data.SqlDbType.Text
			Me.RequiredFields.AddRange(New VelmeNex.ZennoRia.Business.RequiredField() {RequiredField1})
			Me.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.None
		End Sub

		''' <summary>
		''' Hidden from the property grid and designer serialization, so the single required field,
		''' rl_name, comes only from InitializeComponent.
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
		''' InitializeComponent sets this to a relationship that pairs rl_tbl_pk with tbl_pk on the
		''' type named by the string DBETablesBO. Because the parent type is given only as a string,
		''' renaming that class would not be caught at compile time.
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
				' Bracketed names in the same order as CreateTableSchema. GetAllByTableReference
				' splices this string straight into its SELECT.
				Return "[rl_pk],[rl_tbl_pk],[rl_name],[rl_desc],[rl_PrimaryKeyTable],[rl_PrimaryKeyField],[rl_ForeignKeyTable],[rl_ForeignKeyField],[rl_CascadeUpdates],[rl_CascadeDeletes],[rl_checkexistingdata],[rl_EnforceInsertsUpdates],[rl_enforcereplication],[rl_timestamp]"
			End Get
		End Property

#Region "Abstract method implementations"

		Public Overrides ReadOnly Property Database() As String
			Get
				Return "ZennoRia"
			End Get
		End Property

		''' <summary>
		''' Returns the shared array itself, not a copy. A caller that changed an element would
		''' change the key seen by every instance.
		''' </summary>
		Public Overrides ReadOnly Property PrimaryKeyFields() As String()
			Get
				Return _PrimaryKeyFields
			End Get
		End Property

		''' <summary>
		''' This table is reached through TableNameAndSchema in all four queries. GetTableNames, by
		''' contrast, writes [dbo].[DBETables] for the joined table directly into its SQL.
		''' </summary>
		Public Overrides ReadOnly Property TableName() As String
			Get
				Return "DBERelationships"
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
		''' Typed overload limited to this object's field enum. It forwards to the base unchanged.
		''' </summary>
		Protected Overloads Sub AddBrokenRule(ByVal Field As DBERelationshipsBOFieldNames, ByVal ErrorMessage As String)
			MyBase.AddBrokenRule(Field, ErrorMessage)
		End Sub

		''' <summary>
		''' Same forwarding as AddBrokenRule, but it takes a message key instead of the message
		''' text.
		''' </summary>
		Protected Overloads Sub AddBrokenRuleByKey(ByVal Field As DBERelationshipsBOFieldNames, ByVal ErrorMessageKey As String)
			MyBase.AddBrokenRuleByKey(Field, ErrorMessageKey)
		End Sub

#End Region

#Region "Field Collection Properties..."

		''' <summary>
		''' These getters return the collections built once in Shared Sub New. All instances share
		''' them, so a change made through one would show in every instance.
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
		''' Always returns False here, because nothing in this class sets the shared flag.
		''' </summary>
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
		''' rl_pk is the only key column, so one value identifies a row.
		''' </summary>
		Private Shared _PrimaryKeyFields As String() = {"rl_pk"}

#Region "Property Declarations..."

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Primary Key"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property rl_pk() As Integer
			Get
				' CInt throws InvalidCastException when the column holds DBNull; the same applies
				' to every Integer getter below.
				Return CInt(CurrentRow("rl_pk"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("rl_pk") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Table"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property rl_tbl_pk() As Integer
			Get
				' Holds the parent table's key, per the relationship set in InitializeComponent.
				' It is one of the three columns that GetAllByTableReference matches against.
				Return CInt(CurrentRow("rl_tbl_pk"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("rl_tbl_pk") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Relationship Name"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property rl_name() As String
			Get
				Return CStr(CurrentRow("rl_name"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("rl_name") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Description"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property rl_desc() As String
			Get
				Return CStr(CurrentRow("rl_desc"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("rl_desc") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Primary Key Table"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property rl_PrimaryKeyTable() As Integer
			Get
				' GetTableNames joins this column and rl_ForeignKeyTable to DBETables.tbl_pk, so
				' both columns hold tbl_pk values rather than names.
				Return CInt(CurrentRow("rl_PrimaryKeyTable"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("rl_PrimaryKeyTable") = Value
			End Set
		End Property

		''' <summary>
		''' Holds an Integer reference, not a field name, so readers must resolve it to a field
		''' elsewhere.
		''' </summary>
		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Primary Key Field"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property rl_PrimaryKeyField() As Integer
			Get
				Return CInt(CurrentRow("rl_PrimaryKeyField"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("rl_PrimaryKeyField") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Foreign Key Table"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property rl_ForeignKeyTable() As Integer
			Get
				Return CInt(CurrentRow("rl_ForeignKeyTable"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("rl_ForeignKeyTable") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Foreign Key Field"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property rl_ForeignKeyField() As Integer
			Get
				Return CInt(CurrentRow("rl_ForeignKeyField"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("rl_ForeignKeyField") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Update Rule"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property rl_CascadeUpdates() As Integer
			Get
				' SetDefaultValues gives neither rule column a value, unlike the three flags. A
				' new row therefore needs this set explicitly before it can be read back through
				' CInt.
				Return CInt(CurrentRow("rl_CascadeUpdates"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("rl_CascadeUpdates") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Delete Rule"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property rl_CascadeDeletes() As Integer
			Get
				Return CInt(CurrentRow("rl_CascadeDeletes"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("rl_CascadeDeletes") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Check Existing Data"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property rl_checkexistingdata() As Boolean
			Get
				' CBool of DBNull throws InvalidCastException in the same way as the Integer
				' getters.
				Return CBool(CurrentRow("rl_checkexistingdata"))
			End Get
			Set(ByVal Value As Boolean)
				CurrentRow("rl_checkexistingdata") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Enforce For Inserts And Updates"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property rl_EnforceInsertsUpdates() As Boolean
			Get
				Return CBool(CurrentRow("rl_EnforceInsertsUpdates"))
			End Get
			Set(ByVal Value As Boolean)
				CurrentRow("rl_EnforceInsertsUpdates") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Enforce For Replication"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property rl_enforcereplication() As Boolean
			Get
				Return CBool(CurrentRow("rl_enforcereplication"))
			End Get
			Set(ByVal Value As Boolean)
				CurrentRow("rl_enforcereplication") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Modified"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property rl_timestamp() As DateTime
			Get
				' New rows get DateTime.Now from SetDefaultValues. Nothing in this class refreshes
				' the value on later edits or saves.
				Return CDate(CurrentRow("rl_timestamp"))
			End Get
			Set(ByVal Value As DateTime)
				CurrentRow("rl_timestamp") = Value
			End Set
		End Property

#End Region

#Region "DBERelationshipsBO Enum..."

		''' <summary>
		''' Values run from 0 for rl_pk to 13 for rl_timestamp, in schema order. CUSTOM_FIELD, with
		''' value 14, maps to no column, property or descriptor.
		''' </summary>
		Enum DBERelationshipsBOFieldNames
			rl_pk
			rl_tbl_pk
			rl_name
			rl_desc
			rl_PrimaryKeyTable
			rl_PrimaryKeyField
			rl_ForeignKeyTable
			rl_ForeignKeyField
			rl_CascadeUpdates
			rl_CascadeDeletes
			rl_checkexistingdata
			rl_EnforceInsertsUpdates
			rl_enforcereplication
			rl_timestamp
			CUSTOM_FIELD
		End Enum

		''' <summary>
		''' Returns the same enum that keys FieldEnums and types the security event args.
		''' </summary>
		Public Overrides Function GetFieldEnumType() As System.Type
			Return GetType(DBERelationshipsBOFieldNames)
		End Function

#End Region

#Region "ICustomTypeDescriptor..."

		''' <summary>
		''' Builds event args typed on this object's enum. OnCheckFieldSecurity relies on getting
		''' this exact type back.
		''' </summary>
		Protected Overrides Function CreateNewFieldSecurityEventArgs(ByVal Field As [Enum], ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As PermissionInfo) As CheckFieldSecurityEventArgsBase
			Return New CheckFieldSecurityEventArgs(Of DBERelationshipsBOFieldNames)(Field, CustomField, PermissionKey, Perm)
		End Function

		''' <summary>
		''' Shadows hides the base event by name. Handlers added through a BusinessLayer-typed
		''' reference attach to the base's event instead of this typed one.
		''' </summary>
		Shadows Event CheckFieldSecurity(ByVal sender As Object, ByVal e As CheckFieldSecurityEventArgs(Of DBERelationshipsBOFieldNames))

		Protected Overrides Sub OnCheckFieldSecurity(ByVal e As CheckFieldSecurityEventArgsBase)
			' DirectCast throws InvalidCastException unless e is a CheckFieldSecurityEventArgs(Of
			' DBERelationshipsBOFieldNames), such as one built by CreateNewFieldSecurityEventArgs.
			RaiseEvent CheckFieldSecurity(Me, DirectCast(e, CheckFieldSecurityEventArgs(Of DBERelationshipsBOFieldNames)))
		End Sub

		''' <summary>
		''' One descriptor per column is kept in _PropertyDescriptors. Each routes reads and writes
		''' through the typed property picked by its enum value.
		''' </summary>
		Private Class FieldDescriptor
			Inherits FieldPropertyDescriptor(Of DBERelationshipsBOFieldNames)

			Private Shared _ComponentType As Type = GetType(DBERelationshipsBO)

			Public Sub New(ByVal [field] As DBERelationshipsBOFieldNames, ByVal fieldType As Type)
				MyBase.New([field], fieldType)
			End Sub

			Public Overrides ReadOnly Property ComponentType() As System.Type
				Get
					Return _ComponentType
				End Get
			End Property

			Public Overrides Function GetValue(ByVal component As Object) As Object
				' The component must be a DBERelationshipsBO, or DirectCast throws. Results are
				' boxed Integer, String, Boolean or DateTime values. CUSTOM_FIELD reaches Case
				' Else and throws.
				Select Case Field
					Case DBERelationshipsBOFieldNames.rl_pk
						Return DirectCast(component, DBERelationshipsBO).rl_pk
					Case DBERelationshipsBOFieldNames.rl_tbl_pk
						Return DirectCast(component, DBERelationshipsBO).rl_tbl_pk
					Case DBERelationshipsBOFieldNames.rl_name
						Return DirectCast(component, DBERelationshipsBO).rl_name
					Case DBERelationshipsBOFieldNames.rl_desc
						Return DirectCast(component, DBERelationshipsBO).rl_desc
					Case DBERelationshipsBOFieldNames.rl_PrimaryKeyTable
						Return DirectCast(component, DBERelationshipsBO).rl_PrimaryKeyTable
					Case DBERelationshipsBOFieldNames.rl_PrimaryKeyField
						Return DirectCast(component, DBERelationshipsBO).rl_PrimaryKeyField
					Case DBERelationshipsBOFieldNames.rl_ForeignKeyTable
						Return DirectCast(component, DBERelationshipsBO).rl_ForeignKeyTable
					Case DBERelationshipsBOFieldNames.rl_ForeignKeyField
						Return DirectCast(component, DBERelationshipsBO).rl_ForeignKeyField
					Case DBERelationshipsBOFieldNames.rl_CascadeUpdates
						Return DirectCast(component, DBERelationshipsBO).rl_CascadeUpdates
					Case DBERelationshipsBOFieldNames.rl_CascadeDeletes
						Return DirectCast(component, DBERelationshipsBO).rl_CascadeDeletes
					Case DBERelationshipsBOFieldNames.rl_checkexistingdata
						Return DirectCast(component, DBERelationshipsBO).rl_checkexistingdata
					Case DBERelationshipsBOFieldNames.rl_EnforceInsertsUpdates
						Return DirectCast(component, DBERelationshipsBO).rl_EnforceInsertsUpdates
					Case DBERelationshipsBOFieldNames.rl_enforcereplication
						Return DirectCast(component, DBERelationshipsBO).rl_enforcereplication
					Case DBERelationshipsBOFieldNames.rl_timestamp
						Return DirectCast(component, DBERelationshipsBO).rl_timestamp
					Case Else
						Throw New BusinessLayerException("Field not supported.")
				End Select
			End Function

			Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
				' VB conversions apply before the write: CInt(Nothing) gives 0, CBool(Nothing)
				' gives False, CBool("True") gives True, and CDate(Nothing) gives
				' DateTime.MinValue. A value such as "x" for a Boolean field throws, and nothing
				' is written.
				Select Case Field
					Case DBERelationshipsBOFieldNames.rl_pk
						DirectCast(component, DBERelationshipsBO).rl_pk = CInt(value)
					Case DBERelationshipsBOFieldNames.rl_tbl_pk
						DirectCast(component, DBERelationshipsBO).rl_tbl_pk = CInt(value)
					Case DBERelationshipsBOFieldNames.rl_name
						DirectCast(component, DBERelationshipsBO).rl_name = CStr(value)
					Case DBERelationshipsBOFieldNames.rl_desc
						DirectCast(component, DBERelationshipsBO).rl_desc = CStr(value)
					Case DBERelationshipsBOFieldNames.rl_PrimaryKeyTable
						DirectCast(component, DBERelationshipsBO).rl_PrimaryKeyTable = CInt(value)
					Case DBERelationshipsBOFieldNames.rl_PrimaryKeyField
						DirectCast(component, DBERelationshipsBO).rl_PrimaryKeyField = CInt(value)
					Case DBERelationshipsBOFieldNames.rl_ForeignKeyTable
						DirectCast(component, DBERelationshipsBO).rl_ForeignKeyTable = CInt(value)
					Case DBERelationshipsBOFieldNames.rl_ForeignKeyField
						DirectCast(component, DBERelationshipsBO).rl_ForeignKeyField = CInt(value)
					Case DBERelationshipsBOFieldNames.rl_CascadeUpdates
						DirectCast(component, DBERelationshipsBO).rl_CascadeUpdates = CInt(value)
					Case DBERelationshipsBOFieldNames.rl_CascadeDeletes
						DirectCast(component, DBERelationshipsBO).rl_CascadeDeletes = CInt(value)
					Case DBERelationshipsBOFieldNames.rl_checkexistingdata
						DirectCast(component, DBERelationshipsBO).rl_checkexistingdata = CBool(value)
					Case DBERelationshipsBOFieldNames.rl_EnforceInsertsUpdates
						DirectCast(component, DBERelationshipsBO).rl_EnforceInsertsUpdates = CBool(value)
					Case DBERelationshipsBOFieldNames.rl_enforcereplication
						DirectCast(component, DBERelationshipsBO).rl_enforcereplication = CBool(value)
					Case DBERelationshipsBOFieldNames.rl_timestamp
						DirectCast(component, DBERelationshipsBO).rl_timestamp = CDate(value)
					Case Else
						Throw New BusinessLayerException("Field not supported.")
				End Select
			End Sub

		End Class

#End Region

		''' <summary>
		''' All filled once in Shared Sub New and shared by every instance.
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
		''' Runs once, before the type is first used. Fourteen names go into each table in schema
		''' order, and _FieldEnums alone adds a fifteenth key, CUSTOM_FIELD. A duplicate key in a
		''' Dictionary Add would throw ArgumentException and leave the type unusable.
		''' </summary>
		Shared Sub New()
			_PropertyDescriptors = New PropertyDescriptorDictionary(14)
			_PropertyDescriptors.Add("rl_pk", New FieldDescriptor(DBERelationshipsBOFieldNames.rl_pk, GetType(Integer)))
			_PropertyDescriptors.Add("rl_tbl_pk", New FieldDescriptor(DBERelationshipsBOFieldNames.rl_tbl_pk, GetType(Integer)))
			_PropertyDescriptors.Add("rl_name", New FieldDescriptor(DBERelationshipsBOFieldNames.rl_name, GetType(String)))
			_PropertyDescriptors.Add("rl_desc", New FieldDescriptor(DBERelationshipsBOFieldNames.rl_desc, GetType(String)))
			_PropertyDescriptors.Add("rl_PrimaryKeyTable", New FieldDescriptor(DBERelationshipsBOFieldNames.rl_PrimaryKeyTable, GetType(Integer)))
			_PropertyDescriptors.Add("rl_PrimaryKeyField", New FieldDescriptor(DBERelationshipsBOFieldNames.rl_PrimaryKeyField, GetType(Integer)))
			_PropertyDescriptors.Add("rl_ForeignKeyTable", New FieldDescriptor(DBERelationshipsBOFieldNames.rl_ForeignKeyTable, GetType(Integer)))
			_PropertyDescriptors.Add("rl_ForeignKeyField", New FieldDescriptor(DBERelationshipsBOFieldNames.rl_ForeignKeyField, GetType(Integer)))
			_PropertyDescriptors.Add("rl_CascadeUpdates", New FieldDescriptor(DBERelationshipsBOFieldNames.rl_CascadeUpdates, GetType(Integer)))
			_PropertyDescriptors.Add("rl_CascadeDeletes", New FieldDescriptor(DBERelationshipsBOFieldNames.rl_CascadeDeletes, GetType(Integer)))
			_PropertyDescriptors.Add("rl_checkexistingdata", New FieldDescriptor(DBERelationshipsBOFieldNames.rl_checkexistingdata, GetType(Boolean)))
			_PropertyDescriptors.Add("rl_EnforceInsertsUpdates", New FieldDescriptor(DBERelationshipsBOFieldNames.rl_EnforceInsertsUpdates, GetType(Boolean)))
			_PropertyDescriptors.Add("rl_enforcereplication", New FieldDescriptor(DBERelationshipsBOFieldNames.rl_enforcereplication, GetType(Boolean)))
			_PropertyDescriptors.Add("rl_timestamp", New FieldDescriptor(DBERelationshipsBOFieldNames.rl_timestamp, GetType(DateTime)))

			_AllFieldsList = New List(Of String)(14)
			_AllFieldsList.Add("rl_pk")
			_AllFieldsList.Add("rl_tbl_pk")
			_AllFieldsList.Add("rl_name")
			_AllFieldsList.Add("rl_desc")
			_AllFieldsList.Add("rl_PrimaryKeyTable")
			_AllFieldsList.Add("rl_PrimaryKeyField")
			_AllFieldsList.Add("rl_ForeignKeyTable")
			_AllFieldsList.Add("rl_ForeignKeyField")
			_AllFieldsList.Add("rl_CascadeUpdates")
			_AllFieldsList.Add("rl_CascadeDeletes")
			_AllFieldsList.Add("rl_checkexistingdata")
			_AllFieldsList.Add("rl_EnforceInsertsUpdates")
			_AllFieldsList.Add("rl_enforcereplication")
			_AllFieldsList.Add("rl_timestamp")

			_FieldDbTypes = New Dictionary(Of String, DbType)(14)
			_FieldDbTypes.Add("rl_pk", DbType.Int32)
			_FieldDbTypes.Add("rl_tbl_pk", DbType.Int32)
			_FieldDbTypes.Add("rl_name", DbType.String)
			_FieldDbTypes.Add("rl_desc", DbType.String)
			_FieldDbTypes.Add("rl_PrimaryKeyTable", DbType.Int32)
			_FieldDbTypes.Add("rl_PrimaryKeyField", DbType.Int32)
			_FieldDbTypes.Add("rl_ForeignKeyTable", DbType.Int32)
			_FieldDbTypes.Add("rl_ForeignKeyField", DbType.Int32)
			_FieldDbTypes.Add("rl_CascadeUpdates", DbType.Int32)
			_FieldDbTypes.Add("rl_CascadeDeletes", DbType.Int32)
			_FieldDbTypes.Add("rl_checkexistingdata", DbType.Boolean)
			_FieldDbTypes.Add("rl_EnforceInsertsUpdates", DbType.Boolean)
			_FieldDbTypes.Add("rl_enforcereplication", DbType.Boolean)
			_FieldDbTypes.Add("rl_timestamp", DbType.DateTime)

			_FieldEnums = New BusinessLayerFieldEnumDictionary(15)
			_FieldEnums.Add("rl_pk", DBERelationshipsBOFieldNames.rl_pk)
			_FieldEnums.Add("rl_tbl_pk", DBERelationshipsBOFieldNames.rl_tbl_pk)
			_FieldEnums.Add("rl_name", DBERelationshipsBOFieldNames.rl_name)
			_FieldEnums.Add("rl_desc", DBERelationshipsBOFieldNames.rl_desc)
			_FieldEnums.Add("rl_PrimaryKeyTable", DBERelationshipsBOFieldNames.rl_PrimaryKeyTable)
			_FieldEnums.Add("rl_PrimaryKeyField", DBERelationshipsBOFieldNames.rl_PrimaryKeyField)
			_FieldEnums.Add("rl_ForeignKeyTable", DBERelationshipsBOFieldNames.rl_ForeignKeyTable)
			_FieldEnums.Add("rl_ForeignKeyField", DBERelationshipsBOFieldNames.rl_ForeignKeyField)
			_FieldEnums.Add("rl_CascadeUpdates", DBERelationshipsBOFieldNames.rl_CascadeUpdates)
			_FieldEnums.Add("rl_CascadeDeletes", DBERelationshipsBOFieldNames.rl_CascadeDeletes)
			_FieldEnums.Add("rl_checkexistingdata", DBERelationshipsBOFieldNames.rl_checkexistingdata)
			_FieldEnums.Add("rl_EnforceInsertsUpdates", DBERelationshipsBOFieldNames.rl_EnforceInsertsUpdates)
			_FieldEnums.Add("rl_enforcereplication", DBERelationshipsBOFieldNames.rl_enforcereplication)
			_FieldEnums.Add("rl_timestamp", DBERelationshipsBOFieldNames.rl_timestamp)
			_FieldEnums.Add("CUSTOM_FIELD", DBERelationshipsBOFieldNames.CUSTOM_FIELD)

			' Integer columns get 4, Boolean flags 1 and rl_timestamp 8. rl_name is given 128 and
			' rl_desc -1.
			_FieldLengths = New Dictionary(Of String, Int32)(14)
			_FieldLengths.Add("rl_pk", 4)
			_FieldLengths.Add("rl_tbl_pk", 4)
			_FieldLengths.Add("rl_name", 128)
			_FieldLengths.Add("rl_desc", -1)
			_FieldLengths.Add("rl_PrimaryKeyTable", 4)
			_FieldLengths.Add("rl_PrimaryKeyField", 4)
			_FieldLengths.Add("rl_ForeignKeyTable", 4)
			_FieldLengths.Add("rl_ForeignKeyField", 4)
			_FieldLengths.Add("rl_CascadeUpdates", 4)
			_FieldLengths.Add("rl_CascadeDeletes", 4)
			_FieldLengths.Add("rl_checkexistingdata", 1)
			_FieldLengths.Add("rl_EnforceInsertsUpdates", 1)
			_FieldLengths.Add("rl_enforcereplication", 1)
			_FieldLengths.Add("rl_timestamp", 8)

			_FieldNativeDbTypes = New Dictionary(Of String, Int32)(14)
			_FieldNativeDbTypes.Add("rl_pk", 8)
			_FieldNativeDbTypes.Add("rl_tbl_pk", 8)
			_FieldNativeDbTypes.Add("rl_name", 12)
			_FieldNativeDbTypes.Add("rl_desc", 12)
			_FieldNativeDbTypes.Add("rl_PrimaryKeyTable", 8)
			_FieldNativeDbTypes.Add("rl_PrimaryKeyField", 8)
			_FieldNativeDbTypes.Add("rl_ForeignKeyTable", 8)
			_FieldNativeDbTypes.Add("rl_ForeignKeyField", 8)
			_FieldNativeDbTypes.Add("rl_CascadeUpdates", 8)
			_FieldNativeDbTypes.Add("rl_CascadeDeletes", 8)
			_FieldNativeDbTypes.Add("rl_checkexistingdata", 2)
			_FieldNativeDbTypes.Add("rl_EnforceInsertsUpdates", 2)
			_FieldNativeDbTypes.Add("rl_enforcereplication", 2)
			_FieldNativeDbTypes.Add("rl_timestamp", 4)

			' Left empty, so no field here carries a permission key.
			_FieldPermissionKeys = New Dictionary(Of String, String)(0)
		End Sub

#Region "Custom Methods"

		''' <summary>
		''' Runs on the base's SetDefaultValues event. The three flags start True and rl_timestamp
		''' takes the local time at the moment defaults are applied, not when the row is saved.
		''' rl_name, which is required, is left for the caller.
		''' </summary>
		Private Sub DBERelationshipsBO_SetDefaultValues() Handles Me.SetDefaultValues
			Me.rl_checkexistingdata = True
			Me.rl_EnforceInsertsUpdates = True
			Me.rl_enforcereplication = True
			Me.rl_timestamp = DateTime.Now
		End Sub

		''' <summary>
		''' Fills the relationships the table takes part in, on either side.
		''' </summary>
		Public Sub GetAllByTableReference(ByVal TablePK As Int32)
			' The single parameter appears three times, so a row matches when the table is its
			' owner, its primary side or its foreign side. For example, TablePK 5 returns a
			' relationship with rl_tbl_pk 3 and rl_ForeignKeyTable 5. A row matching on several
			' columns still appears once, because OR does not duplicate rows.
			Dim command As New SqlCommand("SELECT " & AllFieldNames & " FROM " & TableNameAndSchema _
				& " WHERE rl_tbl_pk = @tablePk OR rl_PrimaryKeyTable = @tablePk OR rl_ForeignKeyTable = @tablePk ORDER BY rl_name")
			' The key travels as a typed Int parameter rather than as text in the SQL.
			command.Parameters.Add("@tablePk", SqlDbType.Int).Value = TablePK
			FillDataTable(command)
		End Sub

		''' <summary>
		''' The number of relationships in which the table holds the foreign key.
		''' </summary>
		Public Function GetCountByForeignKeyTablePK(ByVal TablePK As Integer) As Integer
			' COUNT(*) always returns one row, so a table with no foreign-side relationships
			' yields 0. The owner and primary-side columns are not counted.
			Dim command As New SqlCommand("SELECT COUNT(*) FROM " & TableNameAndSchema & " WHERE rl_ForeignKeyTable = @tablePk")
			command.Parameters.Add("@tablePk", SqlDbType.Int).Value = TablePK
			Return CInt(ExecuteScalar(command))
		End Function

		''' <summary>
		''' The names of the tables whose primary key the table's foreign keys refer to.
		''' </summary>
		Public Function GetAllPrimaryTableNames(ByVal TablePK As Integer) As String()
			' For TablePK 7, this returns the names found through rl_PrimaryKeyTable on rows whose
			' rl_ForeignKeyTable is 7, that is, the tables that table 7 refers to.
			Return Me.GetTableNames("rl_PrimaryKeyTable", "rl_ForeignKeyTable", TablePK)
		End Function

		''' <summary>
		''' The names of the tables whose foreign keys refer to the table.
		''' </summary>
		Public Function GetAllForeignTableNames(ByVal TablePK As Integer) As String()
			' Mirror of GetAllPrimaryTableNames: for TablePK 7, this returns the names found
			' through rl_ForeignKeyTable on rows whose rl_PrimaryKeyTable is 7.
			Return Me.GetTableNames("rl_ForeignKeyTable", "rl_PrimaryKeyTable", TablePK)
		End Function

		Private Function GetTableNames(ByVal NameSide As String, ByVal TableSide As String, ByVal TablePK As Integer) As String()
			Dim names As New List(Of String)
			' NameSide and TableSide are joined into the SQL text, and the two callers above pass
			' only fixed column names. DISTINCT reduces a table that appears in several
			' relationships to one name. The inner join drops rows whose table key has no
			' DBETables row.
			Dim command As New SqlCommand("SELECT DISTINCT t.tbl_name FROM " & TableNameAndSchema & " r INNER JOIN [dbo].[DBETables] t ON t.tbl_pk = r." & NameSide _
				& " WHERE r." & TableSide & " = @tablePk ORDER BY t.tbl_name")
			command.Parameters.Add("@tablePk", SqlDbType.Int).Value = TablePK
			' Rows are read in the ORDER BY order, so the names come back sorted.
			For Each row As DataRow In GetDataTable(command).Rows
				names.Add(CStr(row("tbl_name")))
			Next
			' Returns an empty array, not Nothing, when no relationship matches.
			Return names.ToArray()
		End Function

#End Region

	End Class

End Namespace
