Imports System.ComponentModel
Imports System.Data.SqlClient
Imports VelmeNex.ZennoRia.DBEngine.SQL
Imports VelmeNex.ZennoRia.Security
Imports VelmeNex.ZennoRia.UI.Windows.Forms

Namespace Business

	''' <summary>
	''' Business object over dbo.DBEScripts in the "ZennoRia" database, keyed by sc_pk.
	''' </summary>
	Public Class DBEScriptsBO
		Inherits BusinessLayer

#Region "Create Table Schema Method"

		''' <summary>
		''' Builds a new array of nine DataColumn objects on each call. Names and order match
		''' AllFieldNames, _AllFieldsList and the typed properties, so adding or renaming a column
		''' means changing all of them together. sc_Type is declared Integer here even though its
		''' property exposes ScriptType, so the row holds the underlying integer and the property
		''' converts it on read.
		''' </summary>
		Protected Overrides Function CreateTableSchema() As DataColumn()
			Return New DataColumn() {New DataColumn("sc_pk", GetType(Integer)), _
									 New DataColumn("sc_dbe_pk", GetType(Integer)), _
									 New DataColumn("sc_db_ToExecuteOn", GetType(Integer)), _
									 New DataColumn("sc_Description", GetType(String)), _
									 New DataColumn("sc_Priority", GetType(Integer)), _
									 New DataColumn("sc_Sql", GetType(String)), _
									 New DataColumn("sc_Type", GetType(Integer)), _
									 New DataColumn("sc_Version", GetType(Integer)), _
									 New DataColumn("sc_CreatedAt", GetType(DateTime))}
		End Function

#End Region

		Private Components As System.ComponentModel.IContainer

		''' <summary>
		''' The base constructor runs first. InitializeComponent then links sc_dbe_pk to
		''' DBEProfileBO.dbe_pk as the parent relationship, marks sc_Description and sc_Sql as
		''' required, and sets update concurrency to None. Every instance built here gets those
		''' settings before any caller can use it.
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
		''' Components is disposed only when disposing is True, which is the explicit Dispose path.
		''' A finalizer call skips it. MyBase.Dispose runs in both cases so the base class can
		''' release whatever it holds.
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
			Dim sc_dbe_pkRel As New VelmeNex.ZennoRia.Business.BusinessParentRelationship()
			Dim RequiredField1 As New VelmeNex.ZennoRia.Business.RequiredField()
			Dim RequiredField2 As New VelmeNex.ZennoRia.Business.RequiredField()
			sc_dbe_pkRel.ForeignKeyField = New String() {"sc_dbe_pk"}
			sc_dbe_pkRel.ParentBusinessObjectType = "VelmeNex.ZennoRia.Business.DBEProfileBO"
			sc_dbe_pkRel.ParentPrimaryKeyField = New String() {"dbe_pk"}
			Me.ParentRelationship = sc_dbe_pkRel
			RequiredField1.FieldName = "sc_Description"
			RequiredField1.FieldType = System.Data.SqlDbType.Text
			RequiredField2.FieldName = "sc_Sql"
			RequiredField2.FieldType = System.Data.SqlDbType.Text
			Me.RequiredFields.AddRange(New VelmeNex.ZennoRia.Business.RequiredField() {RequiredField1, RequiredField2})
			Me.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.None
		End Sub

		''' <summary>
		''' Passes straight through to the base collection. The two attributes hide it from the
		''' property grid and from designer serialization, so the rules set in InitializeComponent
		''' are not written out a second time by the designer.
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
		''' A pass-through like RequiredFields, hidden from the designer so the relationship built
		''' in InitializeComponent is the only one assigned.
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
				' FillAllByProfile pastes this text directly into its SELECT, so the names must
				' stay bracketed and comma separated, with no trailing comma.
				Return "[sc_pk],[sc_dbe_pk],[sc_db_ToExecuteOn],[sc_Description],[sc_Priority],[sc_Sql],[sc_Type],[sc_Version],[sc_CreatedAt]"
			End Get
		End Property

