Imports System.ComponentModel
Imports System.Data.SqlClient
Imports VelmeNex.ZennoRia.DBEngine.SQL
Imports VelmeNex.ZennoRia.Security
Imports VelmeNex.ZennoRia.UI.Windows.Forms

Namespace Business

	''' <summary>
	''' Business object over dbo.DBETables in the "ZennoRia" database, keyed by tbl_pk.
	''' </summary>
	Public Class DBETablesBO
		Inherits BusinessLayer

#Region "Create Table Schema Method"

		''' <summary>
		''' Builds the in-memory columns in the same order as AllFieldNames, the enum and the shared
		''' field lists, so a column added here must also be added to each of those. The two
		''' concurrency columns are Integer here even though their properties expose
		''' ConcurrencyTypeOptions; the getters cast the stored integer back to the enum.
		''' </summary>
		Protected Overrides Function CreateTableSchema() As DataColumn()
			Return New DataColumn() {New DataColumn("tbl_pk", GetType(Integer)), _
									 New DataColumn("tbl_db_pk", GetType(Integer)), _
									 New DataColumn("tbl_name", GetType(String)), _
									 New DataColumn("tbl_schema", GetType(String)), _
									 New DataColumn("tbl_desc", GetType(String)), _
									 New DataColumn("tbl_filegroup", GetType(Integer)), _
									 New DataColumn("tbl_timestamp", GetType(DateTime)), _
									 New DataColumn("tbl_insertsproc", GetType(Boolean)), _
									 New DataColumn("tbl_insertsprocname", GetType(String)), _
									 New DataColumn("tbl_updatesproc", GetType(Boolean)), _
									 New DataColumn("tbl_updatesprocname", GetType(String)), _
									 New DataColumn("tbl_updateconcurrency", GetType(Integer)), _
									 New DataColumn("tbl_deletesproc", GetType(Boolean)), _
									 New DataColumn("tbl_deletesprocname", GetType(String)), _
									 New DataColumn("tbl_deleteconcurrency", GetType(Integer)), _
									 New DataColumn("tbl_versioncolumn", GetType(String)), _
									 New DataColumn("tbl_AutoPkIndexGeneration", GetType(Boolean)), _
									 New DataColumn("tbl_DefaultPrefix", GetType(String))}
		End Function

#End Region

		''' <summary>
		''' Disposed only from Dispose when disposing is True; nothing shown assigns it, so it stays
		''' Nothing unless set elsewhere.
		''' </summary>
		Private Components As System.ComponentModel.IContainer

		''' <summary>
		''' Runs InitializeComponent after the base constructor, so the parent relationship and the
		''' required fields are in place before the instance is used.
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
			' Registering with the container means the container's own Dispose also disposes this
			' object.
			Container.Add(Me)
			InitializeComponent()
		End Sub

		''' <summary>
		''' Managed resources are released only when disposing is True, meaning a call from Dispose
		''' rather than from a finalizer. The base Dispose runs in both cases.
		''' </summary>
		Protected Overrides Sub Dispose(ByVal disposing As Boolean)
			If disposing Then
				' Guards the Nothing case so a disposal without a components container does not
				' throw NullReferenceException.
				If Not Components Is Nothing Then
					Components.Dispose()
				End If
			End If
			MyBase.Dispose(disposing)
		End Sub

		Private Sub InitializeComponent()
			Dim tbl_db_pkRel As New VelmeNex.ZennoRia.Business.BusinessParentRelationship()
			Dim RequiredField1 As New VelmeNex.ZennoRia.Business.RequiredField()
			Dim RequiredField2 As New VelmeNex.ZennoRia.Business.RequiredField()
			tbl_db_pkRel.ForeignKeyField = New String() {"tbl_db_pk"}
			tbl_db_pkRel.ParentBusinessObjectType = "VelmeNex.ZennoRia.Business.DBEDatabasesBO"
			tbl_db_pkRel.ParentPrimaryKeyField = New String() {"db_pk"}
			Me.ParentRelationship = tbl_db_pkRel
			RequiredField1.FieldName = "tbl_name"
			RequiredField1.FieldType = System.Data.SqlDbType.Text
			RequiredField2.FieldName = "tbl_schema"
			RequiredField2.FieldType = System.Data.SqlDbType.Text
			Me.RequiredFields.AddRange(New VelmeNex.ZennoRia.Business.RequiredField() {RequiredField1, RequiredField2})
			Me.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.None
		End Sub

		''' <summary>
		''' Hidden from the property grid and from designer serialization, so the two RequiredField
		''' entries added in InitializeComponent, for tbl_name and tbl_schema, are not written a
		''' second time into designer code. Get and Set only forward to the base.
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
		''' Hidden in the same way; the value InitializeComponent assigns links tbl_db_pk to db_pk
		''' of DBEDatabasesBO, and it comes only from that code.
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
				' Brackets quote each name. The order must match CreateTableSchema, because the
				' SELECTs in GetAll and GetAllByProfilePK fill the table through FillDataTable
				' with this list.
				Return "[tbl_pk],[tbl_db_pk],[tbl_name],[tbl_schema],[tbl_desc],[tbl_filegroup],[tbl_timestamp],[tbl_insertsproc],[tbl_insertsprocname],[tbl_updatesproc],[tbl_updatesprocname],[tbl_updateconcurrency],[tbl_deletesproc],[tbl_deletesprocname],[tbl_deleteconcurrency],[tbl_versioncolumn],[tbl_AutoPkIndexGeneration],[tbl_DefaultPrefix]"
			End Get
		End Property

