Imports System.ComponentModel
Imports System.Data.SqlClient
Imports VelmeNex.ZennoRia.DBEngine.SQL
Imports VelmeNex.ZennoRia.Security
Imports VelmeNex.ZennoRia.UI.Windows.Forms

Namespace Business

	''' <summary>
	''' Business object over dbo.DBEFileGroups in the "ZennoRia" database, keyed by fg_pk.
	''' </summary>
	Public Class DBEFileGroupsBO
		Inherits BusinessLayer

#Region "Create Table Schema Method"

		''' <summary>
		''' Builds the in-memory columns that the properties read through CurrentRow. Each name here
		''' must match the key its property uses, the bracketed list in AllFieldNames and the keys
		''' of the shared dictionaries. A column added here therefore needs an entry in each of
		''' those places.
		''' </summary>
		Protected Overrides Function CreateTableSchema() As DataColumn()
			Return New DataColumn() {New DataColumn("fg_pk", GetType(Integer)), _
									 New DataColumn("fg_db_pk", GetType(Integer)), _
									 New DataColumn("fg_name", GetType(String)), _
									 New DataColumn("fg_default", GetType(Boolean)), _
									 New DataColumn("fg_readonly", GetType(Boolean)), _
									 New DataColumn("fg_IsFileStream", GetType(Boolean)), _
									 New DataColumn("fg_created", GetType(DateTime))}
		End Function

#End Region

		Private Components As System.ComponentModel.IContainer

		''' <summary>
		''' Runs base construction first and then InitializeComponent. That call installs the parent
		''' link to DBEDatabasesBO, the required fg_name rule and the None update concurrency type
		''' on this instance.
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
		''' Components is released only on the explicit disposing path, not when called from a
		''' finalizer. MyBase.Dispose runs on both paths, so the base always gets to release its own
		''' resources.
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
			Dim fg_db_pkRel As New VelmeNex.ZennoRia.Business.BusinessParentRelationship()
			Dim RequiredField1 As New VelmeNex.ZennoRia.Business.RequiredField()
			fg_db_pkRel.ForeignKeyField = New String() {"fg_db_pk"}
			fg_db_pkRel.ParentBusinessObjectType = "VelmeNex.ZennoRia.Business.DBEDatabasesBO"
			fg_db_pkRel.ParentPrimaryKeyField = New String() {"db_pk"}
			Me.ParentRelationship = fg_db_pkRel
			RequiredField1.FieldName = "fg_name"
			RequiredField1.FieldType = System.Data.SqlDbType.Text
			Me.RequiredFields.AddRange(New VelmeNex.ZennoRia.Business.RequiredField() {RequiredField1})
			Me.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.None
		End Sub

		''' <summary>
		''' Only delegates to the base. The attributes hide it from property grids and keep the
		''' designer from serializing it, so the rule list comes only from InitializeComponent at
		''' construction.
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
		''' Delegates to the base like RequiredFields. The value set in InitializeComponent maps
		''' fg_db_pk onto db_pk of DBEDatabasesBO, and the attributes keep the designer from writing
		''' it out.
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
				' GetAll and FillDefaultFileGroup splice this string into their SELECT text, so
				' the bracketed names must stay in step with the DataColumn names in
				' CreateTableSchema.
				Return "[fg_pk],[fg_db_pk],[fg_name],[fg_default],[fg_readonly],[fg_IsFileStream],[fg_created]"
			End Get
		End Property

#Region "Abstract method implementations"

		''' <summary>
		''' Together with TableSchema and TableName, this names the table. The custom queries below
		''' take the table name from TableNameAndSchema instead of spelling it out.
		''' </summary>
		Public Overrides ReadOnly Property Database() As String
			Get
				Return "ZennoRia"
			End Get
		End Property

		''' <summary>
		''' Every instance gets the same shared one-element array that holds fg_pk.
		''' </summary>
		Public Overrides ReadOnly Property PrimaryKeyFields() As String()
			Get
				Return _PrimaryKeyFields
			End Get
		End Property

		Public Overrides ReadOnly Property TableName() As String
			Get
				Return "DBEFileGroups"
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
		''' Gives subclasses an overload typed to this class's field enum. It forwards unchanged to
		''' the base.
		''' </summary>
		Protected Overloads Sub AddBrokenRule(ByVal Field As DBEFileGroupsBOFieldNames, ByVal ErrorMessage As String)
			MyBase.AddBrokenRule(Field, ErrorMessage)
		End Sub

		''' <summary>
		''' Same forwarding as AddBrokenRule, but the caller passes a message key instead of message
		''' text.
		''' </summary>
		Protected Overloads Sub AddBrokenRuleByKey(ByVal Field As DBEFileGroupsBOFieldNames, ByVal ErrorMessageKey As String)
			MyBase.AddBrokenRuleByKey(Field, ErrorMessageKey)
		End Sub

#End Region

#Region "Field Collection Properties..."

		''' <summary>
		''' This override and the ones after it hand out collections built once in the Shared
		''' constructor. Every instance sees the same objects, so a change made through one instance
		''' is visible to all.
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
		''' Nothing in this class changes the shared flag from its initial False.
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
		''' Backs PrimaryKeyFields; the key is the single column fg_pk.
		''' </summary>
		Private Shared _PrimaryKeyFields As String() = {"fg_pk"}

