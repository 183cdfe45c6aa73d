Imports System.ComponentModel
Imports System.Data.SqlClient
Imports VelmeNex.ZennoRia.DBEngine.SQL
Imports VelmeNex.ZennoRia.Security
Imports VelmeNex.ZennoRia.UI.Windows.Forms

Namespace Business

	''' <summary>
	''' Business object over dbo.DBEDatabases in the "ZennoRia" database, keyed by db_pk.
	''' </summary>
	Public Class DBEDatabasesBO
		Inherits BusinessLayer

#Region "Create Table Schema Method"

		''' <summary>
		''' Builds the in-memory columns for one dbo.DBEDatabases row. Their names, order and types
		''' must stay in step with AllFieldNames, the typed properties, DBEDatabasesBOFieldNames,
		''' FieldDescriptor and the shared dictionaries in Shared Sub New, so adding a column means
		''' changing every one of them.
		''' </summary>
		Protected Overrides Function CreateTableSchema() As DataColumn()
			Return New DataColumn() {New DataColumn("db_pk", GetType(Integer)), _
									 New DataColumn("db_dbe_pk", GetType(Integer)), _
									 New DataColumn("db_name", GetType(String)), _
									 New DataColumn("db_desc", GetType(String)), _
									 New DataColumn("db_collation", GetType(String)), _
									 New DataColumn("db_enablebroker", GetType(Boolean))}
		End Function

#End Region

		''' <summary>
		''' Holds child components. Dispose releases it only when it is not Nothing.
		''' </summary>
		Private Components As System.ComponentModel.IContainer

		''' <summary>
		''' InitializeComponent adds to Me.RequiredFields and sets Me.ParentRelationship, so the
		''' base constructor has to run first to make them available.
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
			' Container.Add(Me) comes before InitializeComponent, so the container already holds
			' this object even if the setup that follows throws.
			Container.Add(Me)
			InitializeComponent()
		End Sub

		''' <summary>
		''' Owned components are released only on an explicit Dispose, when disposing is True. The
		''' base class is disposed in both cases.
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
			Dim db_dbe_pkRel As New VelmeNex.ZennoRia.Business.BusinessParentRelationship()
			Dim RequiredField1 As New VelmeNex.ZennoRia.Business.RequiredField()
			db_dbe_pkRel.ForeignKeyField = New String() {"db_dbe_pk"}
			db_dbe_pkRel.ParentBusinessObjectType = "VelmeNex.ZennoRia.Business.DBEProfileBO"
			db_dbe_pkRel.ParentPrimaryKeyField = New String() {"dbe_pk"}
			Me.ParentRelationship = db_dbe_pkRel
			RequiredField1.FieldName = "db_name"
			RequiredField1.FieldType = System.Data.SqlDbType.Text
			Me.RequiredFields.AddRange(New VelmeNex.ZennoRia.Business.RequiredField() {RequiredField1})
			Me.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.None
		End Sub

		''' <summary>
		''' Hidden from the property grid and from designer serialization, so the designer writes no
		''' copy of its own; InitializeComponent builds the list. Both accessors pass straight
		''' through to the base.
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
		''' The same pass-through. The value set in InitializeComponent links db_dbe_pk to dbe_pk of
		''' DBEProfileBO.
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
				' Each name is in square brackets and the order matches CreateTableSchema. The
				' string is pasted directly into the SELECT built by GetAll.
				Return "[db_pk],[db_dbe_pk],[db_name],[db_desc],[db_collation],[db_enablebroker]"
			End Get
		End Property

