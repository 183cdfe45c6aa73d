Imports System.ComponentModel
Imports System.Data.SqlClient
Imports VelmeNex.ZennoRia.DBEngine.SQL
Imports VelmeNex.ZennoRia.Security
Imports VelmeNex.ZennoRia.UI.Windows.Forms

Namespace Business

	''' <summary>
	''' Business object over dbo.DatabaseProfileSearch in the "ZennoRia" database, keyed by search_PrimaryKey.
	''' </summary>
	Public Class DatabaseProfileSearchBO
		Inherits BusinessLayer

#Region "Create Table Schema Method"

		''' <summary>
		''' Each column name and .NET type here must agree with AllFieldNames, the typed properties
		''' below and the shared dictionaries filled in the shared constructor. The properties read
		''' and write CurrentRow by these exact names, so a renamed or dropped column must be
		''' changed in all of those places.
		''' </summary>
		Protected Overrides Function CreateTableSchema() As DataColumn()
			Return New DataColumn() {New DataColumn("search_PrimaryKey", GetType(Integer)), _
									 New DataColumn("search_Type", GetType(Integer)), _
									 New DataColumn("search_Database", GetType(String)), _
									 New DataColumn("search_Schema", GetType(String)), _
									 New DataColumn("search_Name", GetType(String))}
		End Function

#End Region

		''' <summary>
		''' Only read in Dispose, which releases it when disposing is True and it is not Nothing.
		''' </summary>
		Private Components As System.ComponentModel.IContainer

		''' <summary>
		''' Used when no designer container is involved; it sets the same concurrency option through
		''' InitializeComponent as the container overload.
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
			' Adding this object to the container before anything else lets the container dispose
			' it together with its other components.
			Container.Add(Me)
			InitializeComponent()
		End Sub

		''' <summary>
		''' When disposing is True, the owned components are released first. When it is False, only
		''' the base cleanup runs.
		''' </summary>
		Protected Overrides Sub Dispose(ByVal disposing As Boolean)
			If disposing Then
				If Not Components Is Nothing Then
					Components.Dispose()
				End If
			End If
			' Runs in both cases, after the components, so the base class always gets to release
			' its own state.
			MyBase.Dispose(disposing)
		End Sub

		Private Sub InitializeComponent()
			Me.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.None
		End Sub

		''' <summary>
		''' Overridden only to change the attributes: the property is hidden from the property grid
		''' and not written by the designer serializer. The getter and setter pass straight through
		''' to the base.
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
		''' Same pattern as RequiredFields: hidden from the grid and the serializer, with storage
		''' left to the base.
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
				' Lists the columns in the same order as CreateTableSchema and _AllFieldsList. The
				' brackets quote each name as a SQL identifier.
				Return "[search_PrimaryKey],[search_Type],[search_Database],[search_Schema],[search_Name]"
			End Get
		End Property

#Region "Abstract method implementations"

		''' <summary>
		''' Together with TableSchema and TableName, this names the table
		''' ZennoRia.dbo.DatabaseProfileSearch.
		''' </summary>
		Public Overrides ReadOnly Property Database() As String
			Get
				Return "ZennoRia"
			End Get
		End Property

		''' <summary>
		''' Returns the one shared array, common to every instance, with the single key column
		''' search_PrimaryKey.
		''' </summary>
		Public Overrides ReadOnly Property PrimaryKeyFields() As String()
			Get
				Return _PrimaryKeyFields
			End Get
		End Property

		Public Overrides ReadOnly Property TableName() As String
			Get
				Return "DatabaseProfileSearch"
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
		''' A typed overload, so callers can name only this table's fields; the enum value goes
		''' unchanged to the base overload.
		''' </summary>
		Protected Overloads Sub AddBrokenRule(ByVal Field As DatabaseProfileSearchBOFieldNames, ByVal ErrorMessage As String)
			MyBase.AddBrokenRule(Field, ErrorMessage)
		End Sub

		''' <summary>
		''' Like AddBrokenRule, but passes a key for the message instead of the message text.
		''' </summary>
		Protected Overloads Sub AddBrokenRuleByKey(ByVal Field As DatabaseProfileSearchBOFieldNames, ByVal ErrorMessageKey As String)
			MyBase.AddBrokenRuleByKey(Field, ErrorMessageKey)
		End Sub

#End Region

#Region "Field Collection Properties..."

		''' <summary>
		''' This and the other field collection properties return shared instances built once in the
		''' shared constructor, so every instance sees the same lists and dictionaries.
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
		''' Returns the shared flag, which starts as False.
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
		''' Initialized when the type loads. The one entry matches the key column named in the class
		''' summary.
		''' </summary>
		Private Shared _PrimaryKeyFields As String() = {"search_PrimaryKey"}

