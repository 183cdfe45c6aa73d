Imports System.ComponentModel
Imports System.Data.SqlClient
Imports VelmeNex.ZennoRia.DBEngine.SQL
Imports VelmeNex.ZennoRia.Security
Imports VelmeNex.ZennoRia.UI.Windows.Forms

Namespace Business

	''' <summary>
	''' Business object over dbo.DBEProcedures in the "ZennoRia" database, keyed by sp_pk.
	''' </summary>
	Public Class DBEProceduresBO
		Inherits BusinessLayer

#Region "Create Table Schema Method"

		''' <summary>
		''' Represents rows of dbo.DBEProcedures, each describing a stored procedure that belongs to
		''' a database record; sp_db_pk links to DBEDatabasesBO.db_pk. The same twelve columns are
		''' declared in several parallel forms: this DataColumn schema, the bracketed SELECT list,
		''' the field enum, and the shared dictionaries built in the shared constructor. These forms
		''' must be kept in the same names and order. Typed properties read and write CurrentRow,
		''' and the nested FieldDescriptor routes descriptor-based access to those properties by
		''' enum value. The Get and Fill methods build parameterised SqlCommands and hand them to
		''' FillDataTable, and the SetDefaultValues handler seeds new rows.
		''' </summary>
		Protected Overrides Function CreateTableSchema() As DataColumn()
			Return New DataColumn() {New DataColumn("sp_pk", GetType(Integer)), _
									 New DataColumn("sp_db_pk", GetType(Integer)), _
									 New DataColumn("sp_name", GetType(String)), _
									 New DataColumn("sp_schema", GetType(String)), _
									 New DataColumn("sp_desc", GetType(String)), _
									 New DataColumn("sp_procedure", GetType(String)), _
									 New DataColumn("sp_precreate", GetType(String)), _
									 New DataColumn("sp_priority", GetType(Integer)), _
									 New DataColumn("sp_Category", GetType(String)), _
									 New DataColumn("sp_RequireVersion", GetType(Boolean)), _
									 New DataColumn("sp_RequiredMajorVersion", GetType(Integer)), _
									 New DataColumn("sp_created", GetType(DateTime))}
		End Function

#End Region

		Private Components As System.ComponentModel.IContainer

		''' <summary>
		''' Runs InitializeComponent after base construction, so every instance gets the
		''' required-field list and the parent relationship before it is used.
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
			' Adding to the container first means a Nothing container fails before any
			' initialisation runs.
			Container.Add(Me)
			InitializeComponent()
		End Sub

		''' <summary>
		''' Disposes the component container only on the explicit disposal path (disposing True) and
		''' only when it exists; base cleanup runs in both cases.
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
			Dim sp_db_pkRel As New VelmeNex.ZennoRia.Business.BusinessParentRelationship()
			Dim RequiredField1 As New VelmeNex.ZennoRia.Business.RequiredField()
			Dim RequiredField2 As New VelmeNex.ZennoRia.Business.RequiredField()
			sp_db_pkRel.ForeignKeyField = New String() {"sp_db_pk"}
			sp_db_pkRel.ParentBusinessObjectType = "VelmeNex.ZennoRia.Business.DBEDatabasesBO"
			sp_db_pkRel.ParentPrimaryKeyField = New String() {"db_pk"}
			Me.ParentRelationship = sp_db_pkRel
			RequiredField1.FieldName = "sp_name"
			RequiredField1.FieldType = System.Data.SqlDbType.Text
			RequiredField2.FieldName = "sp_schema"
			RequiredField2.FieldType = System.Data.SqlDbType.Text
			Me.RequiredFields.AddRange(New VelmeNex.ZennoRia.Business.RequiredField() {RequiredField1, RequiredField2})
			Me.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.None
		End Sub

		''' <summary>
		''' Hidden from the property grid and kept out of designer-generated code; the value is
		''' filled by InitializeComponent and simply passes through to the base.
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
		''' Passes through to the base like RequiredFields; InitializeComponent sets it to a
		''' relationship from sp_db_pk to DBEDatabasesBO.db_pk.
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
				' GetAll appends UNION ALL branches that match these columns by position. Adding,
				' removing or reordering a name here therefore also requires changing the literal
				' column lists in GetAll.
				Return "[sp_pk],[sp_db_pk],[sp_name],[sp_schema],[sp_desc],[sp_procedure],[sp_precreate],[sp_priority],[sp_Category],[sp_RequireVersion],[sp_RequiredMajorVersion],[sp_created]"
			End Get
		End Property

