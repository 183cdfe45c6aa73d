Imports System.ComponentModel
Imports System.Data.SqlClient
Imports VelmeNex.ZennoRia.DBEngine.SQL
Imports VelmeNex.ZennoRia.Security
Imports VelmeNex.ZennoRia.UI.Windows.Forms

Namespace Business

	''' <summary>
	''' Business object over dbo.DBEAssemblies in the "ZennoRia" database, keyed by as_pk.
	''' </summary>
	Public Class DBEAssembliesBO
		Inherits BusinessLayer

#Region "Create Table Schema Method"

		''' <summary>
		''' The base constructor calls this override before this class's constructor body runs, so
		''' it must build its columns from constants alone. Names, order and .NET types must stay in
		''' step with AllFieldNames, the shared field tables, the enum and the property getters.
		''' Those getters read these columns by name and cast them to the same types.
		''' </summary>
		Protected Overrides Function CreateTableSchema() As DataColumn()
			Return New DataColumn() {New DataColumn("as_pk", GetType(Integer)), _
									 New DataColumn("as_db_pk", GetType(Integer)), _
									 New DataColumn("as_assemblypath", GetType(String)), _
									 New DataColumn("as_securitylevel", GetType(Integer)), _
									 New DataColumn("as_createsps", GetType(Boolean)), _
									 New DataColumn("as_spnametype", GetType(Integer)), _
									 New DataColumn("as_autosprocschema", GetType(String)), _
									 New DataColumn("as_PostDeployScript", GetType(String)), _
									 New DataColumn("as_Rank", GetType(Integer)), _
									 New DataColumn("as_created", GetType(DateTime))}
		End Function

#End Region

		Private Components As System.ComponentModel.IContainer

		''' <summary>
		''' The base constructor builds the table from TableName and CreateTableSchema.
		''' InitializeComponent then sets the parent link, the required as_assemblypath field and
		''' the concurrency option.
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

		Protected Overrides Sub Dispose(ByVal disposing As Boolean)
			If disposing Then
				If Not Components Is Nothing Then
					Components.Dispose()
				End If
			End If
			' The call passes on down the base chain, where BusinessLayerBase disposes the
			' in-memory DataTable.
			MyBase.Dispose(disposing)
		End Sub

		Private Sub InitializeComponent()
			Dim as_db_pkRel As New VelmeNex.ZennoRia.Business.BusinessParentRelationship()
			Dim RequiredField1 As New VelmeNex.ZennoRia.Business.RequiredField()
			as_db_pkRel.ForeignKeyField = New String() {"as_db_pk"}
			as_db_pkRel.ParentBusinessObjectType = "VelmeNex.ZennoRia.Business.DBEDatabasesBO"
			as_db_pkRel.ParentPrimaryKeyField = New String() {"db_pk"}
			Me.ParentRelationship = as_db_pkRel
			RequiredField1.FieldName = "as_assemblypath"
			RequiredField1.FieldType = System.Data.SqlDbType.Text
			Me.RequiredFields.AddRange(New VelmeNex.ZennoRia.Business.RequiredField() {RequiredField1})
			Me.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.None
		End Sub

		''' <summary>
		''' Passes straight through to the base collection. It is hidden, so the designer neither
		''' shows nor writes it, and InitializeComponent fills it with the one required field.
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
		''' The same pass-through for the parent link. InitializeComponent points it from as_db_pk
		''' to db_pk of the databases business object.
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
				' Each name is bracketed for the SELECT text and must keep the spelling and order
				' of its column in CreateTableSchema.
				Return "[as_pk],[as_db_pk],[as_assemblypath],[as_securitylevel],[as_createsps],[as_spnametype],[as_autosprocschema],[as_PostDeployScript],[as_Rank],[as_created]"
			End Get
		End Property

