Imports System.ComponentModel
Imports System.Data.SqlClient
Imports VelmeNex.ZennoRia.DBEngine.SQL
Imports VelmeNex.ZennoRia.Security
Imports VelmeNex.ZennoRia.UI.Windows.Forms

Namespace Business

	''' <summary>
	''' Business object over dbo.DBEProfile in the "ZennoRia" database, keyed by dbe_pk.
	''' </summary>
	Public Class DBEProfileBO
		Inherits BusinessLayer

#Region "Create Table Schema Method"

		Protected Overrides Function CreateTableSchema() As DataColumn()
			Return New DataColumn() {New DataColumn("dbe_pk", GetType(Integer)), _
									 New DataColumn("dbe_title", GetType(String)), _
									 New DataColumn("dbe_desc", GetType(String)), _
									 New DataColumn("dbe_Category", GetType(String)), _
									 New DataColumn("dbe_packagelocation", GetType(String)), _
									 New DataColumn("dbe_packagename", GetType(String)), _
									 New DataColumn("dbe_packagepassword", GetType(String)), _
									 New DataColumn("dbe_profileversion", GetType(Integer)), _
									 New DataColumn("dbe_databaseversion", GetType(Integer)), _
									 New DataColumn("dbe_tableversion", GetType(Integer))}
		End Function

#End Region

		Private Components As System.ComponentModel.IContainer

		''' <summary>
		''' Parameterless constructor. It runs the same InitializeComponent setup as the container
		''' overload but adds the instance to no container.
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
		''' Components is disposed only on an explicit Dispose, when disposing is True.
		''' MyBase.Dispose runs in both cases, so the base always gets its own cleanup call.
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
			Dim RequiredField1 As New VelmeNex.ZennoRia.Business.RequiredField()
			RequiredField1.FieldName = "dbe_title"
			RequiredField1.FieldType = System.Data.SqlDbType.Text
			Me.RequiredFields.AddRange(New VelmeNex.ZennoRia.Business.RequiredField() {RequiredField1})
			Me.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.None
		End Sub

		''' <summary>
		''' Both attributes keep this property out of the property grid and out of designer
		''' serialization. The required-field list therefore comes only from InitializeComponent and
		''' is not written out again as designer code. Get and set forward to the base unchanged.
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
		''' Hidden from the designer in the same way as RequiredFields. InitializeComponent here
		''' sets no parent relationship, so the object keeps whatever the base holds.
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
				' Each name is bracketed and listed in the same order as CreateTableSchema, so a
				' filled row lines up with the schema columns. GetAll and FillAllByCategory splice
				' this string directly into their SELECT text, so any column added here must also
				' exist in the table.
				Return "[dbe_pk],[dbe_title],[dbe_desc],[dbe_Category],[dbe_packagelocation],[dbe_packagename],[dbe_packagepassword],[dbe_profileversion],[dbe_databaseversion],[dbe_tableversion]"
			End Get
		End Property

