Imports System.ComponentModel
Imports System.Data.SqlClient
Imports VelmeNex.ZennoRia.DBEngine.SQL
Imports VelmeNex.ZennoRia.Security
Imports VelmeNex.ZennoRia.UI.Windows.Forms

Namespace Business

	''' <summary>
	''' Business object over dbo.DBEFunctions in the "ZennoRia" database, keyed by udf_pk.
	''' </summary>
	Public Class DBEFunctionsBO
		Inherits BusinessLayer

#Region "Create Table Schema Method"

		''' <summary>
		''' The ten in-memory columns that the properties read through CurrentRow. Each name must
		''' match its property's key, the bracketed list in AllFieldNames and the keys of the shared
		''' dictionaries, so a new column needs an entry in all of them.
		''' </summary>
		Protected Overrides Function CreateTableSchema() As DataColumn()
			Return New DataColumn() {New DataColumn("udf_pk", GetType(Integer)), _
									 New DataColumn("udf_db_pk", GetType(Integer)), _
									 New DataColumn("udf_Name", GetType(String)), _
									 New DataColumn("udf_Schema", GetType(String)), _
									 New DataColumn("udf_Description", GetType(String)), _
									 New DataColumn("udf_Procedure", GetType(String)), _
									 New DataColumn("udf_PreCreate", GetType(String)), _
									 New DataColumn("udf_Priority", GetType(Integer)), _
									 New DataColumn("udf_BindToSchema", GetType(Boolean)), _
									 New DataColumn("udf_CreatedAt", GetType(DateTime))}
		End Function

#End Region

		Private Components As System.ComponentModel.IContainer

		''' <summary>
		''' Runs base construction, then InitializeComponent. That call sets the parent link to
		''' DBEDatabasesBO, makes udf_Name and udf_Schema required and sets the None update
		''' concurrency type.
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
		''' Components is released only when disposing is True. The base Dispose runs on both the
		''' explicit and the finalizer path.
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
			Dim udf_db_pkRel As New VelmeNex.ZennoRia.Business.BusinessParentRelationship()
			Dim RequiredField1 As New VelmeNex.ZennoRia.Business.RequiredField()
			Dim RequiredField2 As New VelmeNex.ZennoRia.Business.RequiredField()
			udf_db_pkRel.ForeignKeyField = New String() {"udf_db_pk"}
			udf_db_pkRel.ParentBusinessObjectType = "VelmeNex.ZennoRia.Business.DBEDatabasesBO"
			udf_db_pkRel.ParentPrimaryKeyField = New String() {"db_pk"}
			Me.ParentRelationship = udf_db_pkRel
			RequiredField1.FieldName = "udf_Name"
			RequiredField1.FieldType = System.Data.SqlDbType.Text
			RequiredField2.FieldName = "udf_Schema"
			RequiredField2.FieldType = System.Data.SqlDbType.Text
			Me.RequiredFields.AddRange(New VelmeNex.ZennoRia.Business.RequiredField() {RequiredField1, RequiredField2})
			Me.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.None
		End Sub

		''' <summary>
		''' Delegates to the base. The attributes keep it out of property grids and designer
		''' serialization, so the two required fields come only from InitializeComponent.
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
		''' Delegates to the base. The relationship set at construction maps udf_db_pk onto db_pk of
		''' DBEDatabasesBO.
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
				' GetAll and FillByFunctionName splice this list into their SELECT text, so it
				' must stay in step with the ten DataColumn names.
				Return "[udf_pk],[udf_db_pk],[udf_Name],[udf_Schema],[udf_Description],[udf_Procedure],[udf_PreCreate],[udf_Priority],[udf_BindToSchema],[udf_CreatedAt]"
			End Get
		End Property

#Region "Abstract method implementations"

		''' <summary>
		''' Together with TableSchema and TableName, this identifies the table that the queries
		''' reach through TableNameAndSchema.
		''' </summary>
		Public Overrides ReadOnly Property Database() As String
			Get
				Return "ZennoRia"
			End Get
		End Property

		''' <summary>
		''' The same shared one-element array holding udf_pk is returned to every instance.
		''' </summary>
		Public Overrides ReadOnly Property PrimaryKeyFields() As String()
			Get
				Return _PrimaryKeyFields
			End Get
		End Property

		Public Overrides ReadOnly Property TableName() As String
			Get
				Return "DBEFunctions"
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
		''' Overload typed to this class's field enum for subclass rules; it forwards unchanged to
		''' the base.
		''' </summary>
		Protected Overloads Sub AddBrokenRule(ByVal Field As DBEFunctionsBOFieldNames, ByVal ErrorMessage As String)
			MyBase.AddBrokenRule(Field, ErrorMessage)
		End Sub

		''' <summary>
		''' As AddBrokenRule, but the caller passes a message key instead of message text.
		''' </summary>
		Protected Overloads Sub AddBrokenRuleByKey(ByVal Field As DBEFunctionsBOFieldNames, ByVal ErrorMessageKey As String)
			MyBase.AddBrokenRuleByKey(Field, ErrorMessageKey)
		End Sub