#Region "Abstract method implementations"

		''' <summary>
		''' Together with TableName and TableSchema, this names the database and table that the base
		''' class targets.
		''' </summary>
		Public Overrides ReadOnly Property Database() As String
			Get
				Return "ZennoRia"
			End Get
		End Property

		''' <summary>
		''' Returns the one shared array rather than a copy, so a caller that writes into it changes
		''' the key for every instance.
		''' </summary>
		Public Overrides ReadOnly Property PrimaryKeyFields() As String()
			Get
				Return _PrimaryKeyFields
			End Get
		End Property

		Public Overrides ReadOnly Property TableName() As String
			Get
				Return "DBETables"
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
		''' A typed overload that limits callers to DBETablesBOFieldNames values; it forwards both
		''' arguments to the base unchanged.
		''' </summary>
		Protected Overloads Sub AddBrokenRule(ByVal Field As DBETablesBOFieldNames, ByVal ErrorMessage As String)
			MyBase.AddBrokenRule(Field, ErrorMessage)
		End Sub

		''' <summary>
		''' Same as AddBrokenRule, but passes a key for the message instead of the message text.
		''' </summary>
		Protected Overloads Sub AddBrokenRuleByKey(ByVal Field As DBETablesBOFieldNames, ByVal ErrorMessageKey As String)
			MyBase.AddBrokenRuleByKey(Field, ErrorMessageKey)
		End Sub

#End Region