#Region "Property Declarations..."

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Primary Key"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property search_PrimaryKey() As Integer
			Get
				' CInt throws InvalidCastException if the stored value is DBNull.Value, so the key
				' must be set before it is read.
				Return CInt(CurrentRow("search_PrimaryKey"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("search_PrimaryKey") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Type"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property search_Type() As ProfileSearchType
			Get
				' Converts the stored integer to ProfileSearchType. An integer with no named
				' member still converts without error.
				Return CType(CurrentRow("search_Type"), ProfileSearchType)
			End Get
			Set(ByVal Value As ProfileSearchType)
				CurrentRow("search_Type") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Database"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property search_Database() As String
			Get
				' CStr throws InvalidCastException on DBNull.Value; the same holds for
				' search_Schema and search_Name.
				Return CStr(CurrentRow("search_Database"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("search_Database") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Schema"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property search_Schema() As String
			Get
				Return CStr(CurrentRow("search_Schema"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("search_Schema") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Name"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property search_Name() As String
			Get
				Return CStr(CurrentRow("search_Name"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("search_Name") = Value
			End Set
		End Property

#End Region

#Region "DatabaseProfileSearchBO Enum..."

		''' <summary>
		''' The first five members follow the column order. CUSTOM_FIELD has no column: it appears
		''' in _FieldEnums but gets no descriptor, type, length or native type.
		''' </summary>
		Enum DatabaseProfileSearchBOFieldNames
			search_PrimaryKey
			search_Type
			search_Database
			search_Schema
			search_Name
			CUSTOM_FIELD
		End Enum

		''' <summary>
		''' Lets the base class find the enum that names this class's fields.
		''' </summary>
		Public Overrides Function GetFieldEnumType() As System.Type
			Return GetType(DatabaseProfileSearchBOFieldNames)
		End Function

#End Region

#Region "ICustomTypeDescriptor..."

		''' <summary>
		''' Wraps the untyped field in event args typed to DatabaseProfileSearchBOFieldNames, so
		''' CheckFieldSecurity handlers receive this class's enum.
		''' </summary>
		Protected Overrides Function CreateNewFieldSecurityEventArgs(ByVal Field As [Enum], ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As PermissionInfo) As CheckFieldSecurityEventArgsBase
			Return New CheckFieldSecurityEventArgs(Of DatabaseProfileSearchBOFieldNames)(Field, CustomField, PermissionKey, Perm)
		End Function

		''' <summary>
		''' Shadows the base event so subscribers get the typed event args.
		''' </summary>
		Shadows Event CheckFieldSecurity(ByVal sender As Object, ByVal e As CheckFieldSecurityEventArgs(Of DatabaseProfileSearchBOFieldNames))

		Protected Overrides Sub OnCheckFieldSecurity(ByVal e As CheckFieldSecurityEventArgsBase)
			' The DirectCast depends on the args having been created by
			' CreateNewFieldSecurityEventArgs; args of any other type would throw
			' InvalidCastException.
			RaiseEvent CheckFieldSecurity(Me, DirectCast(e, CheckFieldSecurityEventArgs(Of DatabaseProfileSearchBOFieldNames)))
		End Sub

		''' <summary>
		''' One instance per column is registered in the shared constructor. Its Field value selects
		''' which typed property GetValue and SetValue go through.
		''' </summary>
		Private Class FieldDescriptor
			Inherits FieldPropertyDescriptor(Of DatabaseProfileSearchBOFieldNames)

			''' <summary>
			''' Every descriptor reports this business object class as the component it applies to.
			''' </summary>
			Private Shared _ComponentType As Type = GetType(DatabaseProfileSearchBO)

			Public Sub New(ByVal [field] As DatabaseProfileSearchBOFieldNames, ByVal fieldType As Type)
				MyBase.New([field], fieldType)
			End Sub

			Public Overrides ReadOnly Property ComponentType() As System.Type
				Get
					Return _ComponentType
				End Get
			End Property

			''' <summary>
			''' Switches on Field and calls the typed property, so no reflection is needed. The
			''' component must be a DatabaseProfileSearchBO, or DirectCast throws.
			''' </summary>
			Public Overrides Function GetValue(ByVal component As Object) As Object
				Select Case Field
					Case DatabaseProfileSearchBOFieldNames.search_PrimaryKey
						Return DirectCast(component, DatabaseProfileSearchBO).search_PrimaryKey
					Case DatabaseProfileSearchBOFieldNames.search_Type
						Return DirectCast(component, DatabaseProfileSearchBO).search_Type
					Case DatabaseProfileSearchBOFieldNames.search_Database
						Return DirectCast(component, DatabaseProfileSearchBO).search_Database
					Case DatabaseProfileSearchBOFieldNames.search_Schema
						Return DirectCast(component, DatabaseProfileSearchBO).search_Schema
					Case DatabaseProfileSearchBOFieldNames.search_Name
						Return DirectCast(component, DatabaseProfileSearchBO).search_Name
					Case Else
						' Reached for CUSTOM_FIELD, which has no property behind it.
						Throw New BusinessLayerException("Field not supported.")
				End Select
			End Function

			''' <summary>
			''' The incoming object is converted to the property's type first. For example, the
			''' string "42" for search_PrimaryKey becomes 42 through CInt, and Nothing for a text
			''' field stays Nothing through CStr.
			''' </summary>
			Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
				Select Case Field
					Case DatabaseProfileSearchBOFieldNames.search_PrimaryKey
						DirectCast(component, DatabaseProfileSearchBO).search_PrimaryKey = CInt(value)
					Case DatabaseProfileSearchBOFieldNames.search_Type
						DirectCast(component, DatabaseProfileSearchBO).search_Type = CType(value, ProfileSearchType)
					Case DatabaseProfileSearchBOFieldNames.search_Database
						DirectCast(component, DatabaseProfileSearchBO).search_Database = CStr(value)
					Case DatabaseProfileSearchBOFieldNames.search_Schema
						DirectCast(component, DatabaseProfileSearchBO).search_Schema = CStr(value)
					Case DatabaseProfileSearchBOFieldNames.search_Name
						DirectCast(component, DatabaseProfileSearchBO).search_Name = CStr(value)
					Case Else
						' Reached for CUSTOM_FIELD, as in GetValue.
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
		''' Runs once, before the class is first used, and fills every shared lookup keyed by column
		''' name. The capacities of 5 match the five columns.
		''' </summary>
		Shared Sub New()
			' The five descriptors registered here are what PropertyDescriptors returns to the
			' base class for binding.
			_PropertyDescriptors = New PropertyDescriptorDictionary(5)
			_PropertyDescriptors.Add("search_PrimaryKey", New FieldDescriptor(DatabaseProfileSearchBOFieldNames.search_PrimaryKey, GetType(Integer)))
			_PropertyDescriptors.Add("search_Type", New FieldDescriptor(DatabaseProfileSearchBOFieldNames.search_Type, GetType(ProfileSearchType)))
			_PropertyDescriptors.Add("search_Database", New FieldDescriptor(DatabaseProfileSearchBOFieldNames.search_Database, GetType(String)))
			_PropertyDescriptors.Add("search_Schema", New FieldDescriptor(DatabaseProfileSearchBOFieldNames.search_Schema, GetType(String)))
			_PropertyDescriptors.Add("search_Name", New FieldDescriptor(DatabaseProfileSearchBOFieldNames.search_Name, GetType(String)))

			_AllFieldsList = New List(Of String)(5)
			_AllFieldsList.Add("search_PrimaryKey")
			_AllFieldsList.Add("search_Type")
			_AllFieldsList.Add("search_Database")
			_AllFieldsList.Add("search_Schema")
			_AllFieldsList.Add("search_Name")

			_FieldDbTypes = New Dictionary(Of String, DbType)(5)
			_FieldDbTypes.Add("search_PrimaryKey", DbType.Int32)
			_FieldDbTypes.Add("search_Type", DbType.Int32)
			_FieldDbTypes.Add("search_Database", DbType.String)
			_FieldDbTypes.Add("search_Schema", DbType.String)
			_FieldDbTypes.Add("search_Name", DbType.String)

			' Capacity 6, because this dictionary also maps CUSTOM_FIELD.
			_FieldEnums = New BusinessLayerFieldEnumDictionary(6)
			_FieldEnums.Add("search_PrimaryKey", DatabaseProfileSearchBOFieldNames.search_PrimaryKey)
			_FieldEnums.Add("search_Type", DatabaseProfileSearchBOFieldNames.search_Type)
			_FieldEnums.Add("search_Database", DatabaseProfileSearchBOFieldNames.search_Database)
			_FieldEnums.Add("search_Schema", DatabaseProfileSearchBOFieldNames.search_Schema)
			_FieldEnums.Add("search_Name", DatabaseProfileSearchBOFieldNames.search_Name)
			_FieldEnums.Add("CUSTOM_FIELD", DatabaseProfileSearchBOFieldNames.CUSTOM_FIELD)

			' Gives 4 for the two Int32 columns, 128 for the database and schema names and 255 for
			' the name.
			_FieldLengths = New Dictionary(Of String, Int32)(5)
			_FieldLengths.Add("search_PrimaryKey", 4)
			_FieldLengths.Add("search_Type", 4)
			_FieldLengths.Add("search_Database", 128)
			_FieldLengths.Add("search_Schema", 128)
			_FieldLengths.Add("search_Name", 255)

			' The two integer columns share one code and the three string columns share another.
			_FieldNativeDbTypes = New Dictionary(Of String, Int32)(5)
			_FieldNativeDbTypes.Add("search_PrimaryKey", 8)
			_FieldNativeDbTypes.Add("search_Type", 8)
			_FieldNativeDbTypes.Add("search_Database", 12)
			_FieldNativeDbTypes.Add("search_Schema", 12)
			_FieldNativeDbTypes.Add("search_Name", 12)

			' Empty: none of this table's fields has a permission key.
			_FieldPermissionKeys = New Dictionary(Of String, String)(0)
		End Sub

#Region "Custom Methods"

		''' <summary>
		''' Fills the procedures, functions, views and scripts of a profile (each kind when asked
		''' for) whose name or description, or whose code, contains the text.
		''' </summary>
		Public Sub FillWithSearchResults(ByVal ProfilePK As Integer, ByVal SearchText As String, ByVal NameAndDescription As Boolean, ByVal CodeAreas As Boolean, ByVal Procedures As Boolean, ByVal Functions As Boolean, ByVal Views As Boolean, ByVal Scripts As Boolean)
			' Calls the stored procedure rather than building a query from AllFieldNames, so the
			' rows come back in whatever shape the procedure returns.
			Dim command As New SqlCommand("dbo.Search_Profile")
			command.CommandType = CommandType.StoredProcedure
			command.Parameters.Add("@profilePk", SqlDbType.Int).Value = ProfilePK
			' Wrapping the text in % makes a LIKE pattern that matches it anywhere, so "Order"
			' becomes "%Order%". The text is not escaped, so % or _ typed by the user keep their
			' wildcard meaning. Nothing becomes "%%", which matches any value. Size -1 makes the
			' parameter nvarchar(max).
			command.Parameters.Add("@queryText", SqlDbType.NVarChar, -1).Value = "%" & SearchText & "%"
			' Each Boolean option is sent as a bit flag and switches its match area or object kind
			' on or off.
			command.Parameters.Add("@nameAndDescription", SqlDbType.Bit).Value = NameAndDescription
			command.Parameters.Add("@codeAreas", SqlDbType.Bit).Value = CodeAreas
			command.Parameters.Add("@procedures", SqlDbType.Bit).Value = Procedures
			command.Parameters.Add("@functions", SqlDbType.Bit).Value = Functions
			command.Parameters.Add("@views", SqlDbType.Bit).Value = Views
			command.Parameters.Add("@scripts", SqlDbType.Bit).Value = Scripts
			' Runs the command through the base class, which loads the result rows into this
			' object's data table.
			FillDataTable(command)
		End Sub

#End Region

	End Class

End Namespace