#Region "Abstract method implementations"

		''' <summary>
		''' Together with TableSchema and TableName this gives the object's location,
		''' dbo.DBEAssemblies in the ZennoRia database.
		''' </summary>
		Public Overrides ReadOnly Property Database() As String
			Get
				Return "ZennoRia"
			End Get
		End Property

		''' <summary>
		''' Returns the one shared array, so every instance hands out the same object, holding as_pk
		''' alone.
		''' </summary>
		Public Overrides ReadOnly Property PrimaryKeyFields() As String()
			Get
				Return _PrimaryKeyFields
			End Get
		End Property

		''' <summary>
		''' The base constructor also reads this as the DataTable's name before any instance field
		''' is set, so it returns a constant.
		''' </summary>
		Public Overrides ReadOnly Property TableName() As String
			Get
				Return "DBEAssemblies"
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
		''' Typed overload: callers name the field by this class's enum, and the base overload
		''' receives that enum value.
		''' </summary>
		Protected Overloads Sub AddBrokenRule(ByVal Field As DBEAssembliesBOFieldNames, ByVal ErrorMessage As String)
			MyBase.AddBrokenRule(Field, ErrorMessage)
		End Sub

		''' <summary>
		''' The same, for a message given by key instead of text.
		''' </summary>
		Protected Overloads Sub AddBrokenRuleByKey(ByVal Field As DBEAssembliesBOFieldNames, ByVal ErrorMessageKey As String)
			MyBase.AddBrokenRuleByKey(Field, ErrorMessageKey)
		End Sub

#End Region

#Region "Field Collection Properties..."

		''' <summary>
		''' These overrides hand back the shared tables the shared constructor fills. They are one
		''' set for all instances, and none is rebuilt per object.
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
		''' Returns the shared flag, which starts False and is not assigned anywhere else in this
		''' class.
		''' </summary>
		Protected Overrides ReadOnly Property AreCustomDescriptorsEvaluated() As Boolean
			Get
				Return _AreCustomDescriptorsEvaluated
			End Get
		End Property

		''' <summary>
		''' Descriptors keyed by field name, one FieldDescriptor per column, built once in the
		''' shared constructor.
		''' </summary>
		Protected Overrides ReadOnly Property PropertyDescriptors() As PropertyDescriptorDictionary
			Get
				Return _PropertyDescriptors
			End Get
		End Property

#End Region

		''' <summary>
		''' Initialized with the other shared fields when the class is first used, before any
		''' instance can read PrimaryKeyFields.
		''' </summary>
		Private Shared _PrimaryKeyFields As String() = {"as_pk"}