#End Region

#Region "Field Collection Properties..."

		''' <summary>
		''' This override and the ones after it return collections built once in the Shared
		''' constructor and shared by every instance.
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
		''' Nothing in this class changes the shared flag from False.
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
		''' Backs PrimaryKeyFields; the key is the single column udf_pk.
		''' </summary>
		Private Shared _PrimaryKeyFields As String() = {"udf_pk"}

#Region "Property Declarations..."

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Primary Key"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property udf_pk() As Integer
			Get
				' Each property reads and writes its own column on CurrentRow. The VB casts throw
				' InvalidCastException on DBNull, so a NULL in any column fails when that property
				' is read.
				Return CInt(CurrentRow("udf_pk"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("udf_pk") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Database"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property udf_db_pk() As Integer
			Get
				' Foreign key to db_pk of DBEDatabasesBO. GetAll, FillByFunctionName and
				' GetFunctionNameCount all filter on it.
				Return CInt(CurrentRow("udf_db_pk"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("udf_db_pk") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Function Name"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property udf_Name() As String
			Get
				' A required field. FillByFunctionName matches it exactly, while
				' GetFunctionNameCount compares it in upper case.
				Return CStr(CurrentRow("udf_Name"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("udf_Name") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Schema"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property udf_Schema() As String
			Get
				' A required field. The SetDefaultValues handler gives it "dbo", so a new row
				' already has a value here.
				Return CStr(CurrentRow("udf_Schema"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("udf_Schema") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Description"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property udf_Description() As String
			Get
				' One of three text columns whose _FieldLengths entry is -1 rather than a
				' character count. A NULL here still makes CStr throw when the property is read.
				Return CStr(CurrentRow("udf_Description"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("udf_Description") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Function Code"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property udf_Procedure() As String
			Get
				' String column held in the same way as udf_Description, with length -1 in
				' _FieldLengths.
				Return CStr(CurrentRow("udf_Procedure"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("udf_Procedure") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Pre-Create Script"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property udf_PreCreate() As String
			Get
				' String column with length -1 in _FieldLengths, like udf_Procedure.
				Return CStr(CurrentRow("udf_PreCreate"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("udf_PreCreate") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Priority"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property udf_Priority() As Integer
			Get
				' GetAll sorts by this first, so lower values come earlier. Equal priorities fall
				' back to schema and then name.
				Return CInt(CurrentRow("udf_Priority"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("udf_Priority") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Bind To Schema"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property udf_BindToSchema() As Boolean
			Get
				' Boolean column; CBool throws on DBNull like the other casts.
				Return CBool(CurrentRow("udf_BindToSchema"))
			End Get
			Set(ByVal Value As Boolean)
				CurrentRow("udf_BindToSchema") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Created"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property udf_CreatedAt() As DateTime
			Get
				' The SetDefaultValues handler fills this with local DateTime.Now.
				Return CDate(CurrentRow("udf_CreatedAt"))
			End Get
			Set(ByVal Value As DateTime)
				CurrentRow("udf_CreatedAt") = Value
			End Set
		End Property

#End Region

#Region "DBEFunctionsBO Enum..."

		''' <summary>
		''' One member per column in column order, plus CUSTOM_FIELD. CUSTOM_FIELD appears only in
		''' _FieldEnums and has no column or descriptor.
		''' </summary>
		Enum DBEFunctionsBOFieldNames
			udf_pk
			udf_db_pk
			udf_Name
			udf_Schema
			udf_Description
			udf_Procedure
			udf_PreCreate
			udf_Priority
			udf_BindToSchema
			udf_CreatedAt
			CUSTOM_FIELD
		End Enum

		''' <summary>
		''' Tells the base which enum names this class's fields.
		''' </summary>
		Public Overrides Function GetFieldEnumType() As System.Type
			Return GetType(DBEFunctionsBOFieldNames)
		End Function

#End Region

#Region "ICustomTypeDescriptor..."

		''' <summary>
		''' The args are built typed to this class's enum, which the DirectCast in
		''' OnCheckFieldSecurity requires; args of any other type make it throw
		''' InvalidCastException.
		''' </summary>
		Protected Overrides Function CreateNewFieldSecurityEventArgs(ByVal Field As [Enum], ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As PermissionInfo) As CheckFieldSecurityEventArgsBase
			Return New CheckFieldSecurityEventArgs(Of DBEFunctionsBOFieldNames)(Field, CustomField, PermissionKey, Perm)
		End Function

		''' <summary>
		''' Shadows the base event with strongly typed args. Only handlers bound through a
		''' DBEFunctionsBO-typed reference receive what OnCheckFieldSecurity raises.
		''' </summary>
		Shadows Event CheckFieldSecurity(ByVal sender As Object, ByVal e As CheckFieldSecurityEventArgs(Of DBEFunctionsBOFieldNames))

		Protected Overrides Sub OnCheckFieldSecurity(ByVal e As CheckFieldSecurityEventArgsBase)
			RaiseEvent CheckFieldSecurity(Me, DirectCast(e, CheckFieldSecurityEventArgs(Of DBEFunctionsBOFieldNames)))
		End Sub

		''' <summary>
		''' One descriptor per column, built in the Shared constructor. Reads and writes go through
		''' the typed properties and so hit the same CurrentRow casts.
		''' </summary>
		Private Class FieldDescriptor
			Inherits FieldPropertyDescriptor(Of DBEFunctionsBOFieldNames)

			Private Shared _ComponentType As Type = GetType(DBEFunctionsBO)

			Public Sub New(ByVal [field] As DBEFunctionsBOFieldNames, ByVal fieldType As Type)
				MyBase.New([field], fieldType)
			End Sub

			Public Overrides ReadOnly Property ComponentType() As System.Type
				Get
					Return _ComponentType
				End Get
			End Property

			''' <summary>
			''' component must be a DBEFunctionsBO or DirectCast throws. For example, udf_Priority
			''' comes back as a boxed Integer.
			''' </summary>
			Public Overrides Function GetValue(ByVal component As Object) As Object
				Select Case Field
					Case DBEFunctionsBOFieldNames.udf_pk
						Return DirectCast(component, DBEFunctionsBO).udf_pk
					Case DBEFunctionsBOFieldNames.udf_db_pk
						Return DirectCast(component, DBEFunctionsBO).udf_db_pk
					Case DBEFunctionsBOFieldNames.udf_Name
						Return DirectCast(component, DBEFunctionsBO).udf_Name
					Case DBEFunctionsBOFieldNames.udf_Schema
						Return DirectCast(component, DBEFunctionsBO).udf_Schema
					Case DBEFunctionsBOFieldNames.udf_Description
						Return DirectCast(component, DBEFunctionsBO).udf_Description
					Case DBEFunctionsBOFieldNames.udf_Procedure
						Return DirectCast(component, DBEFunctionsBO).udf_Procedure
					Case DBEFunctionsBOFieldNames.udf_PreCreate
						Return DirectCast(component, DBEFunctionsBO).udf_PreCreate
					Case DBEFunctionsBOFieldNames.udf_Priority
						Return DirectCast(component, DBEFunctionsBO).udf_Priority
					Case DBEFunctionsBOFieldNames.udf_BindToSchema
						Return DirectCast(component, DBEFunctionsBO).udf_BindToSchema
					Case DBEFunctionsBOFieldNames.udf_CreatedAt
						Return DirectCast(component, DBEFunctionsBO).udf_CreatedAt
					Case Else
						Throw New BusinessLayerException("Field not supported.")
				End Select
			End Function

			''' <summary>
			''' Values pass through VB conversions first. A string "5" becomes 5 for udf_Priority.
			''' Nothing becomes 0, False or DateTime.MinValue for the value types and stays Nothing
			''' for the string columns.
			''' </summary>
			Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
				Select Case Field
					Case DBEFunctionsBOFieldNames.udf_pk
						DirectCast(component, DBEFunctionsBO).udf_pk = CInt(value)
					Case DBEFunctionsBOFieldNames.udf_db_pk
						DirectCast(component, DBEFunctionsBO).udf_db_pk = CInt(value)
					Case DBEFunctionsBOFieldNames.udf_Name
						DirectCast(component, DBEFunctionsBO).udf_Name = CStr(value)
					Case DBEFunctionsBOFieldNames.udf_Schema
						DirectCast(component, DBEFunctionsBO).udf_Schema = CStr(value)
					Case DBEFunctionsBOFieldNames.udf_Description
						DirectCast(component, DBEFunctionsBO).udf_Description = CStr(value)
					Case DBEFunctionsBOFieldNames.udf_Procedure
						DirectCast(component, DBEFunctionsBO).udf_Procedure = CStr(value)
					Case DBEFunctionsBOFieldNames.udf_PreCreate
						DirectCast(component, DBEFunctionsBO).udf_PreCreate = CStr(value)
					Case DBEFunctionsBOFieldNames.udf_Priority
						DirectCast(component, DBEFunctionsBO).udf_Priority = CInt(value)
					Case DBEFunctionsBOFieldNames.udf_BindToSchema
						DirectCast(component, DBEFunctionsBO).udf_BindToSchema = CBool(value)
					Case DBEFunctionsBOFieldNames.udf_CreatedAt
						DirectCast(component, DBEFunctionsBO).udf_CreatedAt = CDate(value)
					Case Else
						Throw New BusinessLayerException("Field not supported.")
				End Select
			End Sub

		End Class

#End Region

		''' <summary>
		''' Per-class metadata keyed by column name, shared by every instance and filled once below.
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
		''' Runs once, before the class is first used. A capacity of 10 matches the ten columns, and
		''' 11 for _FieldEnums includes CUSTOM_FIELD. A repeated name makes Add throw, which fails
		''' type initialization.
		''' </summary>
		Shared Sub New()
			_PropertyDescriptors = New PropertyDescriptorDictionary(10)
			_PropertyDescriptors.Add("udf_pk", New FieldDescriptor(DBEFunctionsBOFieldNames.udf_pk, GetType(Integer)))
			_PropertyDescriptors.Add("udf_db_pk", New FieldDescriptor(DBEFunctionsBOFieldNames.udf_db_pk, GetType(Integer)))
			_PropertyDescriptors.Add("udf_Name", New FieldDescriptor(DBEFunctionsBOFieldNames.udf_Name, GetType(String)))
			_PropertyDescriptors.Add("udf_Schema", New FieldDescriptor(DBEFunctionsBOFieldNames.udf_Schema, GetType(String)))
			_PropertyDescriptors.Add("udf_Description", New FieldDescriptor(DBEFunctionsBOFieldNames.udf_Description, GetType(String)))
			_PropertyDescriptors.Add("udf_Procedure", New FieldDescriptor(DBEFunctionsBOFieldNames.udf_Procedure, GetType(String)))
			_PropertyDescriptors.Add("udf_PreCreate", New FieldDescriptor(DBEFunctionsBOFieldNames.udf_PreCreate, GetType(String)))
			_PropertyDescriptors.Add("udf_Priority", New FieldDescriptor(DBEFunctionsBOFieldNames.udf_Priority, GetType(Integer)))
			_PropertyDescriptors.Add("udf_BindToSchema", New FieldDescriptor(DBEFunctionsBOFieldNames.udf_BindToSchema, GetType(Boolean)))
			_PropertyDescriptors.Add("udf_CreatedAt", New FieldDescriptor(DBEFunctionsBOFieldNames.udf_CreatedAt, GetType(DateTime)))

			_AllFieldsList = New List(Of String)(10)
			_AllFieldsList.Add("udf_pk")
			_AllFieldsList.Add("udf_db_pk")
			_AllFieldsList.Add("udf_Name")
			_AllFieldsList.Add("udf_Schema")
			_AllFieldsList.Add("udf_Description")
			_AllFieldsList.Add("udf_Procedure")
			_AllFieldsList.Add("udf_PreCreate")
			_AllFieldsList.Add("udf_Priority")
			_AllFieldsList.Add("udf_BindToSchema")
			_AllFieldsList.Add("udf_CreatedAt")

			_FieldDbTypes = New Dictionary(Of String, DbType)(10)
			_FieldDbTypes.Add("udf_pk", DbType.Int32)
			_FieldDbTypes.Add("udf_db_pk", DbType.Int32)
			_FieldDbTypes.Add("udf_Name", DbType.String)
			_FieldDbTypes.Add("udf_Schema", DbType.String)
			_FieldDbTypes.Add("udf_Description", DbType.String)
			_FieldDbTypes.Add("udf_Procedure", DbType.String)
			_FieldDbTypes.Add("udf_PreCreate", DbType.String)
			_FieldDbTypes.Add("udf_Priority", DbType.Int32)
			_FieldDbTypes.Add("udf_BindToSchema", DbType.Boolean)
			_FieldDbTypes.Add("udf_CreatedAt", DbType.DateTime)

			_FieldEnums = New BusinessLayerFieldEnumDictionary(11)
			_FieldEnums.Add("udf_pk", DBEFunctionsBOFieldNames.udf_pk)
			_FieldEnums.Add("udf_db_pk", DBEFunctionsBOFieldNames.udf_db_pk)
			_FieldEnums.Add("udf_Name", DBEFunctionsBOFieldNames.udf_Name)
			_FieldEnums.Add("udf_Schema", DBEFunctionsBOFieldNames.udf_Schema)
			_FieldEnums.Add("udf_Description", DBEFunctionsBOFieldNames.udf_Description)
			_FieldEnums.Add("udf_Procedure", DBEFunctionsBOFieldNames.udf_Procedure)
			_FieldEnums.Add("udf_PreCreate", DBEFunctionsBOFieldNames.udf_PreCreate)
			_FieldEnums.Add("udf_Priority", DBEFunctionsBOFieldNames.udf_Priority)
			_FieldEnums.Add("udf_BindToSchema", DBEFunctionsBOFieldNames.udf_BindToSchema)
			_FieldEnums.Add("udf_CreatedAt", DBEFunctionsBOFieldNames.udf_CreatedAt)
			_FieldEnums.Add("CUSTOM_FIELD", DBEFunctionsBOFieldNames.CUSTOM_FIELD)

			_FieldLengths = New Dictionary(Of String, Int32)(10)
			' int columns give 4 bytes, bit 1 and datetime 8. Name and Schema give 128, while
			' Description, Procedure and PreCreate give -1.
			_FieldLengths.Add("udf_pk", 4)
			_FieldLengths.Add("udf_db_pk", 4)
			_FieldLengths.Add("udf_Name", 128)
			_FieldLengths.Add("udf_Schema", 128)
			_FieldLengths.Add("udf_Description", -1)
			_FieldLengths.Add("udf_Procedure", -1)
			_FieldLengths.Add("udf_PreCreate", -1)
			_FieldLengths.Add("udf_Priority", 4)
			_FieldLengths.Add("udf_BindToSchema", 1)
			_FieldLengths.Add("udf_CreatedAt", 8)

			_FieldNativeDbTypes = New Dictionary(Of String, Int32)(10)
			_FieldNativeDbTypes.Add("udf_pk", 8)
			_FieldNativeDbTypes.Add("udf_db_pk", 8)
			_FieldNativeDbTypes.Add("udf_Name", 12)
			_FieldNativeDbTypes.Add("udf_Schema", 12)
			_FieldNativeDbTypes.Add("udf_Description", 12)
			_FieldNativeDbTypes.Add("udf_Procedure", 12)
			_FieldNativeDbTypes.Add("udf_PreCreate", 12)
			_FieldNativeDbTypes.Add("udf_Priority", 8)
			_FieldNativeDbTypes.Add("udf_BindToSchema", 2)
			_FieldNativeDbTypes.Add("udf_CreatedAt", 4)

			' Created empty, so no column of this class has a permission key.
			_FieldPermissionKeys = New Dictionary(Of String, String)(0)
		End Sub

#Region "Custom Methods"

		''' <summary>
		''' Runs when the base raises SetDefaultValues. A new function starts in schema dbo with the
		''' current local time; every other column keeps what the base gives a new row.
		''' </summary>
		Private Sub DBEFunctionsBO_SetDefaultValues() Handles Me.SetDefaultValues
			Me.udf_Schema = "dbo"
			Me.udf_CreatedAt = DateTime.Now
		End Sub

		''' <summary>
		''' Fills the functions of a database, in the order they are created.
		''' </summary>
		Public Sub GetAll(ByVal DatabasePK As Int32)
			' Sorting by priority, then schema, then name gives a stable order. For example,
			' priority 1 dbo.b comes before priority 1 sales.a, and both come before any priority
			' 2 row.
			Dim command As New SqlCommand("SELECT " & AllFieldNames & " FROM " & TableNameAndSchema & " WHERE udf_db_pk = @databasePk ORDER BY udf_Priority, udf_Schema, udf_Name")
			command.Parameters.Add("@databasePk", SqlDbType.Int).Value = DatabasePK
			FillDataTable(command)
		End Sub

		''' <summary>
		''' Fills the database's function with the schema and name.
		''' </summary>
		Public Sub FillByFunctionName(ByVal DatabasePK As Integer, ByVal SchemaName As String, ByVal FunctionName As String)
			' All three values are parameters, so no caller text enters the SQL. Schema and name
			' are compared exactly as the database compares them. A matching row, if any, is
			' loaded; otherwise the table is filled with no rows.
			Dim command As New SqlCommand("SELECT " & AllFieldNames & " FROM " & TableNameAndSchema & " WHERE udf_db_pk = @databasePk AND udf_Schema = @schema AND udf_Name = @name")
			command.Parameters.Add("@databasePk", SqlDbType.Int).Value = DatabasePK
			command.Parameters.Add("@schema", SqlDbType.NVarChar, 128).Value = SchemaName
			' The parameter size is 128, so a longer name is sent cut to its first 128 characters
			' before the comparison.
			command.Parameters.Add("@name", SqlDbType.NVarChar, 128).Value = FunctionName
			FillDataTable(command)
		End Sub

		''' <summary>
		''' The number of functions of the database with the name (any case).
		''' </summary>
		Public Function GetFunctionNameCount(ByVal DatabasePK As Integer, ByVal FunctionName As String) As Integer
			' UPPER on both sides makes the match ignore case whatever the column collation is.
			' The schema is not filtered, so dbo.F and sales.f on the same database give a count
			' of 2 for "f".
			Dim command As New SqlCommand("SELECT COUNT(*) FROM " & TableNameAndSchema & " WHERE udf_db_pk = @databasePk AND UPPER(udf_Name) = UPPER(@name)")
			command.Parameters.Add("@databasePk", SqlDbType.Int).Value = DatabasePK
			command.Parameters.Add("@name", SqlDbType.NVarChar, 128).Value = FunctionName
			' COUNT(*) always returns one row, so the result is 0 when nothing matches.
			Return CInt(ExecuteScalar(command))
		End Function

#End Region

	End Class

End Namespace