#Region "Abstract method implementations"

		Public Overrides ReadOnly Property Database() As String
			Get
				Return "ZennoRia"
			End Get
		End Property

		''' <summary>
		''' Returns the shared array itself, not a copy. If a caller changed an element, the key
		''' would change for every instance.
		''' </summary>
		Public Overrides ReadOnly Property PrimaryKeyFields() As String()
			Get
				Return _PrimaryKeyFields
			End Get
		End Property

		''' <summary>
		''' Gives the table name without its schema. The two queries at the end reach the table
		''' through the base's TableNameAndSchema rather than through this literal.
		''' </summary>
		Public Overrides ReadOnly Property TableName() As String
			Get
				Return "DBEProfile"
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
		''' Typed overload that accepts only this object's field enum, so a rule cannot be filed
		''' against another object's field by mistake. It forwards to the base unchanged.
		''' </summary>
		Protected Overloads Sub AddBrokenRule(ByVal Field As DBEProfileBOFieldNames, ByVal ErrorMessage As String)
			MyBase.AddBrokenRule(Field, ErrorMessage)
		End Sub

		''' <summary>
		''' Same typed forwarding as AddBrokenRule, but it passes a message key instead of the
		''' message text.
		''' </summary>
		Protected Overloads Sub AddBrokenRuleByKey(ByVal Field As DBEProfileBOFieldNames, ByVal ErrorMessageKey As String)
			MyBase.AddBrokenRuleByKey(Field, ErrorMessageKey)
		End Sub

#End Region

#Region "Field Collection Properties..."

		''' <summary>
		''' These getters return the shared collections built once in Shared Sub New. Every instance
		''' sees the same objects, and a change made through any one of them would show in all.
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
		''' Always returns False here, because nothing in this class ever sets the shared flag.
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
		''' Single-column key: dbe_pk is the only entry, so a key lookup needs exactly one value.
		''' </summary>
		Private Shared _PrimaryKeyFields As String() = {"dbe_pk"}

#Region "Property Declarations..."

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Primary Key"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property dbe_pk() As Integer
			Get
				' Reads from the base's current row. CInt throws InvalidCastException if the
				' column holds DBNull, so a NULL key cannot be read back as 0.
				Return CInt(CurrentRow("dbe_pk"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("dbe_pk") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Title"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property dbe_title() As String
			Get
				' CStr of DBNull throws InvalidCastException, so a NULL title coming from the
				' database makes this getter fail instead of returning Nothing.
				Return CStr(CurrentRow("dbe_title"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("dbe_title") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Description"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property dbe_desc() As String
			Get
				' Follows the same DBNull rule as dbe_title. This column is one of the two string
				' fields whose length in _FieldLengths is -1 rather than 255.
				Return CStr(CurrentRow("dbe_desc"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("dbe_desc") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Category"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property dbe_Category() As String
			Get
				Return CStr(CurrentRow("dbe_Category"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("dbe_Category") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Package Location"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property dbe_packagelocation() As String
			Get
				Return CStr(CurrentRow("dbe_packagelocation"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("dbe_packagelocation") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Package Name"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property dbe_packagename() As String
			Get
				Return CStr(CurrentRow("dbe_packagename"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("dbe_packagename") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Package Password"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property dbe_packagepassword() As String
			Get
				' Stored and returned as the plain string held in the row. Nothing in this class
				' transforms it on the way in or out.
				Return CStr(CurrentRow("dbe_packagepassword"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("dbe_packagepassword") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Profile Version"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property dbe_profileversion() As Integer
			Get
				' New rows get 1 here through the SetDefaultValues handler. A row read from the
				' database with a NULL in this column still makes CInt throw.
				Return CInt(CurrentRow("dbe_profileversion"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("dbe_profileversion") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Database Version"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property dbe_databaseversion() As Integer
			Get
				Return CInt(CurrentRow("dbe_databaseversion"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("dbe_databaseversion") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Table Version"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property dbe_tableversion() As Integer
			Get
				Return CInt(CurrentRow("dbe_tableversion"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("dbe_tableversion") = Value
			End Set
		End Property

#End Region

#Region "DBEProfileBO Enum..."

		''' <summary>
		''' Members follow the column order of CreateTableSchema, so their values run from 0 for
		''' dbe_pk to 9 for dbe_tableversion. CUSTOM_FIELD, with value 10, names no column and has
		''' no property, descriptor, type or length entry.
		''' </summary>
		Enum DBEProfileBOFieldNames
			dbe_pk
			dbe_title
			dbe_desc
			dbe_Category
			dbe_packagelocation
			dbe_packagename
			dbe_packagepassword
			dbe_profileversion
			dbe_databaseversion
			dbe_tableversion
			CUSTOM_FIELD
		End Enum

		''' <summary>
		''' Returns the same enum that keys FieldEnums and types the security event args below.
		''' </summary>
		Public Overrides Function GetFieldEnumType() As System.Type
			Return GetType(DBEProfileBOFieldNames)
		End Function

#End Region

#Region "ICustomTypeDescriptor..."

		''' <summary>
		''' Builds event args typed on this object's enum. OnCheckFieldSecurity casts those args
		''' back to this exact type.
		''' </summary>
		Protected Overrides Function CreateNewFieldSecurityEventArgs(ByVal Field As [Enum], ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As PermissionInfo) As CheckFieldSecurityEventArgsBase
			Return New CheckFieldSecurityEventArgs(Of DBEProfileBOFieldNames)(Field, CustomField, PermissionKey, Perm)
		End Function

		''' <summary>
		''' Shadows hides the base event by name. Handlers attached through a BusinessLayer-typed
		''' reference bind to the base's event, not to this typed one.
		''' </summary>
		Shadows Event CheckFieldSecurity(ByVal sender As Object, ByVal e As CheckFieldSecurityEventArgs(Of DBEProfileBOFieldNames))

		Protected Overrides Sub OnCheckFieldSecurity(ByVal e As CheckFieldSecurityEventArgsBase)
			' DirectCast succeeds only if e is a CheckFieldSecurityEventArgs(Of
			' DBEProfileBOFieldNames), such as one built by CreateNewFieldSecurityEventArgs. Any
			' other args type throws InvalidCastException.
			RaiseEvent CheckFieldSecurity(Me, DirectCast(e, CheckFieldSecurityEventArgs(Of DBEProfileBOFieldNames)))
		End Sub

		''' <summary>
		''' One instance per column is stored in _PropertyDescriptors. Each one reads and writes
		''' through the typed property chosen by its enum value, not through reflection.
		''' </summary>
		Private Class FieldDescriptor
			Inherits FieldPropertyDescriptor(Of DBEProfileBOFieldNames)

			Private Shared _ComponentType As Type = GetType(DBEProfileBO)

			Public Sub New(ByVal [field] As DBEProfileBOFieldNames, ByVal fieldType As Type)
				MyBase.New([field], fieldType)
			End Sub

			Public Overrides ReadOnly Property ComponentType() As System.Type
				Get
					Return _ComponentType
				End Get
			End Property

			Public Overrides Function GetValue(ByVal component As Object) As Object
				' DirectCast throws InvalidCastException if component is not a DBEProfileBO. Each
				' result is boxed, so an Integer field comes back as a boxed Integer. CUSTOM_FIELD
				' has no case, falls to Case Else and throws.
				Select Case Field
					Case DBEProfileBOFieldNames.dbe_pk
						Return DirectCast(component, DBEProfileBO).dbe_pk
					Case DBEProfileBOFieldNames.dbe_title
						Return DirectCast(component, DBEProfileBO).dbe_title
					Case DBEProfileBOFieldNames.dbe_desc
						Return DirectCast(component, DBEProfileBO).dbe_desc
					Case DBEProfileBOFieldNames.dbe_Category
						Return DirectCast(component, DBEProfileBO).dbe_Category
					Case DBEProfileBOFieldNames.dbe_packagelocation
						Return DirectCast(component, DBEProfileBO).dbe_packagelocation
					Case DBEProfileBOFieldNames.dbe_packagename
						Return DirectCast(component, DBEProfileBO).dbe_packagename
					Case DBEProfileBOFieldNames.dbe_packagepassword
						Return DirectCast(component, DBEProfileBO).dbe_packagepassword
					Case DBEProfileBOFieldNames.dbe_profileversion
						Return DirectCast(component, DBEProfileBO).dbe_profileversion
					Case DBEProfileBOFieldNames.dbe_databaseversion
						Return DirectCast(component, DBEProfileBO).dbe_databaseversion
					Case DBEProfileBOFieldNames.dbe_tableversion
						Return DirectCast(component, DBEProfileBO).dbe_tableversion
					Case Else
						Throw New BusinessLayerException("Field not supported.")
				End Select
			End Function

			Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
				' Conversions follow VB rules: CInt("5") stores 5, CInt(Nothing) stores 0 and
				' CStr(Nothing) stores Nothing. A value that cannot convert, such as "abc" for a
				' version field, throws before anything is written.
				Select Case Field
					Case DBEProfileBOFieldNames.dbe_pk
						DirectCast(component, DBEProfileBO).dbe_pk = CInt(value)
					Case DBEProfileBOFieldNames.dbe_title
						DirectCast(component, DBEProfileBO).dbe_title = CStr(value)
					Case DBEProfileBOFieldNames.dbe_desc
						DirectCast(component, DBEProfileBO).dbe_desc = CStr(value)
					Case DBEProfileBOFieldNames.dbe_Category
						DirectCast(component, DBEProfileBO).dbe_Category = CStr(value)
					Case DBEProfileBOFieldNames.dbe_packagelocation
						DirectCast(component, DBEProfileBO).dbe_packagelocation = CStr(value)
					Case DBEProfileBOFieldNames.dbe_packagename
						DirectCast(component, DBEProfileBO).dbe_packagename = CStr(value)
					Case DBEProfileBOFieldNames.dbe_packagepassword
						DirectCast(component, DBEProfileBO).dbe_packagepassword = CStr(value)
					Case DBEProfileBOFieldNames.dbe_profileversion
						DirectCast(component, DBEProfileBO).dbe_profileversion = CInt(value)
					Case DBEProfileBOFieldNames.dbe_databaseversion
						DirectCast(component, DBEProfileBO).dbe_databaseversion = CInt(value)
					Case DBEProfileBOFieldNames.dbe_tableversion
						DirectCast(component, DBEProfileBO).dbe_tableversion = CInt(value)
					Case Else
						Throw New BusinessLayerException("Field not supported.")
				End Select
			End Sub

		End Class

#End Region

		''' <summary>
		''' All of these are filled once in Shared Sub New and shared by every instance. The
		''' capacity arguments passed there only presize the collections.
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
		''' Runs once, before the type is first used. The descriptor, list, type, length and
		''' native-type tables each hold the same ten names in schema order, and only _FieldEnums
		''' gets an eleventh key, CUSTOM_FIELD. A duplicate key in any Dictionary Add would throw
		''' ArgumentException, which would surface as a TypeInitializationException on first use of
		''' the class.
		''' </summary>
		Shared Sub New()
			_PropertyDescriptors = New PropertyDescriptorDictionary(10)
			_PropertyDescriptors.Add("dbe_pk", New FieldDescriptor(DBEProfileBOFieldNames.dbe_pk, GetType(Integer)))
			_PropertyDescriptors.Add("dbe_title", New FieldDescriptor(DBEProfileBOFieldNames.dbe_title, GetType(String)))
			_PropertyDescriptors.Add("dbe_desc", New FieldDescriptor(DBEProfileBOFieldNames.dbe_desc, GetType(String)))
			_PropertyDescriptors.Add("dbe_Category", New FieldDescriptor(DBEProfileBOFieldNames.dbe_Category, GetType(String)))
			_PropertyDescriptors.Add("dbe_packagelocation", New FieldDescriptor(DBEProfileBOFieldNames.dbe_packagelocation, GetType(String)))
			_PropertyDescriptors.Add("dbe_packagename", New FieldDescriptor(DBEProfileBOFieldNames.dbe_packagename, GetType(String)))
			_PropertyDescriptors.Add("dbe_packagepassword", New FieldDescriptor(DBEProfileBOFieldNames.dbe_packagepassword, GetType(String)))
			_PropertyDescriptors.Add("dbe_profileversion", New FieldDescriptor(DBEProfileBOFieldNames.dbe_profileversion, GetType(Integer)))
			_PropertyDescriptors.Add("dbe_databaseversion", New FieldDescriptor(DBEProfileBOFieldNames.dbe_databaseversion, GetType(Integer)))
			_PropertyDescriptors.Add("dbe_tableversion", New FieldDescriptor(DBEProfileBOFieldNames.dbe_tableversion, GetType(Integer)))

			_AllFieldsList = New List(Of String)(10)
			_AllFieldsList.Add("dbe_pk")
			_AllFieldsList.Add("dbe_title")
			_AllFieldsList.Add("dbe_desc")
			_AllFieldsList.Add("dbe_Category")
			_AllFieldsList.Add("dbe_packagelocation")
			_AllFieldsList.Add("dbe_packagename")
			_AllFieldsList.Add("dbe_packagepassword")
			_AllFieldsList.Add("dbe_profileversion")
			_AllFieldsList.Add("dbe_databaseversion")
			_AllFieldsList.Add("dbe_tableversion")

			_FieldDbTypes = New Dictionary(Of String, DbType)(10)
			_FieldDbTypes.Add("dbe_pk", DbType.Int32)
			_FieldDbTypes.Add("dbe_title", DbType.String)
			_FieldDbTypes.Add("dbe_desc", DbType.String)
			_FieldDbTypes.Add("dbe_Category", DbType.String)
			_FieldDbTypes.Add("dbe_packagelocation", DbType.String)
			_FieldDbTypes.Add("dbe_packagename", DbType.String)
			_FieldDbTypes.Add("dbe_packagepassword", DbType.String)
			_FieldDbTypes.Add("dbe_profileversion", DbType.Int32)
			_FieldDbTypes.Add("dbe_databaseversion", DbType.Int32)
			_FieldDbTypes.Add("dbe_tableversion", DbType.Int32)

			_FieldEnums = New BusinessLayerFieldEnumDictionary(11)
			_FieldEnums.Add("dbe_pk", DBEProfileBOFieldNames.dbe_pk)
			_FieldEnums.Add("dbe_title", DBEProfileBOFieldNames.dbe_title)
			_FieldEnums.Add("dbe_desc", DBEProfileBOFieldNames.dbe_desc)
			_FieldEnums.Add("dbe_Category", DBEProfileBOFieldNames.dbe_Category)
			_FieldEnums.Add("dbe_packagelocation", DBEProfileBOFieldNames.dbe_packagelocation)
			_FieldEnums.Add("dbe_packagename", DBEProfileBOFieldNames.dbe_packagename)
			_FieldEnums.Add("dbe_packagepassword", DBEProfileBOFieldNames.dbe_packagepassword)
			_FieldEnums.Add("dbe_profileversion", DBEProfileBOFieldNames.dbe_profileversion)
			_FieldEnums.Add("dbe_databaseversion", DBEProfileBOFieldNames.dbe_databaseversion)
			_FieldEnums.Add("dbe_tableversion", DBEProfileBOFieldNames.dbe_tableversion)
			_FieldEnums.Add("CUSTOM_FIELD", DBEProfileBOFieldNames.CUSTOM_FIELD)

			' Integer columns get 4 and most strings 255. dbe_desc and dbe_packagelocation are the
			' exceptions and get -1.
			_FieldLengths = New Dictionary(Of String, Int32)(10)
			_FieldLengths.Add("dbe_pk", 4)
			_FieldLengths.Add("dbe_title", 255)
			_FieldLengths.Add("dbe_desc", -1)
			_FieldLengths.Add("dbe_Category", 255)
			_FieldLengths.Add("dbe_packagelocation", -1)
			_FieldLengths.Add("dbe_packagename", 255)
			_FieldLengths.Add("dbe_packagepassword", 255)
			_FieldLengths.Add("dbe_profileversion", 4)
			_FieldLengths.Add("dbe_databaseversion", 4)
			_FieldLengths.Add("dbe_tableversion", 4)

			_FieldNativeDbTypes = New Dictionary(Of String, Int32)(10)
			_FieldNativeDbTypes.Add("dbe_pk", 8)
			_FieldNativeDbTypes.Add("dbe_title", 12)
			_FieldNativeDbTypes.Add("dbe_desc", 12)
			_FieldNativeDbTypes.Add("dbe_Category", 12)
			_FieldNativeDbTypes.Add("dbe_packagelocation", 12)
			_FieldNativeDbTypes.Add("dbe_packagename", 12)
			_FieldNativeDbTypes.Add("dbe_packagepassword", 12)
			_FieldNativeDbTypes.Add("dbe_profileversion", 8)
			_FieldNativeDbTypes.Add("dbe_databaseversion", 8)
			_FieldNativeDbTypes.Add("dbe_tableversion", 8)

			' Left empty, so no field of this object carries a permission key.
			_FieldPermissionKeys = New Dictionary(Of String, String)(0)
		End Sub

#Region "Custom Methods"

		''' <summary>
		''' Runs on the base's SetDefaultValues event and sets only the three version fields. The
		''' title, which InitializeComponent marks as required, still has to be set by the caller.
		''' </summary>
		Private Sub DBEProfileBO_SetDefaultValues() Handles Me.SetDefaultValues
			Me.dbe_profileversion = 1
			Me.dbe_databaseversion = 1
			Me.dbe_tableversion = 1
		End Sub

		''' <summary>
		''' Fills every profile.
		''' </summary>
		Public Sub GetAll()
			' Has no WHERE clause, so every row is loaded. Rows with equal titles come back in no
			' guaranteed order.
			FillDataTable("SELECT " & AllFieldNames & " FROM " & TableNameAndSchema & " ORDER BY dbe_title")
		End Sub

		''' <summary>
		''' Fills every profile, ordered by category and title.
		''' </summary>
		Public Sub FillAllByCategory()
			' SQL Server puts NULL categories first in ascending order. Titles are then sorted
			' within each category, so two rows with the same title but different categories are
			' separated.
			FillDataTable("SELECT " & AllFieldNames & " FROM " & TableNameAndSchema & " ORDER BY dbe_Category, dbe_title")
		End Sub

#End Region

	End Class

End Namespace