#Region "Abstract method implementations"

		Public Overrides ReadOnly Property Database() As String
			Get
				Return "ZennoRia"
			End Get
		End Property

		''' <summary>
		''' Returns the one shared array rather than a copy. A caller that changes an element
		''' changes the key definition for every instance.
		''' </summary>
		Public Overrides ReadOnly Property PrimaryKeyFields() As String()
			Get
				Return _PrimaryKeyFields
			End Get
		End Property

		Public Overrides ReadOnly Property TableName() As String
			Get
				Return "DBEScripts"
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
		''' Narrows the field argument to this class's own enum, so a field from another business
		''' object's enum cannot be passed here by mistake.
		''' </summary>
		Protected Overloads Sub AddBrokenRule(ByVal Field As DBEScriptsBOFieldNames, ByVal ErrorMessage As String)
			MyBase.AddBrokenRule(Field, ErrorMessage)
		End Sub

		''' <summary>
		''' The same narrowing as AddBrokenRule, for messages looked up by key.
		''' </summary>
		Protected Overloads Sub AddBrokenRuleByKey(ByVal Field As DBEScriptsBOFieldNames, ByVal ErrorMessageKey As String)
			MyBase.AddBrokenRuleByKey(Field, ErrorMessageKey)
		End Sub

#End Region

#Region "Field Collection Properties..."

		''' <summary>
		''' Each property in this region returns one of the shared objects built in Shared Sub New.
		''' All instances therefore read the same list or dictionary.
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
		''' Holds sc_pk as the single key column. This class does not change it after
		''' initialization.
		''' </summary>
		Private Shared _PrimaryKeyFields As String() = {"sc_pk"}

