Imports System.ComponentModel
Imports System.Data.SqlClient
Imports VelmeNex.ZennoRia.DBEngine.SQL
Imports VelmeNex.ZennoRia.Security
Imports VelmeNex.ZennoRia.UI.Windows.Forms

Namespace Business

	''' <summary>
	''' Business object over dbo.DBEDeploymentData in the "ZennoRia" database, keyed by dd_pk.
	''' </summary>
	Public Class DBEDeploymentDataBO
		Inherits BusinessLayer

#Region "Create Table Schema Method"

		''' <summary>
		''' Column order here matches AllFieldNames, the field enum and the maps in Shared Sub New,
		''' so adding or renaming a column means changing all of them together. dd_type,
		''' dd_mergetype and dd_childlevels are stored as Integer columns, and their properties turn
		''' them into enums with CType.
		''' </summary>
		Protected Overrides Function CreateTableSchema() As DataColumn()
			Return New DataColumn() {New DataColumn("dd_pk", GetType(Integer)), _
									 New DataColumn("dd_dbe_pk", GetType(Integer)), _
									 New DataColumn("dd_database", GetType(Integer)), _
									 New DataColumn("dd_table", GetType(Integer)), _
									 New DataColumn("dd_name", GetType(String)), _
									 New DataColumn("dd_desc", GetType(String)), _
									 New DataColumn("dd_type", GetType(Integer)), _
									 New DataColumn("dd_serverorfilename", GetType(String)), _
									 New DataColumn("dd_sourcedatabase", GetType(String)), _
									 New DataColumn("dd_windowsauth", GetType(Boolean)), _
									 New DataColumn("dd_username", GetType(String)), _
									 New DataColumn("dd_password", GetType(String)), _
									 New DataColumn("dd_selectioncriteria", GetType(String)), _
									 New DataColumn("dd_mergetype", GetType(Integer)), _
									 New DataColumn("dd_fld_IfExistsField", GetType(Integer)), _
									 New DataColumn("dd_childlevels", GetType(Integer)), _
									 New DataColumn("dd_created", GetType(DateTime))}
		End Function

#End Region

		''' <summary>
		''' Dispose disposes this container only when it is not Nothing, and InitializeComponent
		''' never assigns it.
		''' </summary>
		Private Components As System.ComponentModel.IContainer

		''' <summary>
		''' The base constructor runs first and InitializeComponent runs after it.
		''' InitializeComponent sets the parent relationship to DBEProfileBO through dd_dbe_pk,
		''' makes dd_name required and turns off update concurrency checks.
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
		''' disposing is True only on an explicit Dispose call, so Components is released only then
		''' and never on the finalizer path.
		''' </summary>
		Protected Overrides Sub Dispose(ByVal disposing As Boolean)
			If disposing Then
				If Not Components Is Nothing Then
					Components.Dispose()
				End If
			End If
			' The base Dispose runs on both paths, so the base class can release what it holds
			' whether or not disposing is True.
			MyBase.Dispose(disposing)
		End Sub

		Private Sub InitializeComponent()
			Dim dd_dbe_pkRel As New VelmeNex.ZennoRia.Business.BusinessParentRelationship()
			Dim RequiredField1 As New VelmeNex.ZennoRia.Business.RequiredField()
			dd_dbe_pkRel.ForeignKeyField = New String() {"dd_dbe_pk"}
			dd_dbe_pkRel.ParentBusinessObjectType = "VelmeNex.ZennoRia.Business.DBEProfileBO"
			dd_dbe_pkRel.ParentPrimaryKeyField = New String() {"dbe_pk"}
			Me.ParentRelationship = dd_dbe_pkRel
			RequiredField1.FieldName = "dd_name"
			RequiredField1.FieldType = System.Data.SqlDbType.Text
			Me.RequiredFields.AddRange(New VelmeNex.ZennoRia.Business.RequiredField() {RequiredField1})
			Me.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.None
		End Sub

		''' <summary>
		''' Hiding this property from the property grid and from designer serialization stops the
		''' designer from writing it into code. InitializeComponent fills it instead, and the getter
		''' and setter only pass through to the base.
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
		''' This is hidden from the designer like RequiredFields. The value InitializeComponent
		''' assigns ties dd_dbe_pk to the parent's dbe_pk.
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
				' GetAll pastes this text straight into its SELECT, so a typo here breaks that
				' query at run time rather than at compile time.
				Return "[dd_pk],[dd_dbe_pk],[dd_database],[dd_table],[dd_name],[dd_desc],[dd_type],[dd_serverorfilename],[dd_sourcedatabase],[dd_windowsauth],[dd_username],[dd_password],[dd_selectioncriteria],[dd_mergetype],[dd_fld_IfExistsField],[dd_childlevels],[dd_created]"
			End Get
		End Property

