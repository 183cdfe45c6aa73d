Imports System.ComponentModel
Imports System.Data.SqlClient
Imports VelmeNex.ZennoRia.DBEngine.SQL
Imports VelmeNex.ZennoRia.Security
Imports VelmeNex.ZennoRia.UI.Windows.Forms

Namespace Business

	''' <summary>
	''' Business object over dbo.DBETriggers in the "ZennoRia" database, keyed by tr_pk.
	''' </summary>
	Public Class DBETriggersBO
		Inherits BusinessLayer

#Region "Create Table Schema Method"

		''' <summary>
		''' Builds the in-memory columns for one DBETriggers row. Each name here is the key the
		''' typed properties pass to CurrentRow, and each .NET type matches the CInt, CStr or CDate
		''' conversion its property applies, so renaming or retyping a column means changing both
		''' places as well as AllFieldNames.
		''' </summary>
		Protected Overrides Function CreateTableSchema() As DataColumn()
			Return New DataColumn() {New DataColumn("tr_pk", GetType(Integer)), _
									 New DataColumn("tr_tbl_pk", GetType(Integer)), _
									 New DataColumn("tr_Name", GetType(String)), _
									 New DataColumn("tr_Description", GetType(String)), _
									 New DataColumn("tr_ProcedureCode", GetType(String)), _
									 New DataColumn("tr_PreCreate", GetType(String)), _
									 New DataColumn("tr_Version", GetType(Integer)), _
									 New DataColumn("tr_CreatedAt", GetType(DateTime))}
		End Function

#End Region

		''' <summary>
		''' Released in Dispose only when it is not Nothing; neither constructor nor
		''' InitializeComponent assigns it.
		''' </summary>
		Private Components As System.ComponentModel.IContainer

		''' <summary>
		''' Runs the base constructor first, then InitializeComponent, which sets the parent link,
		''' the required tr_Name rule and the concurrency option.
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
			' Registers this component with the container before any setup runs; a Nothing
			' Container throws NullReferenceException here, so InitializeComponent is never
			' reached.
			Container.Add(Me)
			InitializeComponent()
		End Sub

		''' <summary>
		''' Dispose pattern: the container is released only on an explicit Dispose (disposing True),
		''' not from a finalizer, while the base call runs in both cases so the base class can
		''' release its own resources.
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
			Dim tr_tbl_pkRel As New VelmeNex.ZennoRia.Business.BusinessParentRelationship()
			Dim RequiredField1 As New VelmeNex.ZennoRia.Business.RequiredField()
			tr_tbl_pkRel.ForeignKeyField = New String() {"tr_tbl_pk"}
			tr_tbl_pkRel.ParentBusinessObjectType = "VelmeNex.ZennoRia.Business.DBETablesBO"
			tr_tbl_pkRel.ParentPrimaryKeyField = New String() {"tbl_pk"}
			Me.ParentRelationship = tr_tbl_pkRel
			RequiredField1.FieldName = "tr_Name"
			RequiredField1.FieldType = System.Data.SqlDbType.Text
			Me.RequiredFields.AddRange(New VelmeNex.ZennoRia.Business.RequiredField() {RequiredField1})
			Me.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.None
		End Sub

		''' <summary>
		''' Hidden from the property grid and from designer serialization because
		''' InitializeComponent already fills the collection in code; the override only forwards to
		''' the base storage.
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
		''' Forwards to the base like RequiredFields; the value is the link set in
		''' InitializeComponent from tr_tbl_pk to tbl_pk of DBETablesBO.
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
				' Brackets quote each name as a SQL Server identifier; GetAll places this string
				' straight into its SELECT, so the order here is the column order of the result
				' set.
				Return "[tr_pk],[tr_tbl_pk],[tr_Name],[tr_Description],[tr_ProcedureCode],[tr_PreCreate],[tr_Version],[tr_CreatedAt]"
			End Get
		End Property