#Region "Abstract method implementations"

		''' <summary>
		''' These four are fixed values: the database is ZennoRia, the schema dbo and the table
		''' DBEDatabases. They are the same for every instance.
		''' </summary>
		Public Overrides ReadOnly Property Database() As String
			Get
				Return "ZennoRia"
			End Get
		End Property

		''' <summary>
		''' Returns the one shared array, so every caller gets the same object and must leave its
		''' element unchanged.
		''' </summary>
		Public Overrides ReadOnly Property PrimaryKeyFields() As String()
			Get
				Return _PrimaryKeyFields
			End Get
		End Property

		Public Overrides ReadOnly Property TableName() As String
			Get
				Return "DBEDatabases"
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
		''' These overloads take this class's own field enum, so a broken rule can only name one of
		''' its fields. They forward to the base class unchanged.
		''' </summary>
		Protected Overloads Sub AddBrokenRule(ByVal Field As DBEDatabasesBOFieldNames, ByVal ErrorMessage As String)
			MyBase.AddBrokenRule(Field, ErrorMessage)
		End Sub

		Protected Overloads Sub AddBrokenRuleByKey(ByVal Field As DBEDatabasesBOFieldNames, ByVal ErrorMessageKey As String)
			MyBase.AddBrokenRuleByKey(Field, ErrorMessageKey)
		End Sub

#End Region

#Region "Field Collection Properties..."

		''' <summary>
		''' Like the rest of this region, this returns a shared object built once in Shared Sub New.
		''' All instances see the same object.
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
		''' The key is the single column db_pk, the first column of the schema.
		''' </summary>
		Private Shared _PrimaryKeyFields As String() = {"db_pk"}