#Region "Abstract method implementations"

		''' <summary>
		''' Database, TableSchema and TableName together name the target table dbo.DBEDeploymentData
		''' in the ZennoRia database.
		''' </summary>
		Public Overrides ReadOnly Property Database() As String
			Get
				Return "ZennoRia"
			End Get
		End Property

		''' <summary>
		''' Every call returns the same shared array, so writing into it changes the key for every
		''' instance.
		''' </summary>
		Public Overrides ReadOnly Property PrimaryKeyFields() As String()
			Get
				Return _PrimaryKeyFields
			End Get
		End Property

		''' <summary>
		''' Returned unbracketed and unqualified, so the schema comes from TableSchema.
		''' </summary>
		Public Overrides ReadOnly Property TableName() As String
			Get
				Return "DBEDeploymentData"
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
		''' The enum-typed parameter means only fields of this object can be named. The call goes to
		''' the base unchanged.
		''' </summary>
		Protected Overloads Sub AddBrokenRule(ByVal Field As DBEDeploymentDataBOFieldNames, ByVal ErrorMessage As String)
			MyBase.AddBrokenRule(Field, ErrorMessage)
		End Sub

		''' <summary>
		''' Same as AddBrokenRule, except the message is given by a key that is passed through to
		''' the base rather than as text.
		''' </summary>
		Protected Overloads Sub AddBrokenRuleByKey(ByVal Field As DBEDeploymentDataBOFieldNames, ByVal ErrorMessageKey As String)
			MyBase.AddBrokenRuleByKey(Field, ErrorMessageKey)
		End Sub

#End Region

#Region "Field Collection Properties..."

		''' <summary>
		''' Each of these properties returns a shared object built once in Shared Sub New, so every
		''' instance sees the same list or dictionary, and changing one changes it for all.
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

		''' <summary>
		''' Unlike the other maps, this one also holds CUSTOM_FIELD, so it has 18 entries against
		''' the 17 columns.
		''' </summary>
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

		''' <summary>
		''' These are the per-column numeric codes from Shared Sub New. Every column of the same
		''' .NET type carries the same code.
		''' </summary>
		Public Overrides ReadOnly Property FieldNativeDbTypes() As Dictionary(Of String, Int32)
			Get
				Return _FieldNativeDbTypes
			End Get
		End Property

		''' <summary>
		''' This dictionary is created empty, so no field of this object has a permission key.
		''' </summary>
		Public Overrides ReadOnly Property FieldPermissionKeys() As Dictionary(Of String, String)
			Get
				Return _FieldPermissionKeys
			End Get
		End Property

		''' <summary>
		''' The flag starts False and nothing in this class sets it.
		''' </summary>
		Protected Overrides ReadOnly Property AreCustomDescriptorsEvaluated() As Boolean
			Get
				Return _AreCustomDescriptorsEvaluated
			End Get
		End Property

		''' <summary>
		''' Holds one FieldDescriptor per column, keyed by column name. Data binding reaches the
		''' typed properties through these.
		''' </summary>
		Protected Overrides ReadOnly Property PropertyDescriptors() As PropertyDescriptorDictionary
			Get
				Return _PropertyDescriptors
			End Get
		End Property

#End Region

		''' <summary>
		''' The single key column. GetAll and GetAllChildTables do not use it.
		''' </summary>
		Private Shared _PrimaryKeyFields As String() = {"dd_pk"}