#Region "Abstract method implementations"

		''' <summary>
		''' A fixed database name, the same for every instance.
		''' </summary>
		Public Overrides ReadOnly Property Database() As String
			Get
				Return "ZennoRia"
			End Get
		End Property

		''' <summary>
		''' A single-column key, tr_pk; every instance returns the same shared array.
		''' </summary>
		Public Overrides ReadOnly Property PrimaryKeyFields() As String()
			Get
				Return _PrimaryKeyFields
			End Get
		End Property

		Public Overrides ReadOnly Property TableName() As String
			Get
				Return "DBETriggers"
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
		''' Typed overload so code in this class names a field by its enum member rather than a bare
		''' [Enum]; it forwards unchanged to the base method.
		''' </summary>
		Protected Overloads Sub AddBrokenRule(ByVal Field As DBETriggersBOFieldNames, ByVal ErrorMessage As String)
			MyBase.AddBrokenRule(Field, ErrorMessage)
		End Sub

		''' <summary>
		''' Same as AddBrokenRule but passes a message key instead of the message text.
		''' </summary>
		Protected Overloads Sub AddBrokenRuleByKey(ByVal Field As DBETriggersBOFieldNames, ByVal ErrorMessageKey As String)
			MyBase.AddBrokenRuleByKey(Field, ErrorMessageKey)
		End Sub

#End Region

#Region "Field Collection Properties..."

		''' <summary>
		''' This and the following field-collection properties return shared metadata built once in
		''' the shared constructor, so all instances see the same list and dictionaries.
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
		''' Returns a shared flag that starts False; nothing in this class changes it.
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

		Private Shared _PrimaryKeyFields As String() = {"tr_pk"}

