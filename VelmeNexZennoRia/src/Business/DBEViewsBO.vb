Imports System.ComponentModel
Imports System.Data.SqlClient
Imports VelmeNex.ZennoRia.DBEngine.SQL
Imports VelmeNex.ZennoRia.Security
Imports VelmeNex.ZennoRia.UI.Windows.Forms
Imports System.Text.RegularExpressions

Namespace Business

	''' <summary>
	''' Business object over dbo.DBEViews in the "ZennoRia" database, keyed by vw_pk.
	''' </summary>
	Public Class DBEViewsBO
		Inherits BusinessLayer

#Region "Create Table Schema Method"

		''' <summary>
		''' Eleven columns: the nine stored ones plus vw_fieldname and vw_tablename. AllFieldNames
		''' and AllFieldsList leave those two out, so rows loaded from the database hold DBNull in
		''' them until FillWithFieldsAndTables sets them.
		''' </summary>
		Protected Overrides Function CreateTableSchema() As DataColumn()
			Return New DataColumn() {New DataColumn("vw_pk", GetType(Integer)), _
									 New DataColumn("vw_db_pk", GetType(Integer)), _
									 New DataColumn("vw_name", GetType(String)), _
									 New DataColumn("vw_schema", GetType(String)), _
									 New DataColumn("vw_desc", GetType(String)), _
									 New DataColumn("vw_sqltext", GetType(String)), _
									 New DataColumn("vw_bindtoschema", GetType(Boolean)), _
									 New DataColumn("vw_priority", GetType(Integer)), _
									 New DataColumn("vw_created", GetType(DateTime)), _
									 New DataColumn("vw_fieldname", GetType(String)), _
									 New DataColumn("vw_tablename", GetType(String))}
		End Function

#End Region

		''' <summary>
		''' Child component container, disposed together with this object when Dispose runs with
		''' disposing True.
		''' </summary>
		Private Components As System.ComponentModel.IContainer

		''' <summary>
		''' After the base constructor, InitializeComponent sets the parent link, the two required
		''' fields and the concurrency mode.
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
			' Registering with the container ties this object's lifetime to the container's.
			Container.Add(Me)
			InitializeComponent()
		End Sub

		''' <summary>
		''' Components is released only on an explicit Dispose (disposing True), and the base
		''' Dispose runs in both cases, after it.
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
			Dim vw_db_pkRel As New VelmeNex.ZennoRia.Business.BusinessParentRelationship()
			Dim RequiredField1 As New VelmeNex.ZennoRia.Business.RequiredField()
			Dim RequiredField2 As New VelmeNex.ZennoRia.Business.RequiredField()
			vw_db_pkRel.ForeignKeyField = New String() {"vw_db_pk"}
			vw_db_pkRel.ParentBusinessObjectType = "VelmeNex.ZennoRia.Business.DBEDatabasesBO"
			vw_db_pkRel.ParentPrimaryKeyField = New String() {"db_pk"}
			Me.ParentRelationship = vw_db_pkRel
			RequiredField1.FieldName = "vw_name"
			RequiredField1.FieldType = System.Data.SqlDbType.Text
			RequiredField2.FieldName = "vw_schema"
			RequiredField2.FieldType = System.Data.SqlDbType.Text
			Me.RequiredFields.AddRange(New VelmeNex.ZennoRia.Business.RequiredField() {RequiredField1, RequiredField2})
			Me.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.None
		End Sub

		''' <summary>
		''' The attributes hide the collection from the grid and from designer output;
		''' InitializeComponent fills it with vw_name and vw_schema.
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
		''' InitializeComponent sets this to a link from vw_db_pk to db_pk of DBEDatabasesBO, so
		''' each view row belongs to one database row.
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
		''' The column list of the SELECT statements; the same columns as CreateTableSchema that the table holds.
		''' </summary>
		Protected Overrides ReadOnly Property AllFieldNames() As String
			Get
				' GetAll puts this list after SELECT, so vw_fieldname and vw_tablename are never
				' read from the database.
				Return "[vw_pk],[vw_db_pk],[vw_name],[vw_schema],[vw_desc],[vw_sqltext],[vw_bindtoschema],[vw_priority],[vw_created]"
			End Get
		End Property

#Region "Abstract method implementations"

		Public Overrides ReadOnly Property Database() As String
			Get
				Return "ZennoRia"
			End Get
		End Property

		Public Overrides ReadOnly Property PrimaryKeyFields() As String()
			Get
				' Returns the shared one-element array itself, so every instance and caller sees
				' the same array object.
				Return _PrimaryKeyFields
			End Get
		End Property

		Public Overrides ReadOnly Property TableName() As String
			Get
				Return "DBEViews"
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
		''' Narrows the field argument to this class's enum and forwards it to the base unchanged.
		''' </summary>
		Protected Overloads Sub AddBrokenRule(ByVal Field As DBEViewsBOFieldNames, ByVal ErrorMessage As String)
			MyBase.AddBrokenRule(Field, ErrorMessage)
		End Sub

		''' <summary>
		''' Same narrowing as AddBrokenRule, but passes a message key instead of message text.
		''' </summary>
		Protected Overloads Sub AddBrokenRuleByKey(ByVal Field As DBEViewsBOFieldNames, ByVal ErrorMessageKey As String)
			MyBase.AddBrokenRuleByKey(Field, ErrorMessageKey)
		End Sub