#Region "Property Declarations..."

		''' <summary>
		''' Each getter reads its column from CurrentRow and converts it. A DBNull in the column
		''' makes the conversion throw, so a column must hold a value before its property is read.
		''' Setters write straight into the row with no checks of their own.
		''' </summary>
		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Primary Key"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property dd_pk() As Integer
			Get
				Return CInt(CurrentRow("dd_pk"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("dd_pk") = Value
			End Set
		End Property

		''' <summary>
		''' The profile this data set belongs to. ParentRelationship links it to DBEProfileBO's
		''' dbe_pk, and GetAll filters on it.
		''' </summary>
		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Profile"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property dd_dbe_pk() As Integer
			Get
				Return CInt(CurrentRow("dd_dbe_pk"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("dd_dbe_pk") = Value
			End Set
		End Property

		''' <summary>
		''' GetForeignKeyFields maps a parent key named db_pk to this field.
		''' </summary>
		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Database"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property dd_database() As Integer
			Get
				Return CInt(CurrentRow("dd_database"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("dd_database") = Value
			End Set
		End Property

		''' <summary>
		''' GetForeignKeyFields maps a parent key named tbl_pk to this field. That key is the kind
		''' of table key GetAllChildTables takes.
		''' </summary>
		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Table"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property dd_table() As Integer
			Get
				Return CInt(CurrentRow("dd_table"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("dd_table") = Value
			End Set
		End Property

		''' <summary>
		''' The only required field set in InitializeComponent, and the column GetAll sorts by.
		''' _FieldLengths gives it 255.
		''' </summary>
		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Name"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property dd_name() As String
			Get
				Return CStr(CurrentRow("dd_name"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("dd_name") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Description"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property dd_desc() As String
			Get
				Return CStr(CurrentRow("dd_desc"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("dd_desc") = Value
			End Set
		End Property

		''' <summary>
		''' CType turns the stored Integer into the enum without checking it, so a number with no
		''' matching member still comes back as an enum value. SetDefaultValues starts new rows at
		''' FromLiveSQLServer.
		''' </summary>
		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Import Type"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property dd_type() As VelmeNex.ZennoRia.DBEngine.SQL.DBEDeploymentDataImportType
			Get
				Return CType(CurrentRow("dd_type"), VelmeNex.ZennoRia.DBEngine.SQL.DBEDeploymentDataImportType)
			End Get
			Set(ByVal Value As VelmeNex.ZennoRia.DBEngine.SQL.DBEDeploymentDataImportType)
				CurrentRow("dd_type") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Server Or File Name"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property dd_serverorfilename() As String
			Get
				Return CStr(CurrentRow("dd_serverorfilename"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("dd_serverorfilename") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Source Database"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property dd_sourcedatabase() As String
			Get
				Return CStr(CurrentRow("dd_sourcedatabase"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("dd_sourcedatabase") = Value
			End Set
		End Property

		''' <summary>
		''' SetDefaultValues starts this at True.
		''' </summary>
		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Windows Authentication"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property dd_windowsauth() As Boolean
			Get
				Return CBool(CurrentRow("dd_windowsauth"))
			End Get
			Set(ByVal Value As Boolean)
				CurrentRow("dd_windowsauth") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("User Name"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property dd_username() As String
			Get
				Return CStr(CurrentRow("dd_username"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("dd_username") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Password"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property dd_password() As String
			Get
				Return CStr(CurrentRow("dd_password"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("dd_password") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Selection Criteria"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property dd_selectioncriteria() As String
			Get
				Return CStr(CurrentRow("dd_selectioncriteria"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("dd_selectioncriteria") = Value
			End Set
		End Property

		''' <summary>
		''' Stored as an Integer and cast to the enum the same way as dd_type, with no range check.
		''' </summary>
		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Merge Type"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property dd_mergetype() As VelmeNex.ZennoRia.DBEngine.SQL.DBEDeploymentMergeType
			Get
				Return CType(CurrentRow("dd_mergetype"), VelmeNex.ZennoRia.DBEngine.SQL.DBEDeploymentMergeType)
			End Get
			Set(ByVal Value As VelmeNex.ZennoRia.DBEngine.SQL.DBEDeploymentMergeType)
				CurrentRow("dd_mergetype") = Value
			End Set
		End Property

		''' <summary>
		''' A plain Integer column with no enum, unlike the other numeric settings.
		''' </summary>
		<Browsable(False), BusinessFieldDisplayInEditor(), Description("If Exists Field"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property dd_fld_IfExistsField() As Integer
			Get
				Return CInt(CurrentRow("dd_fld_IfExistsField"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("dd_fld_IfExistsField") = Value
			End Set
		End Property

		''' <summary>
		''' Stored as an Integer and exposed as DBEDeploymentChildrenLevels. The cast does not check
		''' the range.
		''' </summary>
		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Child Levels"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property dd_childlevels() As VelmeNex.ZennoRia.DBEngine.SQL.DBEDeploymentChildrenLevels
			Get
				Return CType(CurrentRow("dd_childlevels"), VelmeNex.ZennoRia.DBEngine.SQL.DBEDeploymentChildrenLevels)
			End Get
			Set(ByVal Value As VelmeNex.ZennoRia.DBEngine.SQL.DBEDeploymentChildrenLevels)
				CurrentRow("dd_childlevels") = Value
			End Set
		End Property

		''' <summary>
		''' SetDefaultValues fills this from DateTime.Now, which is local time.
		''' </summary>
		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Created"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property dd_created() As DateTime
			Get
				Return CDate(CurrentRow("dd_created"))
			End Get
			Set(ByVal Value As DateTime)
				CurrentRow("dd_created") = Value
			End Set
		End Property

#End Region

#Region "DBEDeploymentDataBO Enum..."

		''' <summary>
		''' The members follow the column order. The base receives this type through
		''' GetFieldEnumType and maps names to members with _FieldEnums.
		''' </summary>
		Enum DBEDeploymentDataBOFieldNames
			dd_pk
			dd_dbe_pk
			dd_database
			dd_table
			dd_name
			dd_desc
			dd_type
			dd_serverorfilename
			dd_sourcedatabase
			dd_windowsauth
			dd_username
			dd_password
			dd_selectioncriteria
			dd_mergetype
			dd_fld_IfExistsField
			dd_childlevels
			dd_created
			''' <summary>
			''' This member has no column, descriptor or property. FieldDescriptor rejects it
			''' through its Case Else.
			''' </summary>
			CUSTOM_FIELD
		End Enum

		''' <summary>
		''' Hands the base the enum type that names this object's fields.
		''' </summary>
		Public Overrides Function GetFieldEnumType() As System.Type
			Return GetType(DBEDeploymentDataBOFieldNames)
		End Function

#End Region

#Region "ICustomTypeDescriptor..."

		''' <summary>
		''' The args are built with this object's field enum so that OnCheckFieldSecurity can
		''' DirectCast them. Args of any other type reaching that method would throw
		''' InvalidCastException.
		''' </summary>
		Protected Overrides Function CreateNewFieldSecurityEventArgs(ByVal Field As [Enum], ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As PermissionInfo) As CheckFieldSecurityEventArgsBase
			Return New CheckFieldSecurityEventArgs(Of DBEDeploymentDataBOFieldNames)(Field, CustomField, PermissionKey, Perm)
		End Function

		''' <summary>
		''' Shadows replaces the base event with one whose args are typed by this object's enum.
		''' Handlers attached through a BusinessLayer-typed reference subscribe to the base event,
		''' and the override below does not call MyBase to raise it.
		''' </summary>
		Shadows Event CheckFieldSecurity(ByVal sender As Object, ByVal e As CheckFieldSecurityEventArgs(Of DBEDeploymentDataBOFieldNames))

		Protected Overrides Sub OnCheckFieldSecurity(ByVal e As CheckFieldSecurityEventArgsBase)
			' Raises only the shadowing event, with the args cast back to the typed form built by
			' CreateNewFieldSecurityEventArgs.
			RaiseEvent CheckFieldSecurity(Me, DirectCast(e, CheckFieldSecurityEventArgs(Of DBEDeploymentDataBOFieldNames)))
		End Sub

		''' <summary>
		''' A property descriptor for one field. Reads and writes go through the typed properties
		''' and not CurrentRow, so the same conversions and enum casts apply.
		''' </summary>
		Private Class FieldDescriptor
			Inherits FieldPropertyDescriptor(Of DBEDeploymentDataBOFieldNames)

			''' <summary>
			''' Shared by every descriptor, because they all describe DBEDeploymentDataBO.
			''' </summary>
			Private Shared _ComponentType As Type = GetType(DBEDeploymentDataBO)

			Public Sub New(ByVal [field] As DBEDeploymentDataBOFieldNames, ByVal fieldType As Type)
				MyBase.New([field], fieldType)
			End Sub

			Public Overrides ReadOnly Property ComponentType() As System.Type
				Get
					Return _ComponentType
				End Get
			End Property

			''' <summary>
			''' Field, set by the base constructor, picks the property. component must be a
			''' DBEDeploymentDataBO or DirectCast throws. Enum fields come back boxed as their enum;
			''' dd_type, for example, returns a DBEDeploymentDataImportType and not the stored
			''' Integer.
			''' </summary>
			Public Overrides Function GetValue(ByVal component As Object) As Object
				Select Case Field
					Case DBEDeploymentDataBOFieldNames.dd_pk
						Return DirectCast(component, DBEDeploymentDataBO).dd_pk
					Case DBEDeploymentDataBOFieldNames.dd_dbe_pk
						Return DirectCast(component, DBEDeploymentDataBO).dd_dbe_pk
					Case DBEDeploymentDataBOFieldNames.dd_database
						Return DirectCast(component, DBEDeploymentDataBO).dd_database
					Case DBEDeploymentDataBOFieldNames.dd_table
						Return DirectCast(component, DBEDeploymentDataBO).dd_table
					Case DBEDeploymentDataBOFieldNames.dd_name
						Return DirectCast(component, DBEDeploymentDataBO).dd_name
					Case DBEDeploymentDataBOFieldNames.dd_desc
						Return DirectCast(component, DBEDeploymentDataBO).dd_desc
					Case DBEDeploymentDataBOFieldNames.dd_type
						Return DirectCast(component, DBEDeploymentDataBO).dd_type
					Case DBEDeploymentDataBOFieldNames.dd_serverorfilename
						Return DirectCast(component, DBEDeploymentDataBO).dd_serverorfilename
					Case DBEDeploymentDataBOFieldNames.dd_sourcedatabase
						Return DirectCast(component, DBEDeploymentDataBO).dd_sourcedatabase
					Case DBEDeploymentDataBOFieldNames.dd_windowsauth
						Return DirectCast(component, DBEDeploymentDataBO).dd_windowsauth
					Case DBEDeploymentDataBOFieldNames.dd_username
						Return DirectCast(component, DBEDeploymentDataBO).dd_username
					Case DBEDeploymentDataBOFieldNames.dd_password
						Return DirectCast(component, DBEDeploymentDataBO).dd_password
					Case DBEDeploymentDataBOFieldNames.dd_selectioncriteria
						Return DirectCast(component, DBEDeploymentDataBO).dd_selectioncriteria
					Case DBEDeploymentDataBOFieldNames.dd_mergetype
						Return DirectCast(component, DBEDeploymentDataBO).dd_mergetype
					Case DBEDeploymentDataBOFieldNames.dd_fld_IfExistsField
						Return DirectCast(component, DBEDeploymentDataBO).dd_fld_IfExistsField
					Case DBEDeploymentDataBOFieldNames.dd_childlevels
						Return DirectCast(component, DBEDeploymentDataBO).dd_childlevels
					Case DBEDeploymentDataBOFieldNames.dd_created
						Return DirectCast(component, DBEDeploymentDataBO).dd_created
					' This is reached for CUSTOM_FIELD or for any number outside the enum, neither
					' of which Shared Sub New gives a descriptor.
					Case Else
						Throw New BusinessLayerException("Field not supported.")
				End Select
			End Function

			''' <summary>
			''' The value is converted with VB rules before the property setter runs. CInt("12")
			''' gives 12, and CInt(2.5) gives 2 while CInt(3.5) gives 4, because halves round to
			''' even. For Nothing, CInt gives 0, CBool gives False and CDate gives the default Date.
			''' </summary>
			Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
				Select Case Field
					Case DBEDeploymentDataBOFieldNames.dd_pk
						DirectCast(component, DBEDeploymentDataBO).dd_pk = CInt(value)
					Case DBEDeploymentDataBOFieldNames.dd_dbe_pk
						DirectCast(component, DBEDeploymentDataBO).dd_dbe_pk = CInt(value)
					Case DBEDeploymentDataBOFieldNames.dd_database
						DirectCast(component, DBEDeploymentDataBO).dd_database = CInt(value)
					Case DBEDeploymentDataBOFieldNames.dd_table
						DirectCast(component, DBEDeploymentDataBO).dd_table = CInt(value)
					Case DBEDeploymentDataBOFieldNames.dd_name
						DirectCast(component, DBEDeploymentDataBO).dd_name = CStr(value)
					Case DBEDeploymentDataBOFieldNames.dd_desc
						DirectCast(component, DBEDeploymentDataBO).dd_desc = CStr(value)
					Case DBEDeploymentDataBOFieldNames.dd_type
						DirectCast(component, DBEDeploymentDataBO).dd_type = CType(value, VelmeNex.ZennoRia.DBEngine.SQL.DBEDeploymentDataImportType)
					Case DBEDeploymentDataBOFieldNames.dd_serverorfilename
						DirectCast(component, DBEDeploymentDataBO).dd_serverorfilename = CStr(value)
					Case DBEDeploymentDataBOFieldNames.dd_sourcedatabase
						DirectCast(component, DBEDeploymentDataBO).dd_sourcedatabase = CStr(value)
					Case DBEDeploymentDataBOFieldNames.dd_windowsauth
						DirectCast(component, DBEDeploymentDataBO).dd_windowsauth = CBool(value)
					Case DBEDeploymentDataBOFieldNames.dd_username
						DirectCast(component, DBEDeploymentDataBO).dd_username = CStr(value)
					Case DBEDeploymentDataBOFieldNames.dd_password
						DirectCast(component, DBEDeploymentDataBO).dd_password = CStr(value)
					Case DBEDeploymentDataBOFieldNames.dd_selectioncriteria
						DirectCast(component, DBEDeploymentDataBO).dd_selectioncriteria = CStr(value)
					Case DBEDeploymentDataBOFieldNames.dd_mergetype
						DirectCast(component, DBEDeploymentDataBO).dd_mergetype = CType(value, VelmeNex.ZennoRia.DBEngine.SQL.DBEDeploymentMergeType)
					Case DBEDeploymentDataBOFieldNames.dd_fld_IfExistsField
						DirectCast(component, DBEDeploymentDataBO).dd_fld_IfExistsField = CInt(value)
					Case DBEDeploymentDataBOFieldNames.dd_childlevels
						DirectCast(component, DBEDeploymentDataBO).dd_childlevels = CType(value, VelmeNex.ZennoRia.DBEngine.SQL.DBEDeploymentChildrenLevels)
					Case DBEDeploymentDataBOFieldNames.dd_created
						DirectCast(component, DBEDeploymentDataBO).dd_created = CDate(value)
					Case Else
						' Same guard as in GetValue: only the 17 column members are handled.
						Throw New BusinessLayerException("Field not supported.")
				End Select
			End Sub

		End Class

#End Region

		''' <summary>
		''' These shared caches are filled once by Shared Sub New and read by every instance through
		''' the overridden properties.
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
		''' Runs once, before the class is first used. Dictionary.Add throws on a repeated key, so a
		''' duplicated name here makes the whole type fail to initialize. Keys are compared exactly,
		''' so each must match its column's spelling and case.
		''' </summary>
		Shared Sub New()
			' The capacity of 17 is one descriptor per column, with none for CUSTOM_FIELD.
			_PropertyDescriptors = New PropertyDescriptorDictionary(17)
			_PropertyDescriptors.Add("dd_pk", New FieldDescriptor(DBEDeploymentDataBOFieldNames.dd_pk, GetType(Integer)))
			_PropertyDescriptors.Add("dd_dbe_pk", New FieldDescriptor(DBEDeploymentDataBOFieldNames.dd_dbe_pk, GetType(Integer)))
			_PropertyDescriptors.Add("dd_database", New FieldDescriptor(DBEDeploymentDataBOFieldNames.dd_database, GetType(Integer)))
			_PropertyDescriptors.Add("dd_table", New FieldDescriptor(DBEDeploymentDataBOFieldNames.dd_table, GetType(Integer)))
			_PropertyDescriptors.Add("dd_name", New FieldDescriptor(DBEDeploymentDataBOFieldNames.dd_name, GetType(String)))
			_PropertyDescriptors.Add("dd_desc", New FieldDescriptor(DBEDeploymentDataBOFieldNames.dd_desc, GetType(String)))
			_PropertyDescriptors.Add("dd_type", New FieldDescriptor(DBEDeploymentDataBOFieldNames.dd_type, GetType(VelmeNex.ZennoRia.DBEngine.SQL.DBEDeploymentDataImportType)))
			_PropertyDescriptors.Add("dd_serverorfilename", New FieldDescriptor(DBEDeploymentDataBOFieldNames.dd_serverorfilename, GetType(String)))
			_PropertyDescriptors.Add("dd_sourcedatabase", New FieldDescriptor(DBEDeploymentDataBOFieldNames.dd_sourcedatabase, GetType(String)))
			_PropertyDescriptors.Add("dd_windowsauth", New FieldDescriptor(DBEDeploymentDataBOFieldNames.dd_windowsauth, GetType(Boolean)))
			_PropertyDescriptors.Add("dd_username", New FieldDescriptor(DBEDeploymentDataBOFieldNames.dd_username, GetType(String)))
			_PropertyDescriptors.Add("dd_password", New FieldDescriptor(DBEDeploymentDataBOFieldNames.dd_password, GetType(String)))
			_PropertyDescriptors.Add("dd_selectioncriteria", New FieldDescriptor(DBEDeploymentDataBOFieldNames.dd_selectioncriteria, GetType(String)))
			_PropertyDescriptors.Add("dd_mergetype", New FieldDescriptor(DBEDeploymentDataBOFieldNames.dd_mergetype, GetType(VelmeNex.ZennoRia.DBEngine.SQL.DBEDeploymentMergeType)))
			_PropertyDescriptors.Add("dd_fld_IfExistsField", New FieldDescriptor(DBEDeploymentDataBOFieldNames.dd_fld_IfExistsField, GetType(Integer)))
			_PropertyDescriptors.Add("dd_childlevels", New FieldDescriptor(DBEDeploymentDataBOFieldNames.dd_childlevels, GetType(VelmeNex.ZennoRia.DBEngine.SQL.DBEDeploymentChildrenLevels)))
			_PropertyDescriptors.Add("dd_created", New FieldDescriptor(DBEDeploymentDataBOFieldNames.dd_created, GetType(DateTime)))

			' The list keeps the same order as CreateTableSchema and AllFieldNames.
			_AllFieldsList = New List(Of String)(17)
			_AllFieldsList.Add("dd_pk")
			_AllFieldsList.Add("dd_dbe_pk")
			_AllFieldsList.Add("dd_database")
			_AllFieldsList.Add("dd_table")
			_AllFieldsList.Add("dd_name")
			_AllFieldsList.Add("dd_desc")
			_AllFieldsList.Add("dd_type")
			_AllFieldsList.Add("dd_serverorfilename")
			_AllFieldsList.Add("dd_sourcedatabase")
			_AllFieldsList.Add("dd_windowsauth")
			_AllFieldsList.Add("dd_username")
			_AllFieldsList.Add("dd_password")
			_AllFieldsList.Add("dd_selectioncriteria")
			_AllFieldsList.Add("dd_mergetype")
			_AllFieldsList.Add("dd_fld_IfExistsField")
			_AllFieldsList.Add("dd_childlevels")
			_AllFieldsList.Add("dd_created")

			' The enum-backed fields map to Int32, which matches their Integer columns and not
			' their enum property types.
			_FieldDbTypes = New Dictionary(Of String, DbType)(17)
			_FieldDbTypes.Add("dd_pk", DbType.Int32)
			_FieldDbTypes.Add("dd_dbe_pk", DbType.Int32)
			_FieldDbTypes.Add("dd_database", DbType.Int32)
			_FieldDbTypes.Add("dd_table", DbType.Int32)
			_FieldDbTypes.Add("dd_name", DbType.String)
			_FieldDbTypes.Add("dd_desc", DbType.String)
			_FieldDbTypes.Add("dd_type", DbType.Int32)
			_FieldDbTypes.Add("dd_serverorfilename", DbType.String)
			_FieldDbTypes.Add("dd_sourcedatabase", DbType.String)
			_FieldDbTypes.Add("dd_windowsauth", DbType.Boolean)
			_FieldDbTypes.Add("dd_username", DbType.String)
			_FieldDbTypes.Add("dd_password", DbType.String)
			_FieldDbTypes.Add("dd_selectioncriteria", DbType.String)
			_FieldDbTypes.Add("dd_mergetype", DbType.Int32)
			_FieldDbTypes.Add("dd_fld_IfExistsField", DbType.Int32)
			_FieldDbTypes.Add("dd_childlevels", DbType.Int32)
			_FieldDbTypes.Add("dd_created", DbType.DateTime)

			' The capacity is 18 because CUSTOM_FIELD is added along with the 17 columns.
			_FieldEnums = New BusinessLayerFieldEnumDictionary(18)
			_FieldEnums.Add("dd_pk", DBEDeploymentDataBOFieldNames.dd_pk)
			_FieldEnums.Add("dd_dbe_pk", DBEDeploymentDataBOFieldNames.dd_dbe_pk)
			_FieldEnums.Add("dd_database", DBEDeploymentDataBOFieldNames.dd_database)
			_FieldEnums.Add("dd_table", DBEDeploymentDataBOFieldNames.dd_table)
			_FieldEnums.Add("dd_name", DBEDeploymentDataBOFieldNames.dd_name)
			_FieldEnums.Add("dd_desc", DBEDeploymentDataBOFieldNames.dd_desc)
			_FieldEnums.Add("dd_type", DBEDeploymentDataBOFieldNames.dd_type)
			_FieldEnums.Add("dd_serverorfilename", DBEDeploymentDataBOFieldNames.dd_serverorfilename)
			_FieldEnums.Add("dd_sourcedatabase", DBEDeploymentDataBOFieldNames.dd_sourcedatabase)
			_FieldEnums.Add("dd_windowsauth", DBEDeploymentDataBOFieldNames.dd_windowsauth)
			_FieldEnums.Add("dd_username", DBEDeploymentDataBOFieldNames.dd_username)
			_FieldEnums.Add("dd_password", DBEDeploymentDataBOFieldNames.dd_password)
			_FieldEnums.Add("dd_selectioncriteria", DBEDeploymentDataBOFieldNames.dd_selectioncriteria)
			_FieldEnums.Add("dd_mergetype", DBEDeploymentDataBOFieldNames.dd_mergetype)
			_FieldEnums.Add("dd_fld_IfExistsField", DBEDeploymentDataBOFieldNames.dd_fld_IfExistsField)
			_FieldEnums.Add("dd_childlevels", DBEDeploymentDataBOFieldNames.dd_childlevels)
			_FieldEnums.Add("dd_created", DBEDeploymentDataBOFieldNames.dd_created)
			' CUSTOM_FIELD appears only in this map, so code that looks it up elsewhere finds
			' nothing.
			_FieldEnums.Add("CUSTOM_FIELD", DBEDeploymentDataBOFieldNames.CUSTOM_FIELD)

			' dd_name is bounded at 255, and dd_sourcedatabase, dd_username and dd_password at
			' 128. dd_desc, dd_serverorfilename and dd_selectioncriteria carry -1.
			_FieldLengths = New Dictionary(Of String, Int32)(17)
			_FieldLengths.Add("dd_pk", 4)
			_FieldLengths.Add("dd_dbe_pk", 4)
			_FieldLengths.Add("dd_database", 4)
			_FieldLengths.Add("dd_table", 4)
			_FieldLengths.Add("dd_name", 255)
			_FieldLengths.Add("dd_desc", -1)
			_FieldLengths.Add("dd_type", 4)
			_FieldLengths.Add("dd_serverorfilename", -1)
			_FieldLengths.Add("dd_sourcedatabase", 128)
			_FieldLengths.Add("dd_windowsauth", 1)
			_FieldLengths.Add("dd_username", 128)
			_FieldLengths.Add("dd_password", 128)
			_FieldLengths.Add("dd_selectioncriteria", -1)
			_FieldLengths.Add("dd_mergetype", 4)
			_FieldLengths.Add("dd_fld_IfExistsField", 4)
			_FieldLengths.Add("dd_childlevels", 4)
			_FieldLengths.Add("dd_created", 8)

			' Columns of the same .NET type share a code: 8 for Integer and enum-backed fields, 12
			' for strings, 2 for the Boolean and 4 for the date.
			_FieldNativeDbTypes = New Dictionary(Of String, Int32)(17)
			_FieldNativeDbTypes.Add("dd_pk", 8)
			_FieldNativeDbTypes.Add("dd_dbe_pk", 8)
			_FieldNativeDbTypes.Add("dd_database", 8)
			_FieldNativeDbTypes.Add("dd_table", 8)
			_FieldNativeDbTypes.Add("dd_name", 12)
			_FieldNativeDbTypes.Add("dd_desc", 12)
			_FieldNativeDbTypes.Add("dd_type", 8)
			_FieldNativeDbTypes.Add("dd_serverorfilename", 12)
			_FieldNativeDbTypes.Add("dd_sourcedatabase", 12)
			_FieldNativeDbTypes.Add("dd_windowsauth", 2)
			_FieldNativeDbTypes.Add("dd_username", 12)
			_FieldNativeDbTypes.Add("dd_password", 12)
			_FieldNativeDbTypes.Add("dd_selectioncriteria", 12)
			_FieldNativeDbTypes.Add("dd_mergetype", 8)
			_FieldNativeDbTypes.Add("dd_fld_IfExistsField", 8)
			_FieldNativeDbTypes.Add("dd_childlevels", 8)
			_FieldNativeDbTypes.Add("dd_created", 4)

			' A capacity of 0 with no entries, so FieldPermissionKeys is empty.
			_FieldPermissionKeys = New Dictionary(Of String, String)(0)
		End Sub

#Region "Custom Methods"

		''' <summary>
		''' Runs when the base raises SetDefaultValues. It sets only these three fields and leaves
		''' the other columns as the base left them.
		''' </summary>
		Private Sub DBEDeploymentDataBO_SetDefaultValues() Handles Me.SetDefaultValues
			Me.dd_type = VelmeNex.ZennoRia.DBEngine.SQL.DBEDeploymentDataImportType.FromLiveSQLServer
			Me.dd_windowsauth = True
			Me.dd_created = DateTime.Now
		End Sub

		''' <summary>
		''' A deployment data set's table (dd_table) holds a table key, its database (dd_database)
		''' a database key.
		''' </summary>
		Protected Overrides Function GetForeignKeyFields(ByVal ParentKeyField As String) As String()
			' The parent key name is matched as a literal string. For example, "tbl_pk" yields
			' {"dd_table"}.
			Select Case ParentKeyField
				Case "tbl_pk"
					Return New String() {"dd_table"}
				Case "db_pk"
					Return New String() {"dd_database"}
			End Select
			' Any other key, dbe_pk included, is handled by the base class.
			Return MyBase.GetForeignKeyFields(ParentKeyField)
		End Function

		''' <summary>
		''' Fills the deployment data sets of a profile, by name.
		''' </summary>
		Public Sub GetAll(ByVal ProfilePK As Int32)
			' Only ProfilePK is passed as a parameter; the column list and table name are joined
			' into the text. With ProfilePK = 7 this returns every row whose dd_dbe_pk is 7,
			' sorted by dd_name, or no rows if there are none.
			Dim command As New SqlCommand("SELECT " & AllFieldNames & " FROM " & TableNameAndSchema & " WHERE dd_dbe_pk = @profilePk ORDER BY dd_name")
			command.Parameters.Add("@profilePk", SqlDbType.Int).Value = ProfilePK
			' The base class loads the result into this object's data.
			FillDataTable(command)
		End Sub

		''' <summary>
		''' The table and, level by level up to Levels, the tables whose foreign keys refer to it:
		''' row 0 is the table itself, each later row a child table (tbl_name) with the field of its
		''' foreign key (rl_foreignkeyfield) and the parent table and field it refers to
		''' (rl_primarykeytable, rl_primarykeyfield). A table is listed once.
		''' </summary>
		Public Function GetAllChildTables(ByVal TablePK As Integer, ByVal Levels As Integer) As DataTable
			' Row 0 uses empty-string placeholders under the same column names the child query
			' uses, so ImportRow can later line up child rows with it. If TablePK matches no
			' table, the result starts with no rows but the search below still runs.
			Dim command As New SqlCommand("SELECT tbl_pk, tbl_name, '' AS rl_foreignkeyfield, '' AS rl_primarykeytable, '' AS rl_primarykeyfield FROM [dbo].[DBETables] WHERE tbl_pk = @tablePk")
			Dim result As DataTable
			' parents is the set of tables to expand on the current level. listed holds every
			' table already added, so each table is added once and cycles end.
			Dim parents As New List(Of Integer)
			Dim listed As New List(Of Integer)

			command.Parameters.Add("@tablePk", SqlDbType.Int).Value = TablePK
			result = GetDataTable(command)
			parents.Add(TablePK)
			listed.Add(TablePK)
			' With Levels at 0 or below the loop never runs and only row 0 is returned. Example
			' with Levels = 2, table A (1), B (2) referencing A and C (3) referencing B: level 1
			' adds B, level 2 adds C, giving rows A, B, C.
			For level As Integer = 1 To Levels
				Dim children As New List(Of Integer)
				For Each parentPK As Integer In parents
					' One query is made per parent per level, each on a new command with its own
					' @tablePk parameter.
					command = New SqlCommand("SELECT c.tbl_pk, c.tbl_name, cf.fld_name AS rl_foreignkeyfield, p.tbl_name AS rl_primarykeytable, pf.fld_name AS rl_primarykeyfield" _
						& " FROM [dbo].[DBERelationships] r INNER JOIN [dbo].[DBETables] c ON c.tbl_pk = r.rl_ForeignKeyTable" _
						& " INNER JOIN [dbo].[DBETables] p ON p.tbl_pk = r.rl_PrimaryKeyTable" _
						& " INNER JOIN [dbo].[DBEFields] cf ON cf.fld_pk = r.rl_ForeignKeyField" _
						& " INNER JOIN [dbo].[DBEFields] pf ON pf.fld_pk = r.rl_PrimaryKeyField" _
						& " WHERE r.rl_PrimaryKeyTable = @tablePk ORDER BY c.tbl_name")
					command.Parameters.Add("@tablePk", SqlDbType.Int).Value = parentPK
					For Each row As DataRow In GetDataTable(command).Rows
						' The root and any table seen before are skipped. A self-referencing table
						' does not repeat, and a child with two keys into the same parent keeps
						' only its first row in name order.
						If Not listed.Contains(CInt(row("tbl_pk"))) Then
							listed.Add(CInt(row("tbl_pk")))
							children.Add(CInt(row("tbl_pk")))
							' ImportRow copies the row's values into result, matching columns by
							' name.
							result.ImportRow(row)
						End If
					Next
				Next
				' The next level expands only tables first found on this level. If a level finds
				' nothing, the remaining levels do no queries.
				parents = children
			Next
			' Rows follow level order, and within a level they are grouped by parent and then by
			' child name.
			Return result
		End Function

#End Region

	End Class

End Namespace