#Region "Property Declarations..."

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Primary Key"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property tr_pk() As Integer
			Get
				' CInt throws InvalidCastException if the stored value is DBNull, so read this
				' only once the row holds a value; the same holds for every typed getter below,
				' CStr and CDate included.
				Return CInt(CurrentRow("tr_pk"))
			End Get
			Set(ByVal Value As Integer)
				' Setters write straight into the current row; no check on the value is made in
				' this class.
				CurrentRow("tr_pk") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Table"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property tr_tbl_pk() As Integer
			Get
				' Foreign key matched to tbl_pk of DBETablesBO through the parent relationship set
				' in InitializeComponent.
				Return CInt(CurrentRow("tr_tbl_pk"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("tr_tbl_pk") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Trigger Name"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property tr_Name() As String
			Get
				' tr_Name is the one required field and FieldLengths records 128 for it, but this
				' setter enforces neither.
				Return CStr(CurrentRow("tr_Name"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("tr_Name") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Description"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property tr_Description() As String
			Get
				Return CStr(CurrentRow("tr_Description"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("tr_Description") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Trigger Code"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property tr_ProcedureCode() As String
			Get
				' FieldLengths records -1 for this and the other two long text columns, unlike the
				' 128 of tr_Name.
				Return CStr(CurrentRow("tr_ProcedureCode"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("tr_ProcedureCode") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Pre-Create Script"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property tr_PreCreate() As String
			Get
				Return CStr(CurrentRow("tr_PreCreate"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("tr_PreCreate") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Row Version"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property tr_Version() As Integer
			Get
				Return CInt(CurrentRow("tr_Version"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("tr_Version") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Created"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property tr_CreatedAt() As DateTime
			Get
				' Given a local-time value by the SetDefaultValues handler at the end of this
				' class.
				Return CDate(CurrentRow("tr_CreatedAt"))
			End Get
			Set(ByVal Value As DateTime)
				CurrentRow("tr_CreatedAt") = Value
			End Set
		End Property

#End Region

#Region "DBETriggersBO Enum..."

		''' <summary>
		''' Members follow the column order of CreateTableSchema and AllFieldNames; CUSTOM_FIELD has
		''' no column, property or descriptor, so GetValue and SetValue reject it with a
		''' BusinessLayerException.
		''' </summary>
		Enum DBETriggersBOFieldNames
			tr_pk
			tr_tbl_pk
			tr_Name
			tr_Description
			tr_ProcedureCode
			tr_PreCreate
			tr_Version
			tr_CreatedAt
			CUSTOM_FIELD
		End Enum

		''' <summary>
		''' Returns the enum whose members name this object's fields, matching the keys of
		''' FieldEnums.
		''' </summary>
		Public Overrides Function GetFieldEnumType() As System.Type
			Return GetType(DBETriggersBOFieldNames)
		End Function

#End Region

#Region "ICustomTypeDescriptor..."

		''' <summary>
		''' Factory for the typed event args; OnCheckFieldSecurity casts back to
		''' CheckFieldSecurityEventArgs(Of DBETriggersBOFieldNames), so args passed to it must come
		''' from here or the DirectCast throws InvalidCastException.
		''' </summary>
		Protected Overrides Function CreateNewFieldSecurityEventArgs(ByVal Field As [Enum], ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As PermissionInfo) As CheckFieldSecurityEventArgsBase
			Return New CheckFieldSecurityEventArgs(Of DBETriggersBOFieldNames)(Field, CustomField, PermissionKey, Perm)
		End Function

		''' <summary>
		''' Shadows hides the base event with a typed one; handlers must attach through a
		''' DBETriggersBO reference to receive it.
		''' </summary>
		Shadows Event CheckFieldSecurity(ByVal sender As Object, ByVal e As CheckFieldSecurityEventArgs(Of DBETriggersBOFieldNames))

		Protected Overrides Sub OnCheckFieldSecurity(ByVal e As CheckFieldSecurityEventArgsBase)
			RaiseEvent CheckFieldSecurity(Me, DirectCast(e, CheckFieldSecurityEventArgs(Of DBETriggersBOFieldNames)))
		End Sub

		''' <summary>
		''' Property descriptor for one field, created only in the shared constructor, one per
		''' column; reads and writes go through the typed properties, so the DBNull and conversion
		''' rules apply there too.
		''' </summary>
		Private Class FieldDescriptor
			Inherits FieldPropertyDescriptor(Of DBETriggersBOFieldNames)

			''' <summary>
			''' One Type value shared by all descriptors, returned as ComponentType.
			''' </summary>
			Private Shared _ComponentType As Type = GetType(DBETriggersBO)

			Public Sub New(ByVal [field] As DBETriggersBOFieldNames, ByVal fieldType As Type)
				MyBase.New([field], fieldType)
			End Sub

			Public Overrides ReadOnly Property ComponentType() As System.Type
				Get
					Return _ComponentType
				End Get
			End Property

			''' <summary>
			''' Dispatches on the enum member given at construction and returns the property value
			''' boxed; DirectCast throws InvalidCastException when component is not a DBETriggersBO.
			''' </summary>
			Public Overrides Function GetValue(ByVal component As Object) As Object
				Select Case Field
					Case DBETriggersBOFieldNames.tr_pk
						Return DirectCast(component, DBETriggersBO).tr_pk
					Case DBETriggersBOFieldNames.tr_tbl_pk
						Return DirectCast(component, DBETriggersBO).tr_tbl_pk
					Case DBETriggersBOFieldNames.tr_Name
						Return DirectCast(component, DBETriggersBO).tr_Name
					Case DBETriggersBOFieldNames.tr_Description
						Return DirectCast(component, DBETriggersBO).tr_Description
					Case DBETriggersBOFieldNames.tr_ProcedureCode
						Return DirectCast(component, DBETriggersBO).tr_ProcedureCode
					Case DBETriggersBOFieldNames.tr_PreCreate
						Return DirectCast(component, DBETriggersBO).tr_PreCreate
					Case DBETriggersBOFieldNames.tr_Version
						Return DirectCast(component, DBETriggersBO).tr_Version
					Case DBETriggersBOFieldNames.tr_CreatedAt
						Return DirectCast(component, DBETriggersBO).tr_CreatedAt
					Case Else
						Throw New BusinessLayerException("Field not supported.")
				End Select
			End Function

			''' <summary>
			''' Converts the incoming object with VB rules before calling the setter: "42" becomes
			''' 42 through CInt, Nothing becomes 0 for integer fields and Nothing for strings, and
			''' text such as "abc" throws InvalidCastException.
			''' </summary>
			Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
				Select Case Field
					Case DBETriggersBOFieldNames.tr_pk
						DirectCast(component, DBETriggersBO).tr_pk = CInt(value)
					Case DBETriggersBOFieldNames.tr_tbl_pk
						DirectCast(component, DBETriggersBO).tr_tbl_pk = CInt(value)
					Case DBETriggersBOFieldNames.tr_Name
						DirectCast(component, DBETriggersBO).tr_Name = CStr(value)
					Case DBETriggersBOFieldNames.tr_Description
						DirectCast(component, DBETriggersBO).tr_Description = CStr(value)
					Case DBETriggersBOFieldNames.tr_ProcedureCode
						DirectCast(component, DBETriggersBO).tr_ProcedureCode = CStr(value)
					Case DBETriggersBOFieldNames.tr_PreCreate
						DirectCast(component, DBETriggersBO).tr_PreCreate = CStr(value)
					Case DBETriggersBOFieldNames.tr_Version
						DirectCast(component, DBETriggersBO).tr_Version = CInt(value)
					Case DBETriggersBOFieldNames.tr_CreatedAt
						DirectCast(component, DBETriggersBO).tr_CreatedAt = CDate(value)
					Case Else
						Throw New BusinessLayerException("Field not supported.")
				End Select
			End Sub

		End Class

#End Region

		''' <summary>
		''' Shared metadata, filled once by the shared constructor before the class is first used.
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
		''' Runs once, before the first instance or shared member is used. Every map is keyed by
		''' column name and Dictionary.Add throws ArgumentException on a repeated key, so each name
		''' may appear once per map.
		''' </summary>
		Shared Sub New()
			' Capacity 8, one descriptor per column; CUSTOM_FIELD gets none.
			_PropertyDescriptors = New PropertyDescriptorDictionary(8)
			_PropertyDescriptors.Add("tr_pk", New FieldDescriptor(DBETriggersBOFieldNames.tr_pk, GetType(Integer)))
			_PropertyDescriptors.Add("tr_tbl_pk", New FieldDescriptor(DBETriggersBOFieldNames.tr_tbl_pk, GetType(Integer)))
			_PropertyDescriptors.Add("tr_Name", New FieldDescriptor(DBETriggersBOFieldNames.tr_Name, GetType(String)))
			_PropertyDescriptors.Add("tr_Description", New FieldDescriptor(DBETriggersBOFieldNames.tr_Description, GetType(String)))
			_PropertyDescriptors.Add("tr_ProcedureCode", New FieldDescriptor(DBETriggersBOFieldNames.tr_ProcedureCode, GetType(String)))
			_PropertyDescriptors.Add("tr_PreCreate", New FieldDescriptor(DBETriggersBOFieldNames.tr_PreCreate, GetType(String)))
			_PropertyDescriptors.Add("tr_Version", New FieldDescriptor(DBETriggersBOFieldNames.tr_Version, GetType(Integer)))
			_PropertyDescriptors.Add("tr_CreatedAt", New FieldDescriptor(DBETriggersBOFieldNames.tr_CreatedAt, GetType(DateTime)))

			_AllFieldsList = New List(Of String)(8)
			_AllFieldsList.Add("tr_pk")
			_AllFieldsList.Add("tr_tbl_pk")
			_AllFieldsList.Add("tr_Name")
			_AllFieldsList.Add("tr_Description")
			_AllFieldsList.Add("tr_ProcedureCode")
			_AllFieldsList.Add("tr_PreCreate")
			_AllFieldsList.Add("tr_Version")
			_AllFieldsList.Add("tr_CreatedAt")

			_FieldDbTypes = New Dictionary(Of String, DbType)(8)
			_FieldDbTypes.Add("tr_pk", DbType.Int32)
			_FieldDbTypes.Add("tr_tbl_pk", DbType.Int32)
			_FieldDbTypes.Add("tr_Name", DbType.String)
			_FieldDbTypes.Add("tr_Description", DbType.String)
			_FieldDbTypes.Add("tr_ProcedureCode", DbType.String)
			_FieldDbTypes.Add("tr_PreCreate", DbType.String)
			_FieldDbTypes.Add("tr_Version", DbType.Int32)
			_FieldDbTypes.Add("tr_CreatedAt", DbType.DateTime)

			' Capacity 9, the eight columns plus CUSTOM_FIELD, so this is the only map that
			' resolves that name.
			_FieldEnums = New BusinessLayerFieldEnumDictionary(9)
			_FieldEnums.Add("tr_pk", DBETriggersBOFieldNames.tr_pk)
			_FieldEnums.Add("tr_tbl_pk", DBETriggersBOFieldNames.tr_tbl_pk)
			_FieldEnums.Add("tr_Name", DBETriggersBOFieldNames.tr_Name)
			_FieldEnums.Add("tr_Description", DBETriggersBOFieldNames.tr_Description)
			_FieldEnums.Add("tr_ProcedureCode", DBETriggersBOFieldNames.tr_ProcedureCode)
			_FieldEnums.Add("tr_PreCreate", DBETriggersBOFieldNames.tr_PreCreate)
			_FieldEnums.Add("tr_Version", DBETriggersBOFieldNames.tr_Version)
			_FieldEnums.Add("tr_CreatedAt", DBETriggersBOFieldNames.tr_CreatedAt)
			_FieldEnums.Add("CUSTOM_FIELD", DBETriggersBOFieldNames.CUSTOM_FIELD)

			' 4 goes with the integer columns, 8 with tr_CreatedAt, 128 with tr_Name and -1 with
			' the three long text columns.
			_FieldLengths = New Dictionary(Of String, Int32)(8)
			_FieldLengths.Add("tr_pk", 4)
			_FieldLengths.Add("tr_tbl_pk", 4)
			_FieldLengths.Add("tr_Name", 128)
			_FieldLengths.Add("tr_Description", -1)
			_FieldLengths.Add("tr_ProcedureCode", -1)
			_FieldLengths.Add("tr_PreCreate", -1)
			_FieldLengths.Add("tr_Version", 4)
			_FieldLengths.Add("tr_CreatedAt", 8)

			' Numeric codes kept per column: the integer columns share one code, the text columns
			' another, and tr_CreatedAt has its own.
			_FieldNativeDbTypes = New Dictionary(Of String, Int32)(8)
			_FieldNativeDbTypes.Add("tr_pk", 8)
			_FieldNativeDbTypes.Add("tr_tbl_pk", 8)
			_FieldNativeDbTypes.Add("tr_Name", 12)
			_FieldNativeDbTypes.Add("tr_Description", 12)
			_FieldNativeDbTypes.Add("tr_ProcedureCode", 12)
			_FieldNativeDbTypes.Add("tr_PreCreate", 12)
			_FieldNativeDbTypes.Add("tr_Version", 8)
			_FieldNativeDbTypes.Add("tr_CreatedAt", 4)

			' Created empty, so no field of this class carries a permission key.
			_FieldPermissionKeys = New Dictionary(Of String, String)(0)
		End Sub

#Region "Custom Methods"

		''' <summary>
		''' Handles the base SetDefaultValues event; only the creation timestamp gets a default,
		''' taken in local time from DateTime.Now.
		''' </summary>
		Private Sub DBETriggersBO_SetDefaultValues() Handles Me.SetDefaultValues
			Me.tr_CreatedAt = DateTime.Now
		End Sub

		''' <summary>
		''' Fills the triggers of a table, by name.
		''' </summary>
		Public Sub GetAll(ByVal TablePK As Int32)
			' Filters on tr_tbl_pk and sorts by tr_Name: with TablePK 5 the query returns every
			' trigger whose tr_tbl_pk is 5, in name order, and no rows when that table has none.
			Dim command As New SqlCommand("SELECT " & AllFieldNames & " FROM " & TableNameAndSchema & " WHERE tr_tbl_pk = @tablePk ORDER BY tr_Name")
			' The key is bound as an Int parameter rather than concatenated into the SQL text.
			command.Parameters.Add("@tablePk", SqlDbType.Int).Value = TablePK
			' The command has no connection of its own; it is passed as built to the base
			' FillDataTable.
			FillDataTable(command)
		End Sub

#End Region

	End Class

End Namespace