#End Region

#Region "Field Collection Properties..."

		Public Overrides ReadOnly Property AllFieldsList() As List(Of String)
			Get
				' Holds nine names, while the type, length and descriptor tables hold eleven, so
				' code that walks this list skips the two in-memory columns. This getter and the
				' ones below return shared objects built once in Shared Sub New.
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
		''' One key column, vw_pk; FillWithFieldsAndTables looks a view up by it through
		''' FillByPrimaryKey.
		''' </summary>
		Private Shared _PrimaryKeyFields As String() = {"vw_pk"}

#Region "Property Declarations..."

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Primary Key"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property vw_pk() As Integer
			Get
				' CurrentRow is the row the object is positioned on. The value must not be DBNull:
				' CInt of DBNull.Value throws InvalidCastException, and the same holds for the
				' Boolean and date getters of this class.
				Return CInt(CurrentRow("vw_pk"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("vw_pk") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Database"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property vw_db_pk() As Integer
			Get
				Return CInt(CurrentRow("vw_db_pk"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("vw_db_pk") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("View Name"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property vw_name() As String
			Get
				Return CStr(CurrentRow("vw_name"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("vw_name") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Schema"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property vw_schema() As String
			Get
				Return CStr(CurrentRow("vw_schema"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("vw_schema") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Description"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property vw_desc() As String
			Get
				Return CStr(CurrentRow("vw_desc"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("vw_desc") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("View SQL"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property vw_sqltext() As String
			Get
				' The SQL text that GetFieldsInView and GetTablesInView parse with regular
				' expressions; the database itself is not asked.
				Return CStr(CurrentRow("vw_sqltext"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("vw_sqltext") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Bind To Schema"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property vw_bindtoschema() As Boolean
			Get
				Return CBool(CurrentRow("vw_bindtoschema"))
			End Get
			Set(ByVal Value As Boolean)
				CurrentRow("vw_bindtoschema") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Priority"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property vw_priority() As Integer
			Get
				' First sort key of GetAll.
				Return CInt(CurrentRow("vw_priority"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("vw_priority") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Created"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property vw_created() As DateTime
			Get
				Return CDate(CurrentRow("vw_created"))
			End Get
			Set(ByVal Value As DateTime)
				CurrentRow("vw_created") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Field Name"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property vw_fieldname() As String
			Get
				' Set only by FillWithFieldsAndTables; rows loaded any other way hold DBNull here,
				' as does vw_tablename.
				Return CStr(CurrentRow("vw_fieldname"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("vw_fieldname") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Table Name"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property vw_tablename() As String
			Get
				Return CStr(CurrentRow("vw_tablename"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("vw_tablename") = Value
			End Set
		End Property

#End Region

#Region "DBEViewsBO Enum..."

		''' <summary>
		''' One member per column, in CreateTableSchema order, so the values run from 0 (vw_pk) to
		''' 10 (vw_tablename). CUSTOM_FIELD, 11, has no column, and FieldDescriptor has no case for
		''' it.
		''' </summary>
		Enum DBEViewsBOFieldNames
			vw_pk
			vw_db_pk
			vw_name
			vw_schema
			vw_desc
			vw_sqltext
			vw_bindtoschema
			vw_priority
			vw_created
			vw_fieldname
			vw_tablename
			CUSTOM_FIELD
		End Enum

		Public Overrides Function GetFieldEnumType() As System.Type
			Return GetType(DBEViewsBOFieldNames)
		End Function