#Region "Property Declarations..."

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Primary Key"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property fg_pk() As Integer
			Get
				' Each property reads and writes the column of its own name on CurrentRow. CInt,
				' CBool, CDate and CStr throw InvalidCastException when the column holds DBNull,
				' so a row with NULL in a column cannot be read through that column's property.
				Return CInt(CurrentRow("fg_pk"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("fg_pk") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Database"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property fg_db_pk() As Integer
			Get
				' Foreign key to db_pk of DBEDatabasesBO, as declared in the parent relationship.
				' GetAll, GetDefaultFileGroup, FillDefaultFileGroup and SetDefaultFileGroup all
				' filter on it.
				Return CInt(CurrentRow("fg_db_pk"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("fg_db_pk") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("File Group Name"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property fg_name() As String
			Get
				' The one required field set up in InitializeComponent; _FieldLengths gives it
				' 128.
				Return CStr(CurrentRow("fg_name"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("fg_name") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Default"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property fg_default() As Boolean
			Get
				' SetDefaultFileGroup leaves this True on exactly one file group of the database
				' it updates. GetDefaultFileGroup and FillDefaultFileGroup select by it.
				Return CBool(CurrentRow("fg_default"))
			End Get
			Set(ByVal Value As Boolean)
				CurrentRow("fg_default") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Read Only"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property fg_readonly() As Boolean
			Get
				Return CBool(CurrentRow("fg_readonly"))
			End Get
			Set(ByVal Value As Boolean)
				CurrentRow("fg_readonly") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("File Stream"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property fg_IsFileStream() As Boolean
			Get
				Return CBool(CurrentRow("fg_IsFileStream"))
			End Get
			Set(ByVal Value As Boolean)
				CurrentRow("fg_IsFileStream") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Created"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property fg_created() As DateTime
			Get
				' The SetDefaultValues handler fills this with local DateTime.Now, not UTC.
				Return CDate(CurrentRow("fg_created"))
			End Get
			Set(ByVal Value As DateTime)
				CurrentRow("fg_created") = Value
			End Set
		End Property

#End Region

#Region "DBEFileGroupsBO Enum..."

		''' <summary>
		''' Members follow the column order, with CUSTOM_FIELD added last. CUSTOM_FIELD is
		''' registered in _FieldEnums but has no column and no descriptor, and a FieldDescriptor
		''' built for it would throw from GetValue and SetValue.
		''' </summary>
		Enum DBEFileGroupsBOFieldNames
			fg_pk
			fg_db_pk
			fg_name
			fg_default
			fg_readonly
			fg_IsFileStream
			fg_created
			CUSTOM_FIELD
		End Enum

		''' <summary>
		''' Tells the base which enum names this class's fields.
		''' </summary>
		Public Overrides Function GetFieldEnumType() As System.Type
			Return GetType(DBEFileGroupsBOFieldNames)
		End Function

#End Region

#Region "ICustomTypeDescriptor..."

		''' <summary>
		''' Builds the args typed to this class's enum. OnCheckFieldSecurity relies on that, because
		''' its DirectCast throws InvalidCastException for args of any other type.
		''' </summary>
		Protected Overrides Function CreateNewFieldSecurityEventArgs(ByVal Field As [Enum], ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As PermissionInfo) As CheckFieldSecurityEventArgsBase
			Return New CheckFieldSecurityEventArgs(Of DBEFileGroupsBOFieldNames)(Field, CustomField, PermissionKey, Perm)
		End Function

		''' <summary>
		''' Shadows the base event with one whose args carry this class's enum. Handlers attached
		''' through a BusinessLayer-typed reference bind to the base event, and OnCheckFieldSecurity
		''' raises only this one.
		''' </summary>
		Shadows Event CheckFieldSecurity(ByVal sender As Object, ByVal e As CheckFieldSecurityEventArgs(Of DBEFileGroupsBOFieldNames))

		Protected Overrides Sub OnCheckFieldSecurity(ByVal e As CheckFieldSecurityEventArgsBase)
			RaiseEvent CheckFieldSecurity(Me, DirectCast(e, CheckFieldSecurityEventArgs(Of DBEFileGroupsBOFieldNames)))
		End Sub

		''' <summary>
		''' Property descriptor for one column; the Shared constructor builds one per column.
		''' GetValue and SetValue route through the typed properties, so descriptor access goes
		''' through the same CurrentRow casts.
		''' </summary>
		Private Class FieldDescriptor
			Inherits FieldPropertyDescriptor(Of DBEFileGroupsBOFieldNames)

			Private Shared _ComponentType As Type = GetType(DBEFileGroupsBO)

			Public Sub New(ByVal [field] As DBEFileGroupsBOFieldNames, ByVal fieldType As Type)
				MyBase.New([field], fieldType)
			End Sub

			Public Overrides ReadOnly Property ComponentType() As System.Type
				Get
					Return _ComponentType
				End Get
			End Property

			''' <summary>
			''' component must be a DBEFileGroupsBO or DirectCast throws. The value comes back
			''' boxed, for example fg_default as a boxed Boolean.
			''' </summary>
			Public Overrides Function GetValue(ByVal component As Object) As Object
				Select Case Field
					Case DBEFileGroupsBOFieldNames.fg_pk
						Return DirectCast(component, DBEFileGroupsBO).fg_pk
					Case DBEFileGroupsBOFieldNames.fg_db_pk
						Return DirectCast(component, DBEFileGroupsBO).fg_db_pk
					Case DBEFileGroupsBOFieldNames.fg_name
						Return DirectCast(component, DBEFileGroupsBO).fg_name
					Case DBEFileGroupsBOFieldNames.fg_default
						Return DirectCast(component, DBEFileGroupsBO).fg_default
					Case DBEFileGroupsBOFieldNames.fg_readonly
						Return DirectCast(component, DBEFileGroupsBO).fg_readonly
					Case DBEFileGroupsBOFieldNames.fg_IsFileStream
						Return DirectCast(component, DBEFileGroupsBO).fg_IsFileStream
					Case DBEFileGroupsBOFieldNames.fg_created
						Return DirectCast(component, DBEFileGroupsBO).fg_created
					Case Else
						Throw New BusinessLayerException("Field not supported.")
				End Select
			End Function

			''' <summary>
			''' Converts with VB conversion functions before assigning. A string "12" becomes 12 for
			''' fg_pk. Nothing becomes 0, False or DateTime.MinValue for the value types and stays
			''' Nothing for fg_name.
			''' </summary>
			Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
				Select Case Field
					Case DBEFileGroupsBOFieldNames.fg_pk
						DirectCast(component, DBEFileGroupsBO).fg_pk = CInt(value)
					Case DBEFileGroupsBOFieldNames.fg_db_pk
						DirectCast(component, DBEFileGroupsBO).fg_db_pk = CInt(value)
					Case DBEFileGroupsBOFieldNames.fg_name
						DirectCast(component, DBEFileGroupsBO).fg_name = CStr(value)
					Case DBEFileGroupsBOFieldNames.fg_default
						DirectCast(component, DBEFileGroupsBO).fg_default = CBool(value)
					Case DBEFileGroupsBOFieldNames.fg_readonly
						DirectCast(component, DBEFileGroupsBO).fg_readonly = CBool(value)
					Case DBEFileGroupsBOFieldNames.fg_IsFileStream
						DirectCast(component, DBEFileGroupsBO).fg_IsFileStream = CBool(value)
					Case DBEFileGroupsBOFieldNames.fg_created
						DirectCast(component, DBEFileGroupsBO).fg_created = CDate(value)
					Case Else
						Throw New BusinessLayerException("Field not supported.")
				End Select
			End Sub

		End Class

#End Region

		''' <summary>
		''' Metadata shared by every instance and keyed by column name, filled once by the Shared
		''' constructor.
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
		''' Runs once, before the class is first used. The capacity of 7 matches the seven columns,
		''' and 8 for _FieldEnums covers CUSTOM_FIELD. Add throws on a repeated name, so a
		''' duplicated entry makes type initialization fail.
		''' </summary>
		Shared Sub New()
			_PropertyDescriptors = New PropertyDescriptorDictionary(7)
			_PropertyDescriptors.Add("fg_pk", New FieldDescriptor(DBEFileGroupsBOFieldNames.fg_pk, GetType(Integer)))
			_PropertyDescriptors.Add("fg_db_pk", New FieldDescriptor(DBEFileGroupsBOFieldNames.fg_db_pk, GetType(Integer)))
			_PropertyDescriptors.Add("fg_name", New FieldDescriptor(DBEFileGroupsBOFieldNames.fg_name, GetType(String)))
			_PropertyDescriptors.Add("fg_default", New FieldDescriptor(DBEFileGroupsBOFieldNames.fg_default, GetType(Boolean)))
			_PropertyDescriptors.Add("fg_readonly", New FieldDescriptor(DBEFileGroupsBOFieldNames.fg_readonly, GetType(Boolean)))
			_PropertyDescriptors.Add("fg_IsFileStream", New FieldDescriptor(DBEFileGroupsBOFieldNames.fg_IsFileStream, GetType(Boolean)))
			_PropertyDescriptors.Add("fg_created", New FieldDescriptor(DBEFileGroupsBOFieldNames.fg_created, GetType(DateTime)))

			_AllFieldsList = New List(Of String)(7)
			_AllFieldsList.Add("fg_pk")
			_AllFieldsList.Add("fg_db_pk")
			_AllFieldsList.Add("fg_name")
			_AllFieldsList.Add("fg_default")
			_AllFieldsList.Add("fg_readonly")
			_AllFieldsList.Add("fg_IsFileStream")
			_AllFieldsList.Add("fg_created")

			_FieldDbTypes = New Dictionary(Of String, DbType)(7)
			_FieldDbTypes.Add("fg_pk", DbType.Int32)
			_FieldDbTypes.Add("fg_db_pk", DbType.Int32)
			_FieldDbTypes.Add("fg_name", DbType.String)
			_FieldDbTypes.Add("fg_default", DbType.Boolean)
			_FieldDbTypes.Add("fg_readonly", DbType.Boolean)
			_FieldDbTypes.Add("fg_IsFileStream", DbType.Boolean)
			_FieldDbTypes.Add("fg_created", DbType.DateTime)

			_FieldEnums = New BusinessLayerFieldEnumDictionary(8)
			_FieldEnums.Add("fg_pk", DBEFileGroupsBOFieldNames.fg_pk)
			_FieldEnums.Add("fg_db_pk", DBEFileGroupsBOFieldNames.fg_db_pk)
			_FieldEnums.Add("fg_name", DBEFileGroupsBOFieldNames.fg_name)
			_FieldEnums.Add("fg_default", DBEFileGroupsBOFieldNames.fg_default)
			_FieldEnums.Add("fg_readonly", DBEFileGroupsBOFieldNames.fg_readonly)
			_FieldEnums.Add("fg_IsFileStream", DBEFileGroupsBOFieldNames.fg_IsFileStream)
			_FieldEnums.Add("fg_created", DBEFileGroupsBOFieldNames.fg_created)
			_FieldEnums.Add("CUSTOM_FIELD", DBEFileGroupsBOFieldNames.CUSTOM_FIELD)

			_FieldLengths = New Dictionary(Of String, Int32)(7)
			' Fixed-size columns list their storage size in bytes: 4 for int, 1 for bit and 8 for
			' datetime. fg_name gets 128.
			_FieldLengths.Add("fg_pk", 4)
			_FieldLengths.Add("fg_db_pk", 4)
			_FieldLengths.Add("fg_name", 128)
			_FieldLengths.Add("fg_default", 1)
			_FieldLengths.Add("fg_readonly", 1)
			_FieldLengths.Add("fg_IsFileStream", 1)
			_FieldLengths.Add("fg_created", 8)

			_FieldNativeDbTypes = New Dictionary(Of String, Int32)(7)
			_FieldNativeDbTypes.Add("fg_pk", 8)
			_FieldNativeDbTypes.Add("fg_db_pk", 8)
			_FieldNativeDbTypes.Add("fg_name", 12)
			_FieldNativeDbTypes.Add("fg_default", 2)
			_FieldNativeDbTypes.Add("fg_readonly", 2)
			_FieldNativeDbTypes.Add("fg_IsFileStream", 2)
			_FieldNativeDbTypes.Add("fg_created", 4)

			' Created empty, so no column of this class has a permission key.
			_FieldPermissionKeys = New Dictionary(Of String, String)(0)
		End Sub

#Region "Custom Methods"

		''' <summary>
		''' Runs when the base raises SetDefaultValues. Only fg_created is filled here, so the other
		''' columns keep whatever the base gives a new row.
		''' </summary>
		Private Sub DBEFileGroupsBO_SetDefaultValues() Handles Me.SetDefaultValues
			Me.fg_created = DateTime.Now
		End Sub

		''' <summary>
		''' Fills the file groups of a database, by name.
		''' </summary>
		Public Sub GetAll(ByVal DatabasePK As Integer)
			' Only fixed text is concatenated; the database key goes in as an Int parameter. Rows
			' come back sorted by fg_name.
			Dim command As New SqlCommand("SELECT " & AllFieldNames & " FROM " & TableNameAndSchema & " WHERE fg_db_pk = @databasePk ORDER BY fg_name")
			command.Parameters.Add("@databasePk", SqlDbType.Int).Value = DatabasePK
			FillDataTable(command)
		End Sub

		''' <summary>
		''' The name of a file group; an empty string when there is none with the key.
		''' </summary>
		Public Function GetFileGroupName(ByVal FileGroupPK As Integer) As String
			' The scalar is Nothing for a missing row and DBNull.Value for a NULL name. TryCast
			' turns both into Nothing and If replaces that with "", so a key with no row yields
			' "".
			Dim command As New SqlCommand("SELECT fg_name FROM " & TableNameAndSchema & " WHERE fg_pk = @fileGroupPk")
			command.Parameters.Add("@fileGroupPk", SqlDbType.Int).Value = FileGroupPK
			Return If(TryCast(ExecuteScalar(command), String), "")
		End Function

		''' <summary>
		''' The key of the database's default file group; 0 when it has none.
		''' </summary>
		Public Function GetDefaultFileGroup(ByVal DatabasePK As Integer) As Integer
			' When several rows of the database are flagged as default, TOP 1 with ORDER BY fg_pk
			' picks the lowest key. For example, defaults on 7 and 3 give 3. No row, or a NULL
			' key, maps to 0.
			Dim command As New SqlCommand("SELECT TOP 1 fg_pk FROM " & TableNameAndSchema & " WHERE fg_db_pk = @databasePk AND fg_default = 1 ORDER BY fg_pk")
			command.Parameters.Add("@databasePk", SqlDbType.Int).Value = DatabasePK
			Dim value As Object = ExecuteScalar(command)
			Return If(value Is Nothing OrElse value Is DBNull.Value, 0, CInt(value))
		End Function

		''' <summary>
		''' Fills the database's default file group, which becomes the current row.
		''' </summary>
		Public Sub FillDefaultFileGroup(ByVal DatabasePK As Integer)
			' Unlike GetDefaultFileGroup, there is no TOP 1 here. Every flagged row of the
			' database is loaded, lowest fg_pk first, and nothing is loaded when no row is
			' flagged.
			Dim command As New SqlCommand("SELECT " & AllFieldNames & " FROM " & TableNameAndSchema & " WHERE fg_db_pk = @databasePk AND fg_default = 1 ORDER BY fg_pk")
			command.Parameters.Add("@databasePk", SqlDbType.Int).Value = DatabasePK
			FillDataTable(command)
		End Sub

		''' <summary>
		''' Makes the file group the database's only default one. Returns False when the database
		''' has no such file group.
		''' </summary>
		Public Function SetDefaultFileGroup(ByVal DatabasePK As Integer, ByVal FileGroupPK As Object) As Boolean
			' A single UPDATE sets fg_default to 1 on the chosen file group and 0 on every other
			' one of the same database, so there is no moment with two defaults. The EXISTS guard
			' makes the statement change nothing when the key does not belong to that database,
			' instead of clearing every default.
			Dim command As New SqlCommand("UPDATE " & TableNameAndSchema & " SET fg_default = CASE WHEN fg_pk = @fileGroupPk THEN 1 ELSE 0 END" _
				& " WHERE fg_db_pk = @databasePk AND EXISTS (SELECT 1 FROM " & TableNameAndSchema & " WHERE fg_db_pk = @databasePk AND fg_pk = @fileGroupPk)")
			command.Parameters.Add("@databasePk", SqlDbType.Int).Value = DatabasePK
			' FileGroupPK is an Object. CInt turns Nothing into 0 and throws InvalidCastException
			' on DBNull.Value.
			command.Parameters.Add("@fileGroupPk", SqlDbType.Int).Value = CInt(FileGroupPK)
			' The affected count covers every row of the database, not only the one changed. A
			' database with three file groups gives 3 and so True; a key from another database
			' gives 0 and False.
			Return ExecuteNonQuery(command) > 0
		End Function

		''' <summary>
		''' The number of tables that are placed in the file group.
		''' </summary>
		Public Function GetCountOfDependentTables(ByVal FileGroupPK As Integer) As Integer
			' Reads dbo.DBETables by a fixed name rather than through TableNameAndSchema. COUNT(*)
			' returns one row even when nothing matches, so the result is 0 rather than Nothing.
			Dim command As New SqlCommand("SELECT COUNT(*) FROM [dbo].[DBETables] WHERE tbl_filegroup = @fileGroupPk")
			command.Parameters.Add("@fileGroupPk", SqlDbType.Int).Value = FileGroupPK
			Return CInt(ExecuteScalar(command))
		End Function

#End Region

	End Class

End Namespace