#Region "Field Collection Properties..."

		''' <summary>
		''' Like the other field collections below, this returns a shared object built once in
		''' Shared Sub New. All instances see the same list, so changing it affects every
		''' DBETablesBO.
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
		''' The shared flag starts False, and no shown code sets it.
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
		''' A single key column, tbl_pk; the array is shared by all instances.
		''' </summary>
		Private Shared _PrimaryKeyFields As String() = {"tbl_pk"}

#Region "Property Declarations..."

		''' <summary>
		''' Each property reads and writes the column of CurrentRow with the same name. The getters
		''' convert with CInt, CStr, CDate or CBool, which throw InvalidCastException on DBNull, so
		''' a column must hold a value before its property is read.
		''' </summary>
		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Primary Key"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property tbl_pk() As Integer
			Get
				' CInt throws on DBNull, so the key must be set before this is read.
				Return CInt(CurrentRow("tbl_pk"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("tbl_pk") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Database"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property tbl_db_pk() As Integer
			Get
				Return CInt(CurrentRow("tbl_db_pk"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("tbl_db_pk") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Table Name"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property tbl_name() As String
			Get
				Return CStr(CurrentRow("tbl_name"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("tbl_name") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Schema"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property tbl_schema() As String
			Get
				Return CStr(CurrentRow("tbl_schema"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("tbl_schema") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Description"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property tbl_desc() As String
			Get
				Return CStr(CurrentRow("tbl_desc"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("tbl_desc") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("File Group"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property tbl_filegroup() As Integer
			Get
				Return CInt(CurrentRow("tbl_filegroup"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("tbl_filegroup") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Modified"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property tbl_timestamp() As DateTime
			Get
				Return CDate(CurrentRow("tbl_timestamp"))
			End Get
			Set(ByVal Value As DateTime)
				CurrentRow("tbl_timestamp") = Value
			End Set
		End Property

		''' <summary>
		''' One of three flags whose setter also raises a change event.
		''' </summary>
		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Create Insert Procedure"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property tbl_insertsproc() As Boolean
			Get
				Return CBool(CurrentRow("tbl_insertsproc"))
			End Get
			Set(ByVal Value As Boolean)
				CurrentRow("tbl_insertsproc") = Value
				' Raised after the row is written, so a handler that reads tbl_insertsproc sees
				' the new value. It is raised on every set, even when the value is unchanged.
				RaiseEvent tbl_insertsprocChanged(Me, EventArgs.Empty)
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Insert Procedure Name"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property tbl_insertsprocname() As String
			Get
				Return CStr(CurrentRow("tbl_insertsprocname"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("tbl_insertsprocname") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Create Update Procedure"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property tbl_updatesproc() As Boolean
			Get
				Return CBool(CurrentRow("tbl_updatesproc"))
			End Get
			Set(ByVal Value As Boolean)
				CurrentRow("tbl_updatesproc") = Value
				' Raised after the write, on every set, the same way as tbl_insertsprocChanged.
				RaiseEvent tbl_updatesprocChanged(Me, EventArgs.Empty)
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Update Procedure Name"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property tbl_updatesprocname() As String
			Get
				Return CStr(CurrentRow("tbl_updatesprocname"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("tbl_updatesprocname") = Value
			End Set
		End Property

		''' <summary>
		''' The column is typed Integer, so the getter casts the stored number to
		''' ConcurrencyTypeOptions, and the setter stores the enum into that Integer column.
		''' </summary>
		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Update Concurrency"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property tbl_updateconcurrency() As VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions
			Get
				Return CType(CurrentRow("tbl_updateconcurrency"), VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions)
			End Get
			Set(ByVal Value As VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions)
				CurrentRow("tbl_updateconcurrency") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Create Delete Procedure"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property tbl_deletesproc() As Boolean
			Get
				Return CBool(CurrentRow("tbl_deletesproc"))
			End Get
			Set(ByVal Value As Boolean)
				CurrentRow("tbl_deletesproc") = Value
				' Raised after the write, on every set, like the other two flags.
				RaiseEvent tbl_deletesprocChanged(Me, EventArgs.Empty)
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Delete Procedure Name"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property tbl_deletesprocname() As String
			Get
				Return CStr(CurrentRow("tbl_deletesprocname"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("tbl_deletesprocname") = Value
			End Set
		End Property

		''' <summary>
		''' Stored and read in the same way as tbl_updateconcurrency.
		''' </summary>
		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Delete Concurrency"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property tbl_deleteconcurrency() As VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions
			Get
				Return CType(CurrentRow("tbl_deleteconcurrency"), VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions)
			End Get
			Set(ByVal Value As VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions)
				CurrentRow("tbl_deleteconcurrency") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Version Column"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property tbl_versioncolumn() As String
			Get
				Return CStr(CurrentRow("tbl_versioncolumn"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("tbl_versioncolumn") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Generate Primary Key Index"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property tbl_AutoPkIndexGeneration() As Boolean
			Get
				Return CBool(CurrentRow("tbl_AutoPkIndexGeneration"))
			End Get
			Set(ByVal Value As Boolean)
				CurrentRow("tbl_AutoPkIndexGeneration") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Default Field Prefix"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property tbl_DefaultPrefix() As String
			Get
				Return CStr(CurrentRow("tbl_DefaultPrefix"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("tbl_DefaultPrefix") = Value
			End Set
		End Property

#End Region

#Region "DBETablesBO Enum..."

		''' <summary>
		''' One member per column in the CreateTableSchema order, plus CUSTOM_FIELD. CUSTOM_FIELD
		''' appears only in _FieldEnums and has no column, property or descriptor, so GetValue and
		''' SetValue reject it through Case Else.
		''' </summary>
		Enum DBETablesBOFieldNames
			tbl_pk
			tbl_db_pk
			tbl_name
			tbl_schema
			tbl_desc
			tbl_filegroup
			tbl_timestamp
			tbl_insertsproc
			tbl_insertsprocname
			tbl_updatesproc
			tbl_updatesprocname
			tbl_updateconcurrency
			tbl_deletesproc
			tbl_deletesprocname
			tbl_deleteconcurrency
			tbl_versioncolumn
			tbl_AutoPkIndexGeneration
			tbl_DefaultPrefix
			CUSTOM_FIELD
		End Enum

		''' <summary>
		''' Gives the base class the enum type, so it can work with fields by enum without knowing
		''' this class.
		''' </summary>
		Public Overrides Function GetFieldEnumType() As System.Type
			Return GetType(DBETablesBOFieldNames)
		End Function

#End Region

#Region "ICustomTypeDescriptor..."

		''' <summary>
		''' Creates args of the generic type on purpose. OnCheckFieldSecurity DirectCasts to exactly
		''' this type, and any other CheckFieldSecurityEventArgsBase reaching it would throw
		''' InvalidCastException.
		''' </summary>
		Protected Overrides Function CreateNewFieldSecurityEventArgs(ByVal Field As [Enum], ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As PermissionInfo) As CheckFieldSecurityEventArgsBase
			Return New CheckFieldSecurityEventArgs(Of DBETablesBOFieldNames)(Field, CustomField, PermissionKey, Perm)
		End Function

		''' <summary>
		''' Shadows the base event with one whose args carry DBETablesBOFieldNames. The override
		''' below raises only this event, so a handler must be attached through a DBETablesBO
		''' reference to receive it.
		''' </summary>
		Shadows Event CheckFieldSecurity(ByVal sender As Object, ByVal e As CheckFieldSecurityEventArgs(Of DBETablesBOFieldNames))

		Protected Overrides Sub OnCheckFieldSecurity(ByVal e As CheckFieldSecurityEventArgsBase)
			' Depends on CreateNewFieldSecurityEventArgs having created e as the typed args.
			RaiseEvent CheckFieldSecurity(Me, DirectCast(e, CheckFieldSecurityEventArgs(Of DBETablesBOFieldNames)))
		End Sub

		''' <summary>
		''' A property descriptor for a single field. Shared Sub New creates one per column, and
		''' each instance routes reads and writes to the matching typed property through Field.
		''' </summary>
		Private Class FieldDescriptor
			Inherits FieldPropertyDescriptor(Of DBETablesBOFieldNames)

			''' <summary>
			''' Shared by every descriptor, since all of them describe DBETablesBO.
			''' </summary>
			Private Shared _ComponentType As Type = GetType(DBETablesBO)

			Public Sub New(ByVal [field] As DBETablesBOFieldNames, ByVal fieldType As Type)
				MyBase.New([field], fieldType)
			End Sub

			''' <summary>
			''' Returns the shared type, so any component passed to GetValue or SetValue is expected
			''' to be a DBETablesBO.
			''' </summary>
			Public Overrides ReadOnly Property ComponentType() As System.Type
				Get
					Return _ComponentType
				End Get
			End Property

			''' <summary>
			''' Goes through the typed property rather than the row, so the property's conversion
			''' applies. DirectCast throws InvalidCastException if component is not a DBETablesBO.
			''' </summary>
			Public Overrides Function GetValue(ByVal component As Object) As Object
				Select Case Field
					Case DBETablesBOFieldNames.tbl_pk
						Return DirectCast(component, DBETablesBO).tbl_pk
					Case DBETablesBOFieldNames.tbl_db_pk
						Return DirectCast(component, DBETablesBO).tbl_db_pk
					Case DBETablesBOFieldNames.tbl_name
						Return DirectCast(component, DBETablesBO).tbl_name
					Case DBETablesBOFieldNames.tbl_schema
						Return DirectCast(component, DBETablesBO).tbl_schema
					Case DBETablesBOFieldNames.tbl_desc
						Return DirectCast(component, DBETablesBO).tbl_desc
					Case DBETablesBOFieldNames.tbl_filegroup
						Return DirectCast(component, DBETablesBO).tbl_filegroup
					Case DBETablesBOFieldNames.tbl_timestamp
						Return DirectCast(component, DBETablesBO).tbl_timestamp
					Case DBETablesBOFieldNames.tbl_insertsproc
						Return DirectCast(component, DBETablesBO).tbl_insertsproc
					Case DBETablesBOFieldNames.tbl_insertsprocname
						Return DirectCast(component, DBETablesBO).tbl_insertsprocname
					Case DBETablesBOFieldNames.tbl_updatesproc
						Return DirectCast(component, DBETablesBO).tbl_updatesproc
					Case DBETablesBOFieldNames.tbl_updatesprocname
						Return DirectCast(component, DBETablesBO).tbl_updatesprocname
					Case DBETablesBOFieldNames.tbl_updateconcurrency
						Return DirectCast(component, DBETablesBO).tbl_updateconcurrency
					Case DBETablesBOFieldNames.tbl_deletesproc
						Return DirectCast(component, DBETablesBO).tbl_deletesproc
					Case DBETablesBOFieldNames.tbl_deletesprocname
						Return DirectCast(component, DBETablesBO).tbl_deletesprocname
					Case DBETablesBOFieldNames.tbl_deleteconcurrency
						Return DirectCast(component, DBETablesBO).tbl_deleteconcurrency
					Case DBETablesBOFieldNames.tbl_versioncolumn
						Return DirectCast(component, DBETablesBO).tbl_versioncolumn
					Case DBETablesBOFieldNames.tbl_AutoPkIndexGeneration
						Return DirectCast(component, DBETablesBO).tbl_AutoPkIndexGeneration
					Case DBETablesBOFieldNames.tbl_DefaultPrefix
						Return DirectCast(component, DBETablesBO).tbl_DefaultPrefix
					' Reached for CUSTOM_FIELD, or for any enum value without a case above.
					Case Else
						Throw New BusinessLayerException("Field not supported.")
				End Select
			End Function

			''' <summary>
			''' Converts value to the property's type before assigning it. For example, "5" for
			''' tbl_filegroup passes through CInt as 5. Setting any of the three procedure flags
			''' this way also raises its change event.
			''' </summary>
			Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
				Select Case Field
					Case DBETablesBOFieldNames.tbl_pk
						' CInt of Nothing is 0, so clearing the key through the descriptor stores
						' 0.
						DirectCast(component, DBETablesBO).tbl_pk = CInt(value)
					Case DBETablesBOFieldNames.tbl_db_pk
						DirectCast(component, DBETablesBO).tbl_db_pk = CInt(value)
					Case DBETablesBOFieldNames.tbl_name
						DirectCast(component, DBETablesBO).tbl_name = CStr(value)
					Case DBETablesBOFieldNames.tbl_schema
						DirectCast(component, DBETablesBO).tbl_schema = CStr(value)
					Case DBETablesBOFieldNames.tbl_desc
						DirectCast(component, DBETablesBO).tbl_desc = CStr(value)
					Case DBETablesBOFieldNames.tbl_filegroup
						DirectCast(component, DBETablesBO).tbl_filegroup = CInt(value)
					Case DBETablesBOFieldNames.tbl_timestamp
						DirectCast(component, DBETablesBO).tbl_timestamp = CDate(value)
					Case DBETablesBOFieldNames.tbl_insertsproc
						DirectCast(component, DBETablesBO).tbl_insertsproc = CBool(value)
					Case DBETablesBOFieldNames.tbl_insertsprocname
						DirectCast(component, DBETablesBO).tbl_insertsprocname = CStr(value)
					Case DBETablesBOFieldNames.tbl_updatesproc
						DirectCast(component, DBETablesBO).tbl_updatesproc = CBool(value)
					Case DBETablesBOFieldNames.tbl_updatesprocname
						DirectCast(component, DBETablesBO).tbl_updatesprocname = CStr(value)
					Case DBETablesBOFieldNames.tbl_updateconcurrency
						' CType from an Integer or a boxed enum yields the ConcurrencyTypeOptions
						' member with that underlying value.
						DirectCast(component, DBETablesBO).tbl_updateconcurrency = CType(value, VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions)
					Case DBETablesBOFieldNames.tbl_deletesproc
						DirectCast(component, DBETablesBO).tbl_deletesproc = CBool(value)
					Case DBETablesBOFieldNames.tbl_deletesprocname
						DirectCast(component, DBETablesBO).tbl_deletesprocname = CStr(value)
					Case DBETablesBOFieldNames.tbl_deleteconcurrency
						DirectCast(component, DBETablesBO).tbl_deleteconcurrency = CType(value, VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions)
					Case DBETablesBOFieldNames.tbl_versioncolumn
						DirectCast(component, DBETablesBO).tbl_versioncolumn = CStr(value)
					Case DBETablesBOFieldNames.tbl_AutoPkIndexGeneration
						DirectCast(component, DBETablesBO).tbl_AutoPkIndexGeneration = CBool(value)
					Case DBETablesBOFieldNames.tbl_DefaultPrefix
						DirectCast(component, DBETablesBO).tbl_DefaultPrefix = CStr(value)
					' Rejects CUSTOM_FIELD and unknown values, as GetValue does.
					Case Else
						Throw New BusinessLayerException("Field not supported.")
				End Select
			End Sub

		End Class

#End Region

		''' <summary>
		''' These shared fields back the field collection properties and are filled once by Shared
		''' Sub New.
		''' </summary>
		Private Shared _AllFieldsList As List(Of String)
		Private Shared _FieldDbTypes As Dictionary(Of String, DbType)
		Private Shared _FieldEnums As BusinessLayerFieldEnumDictionary
		Private Shared _FieldLengths As Dictionary(Of String, Int32)
		Private Shared _FieldNativeDbTypes As Dictionary(Of String, Int32)
		Private Shared _FieldPermissionKeys As Dictionary(Of String, String)
		''' <summary>
		''' Starts False, and no shown code changes it.
		''' </summary>
		Private Shared _AreCustomDescriptorsEvaluated As Boolean = False
		Private Shared _PropertyDescriptors As PropertyDescriptorDictionary

		''' <summary>
		''' Runs once per AppDomain, before the first instance or shared member is used. Each
		''' collection is keyed by column name, and Add throws on a duplicate key, so a repeated
		''' name makes the type fail to initialize with TypeInitializationException. The capacity of
		''' 18 matches the column count; it is 19 for _FieldEnums because of CUSTOM_FIELD.
		''' </summary>
		Shared Sub New()
			_PropertyDescriptors = New PropertyDescriptorDictionary(18)
			' Each descriptor's type must match its property's type, such as
			' ConcurrencyTypeOptions for the two concurrency fields, not the Integer column type.
			_PropertyDescriptors.Add("tbl_pk", New FieldDescriptor(DBETablesBOFieldNames.tbl_pk, GetType(Integer)))
			_PropertyDescriptors.Add("tbl_db_pk", New FieldDescriptor(DBETablesBOFieldNames.tbl_db_pk, GetType(Integer)))
			_PropertyDescriptors.Add("tbl_name", New FieldDescriptor(DBETablesBOFieldNames.tbl_name, GetType(String)))
			_PropertyDescriptors.Add("tbl_schema", New FieldDescriptor(DBETablesBOFieldNames.tbl_schema, GetType(String)))
			_PropertyDescriptors.Add("tbl_desc", New FieldDescriptor(DBETablesBOFieldNames.tbl_desc, GetType(String)))
			_PropertyDescriptors.Add("tbl_filegroup", New FieldDescriptor(DBETablesBOFieldNames.tbl_filegroup, GetType(Integer)))
			_PropertyDescriptors.Add("tbl_timestamp", New FieldDescriptor(DBETablesBOFieldNames.tbl_timestamp, GetType(DateTime)))
			_PropertyDescriptors.Add("tbl_insertsproc", New FieldDescriptor(DBETablesBOFieldNames.tbl_insertsproc, GetType(Boolean)))
			_PropertyDescriptors.Add("tbl_insertsprocname", New FieldDescriptor(DBETablesBOFieldNames.tbl_insertsprocname, GetType(String)))
			_PropertyDescriptors.Add("tbl_updatesproc", New FieldDescriptor(DBETablesBOFieldNames.tbl_updatesproc, GetType(Boolean)))
			_PropertyDescriptors.Add("tbl_updatesprocname", New FieldDescriptor(DBETablesBOFieldNames.tbl_updatesprocname, GetType(String)))
			_PropertyDescriptors.Add("tbl_updateconcurrency", New FieldDescriptor(DBETablesBOFieldNames.tbl_updateconcurrency, GetType(VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions)))
			_PropertyDescriptors.Add("tbl_deletesproc", New FieldDescriptor(DBETablesBOFieldNames.tbl_deletesproc, GetType(Boolean)))
			_PropertyDescriptors.Add("tbl_deletesprocname", New FieldDescriptor(DBETablesBOFieldNames.tbl_deletesprocname, GetType(String)))
			_PropertyDescriptors.Add("tbl_deleteconcurrency", New FieldDescriptor(DBETablesBOFieldNames.tbl_deleteconcurrency, GetType(VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions)))
			_PropertyDescriptors.Add("tbl_versioncolumn", New FieldDescriptor(DBETablesBOFieldNames.tbl_versioncolumn, GetType(String)))
			_PropertyDescriptors.Add("tbl_AutoPkIndexGeneration", New FieldDescriptor(DBETablesBOFieldNames.tbl_AutoPkIndexGeneration, GetType(Boolean)))
			_PropertyDescriptors.Add("tbl_DefaultPrefix", New FieldDescriptor(DBETablesBOFieldNames.tbl_DefaultPrefix, GetType(String)))

			' Kept in column order, the same order as AllFieldNames.
			_AllFieldsList = New List(Of String)(18)
			_AllFieldsList.Add("tbl_pk")
			_AllFieldsList.Add("tbl_db_pk")
			_AllFieldsList.Add("tbl_name")
			_AllFieldsList.Add("tbl_schema")
			_AllFieldsList.Add("tbl_desc")
			_AllFieldsList.Add("tbl_filegroup")
			_AllFieldsList.Add("tbl_timestamp")
			_AllFieldsList.Add("tbl_insertsproc")
			_AllFieldsList.Add("tbl_insertsprocname")
			_AllFieldsList.Add("tbl_updatesproc")
			_AllFieldsList.Add("tbl_updatesprocname")
			_AllFieldsList.Add("tbl_updateconcurrency")
			_AllFieldsList.Add("tbl_deletesproc")
			_AllFieldsList.Add("tbl_deletesprocname")
			_AllFieldsList.Add("tbl_deleteconcurrency")
			_AllFieldsList.Add("tbl_versioncolumn")
			_AllFieldsList.Add("tbl_AutoPkIndexGeneration")
			_AllFieldsList.Add("tbl_DefaultPrefix")

			' The concurrency fields map to Int32, matching their Integer columns rather than the
			' enum type of their properties.
			_FieldDbTypes = New Dictionary(Of String, DbType)(18)
			_FieldDbTypes.Add("tbl_pk", DbType.Int32)
			_FieldDbTypes.Add("tbl_db_pk", DbType.Int32)
			_FieldDbTypes.Add("tbl_name", DbType.String)
			_FieldDbTypes.Add("tbl_schema", DbType.String)
			_FieldDbTypes.Add("tbl_desc", DbType.String)
			_FieldDbTypes.Add("tbl_filegroup", DbType.Int32)
			_FieldDbTypes.Add("tbl_timestamp", DbType.DateTime)
			_FieldDbTypes.Add("tbl_insertsproc", DbType.Boolean)
			_FieldDbTypes.Add("tbl_insertsprocname", DbType.String)
			_FieldDbTypes.Add("tbl_updatesproc", DbType.Boolean)
			_FieldDbTypes.Add("tbl_updatesprocname", DbType.String)
			_FieldDbTypes.Add("tbl_updateconcurrency", DbType.Int32)
			_FieldDbTypes.Add("tbl_deletesproc", DbType.Boolean)
			_FieldDbTypes.Add("tbl_deletesprocname", DbType.String)
			_FieldDbTypes.Add("tbl_deleteconcurrency", DbType.Int32)
			_FieldDbTypes.Add("tbl_versioncolumn", DbType.String)
			_FieldDbTypes.Add("tbl_AutoPkIndexGeneration", DbType.Boolean)
			_FieldDbTypes.Add("tbl_DefaultPrefix", DbType.String)

			' The only collection that also holds CUSTOM_FIELD.
			_FieldEnums = New BusinessLayerFieldEnumDictionary(19)
			_FieldEnums.Add("tbl_pk", DBETablesBOFieldNames.tbl_pk)
			_FieldEnums.Add("tbl_db_pk", DBETablesBOFieldNames.tbl_db_pk)
			_FieldEnums.Add("tbl_name", DBETablesBOFieldNames.tbl_name)
			_FieldEnums.Add("tbl_schema", DBETablesBOFieldNames.tbl_schema)
			_FieldEnums.Add("tbl_desc", DBETablesBOFieldNames.tbl_desc)
			_FieldEnums.Add("tbl_filegroup", DBETablesBOFieldNames.tbl_filegroup)
			_FieldEnums.Add("tbl_timestamp", DBETablesBOFieldNames.tbl_timestamp)
			_FieldEnums.Add("tbl_insertsproc", DBETablesBOFieldNames.tbl_insertsproc)
			_FieldEnums.Add("tbl_insertsprocname", DBETablesBOFieldNames.tbl_insertsprocname)
			_FieldEnums.Add("tbl_updatesproc", DBETablesBOFieldNames.tbl_updatesproc)
			_FieldEnums.Add("tbl_updatesprocname", DBETablesBOFieldNames.tbl_updatesprocname)
			_FieldEnums.Add("tbl_updateconcurrency", DBETablesBOFieldNames.tbl_updateconcurrency)
			_FieldEnums.Add("tbl_deletesproc", DBETablesBOFieldNames.tbl_deletesproc)
			_FieldEnums.Add("tbl_deletesprocname", DBETablesBOFieldNames.tbl_deletesprocname)
			_FieldEnums.Add("tbl_deleteconcurrency", DBETablesBOFieldNames.tbl_deleteconcurrency)
			_FieldEnums.Add("tbl_versioncolumn", DBETablesBOFieldNames.tbl_versioncolumn)
			_FieldEnums.Add("tbl_AutoPkIndexGeneration", DBETablesBOFieldNames.tbl_AutoPkIndexGeneration)
			_FieldEnums.Add("tbl_DefaultPrefix", DBETablesBOFieldNames.tbl_DefaultPrefix)
			_FieldEnums.Add("CUSTOM_FIELD", DBETablesBOFieldNames.CUSTOM_FIELD)

			' The 128 of tbl_name and tbl_schema matches the NVarChar(128) parameters in
			' GetTableNameCount and HasTable.
			_FieldLengths = New Dictionary(Of String, Int32)(18)
			_FieldLengths.Add("tbl_pk", 4)
			_FieldLengths.Add("tbl_db_pk", 4)
			_FieldLengths.Add("tbl_name", 128)
			_FieldLengths.Add("tbl_schema", 128)
			_FieldLengths.Add("tbl_desc", -1)
			_FieldLengths.Add("tbl_filegroup", 4)
			_FieldLengths.Add("tbl_timestamp", 8)
			_FieldLengths.Add("tbl_insertsproc", 1)
			_FieldLengths.Add("tbl_insertsprocname", 128)
			_FieldLengths.Add("tbl_updatesproc", 1)
			_FieldLengths.Add("tbl_updatesprocname", 128)
			_FieldLengths.Add("tbl_updateconcurrency", 4)
			_FieldLengths.Add("tbl_deletesproc", 1)
			_FieldLengths.Add("tbl_deletesprocname", 128)
			_FieldLengths.Add("tbl_deleteconcurrency", 4)
			_FieldLengths.Add("tbl_versioncolumn", 128)
			_FieldLengths.Add("tbl_AutoPkIndexGeneration", 1)
			_FieldLengths.Add("tbl_DefaultPrefix", 50)

			' Fields of the same column type share a code here: every Integer column has 8, every
			' Boolean column 2, and every String column 12.
			_FieldNativeDbTypes = New Dictionary(Of String, Int32)(18)
			_FieldNativeDbTypes.Add("tbl_pk", 8)
			_FieldNativeDbTypes.Add("tbl_db_pk", 8)
			_FieldNativeDbTypes.Add("tbl_name", 12)
			_FieldNativeDbTypes.Add("tbl_schema", 12)
			_FieldNativeDbTypes.Add("tbl_desc", 12)
			_FieldNativeDbTypes.Add("tbl_filegroup", 8)
			_FieldNativeDbTypes.Add("tbl_timestamp", 4)
			_FieldNativeDbTypes.Add("tbl_insertsproc", 2)
			_FieldNativeDbTypes.Add("tbl_insertsprocname", 12)
			_FieldNativeDbTypes.Add("tbl_updatesproc", 2)
			_FieldNativeDbTypes.Add("tbl_updatesprocname", 12)
			_FieldNativeDbTypes.Add("tbl_updateconcurrency", 8)
			_FieldNativeDbTypes.Add("tbl_deletesproc", 2)
			_FieldNativeDbTypes.Add("tbl_deletesprocname", 12)
			_FieldNativeDbTypes.Add("tbl_deleteconcurrency", 8)
			_FieldNativeDbTypes.Add("tbl_versioncolumn", 12)
			_FieldNativeDbTypes.Add("tbl_AutoPkIndexGeneration", 2)
			_FieldNativeDbTypes.Add("tbl_DefaultPrefix", 12)

			' Empty, so no field of this class has a permission key, and any lookup by field name
			' finds nothing.
			_FieldPermissionKeys = New Dictionary(Of String, String)(0)
		End Sub

#Region "Custom Methods"

		''' <summary>
		''' Raised when the flag that asks for the table's insert procedure changes.
		''' </summary>
		Public Event tbl_insertsprocChanged(ByVal sender As Object, ByVal e As EventArgs)
		''' <summary>
		''' Raised by the tbl_updatesproc setter after the write.
		''' </summary>
		Public Event tbl_updatesprocChanged(ByVal sender As Object, ByVal e As EventArgs)
		''' <summary>
		''' Raised by the tbl_deletesproc setter after the write.
		''' </summary>
		Public Event tbl_deletesprocChanged(ByVal sender As Object, ByVal e As EventArgs)

		''' <summary>
		''' Fills only tbl_schema and tbl_timestamp when defaults are requested. That meets the
		''' tbl_schema required field, but tbl_name must still be supplied. DateTime.Now gives local
		''' time, not UTC.
		''' </summary>
		Private Sub DBETablesBO_SetDefaultValues() Handles Me.SetDefaultValues
			Me.tbl_schema = "dbo"
			Me.tbl_timestamp = DateTime.Now
		End Sub

		''' <summary>
		''' Fills the tables of a database, by schema and name.
		''' </summary>
		Public Sub GetAll(ByVal DatabasePK As Int32)
			' The key goes in as a typed Int parameter. Rows come sorted by schema and then name,
			' so "dbo.B" comes before "sales.A".
			Dim command As New SqlCommand("SELECT " & AllFieldNames & " FROM " & TableNameAndSchema & " WHERE tbl_db_pk = @databasePk ORDER BY tbl_schema, tbl_name")
			command.Parameters.Add("@databasePk", SqlDbType.Int).Value = DatabasePK
			FillDataTable(command)
		End Sub

		''' <summary>
		''' Fills the tables of every database of a profile.
		''' </summary>
		Public Sub GetAllByProfilePK(ByVal ProfilePK As Integer)
			' The subquery picks every db_pk of DBEDatabases whose db_dbe_pk is the profile, and
			' the outer query keeps the tables of those databases. A profile with no databases
			' fills an empty table.
			Dim command As New SqlCommand("SELECT " & AllFieldNames & " FROM " & TableNameAndSchema _
				& " WHERE tbl_db_pk IN (SELECT db_pk FROM [dbo].[DBEDatabases] WHERE db_dbe_pk = @profilePk) ORDER BY tbl_schema, tbl_name")
			command.Parameters.Add("@profilePk", SqlDbType.Int).Value = ProfilePK
			FillDataTable(command)
		End Sub

		''' <summary>
		''' The name of a table; an empty string when there is none with the key.
		''' </summary>
		Public Function GetTableName(ByVal TablePK As Integer) As String
			' tbl_pk is the single key, so at most one row matches.
			Dim command As New SqlCommand("SELECT tbl_name FROM " & TableNameAndSchema & " WHERE tbl_pk = @tablePk")
			command.Parameters.Add("@tablePk", SqlDbType.Int).Value = TablePK
			' TryCast gives Nothing for a missing row and for DBNull, and If turns both into "".
			Return If(TryCast(ExecuteScalar(command), String), "")
		End Function

		''' <summary>
		''' "schema.name" of a table; an empty string when there is none with the key.
		''' </summary>
		Public Function GetTableNameAndSchema(ByVal TablePK As Integer) As String
			' Joins the two columns on the server, so schema "dbo" and name "Orders" come back as
			' "dbo.Orders".
			Dim command As New SqlCommand("SELECT tbl_schema + '.' + tbl_name FROM " & TableNameAndSchema & " WHERE tbl_pk = @tablePk")
			command.Parameters.Add("@tablePk", SqlDbType.Int).Value = TablePK
			' No row, or a result that is not a string, gives "".
			Return If(TryCast(ExecuteScalar(command), String), "")
		End Function

		''' <summary>
		''' The key of the database a table belongs to; 0 when there is none with the key.
		''' </summary>
		Public Function GetTableParentPK(ByVal TablePK As Integer) As Integer
			Dim command As New SqlCommand("SELECT tbl_db_pk FROM " & TableNameAndSchema & " WHERE tbl_pk = @tablePk")
			command.Parameters.Add("@tablePk", SqlDbType.Int).Value = TablePK
			' Nothing means no row matched, and DBNull means the row's tbl_db_pk is null; the next
			' line returns 0 for both.
			Dim value As Object = ExecuteScalar(command)
			' For example, a TablePK with no row returns 0, while a row whose tbl_db_pk is 7
			' returns 7.
			Return If(value Is Nothing OrElse value Is DBNull.Value, 0, CInt(value))
		End Function

		''' <summary>
		''' The number of tables of the database with the name and schema (any case).
		''' </summary>
		Public Function GetTableNameCount(ByVal DatabasePK As Integer, ByVal TableName As String, ByVal SchemaName As String) As Integer
			' UPPER on both sides makes the match case-insensitive whatever the column collation,
			' so "orders" with "DBO" counts a row holding "Orders" with "dbo".
			Dim command As New SqlCommand("SELECT COUNT(*) FROM " & TableNameAndSchema & " WHERE tbl_db_pk = @databasePk AND UPPER(tbl_name) = UPPER(@name) AND UPPER(tbl_schema) = UPPER(@schema)")
			command.Parameters.Add("@databasePk", SqlDbType.Int).Value = DatabasePK
			command.Parameters.Add("@name", SqlDbType.NVarChar, 128).Value = TableName
			command.Parameters.Add("@schema", SqlDbType.NVarChar, 128).Value = SchemaName
			' COUNT(*) returns one row even when nothing matches, so the result is 0 rather than
			' empty.
			Return CInt(ExecuteScalar(command))
		End Function

		''' <summary>
		''' True when the database has a table with the name, bare (any schema) or "schema.name" (any case).
		''' </summary>
		Public Function HasTable(ByVal DatabasePK As Integer, ByVal TableName As String) As Boolean
			' The second test compares "schema.name". "Sales.Orders" matches only schema Sales,
			' while "Orders" matches the first test in any schema.
			Dim command As New SqlCommand("SELECT COUNT(*) FROM " & TableNameAndSchema & " WHERE tbl_db_pk = @databasePk AND (UPPER(tbl_name) = UPPER(@name) OR UPPER(tbl_schema + '.' + tbl_name) = UPPER(@name))")
			command.Parameters.Add("@databasePk", SqlDbType.Int).Value = DatabasePK
			command.Parameters.Add("@name", SqlDbType.NVarChar, 128).Value = TableName
			' Any positive count is True, so tables with the same name in several schemas still
			' give True.
			Return CInt(ExecuteScalar(command)) > 0
		End Function

		''' <summary>
		''' The key of the database's table with the name among the rows held; 0 when none holds it.
		''' </summary>
		Public Function GetTablePK(ByVal DatabasePK As Integer, ByVal TableName As String) As Integer
			' Scans only the rows already loaded into CurrentDataTable and never queries the
			' database, so GetAll or GetAllByProfilePK must have filled it first.
			For Each row As DataRow In Me.CurrentDataTable.Rows
				' Deleted rows are skipped because reading the current values of a deleted DataRow
				' throws DeletedRowInaccessibleException. Schema is not compared, so with
				' "dbo.Orders" and "sales.Orders" loaded, the first in row order wins.
				If row.RowState <> DataRowState.Deleted AndAlso CInt(row("tbl_db_pk")) = DatabasePK AndAlso String.Equals(CStr(row("tbl_name")), TableName, StringComparison.OrdinalIgnoreCase) Then
					Return CInt(row("tbl_pk"))
				End If
			Next
			' Reached when no loaded row matches, including when the table is empty.
			Return 0
		End Function

		''' <summary>
		''' Makes current the row held for the database's table with the name and schema (any
		''' case). Returns False when no row holds it.
		''' </summary>
		Public Function MoveByTableNameAndSchema(ByVal DatabasePK As Integer, ByVal TableName As String, ByVal SchemaName As String) As Boolean
			' Builds a row filter for Seek over the loaded rows. Doubling single quotes keeps a
			' name such as O'Hara inside the literal as 'O''Hara'. DatabasePK is an integer, so it
			' needs no quoting.
			Return Me.Seek("tbl_db_pk = " & DatabasePK.ToString() & " AND tbl_name = '" & TableName.Replace("'", "''") & "' AND tbl_schema = '" & SchemaName.Replace("'", "''") & "'")
		End Function

#End Region

	End Class

End Namespace