#End Region

#Region "ICustomTypeDescriptor..."

		Protected Overrides Function CreateNewFieldSecurityEventArgs(ByVal Field As [Enum], ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As PermissionInfo) As CheckFieldSecurityEventArgsBase
			' OnCheckFieldSecurity casts to CheckFieldSecurityEventArgs(Of DBEViewsBOFieldNames);
			' args built here have exactly that type, while any other type would make the cast
			' throw InvalidCastException.
			Return New CheckFieldSecurityEventArgs(Of DBEViewsBOFieldNames)(Field, CustomField, PermissionKey, Perm)
		End Function

		''' <summary>
		''' Shadows hides the base event with one typed to this enum. A handler attached through a
		''' BusinessLayer-typed reference binds to the base event instead, which the override below
		''' does not raise.
		''' </summary>
		Shadows Event CheckFieldSecurity(ByVal sender As Object, ByVal e As CheckFieldSecurityEventArgs(Of DBEViewsBOFieldNames))

		Protected Overrides Sub OnCheckFieldSecurity(ByVal e As CheckFieldSecurityEventArgsBase)
			RaiseEvent CheckFieldSecurity(Me, DirectCast(e, CheckFieldSecurityEventArgs(Of DBEViewsBOFieldNames)))
		End Sub

		''' <summary>
		''' Describes one column for data binding and property grids, dispatching on Field to the
		''' matching typed property. The two in-memory columns have descriptors too, so grids show
		''' them.
		''' </summary>
		Private Class FieldDescriptor
			Inherits FieldPropertyDescriptor(Of DBEViewsBOFieldNames)

			Private Shared _ComponentType As Type = GetType(DBEViewsBO)

			Public Sub New(ByVal [field] As DBEViewsBOFieldNames, ByVal fieldType As Type)
				MyBase.New([field], fieldType)
			End Sub

			Public Overrides ReadOnly Property ComponentType() As System.Type
				Get
					Return _ComponentType
				End Get
			End Property

			''' <summary>
			''' component must be a DBEViewsBO, or DirectCast throws. CUSTOM_FIELD, or any value
			''' outside the enum, falls to Case Else and throws BusinessLayerException.
			''' </summary>
			Public Overrides Function GetValue(ByVal component As Object) As Object
				Select Case Field
					Case DBEViewsBOFieldNames.vw_pk
						Return DirectCast(component, DBEViewsBO).vw_pk
					Case DBEViewsBOFieldNames.vw_db_pk
						Return DirectCast(component, DBEViewsBO).vw_db_pk
					Case DBEViewsBOFieldNames.vw_name
						Return DirectCast(component, DBEViewsBO).vw_name
					Case DBEViewsBOFieldNames.vw_schema
						Return DirectCast(component, DBEViewsBO).vw_schema
					Case DBEViewsBOFieldNames.vw_desc
						Return DirectCast(component, DBEViewsBO).vw_desc
					Case DBEViewsBOFieldNames.vw_sqltext
						Return DirectCast(component, DBEViewsBO).vw_sqltext
					Case DBEViewsBOFieldNames.vw_bindtoschema
						Return DirectCast(component, DBEViewsBO).vw_bindtoschema
					Case DBEViewsBOFieldNames.vw_priority
						Return DirectCast(component, DBEViewsBO).vw_priority
					Case DBEViewsBOFieldNames.vw_created
						Return DirectCast(component, DBEViewsBO).vw_created
					Case DBEViewsBOFieldNames.vw_fieldname
						Return DirectCast(component, DBEViewsBO).vw_fieldname
					Case DBEViewsBOFieldNames.vw_tablename
						Return DirectCast(component, DBEViewsBO).vw_tablename
					Case Else
						Throw New BusinessLayerException("Field not supported.")
				End Select
			End Function

			''' <summary>
			''' value goes through the VB conversions first: "3" on the vw_priority descriptor
			''' stores 3, and a value that cannot convert throws before the row changes.
			''' </summary>
			Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
				Select Case Field
					Case DBEViewsBOFieldNames.vw_pk
						DirectCast(component, DBEViewsBO).vw_pk = CInt(value)
					Case DBEViewsBOFieldNames.vw_db_pk
						DirectCast(component, DBEViewsBO).vw_db_pk = CInt(value)
					Case DBEViewsBOFieldNames.vw_name
						DirectCast(component, DBEViewsBO).vw_name = CStr(value)
					Case DBEViewsBOFieldNames.vw_schema
						DirectCast(component, DBEViewsBO).vw_schema = CStr(value)
					Case DBEViewsBOFieldNames.vw_desc
						DirectCast(component, DBEViewsBO).vw_desc = CStr(value)
					Case DBEViewsBOFieldNames.vw_sqltext
						DirectCast(component, DBEViewsBO).vw_sqltext = CStr(value)
					Case DBEViewsBOFieldNames.vw_bindtoschema
						DirectCast(component, DBEViewsBO).vw_bindtoschema = CBool(value)
					Case DBEViewsBOFieldNames.vw_priority
						DirectCast(component, DBEViewsBO).vw_priority = CInt(value)
					Case DBEViewsBOFieldNames.vw_created
						DirectCast(component, DBEViewsBO).vw_created = CDate(value)
					Case DBEViewsBOFieldNames.vw_fieldname
						DirectCast(component, DBEViewsBO).vw_fieldname = CStr(value)
					Case DBEViewsBOFieldNames.vw_tablename
						DirectCast(component, DBEViewsBO).vw_tablename = CStr(value)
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
		''' Runs once, before the first use of the class. Every table but _AllFieldsList covers all
		''' eleven columns; a new column must be added to each table that should know it.
		''' </summary>
		Shared Sub New()
			_PropertyDescriptors = New PropertyDescriptorDictionary(11)
			_PropertyDescriptors.Add("vw_pk", New FieldDescriptor(DBEViewsBOFieldNames.vw_pk, GetType(Integer)))
			_PropertyDescriptors.Add("vw_db_pk", New FieldDescriptor(DBEViewsBOFieldNames.vw_db_pk, GetType(Integer)))
			_PropertyDescriptors.Add("vw_name", New FieldDescriptor(DBEViewsBOFieldNames.vw_name, GetType(String)))
			_PropertyDescriptors.Add("vw_schema", New FieldDescriptor(DBEViewsBOFieldNames.vw_schema, GetType(String)))
			_PropertyDescriptors.Add("vw_desc", New FieldDescriptor(DBEViewsBOFieldNames.vw_desc, GetType(String)))
			_PropertyDescriptors.Add("vw_sqltext", New FieldDescriptor(DBEViewsBOFieldNames.vw_sqltext, GetType(String)))
			_PropertyDescriptors.Add("vw_bindtoschema", New FieldDescriptor(DBEViewsBOFieldNames.vw_bindtoschema, GetType(Boolean)))
			_PropertyDescriptors.Add("vw_priority", New FieldDescriptor(DBEViewsBOFieldNames.vw_priority, GetType(Integer)))
			_PropertyDescriptors.Add("vw_created", New FieldDescriptor(DBEViewsBOFieldNames.vw_created, GetType(DateTime)))
			_PropertyDescriptors.Add("vw_fieldname", New FieldDescriptor(DBEViewsBOFieldNames.vw_fieldname, GetType(String)))
			_PropertyDescriptors.Add("vw_tablename", New FieldDescriptor(DBEViewsBOFieldNames.vw_tablename, GetType(String)))

			' Only the nine stored columns, matching AllFieldNames.
			_AllFieldsList = New List(Of String)(9)
			_AllFieldsList.Add("vw_pk")
			_AllFieldsList.Add("vw_db_pk")
			_AllFieldsList.Add("vw_name")
			_AllFieldsList.Add("vw_schema")
			_AllFieldsList.Add("vw_desc")
			_AllFieldsList.Add("vw_sqltext")
			_AllFieldsList.Add("vw_bindtoschema")
			_AllFieldsList.Add("vw_priority")
			_AllFieldsList.Add("vw_created")

			_FieldDbTypes = New Dictionary(Of String, DbType)(11)
			_FieldDbTypes.Add("vw_pk", DbType.Int32)
			_FieldDbTypes.Add("vw_db_pk", DbType.Int32)
			_FieldDbTypes.Add("vw_name", DbType.String)
			_FieldDbTypes.Add("vw_schema", DbType.String)
			_FieldDbTypes.Add("vw_desc", DbType.String)
			_FieldDbTypes.Add("vw_sqltext", DbType.String)
			_FieldDbTypes.Add("vw_bindtoschema", DbType.Boolean)
			_FieldDbTypes.Add("vw_priority", DbType.Int32)
			_FieldDbTypes.Add("vw_created", DbType.DateTime)
			_FieldDbTypes.Add("vw_fieldname", DbType.String)
			_FieldDbTypes.Add("vw_tablename", DbType.String)

			' Twelve entries: eleven columns plus CUSTOM_FIELD.
			_FieldEnums = New BusinessLayerFieldEnumDictionary(12)
			_FieldEnums.Add("vw_pk", DBEViewsBOFieldNames.vw_pk)
			_FieldEnums.Add("vw_db_pk", DBEViewsBOFieldNames.vw_db_pk)
			_FieldEnums.Add("vw_name", DBEViewsBOFieldNames.vw_name)
			_FieldEnums.Add("vw_schema", DBEViewsBOFieldNames.vw_schema)
			_FieldEnums.Add("vw_desc", DBEViewsBOFieldNames.vw_desc)
			_FieldEnums.Add("vw_sqltext", DBEViewsBOFieldNames.vw_sqltext)
			_FieldEnums.Add("vw_bindtoschema", DBEViewsBOFieldNames.vw_bindtoschema)
			_FieldEnums.Add("vw_priority", DBEViewsBOFieldNames.vw_priority)
			_FieldEnums.Add("vw_created", DBEViewsBOFieldNames.vw_created)
			_FieldEnums.Add("vw_fieldname", DBEViewsBOFieldNames.vw_fieldname)
			_FieldEnums.Add("vw_tablename", DBEViewsBOFieldNames.vw_tablename)
			_FieldEnums.Add("CUSTOM_FIELD", DBEViewsBOFieldNames.CUSTOM_FIELD)

			_FieldLengths = New Dictionary(Of String, Int32)(11)
			_FieldLengths.Add("vw_pk", 4)
			_FieldLengths.Add("vw_db_pk", 4)
			_FieldLengths.Add("vw_name", 128)
			_FieldLengths.Add("vw_schema", 128)
			' vw_desc, vw_sqltext and the two in-memory columns carry -1 instead of a positive
			' size.
			_FieldLengths.Add("vw_desc", -1)
			_FieldLengths.Add("vw_sqltext", -1)
			_FieldLengths.Add("vw_bindtoschema", 1)
			_FieldLengths.Add("vw_priority", 4)
			_FieldLengths.Add("vw_created", 8)
			_FieldLengths.Add("vw_fieldname", -1)
			_FieldLengths.Add("vw_tablename", -1)

			' Integer code for each field. Fields of the same .NET type share a code: 8 for the
			' Integer columns, 12 for the strings, 2 for the Boolean and 4 for the date.
			_FieldNativeDbTypes = New Dictionary(Of String, Int32)(11)
			_FieldNativeDbTypes.Add("vw_pk", 8)
			_FieldNativeDbTypes.Add("vw_db_pk", 8)
			_FieldNativeDbTypes.Add("vw_name", 12)
			_FieldNativeDbTypes.Add("vw_schema", 12)
			_FieldNativeDbTypes.Add("vw_desc", 12)
			_FieldNativeDbTypes.Add("vw_sqltext", 12)
			_FieldNativeDbTypes.Add("vw_bindtoschema", 2)
			_FieldNativeDbTypes.Add("vw_priority", 8)
			_FieldNativeDbTypes.Add("vw_created", 4)
			_FieldNativeDbTypes.Add("vw_fieldname", 12)
			_FieldNativeDbTypes.Add("vw_tablename", 12)

			_FieldPermissionKeys = New Dictionary(Of String, String)(0)
		End Sub

#Region "Custom Methods"

		''' <summary>
		''' Handles the base class's SetDefaultValues event. New rows start in schema "dbo", which
		''' fills one of the two required fields; vw_name is still left to the caller.
		''' </summary>
		Private Sub DBEViewsBO_SetDefaultValues() Handles Me.SetDefaultValues
			Me.vw_schema = "dbo"
			Me.vw_created = DateTime.Now
		End Sub

		''' <summary>
		''' Fills the views of a database, in the order they are created.
		''' </summary>
		Public Sub GetAll(ByVal DatabasePK As Int32)
			' Views that share a priority are sorted by schema and then by name. Priorities 1, 1,
			' 2 for views B, A and C in schema dbo come back as A, B, C.
			Dim command As New SqlCommand("SELECT " & AllFieldNames & " FROM " & TableNameAndSchema & " WHERE vw_db_pk = @databasePk ORDER BY vw_priority, vw_schema, vw_name")
			command.Parameters.Add("@databasePk", SqlDbType.Int).Value = DatabasePK
			FillDataTable(command)
		End Sub

		''' <summary>
		''' Fills one row for each field the view selects, with vw_fieldname and vw_tablename set.
		''' </summary>
		Public Sub FillWithFieldsAndTables(ByVal ViewPK As Int32)
			Dim view() As Object
			Dim row As DataRow

			' Loads just the one view. If no row has the key, the method returns at once and
			' leaves the object as FillByPrimaryKey left it.
			Me.FillByPrimaryKey(ViewPK)
			If Me.IsEmpty() Then
				Return
			End If
			' The view's values are kept, for its row goes with Clear.
			view = Me.CurrentRow.ItemArray
			' The list is built before Clear, because GetFieldsInView reads vw_sqltext from the
			' current row, which Clear removes.
			Dim fields As New List(Of ViewFieldDefinition)(Me.GetFieldsInView())
			Me.Clear()
			For Each field As ViewFieldDefinition In fields
				' Each new row starts as a full copy of the view's values, then takes one field's
				' name and table. For SELECT c.Name AS CustomerName, o.Total FROM dbo.Customers c
				' JOIN Orders o ON c.Id = o.CustomerId, the two rows hold (Customers,
				' CustomerName) and (Orders, Total).
				row = Me.CurrentDataTable.NewRow()
				row.ItemArray = view
				row("vw_fieldname") = field.FieldName
				row("vw_tablename") = field.TableName
				Me.CurrentDataTable.Rows.Add(row)
			Next
			' AcceptChanges marks the rows Unchanged instead of Added, so the table looks as if it
			' had been read this way.
			Me.CurrentDataTable.AcceptChanges()
			' Positions on the first field row; when the SQL gives no fields, the table stays
			' empty after Clear.
			Me.MoveFirst()
		End Sub

		''' <summary>
		''' The fields the current view's SELECT list names: each with its table (an alias given in
		''' FROM or JOIN stands for its table) and its name (the column alias where it has one).
		''' </summary>
		Public Function GetFieldsInView() As IEnumerable(Of ViewFieldDefinition)
			Dim fields As New List(Of ViewFieldDefinition)
			' Maps every table name and alias, without regard to case, to the table's last name
			' part, so c, C and Customers all resolve to Customers.
			Dim aliases As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
			' Captures the text between the first SELECT and the next FROM, skipping an optional
			' DISTINCT or TOP n; Singleline lets the list span lines. The lazy (.*?) stops at the
			' first FROM, including one inside a subquery.
			Dim selectList As Match = Regex.Match(Me.vw_sqltext, "\bSELECT\s+(?:DISTINCT\s+|TOP\s+\d+\s+)?(.*?)\s+\bFROM\b", RegexOptions.IgnoreCase Or RegexOptions.Singleline)

			For Each table As Match In Regex.Matches(Me.vw_sqltext, TableReference, RegexOptions.IgnoreCase)
				' The table maps to itself, so a column qualified by the table name resolves the
				' same way as one qualified by an alias.
				aliases(LastNamePart(table.Groups(1).Value)) = LastNamePart(table.Groups(1).Value)
				' The word after the table name counts as an alias only if it is not a keyword. In
				' FROM Orders WHERE x = 1, group 2 is WHERE, so no alias is added. A later
				' reference with the same alias overwrites an earlier one.
				If table.Groups(2).Success AndAlso Not Regex.IsMatch(table.Groups(2).Value, "^(ON|WHERE|INNER|LEFT|RIGHT|FULL|CROSS|JOIN|GROUP|ORDER)$", RegexOptions.IgnoreCase) Then
					aliases(table.Groups(2).Value) = LastNamePart(table.Groups(1).Value)
				End If
			Next
			If selectList.Success Then
				' Splits on commas that are not followed by a closing parenthesis before any
				' opening one, so ISNULL(a, b) AS x stays a single item.
				For Each item As String In Regex.Split(selectList.Groups(1).Value, ",(?![^(]*\))")
					' Takes a trailing alias, with or without AS, bracketed or a single word.
					' c.Name AS CustomerName gives c.Name and CustomerName, while o.Total has no
					' whitespace and does not match.
					Dim aliased As Match = Regex.Match(item.Trim(), "^(.*?)\s+(?:AS\s+)?(\[[^\]]+\]|\w+)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
					Dim expression As String = If(aliased.Success, aliased.Groups(1).Value, item.Trim())
					' Splits on dots outside brackets, so [a.b].c gives [a.b] and c.
					Dim names() As String = Regex.Split(expression, "\.(?![^\[]*\])")
					' The part before the column name is the qualifier: dbo.Customers.Name gives
					' Customers. An unqualified column gets an empty table name, which no alias
					' matches, so it stays empty.
					Dim tableName As String = If(names.Length > 1, names(names.Length - 2).Trim("["c, "]"c), "")
					If aliases.ContainsKey(tableName) Then
						tableName = aliases(tableName)
					End If
					' The field name is the column alias where there is one, or otherwise the last
					' name part, in both cases without brackets; * gives the name * with no table.
					fields.Add(New ViewFieldDefinition(tableName, If(aliased.Success, aliased.Groups(2).Value, names(names.Length - 1)).Trim("["c, "]"c)))
				Next
			End If
			' Empty when the SQL has no SELECT ... FROM that the pattern matches.
			Return fields
		End Function

		''' <summary>
		''' The tables the current view reads (FROM and JOIN), as named there, without brackets.
		''' </summary>
		Public Function GetTablesInView() As IEnumerable(Of String)
			Dim tables As New List(Of String)
			' Walks the same FROM and JOIN matches as GetFieldsInView, but keeps the whole dotted
			' name: [dbo].[Customers] becomes dbo.Customers, whereas GetFieldsInView reports
			' Customers.
			For Each table As Match In Regex.Matches(Me.vw_sqltext, TableReference, RegexOptions.IgnoreCase)
				Dim name As String = table.Groups(1).Value.Replace("[", "").Replace("]", "")
				' List.Contains compares ordinally and with case, so Orders and orders are both
				' kept; the tables come out in the order they first appear.
				If Not tables.Contains(name) Then
					tables.Add(name)
				End If
			Next
			Return tables
		End Function

		''' <summary>
		''' Group 1 is a dotted name whose parts are either bracketed or single words; group 2 is an
		''' optional alias after an optional AS. FROM ( fails the name part, so a derived table adds
		''' no entry.
		''' </summary>
		Private Const TableReference As String = "\b(?:FROM|JOIN)\s+((?:\[[^\]]+\]|\w+)(?:\.(?:\[[^\]]+\]|\w+))*)(?:\s+(?:AS\s+)?(\w+))?"

		''' <summary>
		''' Last part of a dotted name, split outside brackets and with brackets trimmed:
		''' [dbo].[Order Lines] gives Order Lines.
		''' </summary>
		Private Shared Function LastNamePart(ByVal Name As String) As String
			Dim names() As String = Regex.Split(Name, "\.(?![^\[]*\])")
			Return names(names.Length - 1).Trim("["c, "]"c)
		End Function

		''' <summary>
		''' The name of a view; an empty string when there is none with the key.
		''' </summary>
		Public Function GetViewName(ByVal ViewPK As Integer) As String
			Dim command As New SqlCommand("SELECT vw_name FROM " & TableNameAndSchema & " WHERE vw_pk = @viewPk")
			command.Parameters.Add("@viewPk", SqlDbType.Int).Value = ViewPK
			' TryCast yields Nothing for any result that is not a String, DBNull included, and If
			' then turns it into an empty string.
			Return If(TryCast(ExecuteScalar(command), String), "")
		End Function

		''' <summary>
		''' The number of views of the database with the name (any case).
		''' </summary>
		Public Function GetViewNameCount(ByVal DatabasePK As Integer, ByVal ViewName As String) As Integer
			' UPPER on both sides makes the comparison ignore case whatever the column's
			' collation, so SALES counts an existing view named Sales.
			Dim command As New SqlCommand("SELECT COUNT(*) FROM " & TableNameAndSchema & " WHERE vw_db_pk = @databasePk AND UPPER(vw_name) = UPPER(@name)")
			command.Parameters.Add("@databasePk", SqlDbType.Int).Value = DatabasePK
			' The size 128 matches the length recorded for vw_name in _FieldLengths.
			command.Parameters.Add("@name", SqlDbType.NVarChar, 128).Value = ViewName
			Return CInt(ExecuteScalar(command))
		End Function

#End Region

	End Class

End Namespace