#Region "Property Declarations..."

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Primary Key"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property as_pk() As Integer
			Get
				' CurrentRow throws BusinessLayerException when there is no current row, and CInt
				' throws on DBNull. So a null column can't be read through this or the other typed
				' getters; test the row with IsNull instead.
				Return CInt(CurrentRow("as_pk"))
			End Get
			Set(ByVal Value As Integer)
				' Writing the current row raises the table's ColumnChanged event.
				' BusinessLayerBase uses it to show the new value in the other controls bound to
				' this field, skipping the control that made the change.
				CurrentRow("as_pk") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Database"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property as_db_pk() As Integer
			Get
				Return CInt(CurrentRow("as_db_pk"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("as_db_pk") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Assembly Path"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property as_assemblypath() As String
			Get
				' CStr throws on DBNull too, so a null path fails here rather than coming back
				' empty.
				Return CStr(CurrentRow("as_assemblypath"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("as_assemblypath") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Permission Set"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property as_securitylevel() As Integer
			Get
				Return CInt(CurrentRow("as_securitylevel"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("as_securitylevel") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Create Procedures"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property as_createsps() As Boolean
			Get
				Return CBool(CurrentRow("as_createsps"))
			End Get
			Set(ByVal Value As Boolean)
				CurrentRow("as_createsps") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Procedure Name Style"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property as_spnametype() As VelmeNex.ZennoRia.DBEngine.SQL.AssemblyProcedureNameType
			Get
				' The column holds an Integer, per CreateTableSchema and FieldDbTypes, and the
				' cast here turns it into the enum.
				Return CType(CurrentRow("as_spnametype"), VelmeNex.ZennoRia.DBEngine.SQL.AssemblyProcedureNameType)
			End Get
			Set(ByVal Value As VelmeNex.ZennoRia.DBEngine.SQL.AssemblyProcedureNameType)
				' When a bound control changes this field, BusinessLayerBase's ConvertForBinding
				' turns the control's number into this enum before the value reaches the setter.
				CurrentRow("as_spnametype") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Procedure Schema"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property as_autosprocschema() As String
			Get
				Return CStr(CurrentRow("as_autosprocschema"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("as_autosprocschema") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Post-Deploy Script"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property as_PostDeployScript() As String
			Get
				Return CStr(CurrentRow("as_PostDeployScript"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("as_PostDeployScript") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Rank"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property as_Rank() As Integer
			Get
				Return CInt(CurrentRow("as_Rank"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("as_Rank") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Created"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property as_created() As DateTime
			Get
				Return CDate(CurrentRow("as_created"))
			End Get
			Set(ByVal Value As DateTime)
				' SetDefaultValues fills this with the local clock; nothing in this class converts
				' it to UTC.
				CurrentRow("as_created") = Value
			End Set
		End Property

#End Region

#Region "DBEAssembliesBO Enum..."

		''' <summary>
		''' Members follow the column order, so their implicit values 0 to 9 match the schema
		''' positions. CUSTOM_FIELD (10) has no column and no property, and FieldDescriptor throws
		''' for it.
		''' </summary>
		Enum DBEAssembliesBOFieldNames
			as_pk
			as_db_pk
			as_assemblypath
			as_securitylevel
			as_createsps
			as_spnametype
			as_autosprocschema
			as_PostDeployScript
			as_Rank
			as_created
			CUSTOM_FIELD
		End Enum

		''' <summary>
		''' Tells the base which enum names this object's fields.
		''' </summary>
		Public Overrides Function GetFieldEnumType() As System.Type
			Return GetType(DBEAssembliesBOFieldNames)
		End Function

#End Region

#Region "ICustomTypeDescriptor..."

		''' <summary>
		''' Builds the typed arguments that OnCheckFieldSecurity casts back. Both must keep the same
		''' generic type, or that DirectCast fails.
		''' </summary>
		Protected Overrides Function CreateNewFieldSecurityEventArgs(ByVal Field As [Enum], ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As PermissionInfo) As CheckFieldSecurityEventArgsBase
			Return New CheckFieldSecurityEventArgs(Of DBEAssembliesBOFieldNames)(Field, CustomField, PermissionKey, Perm)
		End Function

		''' <summary>
		''' Shadows the base event with one whose arguments carry this class's enum. Handlers
		''' attached through a DBEAssembliesBO reference receive it.
		''' </summary>
		Shadows Event CheckFieldSecurity(ByVal sender As Object, ByVal e As CheckFieldSecurityEventArgs(Of DBEAssembliesBOFieldNames))

		''' <summary>
		''' Raises the shadowing event above, with the arguments cast to their typed form.
		''' </summary>
		Protected Overrides Sub OnCheckFieldSecurity(ByVal e As CheckFieldSecurityEventArgsBase)
			RaiseEvent CheckFieldSecurity(Me, DirectCast(e, CheckFieldSecurityEventArgs(Of DBEAssembliesBOFieldNames)))
		End Sub

		''' <summary>
		''' A PropertyDescriptor for one column. It reads and writes through the typed properties,
		''' so their CurrentRow check, casts and ColumnChanged refresh also apply to access through
		''' descriptors.
		''' </summary>
		Private Class FieldDescriptor
			Inherits FieldPropertyDescriptor(Of DBEAssembliesBOFieldNames)

			''' <summary>
			''' One Type object shared by all descriptors and returned as ComponentType.
			''' </summary>
			Private Shared _ComponentType As Type = GetType(DBEAssembliesBO)

			Public Sub New(ByVal [field] As DBEAssembliesBOFieldNames, ByVal fieldType As Type)
				MyBase.New([field], fieldType)
			End Sub

			Public Overrides ReadOnly Property ComponentType() As System.Type
				Get
					Return _ComponentType
				End Get
			End Property

			''' <summary>
			''' Dispatches on the field the descriptor was built for. The component must be a
			''' DBEAssembliesBO, or DirectCast throws InvalidCastException. Values come back boxed,
			''' so as_spnametype returns the enum, not its Integer.
			''' </summary>
			Public Overrides Function GetValue(ByVal component As Object) As Object
				Select Case Field
					Case DBEAssembliesBOFieldNames.as_pk
						Return DirectCast(component, DBEAssembliesBO).as_pk
					Case DBEAssembliesBOFieldNames.as_db_pk
						Return DirectCast(component, DBEAssembliesBO).as_db_pk
					Case DBEAssembliesBOFieldNames.as_assemblypath
						Return DirectCast(component, DBEAssembliesBO).as_assemblypath
					Case DBEAssembliesBOFieldNames.as_securitylevel
						Return DirectCast(component, DBEAssembliesBO).as_securitylevel
					Case DBEAssembliesBOFieldNames.as_createsps
						Return DirectCast(component, DBEAssembliesBO).as_createsps
					Case DBEAssembliesBOFieldNames.as_spnametype
						Return DirectCast(component, DBEAssembliesBO).as_spnametype
					Case DBEAssembliesBOFieldNames.as_autosprocschema
						Return DirectCast(component, DBEAssembliesBO).as_autosprocschema
					Case DBEAssembliesBOFieldNames.as_PostDeployScript
						Return DirectCast(component, DBEAssembliesBO).as_PostDeployScript
					Case DBEAssembliesBOFieldNames.as_Rank
						Return DirectCast(component, DBEAssembliesBO).as_Rank
					Case DBEAssembliesBOFieldNames.as_created
						Return DirectCast(component, DBEAssembliesBO).as_created
					' CUSTOM_FIELD, and any number outside the enum, ends up here.
					Case Else
						Throw New BusinessLayerException("Field not supported.")
				End Select
			End Function

			''' <summary>
			''' Each value is converted to the property's type before it is assigned. CInt(Nothing)
			''' gives 0 and CStr(Nothing) gives Nothing, while DBNull makes these conversions throw.
			''' </summary>
			Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
				Select Case Field
					Case DBEAssembliesBOFieldNames.as_pk
						DirectCast(component, DBEAssembliesBO).as_pk = CInt(value)
					Case DBEAssembliesBOFieldNames.as_db_pk
						DirectCast(component, DBEAssembliesBO).as_db_pk = CInt(value)
					Case DBEAssembliesBOFieldNames.as_assemblypath
						DirectCast(component, DBEAssembliesBO).as_assemblypath = CStr(value)
					Case DBEAssembliesBOFieldNames.as_securitylevel
						DirectCast(component, DBEAssembliesBO).as_securitylevel = CInt(value)
					Case DBEAssembliesBOFieldNames.as_createsps
						DirectCast(component, DBEAssembliesBO).as_createsps = CBool(value)
					Case DBEAssembliesBOFieldNames.as_spnametype
						' Takes the boxed enum that ConvertForBinding supplies, or a boxed Integer
						' of the same value.
						DirectCast(component, DBEAssembliesBO).as_spnametype = CType(value, VelmeNex.ZennoRia.DBEngine.SQL.AssemblyProcedureNameType)
					Case DBEAssembliesBOFieldNames.as_autosprocschema
						DirectCast(component, DBEAssembliesBO).as_autosprocschema = CStr(value)
					Case DBEAssembliesBOFieldNames.as_PostDeployScript
						DirectCast(component, DBEAssembliesBO).as_PostDeployScript = CStr(value)
					Case DBEAssembliesBOFieldNames.as_Rank
						DirectCast(component, DBEAssembliesBO).as_Rank = CInt(value)
					Case DBEAssembliesBOFieldNames.as_created
						DirectCast(component, DBEAssembliesBO).as_created = CDate(value)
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
		''' Runs once, before the first instance or shared member is used, and fills every per-class
		''' table. Each table must name the same ten columns as CreateTableSchema; only _FieldEnums
		''' adds CUSTOM_FIELD.
		''' </summary>
		Shared Sub New()
			' Each descriptor pairs a column with its enum member and the .NET type its property
			' returns, including the enum type for as_spnametype.
			_PropertyDescriptors = New PropertyDescriptorDictionary(10)
			_PropertyDescriptors.Add("as_pk", New FieldDescriptor(DBEAssembliesBOFieldNames.as_pk, GetType(Integer)))
			_PropertyDescriptors.Add("as_db_pk", New FieldDescriptor(DBEAssembliesBOFieldNames.as_db_pk, GetType(Integer)))
			_PropertyDescriptors.Add("as_assemblypath", New FieldDescriptor(DBEAssembliesBOFieldNames.as_assemblypath, GetType(String)))
			_PropertyDescriptors.Add("as_securitylevel", New FieldDescriptor(DBEAssembliesBOFieldNames.as_securitylevel, GetType(Integer)))
			_PropertyDescriptors.Add("as_createsps", New FieldDescriptor(DBEAssembliesBOFieldNames.as_createsps, GetType(Boolean)))
			_PropertyDescriptors.Add("as_spnametype", New FieldDescriptor(DBEAssembliesBOFieldNames.as_spnametype, GetType(VelmeNex.ZennoRia.DBEngine.SQL.AssemblyProcedureNameType)))
			_PropertyDescriptors.Add("as_autosprocschema", New FieldDescriptor(DBEAssembliesBOFieldNames.as_autosprocschema, GetType(String)))
			_PropertyDescriptors.Add("as_PostDeployScript", New FieldDescriptor(DBEAssembliesBOFieldNames.as_PostDeployScript, GetType(String)))
			_PropertyDescriptors.Add("as_Rank", New FieldDescriptor(DBEAssembliesBOFieldNames.as_Rank, GetType(Integer)))
			_PropertyDescriptors.Add("as_created", New FieldDescriptor(DBEAssembliesBOFieldNames.as_created, GetType(DateTime)))

			' Field names in column order; the capacity of 10 matches the number of entries added.
			_AllFieldsList = New List(Of String)(10)
			_AllFieldsList.Add("as_pk")
			_AllFieldsList.Add("as_db_pk")
			_AllFieldsList.Add("as_assemblypath")
			_AllFieldsList.Add("as_securitylevel")
			_AllFieldsList.Add("as_createsps")
			_AllFieldsList.Add("as_spnametype")
			_AllFieldsList.Add("as_autosprocschema")
			_AllFieldsList.Add("as_PostDeployScript")
			_AllFieldsList.Add("as_Rank")
			_AllFieldsList.Add("as_created")

			' as_spnametype is listed as Int32 here although its property is the enum, matching
			' the Integer column that stores it.
			_FieldDbTypes = New Dictionary(Of String, DbType)(10)
			_FieldDbTypes.Add("as_pk", DbType.Int32)
			_FieldDbTypes.Add("as_db_pk", DbType.Int32)
			_FieldDbTypes.Add("as_assemblypath", DbType.String)
			_FieldDbTypes.Add("as_securitylevel", DbType.Int32)
			_FieldDbTypes.Add("as_createsps", DbType.Boolean)
			_FieldDbTypes.Add("as_spnametype", DbType.Int32)
			_FieldDbTypes.Add("as_autosprocschema", DbType.String)
			_FieldDbTypes.Add("as_PostDeployScript", DbType.String)
			_FieldDbTypes.Add("as_Rank", DbType.Int32)
			_FieldDbTypes.Add("as_created", DbType.DateTime)

			' Eleven entries: the ten columns plus CUSTOM_FIELD, which maps a name to the enum
			' member that has no column.
			_FieldEnums = New BusinessLayerFieldEnumDictionary(11)
			_FieldEnums.Add("as_pk", DBEAssembliesBOFieldNames.as_pk)
			_FieldEnums.Add("as_db_pk", DBEAssembliesBOFieldNames.as_db_pk)
			_FieldEnums.Add("as_assemblypath", DBEAssembliesBOFieldNames.as_assemblypath)
			_FieldEnums.Add("as_securitylevel", DBEAssembliesBOFieldNames.as_securitylevel)
			_FieldEnums.Add("as_createsps", DBEAssembliesBOFieldNames.as_createsps)
			_FieldEnums.Add("as_spnametype", DBEAssembliesBOFieldNames.as_spnametype)
			_FieldEnums.Add("as_autosprocschema", DBEAssembliesBOFieldNames.as_autosprocschema)
			_FieldEnums.Add("as_PostDeployScript", DBEAssembliesBOFieldNames.as_PostDeployScript)
			_FieldEnums.Add("as_Rank", DBEAssembliesBOFieldNames.as_Rank)
			_FieldEnums.Add("as_created", DBEAssembliesBOFieldNames.as_created)
			_FieldEnums.Add("CUSTOM_FIELD", DBEAssembliesBOFieldNames.CUSTOM_FIELD)

			' Keyed by column name like the other tables; add, drop or rename an entry here
			' whenever a column changes.
			_FieldLengths = New Dictionary(Of String, Int32)(10)
			_FieldLengths.Add("as_pk", 4)
			_FieldLengths.Add("as_db_pk", 4)
			_FieldLengths.Add("as_assemblypath", -1)
			_FieldLengths.Add("as_securitylevel", 4)
			_FieldLengths.Add("as_createsps", 1)
			_FieldLengths.Add("as_spnametype", 4)
			_FieldLengths.Add("as_autosprocschema", 128)
			_FieldLengths.Add("as_PostDeployScript", -1)
			_FieldLengths.Add("as_Rank", 4)
			_FieldLengths.Add("as_created", 8)

			_FieldNativeDbTypes = New Dictionary(Of String, Int32)(10)
			_FieldNativeDbTypes.Add("as_pk", 8)
			_FieldNativeDbTypes.Add("as_db_pk", 8)
			_FieldNativeDbTypes.Add("as_assemblypath", 12)
			_FieldNativeDbTypes.Add("as_securitylevel", 8)
			_FieldNativeDbTypes.Add("as_createsps", 2)
			_FieldNativeDbTypes.Add("as_spnametype", 8)
			_FieldNativeDbTypes.Add("as_autosprocschema", 12)
			_FieldNativeDbTypes.Add("as_PostDeployScript", 12)
			_FieldNativeDbTypes.Add("as_Rank", 8)
			_FieldNativeDbTypes.Add("as_created", 4)

			' Empty, so no field of this object has a permission key and lookups in it find
			' nothing.
			_FieldPermissionKeys = New Dictionary(Of String, String)(0)
		End Sub

#Region "Custom Methods"

		''' <summary>
		''' Sets the defaults through the typed setters, so a current row must exist when
		''' SetDefaultValues is raised.
		''' </summary>
		Private Sub DBEAssembliesBO_SetDefaultValues() Handles Me.SetDefaultValues
			Me.as_autosprocschema = "dbo"
			Me.as_created = DateTime.Now
		End Sub

		''' <summary>
		''' A new assembly with no rank comes after the others of its database.
		''' </summary>
		Private Sub DBEAssembliesBO_BeforeSave(ByVal e As VelmeNex.ZennoRia.Data.BeforeSaveUndoEventArgs) Handles Me.BeforeSave
			' Picks only rows added since the last accept that are still ranked 0; a row whose
			' as_Rank is DBNull does not match the expression. Each picked row gets one more than
			' the highest rank stored for its database. With stored ranks 1, 2 and 5 it becomes 6,
			' and with none it becomes 1.
			For Each row As DataRow In Me.CurrentDataTable.Select("as_Rank = 0", "", DataViewRowState.Added)
				' The table name is joined into the text, while the database key goes in as a
				' parameter.
				Dim command As New SqlCommand("SELECT ISNULL(MAX(as_Rank), 0) + 1 FROM " & TableNameAndSchema & " WHERE as_db_pk = @databasePk")
				command.Parameters.Add("@databasePk", SqlDbType.Int).Value = row("as_db_pk")
				' Writing the row raises ColumnChanged, so if it is the current row its bound
				' controls show the new rank.
				row("as_Rank") = CInt(ExecuteScalar(command))
			Next
		End Sub

		''' <summary>
		''' Fills the assemblies of a database, in their deployment order.
		''' </summary>
		Public Sub GetAll(ByVal DatabasePK As Int32)
			' Rows come back ordered by rank, and equal ranks are ordered by key, so assemblies
			' sharing a rank keep a fixed order.
			Dim command As New SqlCommand("SELECT " & AllFieldNames & " FROM " & TableNameAndSchema & " WHERE as_db_pk = @databasePk ORDER BY as_Rank, as_pk")
			command.Parameters.Add("@databasePk", SqlDbType.Int).Value = DatabasePK
			FillDataTable(command)
		End Sub

#End Region

	End Class

End Namespace
