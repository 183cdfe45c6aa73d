Imports System.ComponentModel
Imports System.Data.SqlClient
Imports VelmeNex.ZennoRia.DBEngine.SQL
Imports VelmeNex.ZennoRia.Security
Imports VelmeNex.ZennoRia.UI.Windows.Forms

Namespace Business

	''' <summary>
	''' Business object over dbo.DBEDataFiles in the "ZennoRia" database, keyed by fil_pk.
	''' </summary>
	Public Class DBEDataFilesBO
		Inherits BusinessLayer

#Region "Create Table Schema Method"

		''' <summary>
		''' Builds the in-memory columns for one dbo.DBEDataFiles row. Their names, order and types
		''' must stay in step with AllFieldNames, the typed properties, DBEDataFilesBOFieldNames,
		''' FieldDescriptor and the shared dictionaries filled in Shared Sub New, so adding a column
		''' means changing every one of them. fil_growthtype is held here as a plain Integer and
		''' becomes DBESQLGrowthType only in its property.
		''' </summary>
		Protected Overrides Function CreateTableSchema() As DataColumn()
			Return New DataColumn() {New DataColumn("fil_pk", GetType(Integer)), _
									 New DataColumn("fil_fg_pk", GetType(Integer)), _
									 New DataColumn("fil_name", GetType(String)), _
									 New DataColumn("fil_initialfilesize", GetType(Integer)), _
									 New DataColumn("fil_growthtype", GetType(Integer)), _
									 New DataColumn("fil_growthamt", GetType(Integer)), _
									 New DataColumn("fil_maxfilesize", GetType(Integer)), _
									 New DataColumn("fil_created", GetType(DateTime))}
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
			' Container.Add(Me) comes before InitializeComponent, so the container already holds
			' this object even if the setup that follows throws.
			MyBase.New()
			Container.Add(Me)
			InitializeComponent()
		End Sub

		''' <summary>
		''' Owned components are released only on an explicit Dispose, when disposing is True, and
		''' not on a finalizer path. The base class is disposed in both cases.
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
			Dim fil_fg_pkRel As New VelmeNex.ZennoRia.Business.BusinessParentRelationship()
			Dim RequiredField1 As New VelmeNex.ZennoRia.Business.RequiredField()
			fil_fg_pkRel.ForeignKeyField = New String() {"fil_fg_pk"}
			fil_fg_pkRel.ParentBusinessObjectType = "VelmeNex.ZennoRia.Business.DBEFileGroupsBO"
			fil_fg_pkRel.ParentPrimaryKeyField = New String() {"fg_pk"}
			Me.ParentRelationship = fil_fg_pkRel
			RequiredField1.FieldName = "fil_name"
			RequiredField1.FieldType = System.Data.SqlDbType.Text
			Me.RequiredFields.AddRange(New VelmeNex.ZennoRia.Business.RequiredField() {RequiredField1})
			Me.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.None
		End Sub

		''' <summary>
		''' Hidden from the property grid and from designer serialization, so the designer writes no
		''' copy of its own into generated code; InitializeComponent builds the list instead. Both
		''' accessors pass straight through to the base.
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
		''' The same pass-through as RequiredFields. The value set in InitializeComponent links
		''' fil_fg_pk to fg_pk of DBEFileGroupsBO.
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
				Return "[fil_pk],[fil_fg_pk],[fil_name],[fil_initialfilesize],[fil_growthtype],[fil_growthamt],[fil_maxfilesize],[fil_created]"
			End Get
		End Property

#Region "Abstract method implementations"

		''' <summary>
		''' These four are fixed values: the database is ZennoRia, the schema dbo and the table
		''' DBEDataFiles. They are the same for every instance.
		''' </summary>
		Public Overrides ReadOnly Property Database() As String
			Get
				Return "ZennoRia"
			End Get
		End Property

		''' <summary>
		''' Returns the one shared array, so every instance and caller gets the same object and must
		''' leave its single element unchanged.
		''' </summary>
		Public Overrides ReadOnly Property PrimaryKeyFields() As String()
			Get
				Return _PrimaryKeyFields
			End Get
		End Property

		Public Overrides ReadOnly Property TableName() As String
			Get
				Return "DBEDataFiles"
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
		''' These overloads take this class's own field enum, so a broken rule can only be filed
		''' against one of its fields. They forward to the base class unchanged.
		''' </summary>
		Protected Overloads Sub AddBrokenRule(ByVal Field As DBEDataFilesBOFieldNames, ByVal ErrorMessage As String)
			MyBase.AddBrokenRule(Field, ErrorMessage)
		End Sub

		Protected Overloads Sub AddBrokenRuleByKey(ByVal Field As DBEDataFilesBOFieldNames, ByVal ErrorMessageKey As String)
			MyBase.AddBrokenRuleByKey(Field, ErrorMessageKey)
		End Sub