#Region "Abstract method implementations"

		''' <summary>
		''' Database, TableName and TableSchema identify the target table; the custom queries below
		''' use TableNameAndSchema from the base class rather than literal table names.
		''' </summary>
		Public Overrides ReadOnly Property Database() As String
			Get
				Return "ZennoRia"
			End Get
		End Property

		''' <summary>
		''' Returns the shared array itself, not a copy, so its contents are common to every
		''' instance.
		''' </summary>
		Public Overrides ReadOnly Property PrimaryKeyFields() As String()
			Get
				Return _PrimaryKeyFields
			End Get
		End Property

		Public Overrides ReadOnly Property TableName() As String
			Get
				Return "DBEProcedures"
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
		''' Narrows the base call to this class's field enum, so code in this class passes a
		''' DBEProceduresBOFieldNames value.
		''' </summary>
		Protected Overloads Sub AddBrokenRule(ByVal Field As DBEProceduresBOFieldNames, ByVal ErrorMessage As String)
			MyBase.AddBrokenRule(Field, ErrorMessage)
		End Sub

		''' <summary>
		''' Same narrowing as AddBrokenRule, but takes a message key instead of message text.
		''' </summary>
		Protected Overloads Sub AddBrokenRuleByKey(ByVal Field As DBEProceduresBOFieldNames, ByVal ErrorMessageKey As String)
			MyBase.AddBrokenRuleByKey(Field, ErrorMessageKey)
		End Sub

#End Region

#Region "Field Collection Properties..."

		''' <summary>
		''' This property and the ones below return shared collections built once in the shared
		''' constructor, so every instance sees the same objects.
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
		''' Reports the shared flag, which starts False.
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
		''' The primary key is the single column sp_pk, matching the key named in PrimaryKeyFields.
		''' </summary>
		Private Shared _PrimaryKeyFields As String() = {"sp_pk"}