#Region "Property Declarations..."

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Primary Key"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property db_pk() As Integer
			Get
				' CInt on a DBNull value throws InvalidCastException, so a NULL in this column
				' fails here instead of giving 0.
				Return CInt(CurrentRow("db_pk"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("db_pk") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Profile"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property db_dbe_pk() As Integer
			Get
				Return CInt(CurrentRow("db_dbe_pk"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("db_dbe_pk") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Database Name"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property db_name() As String
			Get
				Return CStr(CurrentRow("db_name"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("db_name") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Description"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property db_desc() As String
			Get
				' CStr on DBNull throws as well, so a NULL description raises InvalidCastException
				' here instead of giving an empty string.
				Return CStr(CurrentRow("db_desc"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("db_desc") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Collation"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property db_collation() As String
			Get
				Return CStr(CurrentRow("db_collation"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("db_collation") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Enable Service Broker"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property db_enablebroker() As Boolean
			Get
				' CBool on DBNull throws InvalidCastException, so a NULL flag does not read as
				' False.
				Return CBool(CurrentRow("db_enablebroker"))
			End Get
			Set(ByVal Value As Boolean)
				CurrentRow("db_enablebroker") = Value
			End Set
		End Property

#End Region

#Region "DBEDatabasesBO Enum..."

		''' <summary>
		''' Members are numbered from 0 in this order. CUSTOM_FIELD has an entry in FieldEnums but
		''' no property or descriptor.
		''' </summary>
		Enum DBEDatabasesBOFieldNames
			db_pk
			db_dbe_pk
			db_name
			db_desc
			db_collation
			db_enablebroker
			CUSTOM_FIELD
		End Enum

		Public Overrides Function GetFieldEnumType() As System.Type
			Return GetType(DBEDatabasesBOFieldNames)
		End Function

#End Region

#Region "ICustomTypeDescriptor..."

		''' <summary>
		''' Builds event args typed with this class's field enum. OnCheckFieldSecurity casts back to
		''' exactly this type.
		''' </summary>
		Protected Overrides Function CreateNewFieldSecurityEventArgs(ByVal Field As [Enum], ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As PermissionInfo) As CheckFieldSecurityEventArgsBase
			Return New CheckFieldSecurityEventArgs(Of DBEDatabasesBOFieldNames)(Field, CustomField, PermissionKey, Perm)
		End Function

		''' <summary>
		''' Shadows the base event with a version typed to DBEDatabasesBOFieldNames. Only this event
		''' is raised, so handlers must attach here.
		''' </summary>
		Shadows Event CheckFieldSecurity(ByVal sender As Object, ByVal e As CheckFieldSecurityEventArgs(Of DBEDatabasesBOFieldNames))

		Protected Overrides Sub OnCheckFieldSecurity(ByVal e As CheckFieldSecurityEventArgsBase)
			' DirectCast throws InvalidCastException if e did not come from this class's
			' CreateNewFieldSecurityEventArgs.
			RaiseEvent CheckFieldSecurity(Me, DirectCast(e, CheckFieldSecurityEventArgs(Of DBEDatabasesBOFieldNames)))
		End Sub

		Private Class FieldDescriptor
			Inherits FieldPropertyDescriptor(Of DBEDatabasesBOFieldNames)

			''' <summary>
			''' Shared by every descriptor of this class. It names DBEDatabasesBO as the type they
			''' describe.
			''' </summary>
			Private Shared _ComponentType As Type = GetType(DBEDatabasesBO)

			Public Sub New(ByVal [field] As DBEDatabasesBOFieldNames, ByVal fieldType As Type)
				MyBase.New([field], fieldType)
			End Sub

			Public Overrides ReadOnly Property ComponentType() As System.Type
				Get
					Return _ComponentType
				End Get
			End Property

			''' <summary>
			''' component must be a DBEDatabasesBO, or DirectCast throws. Values come back boxed
			''' from the typed getters. CUSTOM_FIELD falls through to Case Else.
			''' </summary>
			Public Overrides Function GetValue(ByVal component As Object) As Object
				Select Case Field
					Case DBEDatabasesBOFieldNames.db_pk
						Return DirectCast(component, DBEDatabasesBO).db_pk
					Case DBEDatabasesBOFieldNames.db_dbe_pk
						Return DirectCast(component, DBEDatabasesBO).db_dbe_pk
					Case DBEDatabasesBOFieldNames.db_name
						Return DirectCast(component, DBEDatabasesBO).db_name
					Case DBEDatabasesBOFieldNames.db_desc
						Return DirectCast(component, DBEDatabasesBO).db_desc
					Case DBEDatabasesBOFieldNames.db_collation
						Return DirectCast(component, DBEDatabasesBO).db_collation
					Case DBEDatabasesBOFieldNames.db_enablebroker
						Return DirectCast(component, DBEDatabasesBO).db_enablebroker
					Case Else
						Throw New BusinessLayerException("Field not supported.")
				End Select
			End Function

			''' <summary>
			''' value is converted by VB rules before the typed setter runs. For example, "True" or
			''' 1 becomes True for db_enablebroker, 0 becomes False, and Nothing becomes 0 for the
			''' Integer fields.
			''' </summary>
			Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
				Select Case Field
					Case DBEDatabasesBOFieldNames.db_pk
						DirectCast(component, DBEDatabasesBO).db_pk = CInt(value)
					Case DBEDatabasesBOFieldNames.db_dbe_pk
						DirectCast(component, DBEDatabasesBO).db_dbe_pk = CInt(value)
					Case DBEDatabasesBOFieldNames.db_name
						DirectCast(component, DBEDatabasesBO).db_name = CStr(value)
					Case DBEDatabasesBOFieldNames.db_desc
						DirectCast(component, DBEDatabasesBO).db_desc = CStr(value)
					Case DBEDatabasesBOFieldNames.db_collation
						DirectCast(component, DBEDatabasesBO).db_collation = CStr(value)
					Case DBEDatabasesBOFieldNames.db_enablebroker
						DirectCast(component, DBEDatabasesBO).db_enablebroker = CBool(value)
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
		''' Runs once, before the class is first used, and fills the shared lookups. Dictionary.Add
		''' throws on a repeated name. A capacity of 6 matches the six columns.
		''' </summary>
		Shared Sub New()
			_PropertyDescriptors = New PropertyDescriptorDictionary(6)
			_PropertyDescriptors.Add("db_pk", New FieldDescriptor(DBEDatabasesBOFieldNames.db_pk, GetType(Integer)))
			_PropertyDescriptors.Add("db_dbe_pk", New FieldDescriptor(DBEDatabasesBOFieldNames.db_dbe_pk, GetType(Integer)))
			_PropertyDescriptors.Add("db_name", New FieldDescriptor(DBEDatabasesBOFieldNames.db_name, GetType(String)))
			_PropertyDescriptors.Add("db_desc", New FieldDescriptor(DBEDatabasesBOFieldNames.db_desc, GetType(String)))
			_PropertyDescriptors.Add("db_collation", New FieldDescriptor(DBEDatabasesBOFieldNames.db_collation, GetType(String)))
			_PropertyDescriptors.Add("db_enablebroker", New FieldDescriptor(DBEDatabasesBOFieldNames.db_enablebroker, GetType(Boolean)))

			_AllFieldsList = New List(Of String)(6)
			_AllFieldsList.Add("db_pk")
			_AllFieldsList.Add("db_dbe_pk")
			_AllFieldsList.Add("db_name")
			_AllFieldsList.Add("db_desc")
			_AllFieldsList.Add("db_collation")
			_AllFieldsList.Add("db_enablebroker")

			_FieldDbTypes = New Dictionary(Of String, DbType)(6)
			_FieldDbTypes.Add("db_pk", DbType.Int32)
			_FieldDbTypes.Add("db_dbe_pk", DbType.Int32)
			_FieldDbTypes.Add("db_name", DbType.String)
			_FieldDbTypes.Add("db_desc", DbType.String)
			_FieldDbTypes.Add("db_collation", DbType.String)
			_FieldDbTypes.Add("db_enablebroker", DbType.Boolean)

			' Has seven entries because CUSTOM_FIELD is included here.
			_FieldEnums = New BusinessLayerFieldEnumDictionary(7)
			_FieldEnums.Add("db_pk", DBEDatabasesBOFieldNames.db_pk)
			_FieldEnums.Add("db_dbe_pk", DBEDatabasesBOFieldNames.db_dbe_pk)
			_FieldEnums.Add("db_name", DBEDatabasesBOFieldNames.db_name)
			_FieldEnums.Add("db_desc", DBEDatabasesBOFieldNames.db_desc)
			_FieldEnums.Add("db_collation", DBEDatabasesBOFieldNames.db_collation)
			_FieldEnums.Add("db_enablebroker", DBEDatabasesBOFieldNames.db_enablebroker)
			_FieldEnums.Add("CUSTOM_FIELD", DBEDatabasesBOFieldNames.CUSTOM_FIELD)

			_FieldLengths = New Dictionary(Of String, Int32)(6)
			_FieldLengths.Add("db_pk", 4)
			_FieldLengths.Add("db_dbe_pk", 4)
			_FieldLengths.Add("db_name", 100)
			' db_desc is the only field listed with -1. db_name and db_collation match the 100
			' used for the @name parameter size.
			_FieldLengths.Add("db_desc", -1)
			_FieldLengths.Add("db_collation", 100)
			_FieldLengths.Add("db_enablebroker", 1)

			_FieldNativeDbTypes = New Dictionary(Of String, Int32)(6)
			_FieldNativeDbTypes.Add("db_pk", 8)
			_FieldNativeDbTypes.Add("db_dbe_pk", 8)
			_FieldNativeDbTypes.Add("db_name", 12)
			_FieldNativeDbTypes.Add("db_desc", 12)
			_FieldNativeDbTypes.Add("db_collation", 12)
			_FieldNativeDbTypes.Add("db_enablebroker", 2)

			' This dictionary is empty, so no field of this object has a permission key.
			_FieldPermissionKeys = New Dictionary(Of String, String)(0)
		End Sub

#Region "Custom Methods"

		''' <summary>
		''' Kept per instance and False by default, so a plain Save also adds the default file
		''' group.
		''' </summary>
		Private _SkipFileGroupVerification As Boolean = False

		''' <summary>
		''' True to save without giving each database that has no file group a default PRIMARY one.
		''' </summary>
		<Browsable(False)> _
		Public Property SkipFileGroupVerification() As Boolean
			Get
				Return _SkipFileGroupVerification
			End Get
			Set(ByVal value As Boolean)
				_SkipFileGroupVerification = value
			End Set
		End Property

		''' <summary>
		''' Saves, then gives each database held that has no file group the default file group
		''' PRIMARY (unless SkipFileGroupVerification).
		''' </summary>
		Public Overrides Function Save() As SaveUndoResult
			' The base Save runs first. The file-group step runs only when it reports Success, so
			' a failed save inserts nothing.
			Dim result As SaveUndoResult = MyBase.Save()

			If result = SaveUndoResult.Success AndAlso Not Me.SkipFileGroupVerification Then
				' Walks every row held, including unchanged ones, not only rows just added.
				' Example: with two rows, where one database already has file groups and the other
				' has none, only the second gets a PRIMARY group.
				For Each row As DataRow In Me.CurrentDataTable.Rows
					' Reading a column of a Deleted row throws DeletedRowInaccessibleException, so
					' those rows are skipped.
					If row.RowState <> DataRowState.Deleted Then
						' A single INSERT ... SELECT adds one PRIMARY group marked as default, not
						' read-only and not FILESTREAM, with its time taken from the server's
						' GETDATE(). When any file group already exists for the database, the
						' SELECT returns no row, so running Save again adds nothing.
						Dim command As New SqlCommand("INSERT INTO [dbo].[DBEFileGroups] (fg_db_pk, fg_name, fg_default, fg_readonly, fg_IsFileStream, fg_created)" _
							& " SELECT @databasePk, 'PRIMARY', 1, 0, 0, GETDATE() WHERE NOT EXISTS (SELECT 1 FROM [dbo].[DBEFileGroups] WHERE fg_db_pk = @databasePk)")
						' The key is read from the row as the base Save left it, so it has to be
						' the database's stored db_pk by this point.
						command.Parameters.Add("@databasePk", SqlDbType.Int).Value = row("db_pk")
						ExecuteNonQuery(command)
					End If
				Next
			End If
			' Returns the base result unchanged. The inserts above never alter it.
			Return result
		End Function

		''' <summary>
		''' Fills the databases of a profile, by name.
		''' </summary>
		Public Sub GetAll(ByVal ProfilePK As Integer)
			' The profile key goes in as a parameter. For example, GetAll(5) loads the databases
			' whose db_dbe_pk is 5, sorted by db_name, through FillDataTable.
			Dim command As New SqlCommand("SELECT " & AllFieldNames & " FROM " & TableNameAndSchema & " WHERE db_dbe_pk = @profilePk ORDER BY db_name")
			command.Parameters.Add("@profilePk", SqlDbType.Int).Value = ProfilePK
			FillDataTable(command)
		End Sub

		''' <summary>
		''' Runs the same query as GetAll under another name. Int32 and Integer are the same type.
		''' </summary>
		Public Sub GetAllByProfilePK(ByVal ProfilePK As Int32)
			Me.GetAll(ProfilePK)
		End Sub

		''' <summary>
		''' The name of a database; an empty string when there is none with the key.
		''' </summary>
		Public Function GetDatabaseName(ByVal DatabasePK As Integer) As String
			Dim command As New SqlCommand("SELECT db_name FROM " & TableNameAndSchema & " WHERE db_pk = @databasePk")
			command.Parameters.Add("@databasePk", SqlDbType.Int).Value = DatabasePK
			' TryCast turns any result that is not a String into Nothing, including Nothing when
			' no row matches, and If then replaces it with "". For example, a key with no row
			' gives "".
			Return If(TryCast(ExecuteScalar(command), String), "")
		End Function

		''' <summary>
		''' The number of databases of the profile with the name (any case).
		''' </summary>
		Public Function GetDatabaseNameCount(ByVal ProfilePK As Integer, ByVal DatabaseName As String) As Integer
			' UPPER on both sides makes the match ignore case whatever the column collation is, so
			' "sales" counts a stored "Sales". COUNT(*) always returns one row, so CInt gets a
			' number.
			Dim command As New SqlCommand("SELECT COUNT(*) FROM " & TableNameAndSchema & " WHERE db_dbe_pk = @profilePk AND UPPER(db_name) = UPPER(@name)")
			command.Parameters.Add("@profilePk", SqlDbType.Int).Value = ProfilePK
			' The size of 100 matches db_name's listed length. SqlParameter cuts longer strings to
			' that size before sending, so a longer name is compared by its first 100 characters.
			command.Parameters.Add("@name", SqlDbType.NVarChar, 100).Value = DatabaseName
			Return CInt(ExecuteScalar(command))
		End Function

		''' <summary>
		''' Nonzero (the number of them) when a database of the profile has the name.
		''' </summary>
		Public Function IsDatabaseNameInUse(ByVal ProfilePK As Integer, ByVal DatabaseName As String) As Integer
			' Returns the count, not a Boolean: 0 means the name is free. A saved record that
			' already has the name counts itself, so checking its unchanged name gives 1.
			Return Me.GetDatabaseNameCount(ProfilePK, DatabaseName)
		End Function

#End Region

	End Class

End Namespace