#End Region

#Region "Field Collection Properties..."

		''' <summary>
		''' Like every property in this region, this returns a shared object built once in Shared
		''' Sub New. All instances share it, so a change made through one is seen by all of them.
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
		''' Reads the shared flag, which starts as False.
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
		''' The key is the single column fil_pk, which is also the first column of the schema and of
		''' AllFieldNames.
		''' </summary>
		Private Shared _PrimaryKeyFields As String() = {"fil_pk"}

#Region "Property Declarations..."

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Primary Key"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property fil_pk() As Integer
			Get
				' CInt on a DBNull value throws InvalidCastException, so a NULL in this column
				' fails here instead of giving 0. The CStr and CDate getters below behave the same
				' way for their columns.
				Return CInt(CurrentRow("fil_pk"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("fil_pk") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("File Group"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property fil_fg_pk() As Integer
			Get
				Return CInt(CurrentRow("fil_fg_pk"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("fil_fg_pk") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("File Name"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property fil_name() As String
			Get
				Return CStr(CurrentRow("fil_name"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("fil_name") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Initial Size (MB)"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property fil_initialfilesize() As Integer
			Get
				Return CInt(CurrentRow("fil_initialfilesize"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("fil_initialfilesize") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Growth Type"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property fil_growthtype() As VelmeNex.ZennoRia.DBEngine.SQL.DBESQLGrowthType
			Get
				' The column holds an Integer, and CType converts it to the enum through its
				' integer value. A stored number with no matching member still converts and comes
				' back as that raw number.
				Return CType(CurrentRow("fil_growthtype"), VelmeNex.ZennoRia.DBEngine.SQL.DBESQLGrowthType)
			End Get
			Set(ByVal Value As VelmeNex.ZennoRia.DBEngine.SQL.DBESQLGrowthType)
				CurrentRow("fil_growthtype") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Growth Amount"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property fil_growthamt() As Integer
			Get
				Return CInt(CurrentRow("fil_growthamt"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("fil_growthamt") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Maximum Size (MB)"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property fil_maxfilesize() As Integer
			Get
				Return CInt(CurrentRow("fil_maxfilesize"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("fil_maxfilesize") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Created"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property fil_created() As DateTime
			Get
				Return CDate(CurrentRow("fil_created"))
			End Get
			Set(ByVal Value As DateTime)
				CurrentRow("fil_created") = Value
			End Set
		End Property

#End Region

#Region "DBEDataFilesBO Enum..."

		''' <summary>
		''' Members are numbered from 0 in this order. CUSTOM_FIELD comes last; it has an entry in
		''' FieldEnums but no property or descriptor, so FieldDescriptor rejects it.
		''' </summary>
		Enum DBEDataFilesBOFieldNames
			fil_pk
			fil_fg_pk
			fil_name
			fil_initialfilesize
			fil_growthtype
			fil_growthamt
			fil_maxfilesize
			fil_created
			CUSTOM_FIELD
		End Enum

		''' <summary>
		''' Tells the base class which enum names the fields of this object.
		''' </summary>
		Public Overrides Function GetFieldEnumType() As System.Type
			Return GetType(DBEDataFilesBOFieldNames)
		End Function

#End Region