#Region "Property Declarations..."

		''' <summary>
		''' Like every typed getter below, this casts the raw row value. A column that is still
		''' DBNull, such as in a new row before a value is assigned, makes CInt throw
		''' InvalidCastException instead of returning 0.
		''' </summary>
		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Primary Key"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property sc_pk() As Integer
			Get
				Return CInt(CurrentRow("sc_pk"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("sc_pk") = Value
			End Set
		End Property

		''' <summary>
		''' Holds the foreign key to the parent profile, tying it to dbe_pk through the relationship
		''' set in InitializeComponent. FillAllByProfile filters on this column.
		''' </summary>
		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Profile"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property sc_dbe_pk() As Integer
			Get
				Return CInt(CurrentRow("sc_dbe_pk"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("sc_dbe_pk") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Execute On Database"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property sc_db_ToExecuteOn() As Integer
			Get
				Return CInt(CurrentRow("sc_db_ToExecuteOn"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("sc_db_ToExecuteOn") = Value
			End Set
		End Property

		''' <summary>
		''' This field is required, registered with SqlDbType.Text. CStr throws on a DBNull value,
		''' so reading it before it is set fails.
		''' </summary>
		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Description"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property sc_Description() As String
			Get
				Return CStr(CurrentRow("sc_Description"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("sc_Description") = Value
			End Set
		End Property

		''' <summary>
		''' The second sort key in FillAllByProfile, applied after sc_Type. Among scripts of the
		''' same type, lower values come first.
		''' </summary>
		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Priority"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property sc_Priority() As Integer
			Get
				Return CInt(CurrentRow("sc_Priority"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("sc_Priority") = Value
			End Set
		End Property

		''' <summary>
		''' This field is required and registered like sc_Description. The script text itself is not
		''' examined anywhere in this class.
		''' </summary>
		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Script"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property sc_Sql() As String
			Get
				Return CStr(CurrentRow("sc_Sql"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("sc_Sql") = Value
			End Set
		End Property

		''' <summary>
		''' The row stores an Integer. CType converts it to ScriptType without checking that it is a
		''' defined member, so an unknown stored number comes back as an unnamed enum value. This is
		''' the first sort key in FillAllByProfile.
		''' </summary>
		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Script Type"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property sc_Type() As ScriptType
			Get
				Return CType(CurrentRow("sc_Type"), ScriptType)
			End Get
			Set(ByVal Value As ScriptType)
				CurrentRow("sc_Type") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Row Version"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property sc_Version() As Integer
			Get
				Return CInt(CurrentRow("sc_Version"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("sc_Version") = Value
			End Set
		End Property

		''' <summary>
		''' Filled with the local DateTime.Now when the SetDefaultValues event fires, so a new row
		''' has a value here before any caller assigns one.
		''' </summary>
		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Created"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property sc_CreatedAt() As DateTime
			Get
				Return CDate(CurrentRow("sc_CreatedAt"))
			End Get
			Set(ByVal Value As DateTime)
				CurrentRow("sc_CreatedAt") = Value
			End Set
		End Property

#End Region

#Region "DBEScriptsBO Enum..."

		''' <summary>
		''' Implicit numbering gives the columns 0 through 8 in schema order and CUSTOM_FIELD the
		''' value 9. CUSTOM_FIELD has no column, so FieldDescriptor falls to Case Else and throws
		''' for it.
		''' </summary>
		Enum DBEScriptsBOFieldNames
			sc_pk
			sc_dbe_pk
			sc_db_ToExecuteOn
			sc_Description
			sc_Priority
			sc_Sql
			sc_Type
			sc_Version
			sc_CreatedAt
			CUSTOM_FIELD
		End Enum

		''' <summary>
		''' Returns the enum type. This lets the base class work with field names through
		''' DBEScriptsBOFieldNames rather than a type of its own.
		''' </summary>
		Public Overrides Function GetFieldEnumType() As System.Type
			Return GetType(DBEScriptsBOFieldNames)
		End Function

#End Region

#Region "ICustomTypeDescriptor..."

		''' <summary>
		''' Wraps the security check arguments in the generic type keyed by this class's enum.
		''' OnCheckFieldSecurity relies on this: it casts back with DirectCast, which throws
		''' InvalidCastException for an argument object created anywhere else.
		''' </summary>
		Protected Overrides Function CreateNewFieldSecurityEventArgs(ByVal Field As [Enum], ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As PermissionInfo) As CheckFieldSecurityEventArgsBase
			Return New CheckFieldSecurityEventArgs(Of DBEScriptsBOFieldNames)(Field, CustomField, PermissionKey, Perm)
		End Function

		''' <summary>
		''' Shadows the base event of the same name with one whose arguments carry
		''' DBEScriptsBOFieldNames. Handlers must attach to this typed event to receive what
		''' OnCheckFieldSecurity raises.
		''' </summary>
		Shadows Event CheckFieldSecurity(ByVal sender As Object, ByVal e As CheckFieldSecurityEventArgs(Of DBEScriptsBOFieldNames))

		Protected Overrides Sub OnCheckFieldSecurity(ByVal e As CheckFieldSecurityEventArgsBase)
			RaiseEvent CheckFieldSecurity(Me, DirectCast(e, CheckFieldSecurityEventArgs(Of DBEScriptsBOFieldNames)))
		End Sub

		''' <summary>
		''' One instance per real column, held in _PropertyDescriptors. Reads and writes go through
		''' the typed properties, so their casts and conversions apply to data binding as well.
		''' </summary>
		Private Class FieldDescriptor
			Inherits FieldPropertyDescriptor(Of DBEScriptsBOFieldNames)

			Private Shared _ComponentType As Type = GetType(DBEScriptsBO)

			Public Sub New(ByVal [field] As DBEScriptsBOFieldNames, ByVal fieldType As Type)
				MyBase.New([field], fieldType)
			End Sub

			Public Overrides ReadOnly Property ComponentType() As System.Type
				Get
					Return _ComponentType
				End Get
			End Property

			''' <summary>
			''' DirectCast throws InvalidCastException if component is not a DBEScriptsBO. sc_Type
			''' comes back as a boxed ScriptType rather than the stored integer.
			''' </summary>
			Public Overrides Function GetValue(ByVal component As Object) As Object
				Select Case Field
					Case DBEScriptsBOFieldNames.sc_pk
						Return DirectCast(component, DBEScriptsBO).sc_pk
					Case DBEScriptsBOFieldNames.sc_dbe_pk
						Return DirectCast(component, DBEScriptsBO).sc_dbe_pk
					Case DBEScriptsBOFieldNames.sc_db_ToExecuteOn
						Return DirectCast(component, DBEScriptsBO).sc_db_ToExecuteOn
					Case DBEScriptsBOFieldNames.sc_Description
						Return DirectCast(component, DBEScriptsBO).sc_Description
					Case DBEScriptsBOFieldNames.sc_Priority
						Return DirectCast(component, DBEScriptsBO).sc_Priority
					Case DBEScriptsBOFieldNames.sc_Sql
						Return DirectCast(component, DBEScriptsBO).sc_Sql
					Case DBEScriptsBOFieldNames.sc_Type
						Return DirectCast(component, DBEScriptsBO).sc_Type
					Case DBEScriptsBOFieldNames.sc_Version
						Return DirectCast(component, DBEScriptsBO).sc_Version
					Case DBEScriptsBOFieldNames.sc_CreatedAt
						Return DirectCast(component, DBEScriptsBO).sc_CreatedAt
					Case Else
						Throw New BusinessLayerException("Field not supported.")
				End Select
			End Function

			''' <summary>
			''' Converts the incoming object before assigning it. For example, the string "5" for
			''' sc_Priority becomes 5 through CInt, and Nothing becomes 0 for the integer fields and
			''' DateTime.MinValue for sc_CreatedAt through CDate.
			''' </summary>
			Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
				Select Case Field
					Case DBEScriptsBOFieldNames.sc_pk
						DirectCast(component, DBEScriptsBO).sc_pk = CInt(value)
					Case DBEScriptsBOFieldNames.sc_dbe_pk
						DirectCast(component, DBEScriptsBO).sc_dbe_pk = CInt(value)
					Case DBEScriptsBOFieldNames.sc_db_ToExecuteOn
						DirectCast(component, DBEScriptsBO).sc_db_ToExecuteOn = CInt(value)
					Case DBEScriptsBOFieldNames.sc_Description
						DirectCast(component, DBEScriptsBO).sc_Description = CStr(value)
					Case DBEScriptsBOFieldNames.sc_Priority
						DirectCast(component, DBEScriptsBO).sc_Priority = CInt(value)
					Case DBEScriptsBOFieldNames.sc_Sql
						DirectCast(component, DBEScriptsBO).sc_Sql = CStr(value)
					Case DBEScriptsBOFieldNames.sc_Type
						DirectCast(component, DBEScriptsBO).sc_Type = CType(value, ScriptType)
					Case DBEScriptsBOFieldNames.sc_Version
						DirectCast(component, DBEScriptsBO).sc_Version = CInt(value)
					Case DBEScriptsBOFieldNames.sc_CreatedAt
						DirectCast(component, DBEScriptsBO).sc_CreatedAt = CDate(value)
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
		''' Runs once, before the first use of the class, and builds every shared metadata table
		''' keyed by the exact column names. The capacities are 9, except _FieldEnums, which uses 10
		''' because it also holds CUSTOM_FIELD. Dictionary.Add throws ArgumentException on a
		''' repeated name, so a duplicated entry stops the type from initializing.
		''' </summary>
		Shared Sub New()
			_PropertyDescriptors = New PropertyDescriptorDictionary(9)
			_PropertyDescriptors.Add("sc_pk", New FieldDescriptor(DBEScriptsBOFieldNames.sc_pk, GetType(Integer)))
			_PropertyDescriptors.Add("sc_dbe_pk", New FieldDescriptor(DBEScriptsBOFieldNames.sc_dbe_pk, GetType(Integer)))
			_PropertyDescriptors.Add("sc_db_ToExecuteOn", New FieldDescriptor(DBEScriptsBOFieldNames.sc_db_ToExecuteOn, GetType(Integer)))
			_PropertyDescriptors.Add("sc_Description", New FieldDescriptor(DBEScriptsBOFieldNames.sc_Description, GetType(String)))
			_PropertyDescriptors.Add("sc_Priority", New FieldDescriptor(DBEScriptsBOFieldNames.sc_Priority, GetType(Integer)))
			_PropertyDescriptors.Add("sc_Sql", New FieldDescriptor(DBEScriptsBOFieldNames.sc_Sql, GetType(String)))
			_PropertyDescriptors.Add("sc_Type", New FieldDescriptor(DBEScriptsBOFieldNames.sc_Type, GetType(ScriptType)))
			_PropertyDescriptors.Add("sc_Version", New FieldDescriptor(DBEScriptsBOFieldNames.sc_Version, GetType(Integer)))
			_PropertyDescriptors.Add("sc_CreatedAt", New FieldDescriptor(DBEScriptsBOFieldNames.sc_CreatedAt, GetType(DateTime)))

			_AllFieldsList = New List(Of String)(9)
			_AllFieldsList.Add("sc_pk")
			_AllFieldsList.Add("sc_dbe_pk")
			_AllFieldsList.Add("sc_db_ToExecuteOn")
			_AllFieldsList.Add("sc_Description")
			_AllFieldsList.Add("sc_Priority")
			_AllFieldsList.Add("sc_Sql")
			_AllFieldsList.Add("sc_Type")
			_AllFieldsList.Add("sc_Version")
			_AllFieldsList.Add("sc_CreatedAt")

			_FieldDbTypes = New Dictionary(Of String, DbType)(9)
			_FieldDbTypes.Add("sc_pk", DbType.Int32)
			_FieldDbTypes.Add("sc_dbe_pk", DbType.Int32)
			_FieldDbTypes.Add("sc_db_ToExecuteOn", DbType.Int32)
			_FieldDbTypes.Add("sc_Description", DbType.String)
			_FieldDbTypes.Add("sc_Priority", DbType.Int32)
			_FieldDbTypes.Add("sc_Sql", DbType.String)
			_FieldDbTypes.Add("sc_Type", DbType.Int32)
			_FieldDbTypes.Add("sc_Version", DbType.Int32)
			_FieldDbTypes.Add("sc_CreatedAt", DbType.DateTime)

			' This is the only table that includes CUSTOM_FIELD, mapping the name to its enum
			' value even though no column carries it.
			_FieldEnums = New BusinessLayerFieldEnumDictionary(10)
			_FieldEnums.Add("sc_pk", DBEScriptsBOFieldNames.sc_pk)
			_FieldEnums.Add("sc_dbe_pk", DBEScriptsBOFieldNames.sc_dbe_pk)
			_FieldEnums.Add("sc_db_ToExecuteOn", DBEScriptsBOFieldNames.sc_db_ToExecuteOn)
			_FieldEnums.Add("sc_Description", DBEScriptsBOFieldNames.sc_Description)
			_FieldEnums.Add("sc_Priority", DBEScriptsBOFieldNames.sc_Priority)
			_FieldEnums.Add("sc_Sql", DBEScriptsBOFieldNames.sc_Sql)
			_FieldEnums.Add("sc_Type", DBEScriptsBOFieldNames.sc_Type)
			_FieldEnums.Add("sc_Version", DBEScriptsBOFieldNames.sc_Version)
			_FieldEnums.Add("sc_CreatedAt", DBEScriptsBOFieldNames.sc_CreatedAt)
			_FieldEnums.Add("CUSTOM_FIELD", DBEScriptsBOFieldNames.CUSTOM_FIELD)

			' The lengths are 4 for each integer column, 8 for sc_CreatedAt, and -1 for both
			' string columns. Change the matching entry whenever a column's type changes.
			_FieldLengths = New Dictionary(Of String, Int32)(9)
			_FieldLengths.Add("sc_pk", 4)
			_FieldLengths.Add("sc_dbe_pk", 4)
			_FieldLengths.Add("sc_db_ToExecuteOn", 4)
			_FieldLengths.Add("sc_Description", -1)
			_FieldLengths.Add("sc_Priority", 4)
			_FieldLengths.Add("sc_Sql", -1)
			_FieldLengths.Add("sc_Type", 4)
			_FieldLengths.Add("sc_Version", 4)
			_FieldLengths.Add("sc_CreatedAt", 8)

			' Every integer column uses one code, both string columns use another, and
			' sc_CreatedAt a third. The entries follow the same per-column grouping as
			' _FieldDbTypes.
			_FieldNativeDbTypes = New Dictionary(Of String, Int32)(9)
			_FieldNativeDbTypes.Add("sc_pk", 8)
			_FieldNativeDbTypes.Add("sc_dbe_pk", 8)
			_FieldNativeDbTypes.Add("sc_db_ToExecuteOn", 8)
			_FieldNativeDbTypes.Add("sc_Description", 12)
			_FieldNativeDbTypes.Add("sc_Priority", 8)
			_FieldNativeDbTypes.Add("sc_Sql", 12)
			_FieldNativeDbTypes.Add("sc_Type", 8)
			_FieldNativeDbTypes.Add("sc_Version", 8)
			_FieldNativeDbTypes.Add("sc_CreatedAt", 4)

			' Built empty with capacity 0, so no field in this object has a permission key.
			_FieldPermissionKeys = New Dictionary(Of String, String)(0)
		End Sub

#Region "Custom Methods"

		''' <summary>
		''' Handles the base class's SetDefaultValues event. It only stamps the creation time and
		''' leaves every other column untouched.
		''' </summary>
		Private Sub DBEScriptsBO_SetDefaultValues() Handles Me.SetDefaultValues
			Me.sc_CreatedAt = DateTime.Now
		End Sub

		''' <summary>
		''' Fills the scripts of a profile, by type and priority.
		''' </summary>
		Public Sub FillAllByProfile(ByVal ProfilePK As Int32)
			' Only class constants are concatenated into the text; the profile key travels as a
			' parameter. Sorting by sc_pk last makes ties deterministic. For example, rows (type
			' 1, priority 5, pk 3), (type 0, priority 9, pk 7) and (type 1, priority 5, pk 2) come
			' back in the order pk 7, pk 2, pk 3.
			Dim command As New SqlCommand("SELECT " & AllFieldNames & " FROM " & TableNameAndSchema & " WHERE sc_dbe_pk = @profilePk ORDER BY sc_Type, sc_Priority, sc_pk")
			' Typed SqlDbType.Int to match the Int32 key. A profile with no scripts matches
			' nothing and the query returns no rows.
			command.Parameters.Add("@profilePk", SqlDbType.Int).Value = ProfilePK
			' Hands the finished command to FillDataTable from the base class to load the rows.
			FillDataTable(command)
		End Sub

#End Region

	End Class

End Namespace