#Region "Property Declarations..."

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Primary Key"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property sp_pk() As Integer
			Get
				' CInt on a DBNull cell throws InvalidCastException. The integer getters therefore
				' require the column to hold a value in the current row.
				Return CInt(CurrentRow("sp_pk"))
			End Get
			Set(ByVal Value As Integer)
				' Each setter writes straight into CurrentRow; the DataColumn type from
				' CreateTableSchema governs what the row accepts.
				CurrentRow("sp_pk") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Database"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property sp_db_pk() As Integer
			Get
				Return CInt(CurrentRow("sp_db_pk"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("sp_db_pk") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Procedure Name"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property sp_name() As String
			Get
				' CStr on a DBNull cell also throws, so a row with a null sp_name fails on read
				' even though the column is listed as required.
				Return CStr(CurrentRow("sp_name"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("sp_name") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Schema"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property sp_schema() As String
			Get
				Return CStr(CurrentRow("sp_schema"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("sp_schema") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Description"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property sp_desc() As String
			Get
				' sp_desc, sp_procedure and sp_precreate are recorded with length -1 in
				' _FieldLengths, unlike the 128-character name and schema.
				Return CStr(CurrentRow("sp_desc"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("sp_desc") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Procedure Code"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property sp_procedure() As String
			Get
				Return CStr(CurrentRow("sp_procedure"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("sp_procedure") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Pre-Create Script"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property sp_precreate() As String
			Get
				Return CStr(CurrentRow("sp_precreate"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("sp_precreate") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Priority"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property sp_priority() As Integer
			Get
				' sp_priority has no default in SetDefaultValues, so a new row holds no value here
				' until it is set.
				Return CInt(CurrentRow("sp_priority"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("sp_priority") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Category"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property sp_Category() As String
			Get
				Return CStr(CurrentRow("sp_Category"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("sp_Category") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Require SQL Server Version"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property sp_RequireVersion() As Boolean
			Get
				' CBool on a DBNull cell throws InvalidCastException, like the other getters.
				Return CBool(CurrentRow("sp_RequireVersion"))
			End Get
			Set(ByVal Value As Boolean)
				CurrentRow("sp_RequireVersion") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Required Major Version"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property sp_RequiredMajorVersion() As Integer
			Get
				' SetDefaultValues sets this to 9 for new rows.
				Return CInt(CurrentRow("sp_RequiredMajorVersion"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("sp_RequiredMajorVersion") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Created"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property sp_created() As DateTime
			Get
				' SetDefaultValues sets this to DateTime.Now for new rows; CDate on DBNull throws.
				Return CDate(CurrentRow("sp_created"))
			End Get
			Set(ByVal Value As DateTime)
				CurrentRow("sp_created") = Value
			End Set
		End Property

#End Region

#Region "DBEProceduresBO Enum..."

		''' <summary>
		''' The member order follows the column order. CUSTOM_FIELD has no column: it appears in
		''' _FieldEnums but not among the descriptors, so FieldDescriptor rejects it.
		''' </summary>
		Enum DBEProceduresBOFieldNames
			sp_pk
			sp_db_pk
			sp_name
			sp_schema
			sp_desc
			sp_procedure
			sp_precreate
			sp_priority
			sp_Category
			sp_RequireVersion
			sp_RequiredMajorVersion
			sp_created
			CUSTOM_FIELD
		End Enum

		''' <summary>
		''' Gives the base class the enum type it uses to interpret field values passed as [Enum].
		''' </summary>
		Public Overrides Function GetFieldEnumType() As System.Type
			Return GetType(DBEProceduresBOFieldNames)
		End Function

#End Region

#Region "ICustomTypeDescriptor..."

		''' <summary>
		''' Creates the generic args typed to this class's enum. OnCheckFieldSecurity relies on
		''' receiving exactly this type.
		''' </summary>
		Protected Overrides Function CreateNewFieldSecurityEventArgs(ByVal Field As [Enum], ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As PermissionInfo) As CheckFieldSecurityEventArgsBase
			Return New CheckFieldSecurityEventArgs(Of DBEProceduresBOFieldNames)(Field, CustomField, PermissionKey, Perm)
		End Function

		''' <summary>
		''' Shadows the base event. OnCheckFieldSecurity below raises this typed event, so handlers
		''' attach through a DBEProceduresBO reference and receive the typed field.
		''' </summary>
		Shadows Event CheckFieldSecurity(ByVal sender As Object, ByVal e As CheckFieldSecurityEventArgs(Of DBEProceduresBOFieldNames))

		Protected Overrides Sub OnCheckFieldSecurity(ByVal e As CheckFieldSecurityEventArgsBase)
			' DirectCast throws InvalidCastException if e was not created by
			' CreateNewFieldSecurityEventArgs as CheckFieldSecurityEventArgs(Of
			' DBEProceduresBOFieldNames).
			RaiseEvent CheckFieldSecurity(Me, DirectCast(e, CheckFieldSecurityEventArgs(Of DBEProceduresBOFieldNames)))
		End Sub

		''' <summary>
		''' The shared constructor creates one instance per column. Each instance keeps its field
		''' enum and CLR type, and dispatches reads and writes to the matching typed property.
		''' </summary>
		Private Class FieldDescriptor
			Inherits FieldPropertyDescriptor(Of DBEProceduresBOFieldNames)

			''' <summary>
			''' Shared across descriptors, because every descriptor describes the same component
			''' type.
			''' </summary>
			Private Shared _ComponentType As Type = GetType(DBEProceduresBO)

			Public Sub New(ByVal [field] As DBEProceduresBOFieldNames, ByVal fieldType As Type)
				MyBase.New([field], fieldType)
			End Sub

			Public Overrides ReadOnly Property ComponentType() As System.Type
				Get
					Return _ComponentType
				End Get
			End Property

			''' <summary>
			''' DirectCast requires component to be a DBEProceduresBO, otherwise
			''' InvalidCastException. The value is read through the typed property, so a DBNull cell
			''' throws there. CUSTOM_FIELD reaches Case Else.
			''' </summary>
			Public Overrides Function GetValue(ByVal component As Object) As Object
				Select Case Field
					Case DBEProceduresBOFieldNames.sp_pk
						Return DirectCast(component, DBEProceduresBO).sp_pk
					Case DBEProceduresBOFieldNames.sp_db_pk
						Return DirectCast(component, DBEProceduresBO).sp_db_pk
					Case DBEProceduresBOFieldNames.sp_name
						Return DirectCast(component, DBEProceduresBO).sp_name
					Case DBEProceduresBOFieldNames.sp_schema
						Return DirectCast(component, DBEProceduresBO).sp_schema
					Case DBEProceduresBOFieldNames.sp_desc
						Return DirectCast(component, DBEProceduresBO).sp_desc
					Case DBEProceduresBOFieldNames.sp_procedure
						Return DirectCast(component, DBEProceduresBO).sp_procedure
					Case DBEProceduresBOFieldNames.sp_precreate
						Return DirectCast(component, DBEProceduresBO).sp_precreate
					Case DBEProceduresBOFieldNames.sp_priority
						Return DirectCast(component, DBEProceduresBO).sp_priority
					Case DBEProceduresBOFieldNames.sp_Category
						Return DirectCast(component, DBEProceduresBO).sp_Category
					Case DBEProceduresBOFieldNames.sp_RequireVersion
						Return DirectCast(component, DBEProceduresBO).sp_RequireVersion
					Case DBEProceduresBOFieldNames.sp_RequiredMajorVersion
						Return DirectCast(component, DBEProceduresBO).sp_RequiredMajorVersion
					Case DBEProceduresBOFieldNames.sp_created
						Return DirectCast(component, DBEProceduresBO).sp_created
					Case Else
						Throw New BusinessLayerException("Field not supported.")
				End Select
			End Function

			''' <summary>
			''' Converts value with the VB conversion for the field's type before assigning. For
			''' example, "5" for sp_priority becomes 5 through CInt, and Nothing becomes 0 for
			''' integer fields. CUSTOM_FIELD reaches Case Else and throws.
			''' </summary>
			Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
				Select Case Field
					Case DBEProceduresBOFieldNames.sp_pk
						DirectCast(component, DBEProceduresBO).sp_pk = CInt(value)
					Case DBEProceduresBOFieldNames.sp_db_pk
						DirectCast(component, DBEProceduresBO).sp_db_pk = CInt(value)
					Case DBEProceduresBOFieldNames.sp_name
						DirectCast(component, DBEProceduresBO).sp_name = CStr(value)
					Case DBEProceduresBOFieldNames.sp_schema
						DirectCast(component, DBEProceduresBO).sp_schema = CStr(value)
					Case DBEProceduresBOFieldNames.sp_desc
						DirectCast(component, DBEProceduresBO).sp_desc = CStr(value)
					Case DBEProceduresBOFieldNames.sp_procedure
						DirectCast(component, DBEProceduresBO).sp_procedure = CStr(value)
					Case DBEProceduresBOFieldNames.sp_precreate
						DirectCast(component, DBEProceduresBO).sp_precreate = CStr(value)
					Case DBEProceduresBOFieldNames.sp_priority
						DirectCast(component, DBEProceduresBO).sp_priority = CInt(value)
					Case DBEProceduresBOFieldNames.sp_Category
						DirectCast(component, DBEProceduresBO).sp_Category = CStr(value)
					Case DBEProceduresBOFieldNames.sp_RequireVersion
						DirectCast(component, DBEProceduresBO).sp_RequireVersion = CBool(value)
					Case DBEProceduresBOFieldNames.sp_RequiredMajorVersion
						DirectCast(component, DBEProceduresBO).sp_RequiredMajorVersion = CInt(value)
					Case DBEProceduresBOFieldNames.sp_created
						DirectCast(component, DBEProceduresBO).sp_created = CDate(value)
					Case Else
						Throw New BusinessLayerException("Field not supported.")
				End Select
			End Sub

		End Class

#End Region

		''' <summary>
		''' Per-class metadata, filled once by the shared constructor and returned by the field
		''' collection properties.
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
		''' Runs once, before first use of the class, and fills every metadata collection with the
		''' twelve column names. A new column must be added to each collection and kept in step with
		''' the enum, the schema and AllFieldNames.
		''' </summary>
		Shared Sub New()
			' Keys are the column names, so a descriptor can be found by the same string used for
			' CurrentRow.
			_PropertyDescriptors = New PropertyDescriptorDictionary(12)
			_PropertyDescriptors.Add("sp_pk", New FieldDescriptor(DBEProceduresBOFieldNames.sp_pk, GetType(Integer)))
			_PropertyDescriptors.Add("sp_db_pk", New FieldDescriptor(DBEProceduresBOFieldNames.sp_db_pk, GetType(Integer)))
			_PropertyDescriptors.Add("sp_name", New FieldDescriptor(DBEProceduresBOFieldNames.sp_name, GetType(String)))
			_PropertyDescriptors.Add("sp_schema", New FieldDescriptor(DBEProceduresBOFieldNames.sp_schema, GetType(String)))
			_PropertyDescriptors.Add("sp_desc", New FieldDescriptor(DBEProceduresBOFieldNames.sp_desc, GetType(String)))
			_PropertyDescriptors.Add("sp_procedure", New FieldDescriptor(DBEProceduresBOFieldNames.sp_procedure, GetType(String)))
			_PropertyDescriptors.Add("sp_precreate", New FieldDescriptor(DBEProceduresBOFieldNames.sp_precreate, GetType(String)))
			_PropertyDescriptors.Add("sp_priority", New FieldDescriptor(DBEProceduresBOFieldNames.sp_priority, GetType(Integer)))
			_PropertyDescriptors.Add("sp_Category", New FieldDescriptor(DBEProceduresBOFieldNames.sp_Category, GetType(String)))
			_PropertyDescriptors.Add("sp_RequireVersion", New FieldDescriptor(DBEProceduresBOFieldNames.sp_RequireVersion, GetType(Boolean)))
			_PropertyDescriptors.Add("sp_RequiredMajorVersion", New FieldDescriptor(DBEProceduresBOFieldNames.sp_RequiredMajorVersion, GetType(Integer)))
			_PropertyDescriptors.Add("sp_created", New FieldDescriptor(DBEProceduresBOFieldNames.sp_created, GetType(DateTime)))

			' The list order matches AllFieldNames and CreateTableSchema.
			_AllFieldsList = New List(Of String)(12)
			_AllFieldsList.Add("sp_pk")
			_AllFieldsList.Add("sp_db_pk")
			_AllFieldsList.Add("sp_name")
			_AllFieldsList.Add("sp_schema")
			_AllFieldsList.Add("sp_desc")
			_AllFieldsList.Add("sp_procedure")
			_AllFieldsList.Add("sp_precreate")
			_AllFieldsList.Add("sp_priority")
			_AllFieldsList.Add("sp_Category")
			_AllFieldsList.Add("sp_RequireVersion")
			_AllFieldsList.Add("sp_RequiredMajorVersion")
			_AllFieldsList.Add("sp_created")

			' Maps each column to a DbType consistent with its DataColumn type: Integer to Int32,
			' String to String, Boolean to Boolean and DateTime to DateTime.
			_FieldDbTypes = New Dictionary(Of String, DbType)(12)
			_FieldDbTypes.Add("sp_pk", DbType.Int32)
			_FieldDbTypes.Add("sp_db_pk", DbType.Int32)
			_FieldDbTypes.Add("sp_name", DbType.String)
			_FieldDbTypes.Add("sp_schema", DbType.String)
			_FieldDbTypes.Add("sp_desc", DbType.String)
			_FieldDbTypes.Add("sp_procedure", DbType.String)
			_FieldDbTypes.Add("sp_precreate", DbType.String)
			_FieldDbTypes.Add("sp_priority", DbType.Int32)
			_FieldDbTypes.Add("sp_Category", DbType.String)
			_FieldDbTypes.Add("sp_RequireVersion", DbType.Boolean)
			_FieldDbTypes.Add("sp_RequiredMajorVersion", DbType.Int32)
			_FieldDbTypes.Add("sp_created", DbType.DateTime)

			' Holds thirteen entries, the twelve columns plus CUSTOM_FIELD, so name lookup covers
			' every enum member.
			_FieldEnums = New BusinessLayerFieldEnumDictionary(13)
			_FieldEnums.Add("sp_pk", DBEProceduresBOFieldNames.sp_pk)
			_FieldEnums.Add("sp_db_pk", DBEProceduresBOFieldNames.sp_db_pk)
			_FieldEnums.Add("sp_name", DBEProceduresBOFieldNames.sp_name)
			_FieldEnums.Add("sp_schema", DBEProceduresBOFieldNames.sp_schema)
			_FieldEnums.Add("sp_desc", DBEProceduresBOFieldNames.sp_desc)
			_FieldEnums.Add("sp_procedure", DBEProceduresBOFieldNames.sp_procedure)
			_FieldEnums.Add("sp_precreate", DBEProceduresBOFieldNames.sp_precreate)
			_FieldEnums.Add("sp_priority", DBEProceduresBOFieldNames.sp_priority)
			_FieldEnums.Add("sp_Category", DBEProceduresBOFieldNames.sp_Category)
			_FieldEnums.Add("sp_RequireVersion", DBEProceduresBOFieldNames.sp_RequireVersion)
			_FieldEnums.Add("sp_RequiredMajorVersion", DBEProceduresBOFieldNames.sp_RequiredMajorVersion)
			_FieldEnums.Add("sp_created", DBEProceduresBOFieldNames.sp_created)
			_FieldEnums.Add("CUSTOM_FIELD", DBEProceduresBOFieldNames.CUSTOM_FIELD)

			' Text columns carry their character limit, with -1 for the three long text fields.
			' Numeric, bit and datetime columns carry their storage size in bytes: 4, 1 and 8.
			_FieldLengths = New Dictionary(Of String, Int32)(12)
			_FieldLengths.Add("sp_pk", 4)
			_FieldLengths.Add("sp_db_pk", 4)
			_FieldLengths.Add("sp_name", 128)
			_FieldLengths.Add("sp_schema", 128)
			_FieldLengths.Add("sp_desc", -1)
			_FieldLengths.Add("sp_procedure", -1)
			_FieldLengths.Add("sp_precreate", -1)
			_FieldLengths.Add("sp_priority", 4)
			_FieldLengths.Add("sp_Category", 255)
			_FieldLengths.Add("sp_RequireVersion", 1)
			_FieldLengths.Add("sp_RequiredMajorVersion", 4)
			_FieldLengths.Add("sp_created", 8)

			' Gives one integer code per column; columns of the same kind share a code, for
			' example every Int32 field has 8.
			_FieldNativeDbTypes = New Dictionary(Of String, Int32)(12)
			_FieldNativeDbTypes.Add("sp_pk", 8)
			_FieldNativeDbTypes.Add("sp_db_pk", 8)
			_FieldNativeDbTypes.Add("sp_name", 12)
			_FieldNativeDbTypes.Add("sp_schema", 12)
			_FieldNativeDbTypes.Add("sp_desc", 12)
			_FieldNativeDbTypes.Add("sp_procedure", 12)
			_FieldNativeDbTypes.Add("sp_precreate", 12)
			_FieldNativeDbTypes.Add("sp_priority", 8)
			_FieldNativeDbTypes.Add("sp_Category", 12)
			_FieldNativeDbTypes.Add("sp_RequireVersion", 2)
			_FieldNativeDbTypes.Add("sp_RequiredMajorVersion", 8)
			_FieldNativeDbTypes.Add("sp_created", 4)

			' Empty, so no field has a permission key.
			_FieldPermissionKeys = New Dictionary(Of String, String)(0)
		End Sub

#Region "Custom Methods"

		''' <summary>
		''' Handles the base SetDefaultValues event. It seeds sp_schema as dbo, the required major
		''' version as 9, and sp_created as local time; sp_RequireVersion is not set here.
		''' </summary>
		Private Sub DBEProceduresBO_SetDefaultValues() Handles Me.SetDefaultValues
			Me.sp_schema = "dbo"
			Me.sp_RequiredMajorVersion = 9
			Me.sp_created = DateTime.Now
		End Sub

		''' <summary>
		''' Fills the procedures of a database, by category and name.
		''' </summary>
		Public Sub GetAll(ByVal DatabasePK As Int32)
			' Passes ShowAutoGenerated False, IsCategory False and Category "", so only stored
			' rows of every category are returned.
			Me.GetAll(DatabasePK, False, False, "")
		End Sub

		''' <summary>
		''' Fills the procedures of a database (of one category when IsCategory), by category and
		''' name, each with sp_autogenerated False; with ShowAutoGenerated (and not for a category)
		''' also the insert, update and delete procedures its tables ask to have generated, under
		''' key 0 with sp_autogenerated True.
		''' </summary>
		Public Sub GetAll(ByVal DatabasePK As Int32, ByVal ShowAutoGenerated As Boolean, ByVal IsCategory As Boolean, ByVal Category As String)
			' Stored rows get a literal 0 as an extra sp_autogenerated column. The filter
			' "@isCategory = 0 OR sp_Category = @category" ignores the category entirely when
			' IsCategory is False.
			Dim sql As New System.Text.StringBuilder("SELECT " & AllFieldNames & ", 0 AS sp_autogenerated FROM " & TableNameAndSchema _
				& " WHERE sp_db_pk = @databasePk AND (@isCategory = 0 OR sp_Category = @category)")
			' Adds three UNION ALL branches whose literal columns line up by position with
			' AllFieldNames. Each branch gives 0 for sp_pk, tbl_db_pk, the generated procedure
			' name, tbl_schema, empty strings and zeros for the rest, tbl_timestamp as sp_created,
			' and 1 for sp_autogenerated. For "update", the branch selects tbl_updatesprocname
			' where tbl_updatesproc = 1.
			For Each operation As String In New String() {"insert", "update", "delete"}
				' The conditions on @showAutoGenerated and @isCategory sit in every branch. The
				' SQL text is therefore the same for every call, and a branch simply yields no
				' rows unless ShowAutoGenerated is True and IsCategory is False.
				sql.Append(" UNION ALL SELECT 0, tbl_db_pk, tbl_" & operation & "sprocname, tbl_schema, '', '', '', 0, '', 0, 0, tbl_timestamp, 1 FROM [dbo].[DBETables]" _
					& " WHERE @showAutoGenerated = 1 AND @isCategory = 0 AND tbl_db_pk = @databasePk AND tbl_" & operation & "sproc = 1")
			Next
			' The ORDER BY applies to the whole union. Generated rows carry an empty category, so
			' they sort among rows whose category is empty, ordered by procedure name.
			sql.Append(" ORDER BY sp_Category, sp_name")
			Dim command As New SqlCommand(sql.ToString())
			command.Parameters.Add("@databasePk", SqlDbType.Int).Value = DatabasePK
			command.Parameters.Add("@showAutoGenerated", SqlDbType.Bit).Value = ShowAutoGenerated
			command.Parameters.Add("@isCategory", SqlDbType.Bit).Value = IsCategory
			' A Nothing Category becomes "". With IsCategory True and Category Nothing, only rows
			' whose sp_Category is exactly empty match.
			command.Parameters.Add("@category", SqlDbType.NVarChar, 255).Value = If(Category, "")
			FillDataTable(command)
		End Sub

		''' <summary>
		''' Fills the procedures of every database of a profile.
		''' </summary>
		Public Sub GetAllByProfilePK(ByVal ProfilePK As Integer)
			' Selects procedures whose database belongs to the profile through
			' DBEDatabases.db_dbe_pk. A profile with no databases fills an empty result.
			Dim command As New SqlCommand("SELECT " & AllFieldNames & " FROM " & TableNameAndSchema _
				& " WHERE sp_db_pk IN (SELECT db_pk FROM [dbo].[DBEDatabases] WHERE db_dbe_pk = @profilePk) ORDER BY sp_Category, sp_name")
			command.Parameters.Add("@profilePk", SqlDbType.Int).Value = ProfilePK
			FillDataTable(command)
		End Sub

		''' <summary>
		''' Fills the database's procedure with the schema and name.
		''' </summary>
		Public Sub FillByProcedureName(ByVal DatabasePK As Integer, ByVal SchemaName As String, ByVal ProcedureName As String)
			' Matches database, schema and name together, and the comparison follows the column
			' collation. If several rows share all three values, all of them are filled.
			Dim command As New SqlCommand("SELECT " & AllFieldNames & " FROM " & TableNameAndSchema & " WHERE sp_db_pk = @databasePk AND sp_schema = @schema AND sp_name = @name")
			command.Parameters.Add("@databasePk", SqlDbType.Int).Value = DatabasePK
			command.Parameters.Add("@schema", SqlDbType.NVarChar, 128).Value = SchemaName
			command.Parameters.Add("@name", SqlDbType.NVarChar, 128).Value = ProcedureName
			FillDataTable(command)
		End Sub

		''' <summary>
		''' Fills one row (sp_Category) for each category the database's procedures use.
		''' </summary>
		Public Sub FillWithDistinctCategories(ByVal DatabasePK As Int32)
			' LEN ignores trailing spaces and yields NULL for NULL, so empty, blank-only and NULL
			' categories are all excluded. Each remaining category appears once, in sorted order.
			Dim command As New SqlCommand("SELECT DISTINCT sp_Category FROM " & TableNameAndSchema & " WHERE sp_db_pk = @databasePk AND LEN(sp_Category) > 0 ORDER BY sp_Category")
			command.Parameters.Add("@databasePk", SqlDbType.Int).Value = DatabasePK
			FillDataTable(command)
		End Sub

#End Region

	End Class

End Namespace