#Region "ICustomTypeDescriptor..."

		''' <summary>
		''' Builds event args typed with this class's field enum. OnCheckFieldSecurity depends on
		''' getting exactly this type back.
		''' </summary>
		Protected Overrides Function CreateNewFieldSecurityEventArgs(ByVal Field As [Enum], ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As PermissionInfo) As CheckFieldSecurityEventArgsBase
			Return New CheckFieldSecurityEventArgs(Of DBEDataFilesBOFieldNames)(Field, CustomField, PermissionKey, Perm)
		End Function

		''' <summary>
		''' Shadows the base event with a version typed to DBEDataFilesBOFieldNames.
		''' OnCheckFieldSecurity raises only this event, so handlers must attach here to be
		''' notified.
		''' </summary>
		Shadows Event CheckFieldSecurity(ByVal sender As Object, ByVal e As CheckFieldSecurityEventArgs(Of DBEDataFilesBOFieldNames))

		Protected Overrides Sub OnCheckFieldSecurity(ByVal e As CheckFieldSecurityEventArgsBase)
			' DirectCast throws InvalidCastException if e did not come from this class's
			' CreateNewFieldSecurityEventArgs.
			RaiseEvent CheckFieldSecurity(Me, DirectCast(e, CheckFieldSecurityEventArgs(Of DBEDataFilesBOFieldNames)))
		End Sub

		''' <summary>
		''' Ties one member of the field enum to its typed property, so descriptor-based reads and
		''' writes go through the properties and their casts.
		''' </summary>
		Private Class FieldDescriptor
			Inherits FieldPropertyDescriptor(Of DBEDataFilesBOFieldNames)

			''' <summary>
			''' Shared by every descriptor of this class. It names DBEDataFilesBO as the type they
			''' describe.
			''' </summary>
			Private Shared _ComponentType As Type = GetType(DBEDataFilesBO)

			Public Sub New(ByVal [field] As DBEDataFilesBOFieldNames, ByVal fieldType As Type)
				MyBase.New([field], fieldType)
			End Sub

			Public Overrides ReadOnly Property ComponentType() As System.Type
				Get
					Return _ComponentType
				End Get
			End Property

			''' <summary>
			''' component must be a DBEDataFilesBO, or DirectCast throws InvalidCastException. The
			''' result of the typed getter is boxed, so fil_growthtype comes back as the enum and
			''' not as an Integer.
			''' </summary>
			Public Overrides Function GetValue(ByVal component As Object) As Object
				Select Case Field
					Case DBEDataFilesBOFieldNames.fil_pk
						Return DirectCast(component, DBEDataFilesBO).fil_pk
					Case DBEDataFilesBOFieldNames.fil_fg_pk
						Return DirectCast(component, DBEDataFilesBO).fil_fg_pk
					Case DBEDataFilesBOFieldNames.fil_name
						Return DirectCast(component, DBEDataFilesBO).fil_name
					Case DBEDataFilesBOFieldNames.fil_initialfilesize
						Return DirectCast(component, DBEDataFilesBO).fil_initialfilesize
					Case DBEDataFilesBOFieldNames.fil_growthtype
						Return DirectCast(component, DBEDataFilesBO).fil_growthtype
					Case DBEDataFilesBOFieldNames.fil_growthamt
						Return DirectCast(component, DBEDataFilesBO).fil_growthamt
					Case DBEDataFilesBOFieldNames.fil_maxfilesize
						Return DirectCast(component, DBEDataFilesBO).fil_maxfilesize
					Case DBEDataFilesBOFieldNames.fil_created
						Return DirectCast(component, DBEDataFilesBO).fil_created
					' Reached for CUSTOM_FIELD, the only member that has no property.
					Case Else
						Throw New BusinessLayerException("Field not supported.")
				End Select
			End Function

			''' <summary>
			''' value is converted by VB rules before the typed setter runs. For example, "12" given
			''' for fil_growthamt becomes 12, Nothing becomes 0 for the Integer fields, and text
			''' that is not a number throws InvalidCastException.
			''' </summary>
			Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
				Select Case Field
					Case DBEDataFilesBOFieldNames.fil_pk
						DirectCast(component, DBEDataFilesBO).fil_pk = CInt(value)
					Case DBEDataFilesBOFieldNames.fil_fg_pk
						DirectCast(component, DBEDataFilesBO).fil_fg_pk = CInt(value)
					Case DBEDataFilesBOFieldNames.fil_name
						DirectCast(component, DBEDataFilesBO).fil_name = CStr(value)
					Case DBEDataFilesBOFieldNames.fil_initialfilesize
						DirectCast(component, DBEDataFilesBO).fil_initialfilesize = CInt(value)
					Case DBEDataFilesBOFieldNames.fil_growthtype
						DirectCast(component, DBEDataFilesBO).fil_growthtype = CType(value, VelmeNex.ZennoRia.DBEngine.SQL.DBESQLGrowthType)
					Case DBEDataFilesBOFieldNames.fil_growthamt
						DirectCast(component, DBEDataFilesBO).fil_growthamt = CInt(value)
					Case DBEDataFilesBOFieldNames.fil_maxfilesize
						DirectCast(component, DBEDataFilesBO).fil_maxfilesize = CInt(value)
					Case DBEDataFilesBOFieldNames.fil_created
						DirectCast(component, DBEDataFilesBO).fil_created = CDate(value)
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
		''' Runs once, before the class is first used, and fills every shared lookup returned by the
		''' field collection properties. Dictionary.Add throws on a repeated name, so each field can
		''' appear only once per table. A capacity of 8 matches the eight columns.
		''' </summary>
		Shared Sub New()
			_PropertyDescriptors = New PropertyDescriptorDictionary(8)
			_PropertyDescriptors.Add("fil_pk", New FieldDescriptor(DBEDataFilesBOFieldNames.fil_pk, GetType(Integer)))
			_PropertyDescriptors.Add("fil_fg_pk", New FieldDescriptor(DBEDataFilesBOFieldNames.fil_fg_pk, GetType(Integer)))
			_PropertyDescriptors.Add("fil_name", New FieldDescriptor(DBEDataFilesBOFieldNames.fil_name, GetType(String)))
			_PropertyDescriptors.Add("fil_initialfilesize", New FieldDescriptor(DBEDataFilesBOFieldNames.fil_initialfilesize, GetType(Integer)))
			_PropertyDescriptors.Add("fil_growthtype", New FieldDescriptor(DBEDataFilesBOFieldNames.fil_growthtype, GetType(VelmeNex.ZennoRia.DBEngine.SQL.DBESQLGrowthType)))
			_PropertyDescriptors.Add("fil_growthamt", New FieldDescriptor(DBEDataFilesBOFieldNames.fil_growthamt, GetType(Integer)))
			_PropertyDescriptors.Add("fil_maxfilesize", New FieldDescriptor(DBEDataFilesBOFieldNames.fil_maxfilesize, GetType(Integer)))
			_PropertyDescriptors.Add("fil_created", New FieldDescriptor(DBEDataFilesBOFieldNames.fil_created, GetType(DateTime)))

			_AllFieldsList = New List(Of String)(8)
			_AllFieldsList.Add("fil_pk")
			_AllFieldsList.Add("fil_fg_pk")
			_AllFieldsList.Add("fil_name")
			_AllFieldsList.Add("fil_initialfilesize")
			_AllFieldsList.Add("fil_growthtype")
			_AllFieldsList.Add("fil_growthamt")
			_AllFieldsList.Add("fil_maxfilesize")
			_AllFieldsList.Add("fil_created")

			_FieldDbTypes = New Dictionary(Of String, DbType)(8)
			_FieldDbTypes.Add("fil_pk", DbType.Int32)
			_FieldDbTypes.Add("fil_fg_pk", DbType.Int32)
			_FieldDbTypes.Add("fil_name", DbType.String)
			_FieldDbTypes.Add("fil_initialfilesize", DbType.Int32)
			_FieldDbTypes.Add("fil_growthtype", DbType.Int32)
			_FieldDbTypes.Add("fil_growthamt", DbType.Int32)
			_FieldDbTypes.Add("fil_maxfilesize", DbType.Int32)
			_FieldDbTypes.Add("fil_created", DbType.DateTime)

			' Has nine entries, one more than the other tables, because CUSTOM_FIELD is included
			' here.
			_FieldEnums = New BusinessLayerFieldEnumDictionary(9)
			_FieldEnums.Add("fil_pk", DBEDataFilesBOFieldNames.fil_pk)
			_FieldEnums.Add("fil_fg_pk", DBEDataFilesBOFieldNames.fil_fg_pk)
			_FieldEnums.Add("fil_name", DBEDataFilesBOFieldNames.fil_name)
			_FieldEnums.Add("fil_initialfilesize", DBEDataFilesBOFieldNames.fil_initialfilesize)
			_FieldEnums.Add("fil_growthtype", DBEDataFilesBOFieldNames.fil_growthtype)
			_FieldEnums.Add("fil_growthamt", DBEDataFilesBOFieldNames.fil_growthamt)
			_FieldEnums.Add("fil_maxfilesize", DBEDataFilesBOFieldNames.fil_maxfilesize)
			_FieldEnums.Add("fil_created", DBEDataFilesBOFieldNames.fil_created)
			_FieldEnums.Add("CUSTOM_FIELD", DBEDataFilesBOFieldNames.CUSTOM_FIELD)

			' fil_name, at 255, is the only length that is not one of the fixed sizes: 4 for the
			' Integer fields and 8 for fil_created.
			_FieldLengths = New Dictionary(Of String, Int32)(8)
			_FieldLengths.Add("fil_pk", 4)
			_FieldLengths.Add("fil_fg_pk", 4)
			_FieldLengths.Add("fil_name", 255)
			_FieldLengths.Add("fil_initialfilesize", 4)
			_FieldLengths.Add("fil_growthtype", 4)
			_FieldLengths.Add("fil_growthamt", 4)
			_FieldLengths.Add("fil_maxfilesize", 4)
			_FieldLengths.Add("fil_created", 8)

			' fil_growthtype has the same code as the other Integer columns, because it is stored
			' as an Integer.
			_FieldNativeDbTypes = New Dictionary(Of String, Int32)(8)
			_FieldNativeDbTypes.Add("fil_pk", 8)
			_FieldNativeDbTypes.Add("fil_fg_pk", 8)
			_FieldNativeDbTypes.Add("fil_name", 12)
			_FieldNativeDbTypes.Add("fil_initialfilesize", 8)
			_FieldNativeDbTypes.Add("fil_growthtype", 8)
			_FieldNativeDbTypes.Add("fil_growthamt", 8)
			_FieldNativeDbTypes.Add("fil_maxfilesize", 8)
			_FieldNativeDbTypes.Add("fil_created", 4)

			' This dictionary is empty, so no field of this object has a permission key.
			_FieldPermissionKeys = New Dictionary(Of String, String)(0)
		End Sub

#Region "Custom Methods"

		''' <summary>
		''' Handles the SetDefaultValues event to give a new row its starting sizes and creation
		''' time. fil_pk, fil_fg_pk and fil_name are left for the caller to set.
		''' </summary>
		Private Sub DBEDataFilesBO_SetDefaultValues() Handles Me.SetDefaultValues
			' A new file starts as the data file dialog's fields do: 1 MB, growing by 1, no maximum.
			Me.fil_initialfilesize = 1
			Me.fil_growthamt = 1
			Me.fil_maxfilesize = -1
			' DateTime.Now is the local clock of this machine, not the server time that GETDATE()
			' gives in the file-group insert of DBEDatabasesBO.
			Me.fil_created = DateTime.Now
		End Sub

		''' <summary>
		''' Fills the data files of a file group, by name.
		''' </summary>
		Public Sub GetAll(ByVal FileGroupPK As Integer)
			' The file group key goes in as a parameter, so only fixed names are part of the SQL
			' text. For example, GetAll(3) loads the rows whose fil_fg_pk is 3, sorted by
			' fil_name, through the base class's FillDataTable.
			Dim command As New SqlCommand("SELECT " & AllFieldNames & " FROM " & TableNameAndSchema & " WHERE fil_fg_pk = @fileGroupPk ORDER BY fil_name")
			command.Parameters.Add("@fileGroupPk", SqlDbType.Int).Value = FileGroupPK
			FillDataTable(command)
		End Sub

#End Region

	End Class

End Namespace
