Imports System.ComponentModel
Imports System.Data.SqlClient
Imports VelmeNex.ZennoRia.DBEngine.SQL
Imports VelmeNex.ZennoRia.Security
Imports VelmeNex.ZennoRia.UI.Windows.Forms

Namespace Business

	''' <summary>
	''' Business object over dbo.DBEViewIndexes in the "ZennoRia" database, keyed by vidx_pk.
	''' </summary>
	Public Class DBEViewIndexesBO
		Inherits BusinessLayer

#Region "Create Table Schema Method"

		''' <summary>
		''' Builds the in-memory column set: ten columns whose names and .NET types match
		''' AllFieldNames, the FieldDescriptor types and the tables in Shared Sub New. All of these
		''' are keyed by the same column-name strings, so adding or renaming a column means changing
		''' every one of them together.
		''' </summary>
		Protected Overrides Function CreateTableSchema() As DataColumn()
			Return New DataColumn() {New DataColumn("vidx_pk", GetType(Integer)), _
									 New DataColumn("vidx_vw_pk", GetType(Integer)), _
									 New DataColumn("vidx_name", GetType(String)), _
									 New DataColumn("vidx_desc", GetType(String)), _
									 New DataColumn("vidx_clustered", GetType(Boolean)), _
									 New DataColumn("vidx_unique", GetType(Boolean)), _
									 New DataColumn("vidx_padindex", GetType(Boolean)), _
									 New DataColumn("vidx_fillfactor", GetType(Integer)), _
									 New DataColumn("vidx_indextype", GetType(Integer)), _
									 New DataColumn("vidx_timestamp", GetType(DateTime))}
		End Function

#End Region

		''' <summary>
		''' Child component container, disposed together with this object when Dispose runs with
		''' disposing True.
		''' </summary>
		Private Components As System.ComponentModel.IContainer

		''' <summary>
		''' After the base constructor, InitializeComponent sets the parent link, the required field
		''' and the concurrency mode, so every instance starts with the same rules.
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
			' Registering with the container ties this object's lifetime to it; a container such
			' as System.ComponentModel.Container disposes its components when it is disposed.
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
			Dim vidx_vw_pkRel As New VelmeNex.ZennoRia.Business.BusinessParentRelationship()
			Dim RequiredField1 As New VelmeNex.ZennoRia.Business.RequiredField()
			vidx_vw_pkRel.ForeignKeyField = New String() {"vidx_vw_pk"}
			vidx_vw_pkRel.ParentBusinessObjectType = "VelmeNex.ZennoRia.Business.DBEViewsBO"
			vidx_vw_pkRel.ParentPrimaryKeyField = New String() {"vw_pk"}
			Me.ParentRelationship = vidx_vw_pkRel
			RequiredField1.FieldName = "vidx_name"
			RequiredField1.FieldType = System.Data.SqlDbType.Text
			Me.RequiredFields.AddRange(New VelmeNex.ZennoRia.Business.RequiredField() {RequiredField1})
			Me.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.None
		End Sub

		''' <summary>
		''' Browsable(False) hides the property from the property grid, and Hidden keeps the
		''' designer from writing its value out, so the required fields come from
		''' InitializeComponent code alone.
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
		''' InitializeComponent sets this to a link from vidx_vw_pk to vw_pk of DBEViewsBO, so each
		''' index row belongs to one view row; the attributes keep it out of the grid and the
		''' designer output.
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
				' Column order follows CreateTableSchema. GetAll places this text straight after
				' SELECT, and the brackets let each name go into the SQL as it stands.
				Return "[vidx_pk],[vidx_vw_pk],[vidx_name],[vidx_desc],[vidx_clustered],[vidx_unique],[vidx_padindex],[vidx_fillfactor],[vidx_indextype],[vidx_timestamp]"
			End Get
		End Property

#Region "Abstract method implementations"

		Public Overrides ReadOnly Property Database() As String
			Get
				' Name of the database this object reads and writes; TableSchema and TableName
				' below complete the location used by the SQL in GetAll and
				' DeleteByViewPrimaryKey.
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
				Return "DBEViewIndexes"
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
		''' Narrows the field argument to this class's enum, so only fields of this table can be
		''' named, and forwards it to the base unchanged.
		''' </summary>
		Protected Overloads Sub AddBrokenRule(ByVal Field As DBEViewIndexesBOFieldNames, ByVal ErrorMessage As String)
			MyBase.AddBrokenRule(Field, ErrorMessage)
		End Sub

		''' <summary>
		''' Same narrowing as AddBrokenRule, but passes a message key instead of message text.
		''' </summary>
		Protected Overloads Sub AddBrokenRuleByKey(ByVal Field As DBEViewIndexesBOFieldNames, ByVal ErrorMessageKey As String)
			MyBase.AddBrokenRuleByKey(Field, ErrorMessageKey)
		End Sub

#End Region

#Region "Field Collection Properties..."

		Public Overrides ReadOnly Property AllFieldsList() As List(Of String)
			Get
				' This getter and the ones below return the shared objects built once in Shared
				' Sub New, so all instances see the same collections, and a change made through
				' one instance shows in all of them.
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
		''' One key column, vidx_pk; PrimaryKeyFields hands out this array.
		''' </summary>
		Private Shared _PrimaryKeyFields As String() = {"vidx_pk"}

#Region "Property Declarations..."

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Primary Key"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property vidx_pk() As Integer
			Get
				' CurrentRow is the row the object is positioned on. The value must not be DBNull:
				' CInt of DBNull.Value throws InvalidCastException, and the same holds for the
				' Boolean and date getters of this class.
				Return CInt(CurrentRow("vidx_pk"))
			End Get
			Set(ByVal Value As Integer)
				' Writes only the in-memory DataRow; the Integer value is boxed into the column
				' typed Integer by CreateTableSchema.
				CurrentRow("vidx_pk") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("View"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property vidx_vw_pk() As Integer
			Get
				' Holds the vw_pk of the owning view, per ParentRelationship; GetAll and
				' DeleteByViewPrimaryKey select rows by this column.
				Return CInt(CurrentRow("vidx_vw_pk"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("vidx_vw_pk") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Index Name"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property vidx_name() As String
			Get
				Return CStr(CurrentRow("vidx_name"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("vidx_name") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Description"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property vidx_desc() As String
			Get
				Return CStr(CurrentRow("vidx_desc"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("vidx_desc") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Clustered"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property vidx_clustered() As Boolean
			Get
				Return CBool(CurrentRow("vidx_clustered"))
			End Get
			Set(ByVal Value As Boolean)
				CurrentRow("vidx_clustered") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Unique"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property vidx_unique() As Boolean
			Get
				Return CBool(CurrentRow("vidx_unique"))
			End Get
			Set(ByVal Value As Boolean)
				CurrentRow("vidx_unique") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Pad Index"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property vidx_padindex() As Boolean
			Get
				Return CBool(CurrentRow("vidx_padindex"))
			End Get
			Set(ByVal Value As Boolean)
				CurrentRow("vidx_padindex") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Fill Factor"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property vidx_fillfactor() As Integer
			Get
				Return CInt(CurrentRow("vidx_fillfactor"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("vidx_fillfactor") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Index Type"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property vidx_indextype() As Integer
			Get
				' New rows get SQLIndexType.NonUnique here from the SetDefaultValues handler.
				Return CInt(CurrentRow("vidx_indextype"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("vidx_indextype") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Modified"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property vidx_timestamp() As DateTime
			Get
				' New rows get DateTime.Now, local time, from the SetDefaultValues handler.
				Return CDate(CurrentRow("vidx_timestamp"))
			End Get
			Set(ByVal Value As DateTime)
				CurrentRow("vidx_timestamp") = Value
			End Set
		End Property

#End Region

#Region "DBEViewIndexesBO Enum..."

		''' <summary>
		''' One member per column, in CreateTableSchema order, so the values run from 0 (vidx_pk) to
		''' 9 (vidx_timestamp). CUSTOM_FIELD, 10, has no column: _FieldEnums maps it, but
		''' FieldDescriptor has no case for it.
		''' </summary>
		Enum DBEViewIndexesBOFieldNames
			vidx_pk
			vidx_vw_pk
			vidx_name
			vidx_desc
			vidx_clustered
			vidx_unique
			vidx_padindex
			vidx_fillfactor
			vidx_indextype
			vidx_timestamp
			CUSTOM_FIELD
		End Enum

		Public Overrides Function GetFieldEnumType() As System.Type
			' Returns the enum type, so code that holds this object as a BusinessLayer can tell
			' which enum names its fields.
			Return GetType(DBEViewIndexesBOFieldNames)
		End Function

#End Region

#Region "ICustomTypeDescriptor..."

		Protected Overrides Function CreateNewFieldSecurityEventArgs(ByVal Field As [Enum], ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As PermissionInfo) As CheckFieldSecurityEventArgsBase
			' OnCheckFieldSecurity casts its argument to CheckFieldSecurityEventArgs(Of
			' DBEViewIndexesBOFieldNames); args built here have exactly that type, while args of
			' any other type would make the cast throw InvalidCastException.
			Return New CheckFieldSecurityEventArgs(Of DBEViewIndexesBOFieldNames)(Field, CustomField, PermissionKey, Perm)
		End Function

		''' <summary>
		''' Shadows hides the base event with one whose args are typed to this enum. A handler
		''' attached through a BusinessLayer-typed reference binds to the base event instead, and
		''' the OnCheckFieldSecurity override below raises only this one.
		''' </summary>
		Shadows Event CheckFieldSecurity(ByVal sender As Object, ByVal e As CheckFieldSecurityEventArgs(Of DBEViewIndexesBOFieldNames))

		Protected Overrides Sub OnCheckFieldSecurity(ByVal e As CheckFieldSecurityEventArgsBase)
			RaiseEvent CheckFieldSecurity(Me, DirectCast(e, CheckFieldSecurityEventArgs(Of DBEViewIndexesBOFieldNames)))
		End Sub

		''' <summary>
		''' Describes one column for data binding and property grids. GetValue and SetValue dispatch
		''' on Field to the matching typed property, so bound controls go through the same
		''' conversions as code does.
		''' </summary>
		Private Class FieldDescriptor
			Inherits FieldPropertyDescriptor(Of DBEViewIndexesBOFieldNames)

			''' <summary>
			''' Shared by all descriptors of this class, so ComponentType always reports
			''' DBEViewIndexesBO.
			''' </summary>
			Private Shared _ComponentType As Type = GetType(DBEViewIndexesBO)

			Public Sub New(ByVal [field] As DBEViewIndexesBOFieldNames, ByVal fieldType As Type)
				MyBase.New([field], fieldType)
			End Sub

			Public Overrides ReadOnly Property ComponentType() As System.Type
				Get
					Return _ComponentType
				End Get
			End Property

			''' <summary>
			''' component must be a DBEViewIndexesBO, or DirectCast throws InvalidCastException.
			''' CUSTOM_FIELD, or any value outside the enum, falls to Case Else and throws
			''' BusinessLayerException.
			''' </summary>
			Public Overrides Function GetValue(ByVal component As Object) As Object
				Select Case Field
					Case DBEViewIndexesBOFieldNames.vidx_pk
						Return DirectCast(component, DBEViewIndexesBO).vidx_pk
					Case DBEViewIndexesBOFieldNames.vidx_vw_pk
						Return DirectCast(component, DBEViewIndexesBO).vidx_vw_pk
					Case DBEViewIndexesBOFieldNames.vidx_name
						Return DirectCast(component, DBEViewIndexesBO).vidx_name
					Case DBEViewIndexesBOFieldNames.vidx_desc
						Return DirectCast(component, DBEViewIndexesBO).vidx_desc
					Case DBEViewIndexesBOFieldNames.vidx_clustered
						Return DirectCast(component, DBEViewIndexesBO).vidx_clustered
					Case DBEViewIndexesBOFieldNames.vidx_unique
						Return DirectCast(component, DBEViewIndexesBO).vidx_unique
					Case DBEViewIndexesBOFieldNames.vidx_padindex
						Return DirectCast(component, DBEViewIndexesBO).vidx_padindex
					Case DBEViewIndexesBOFieldNames.vidx_fillfactor
						Return DirectCast(component, DBEViewIndexesBO).vidx_fillfactor
					Case DBEViewIndexesBOFieldNames.vidx_indextype
						Return DirectCast(component, DBEViewIndexesBO).vidx_indextype
					Case DBEViewIndexesBOFieldNames.vidx_timestamp
						Return DirectCast(component, DBEViewIndexesBO).vidx_timestamp
					Case Else
						Throw New BusinessLayerException("Field not supported.")
				End Select
			End Function

			''' <summary>
			''' value goes through the VB conversions before assignment, so text works wherever it
			''' converts: "80" set on the vidx_fillfactor descriptor stores 80, and "True" on
			''' vidx_unique stores True. A value that cannot convert throws before the row changes.
			''' </summary>
			Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
				Select Case Field
					Case DBEViewIndexesBOFieldNames.vidx_pk
						DirectCast(component, DBEViewIndexesBO).vidx_pk = CInt(value)
					Case DBEViewIndexesBOFieldNames.vidx_vw_pk
						DirectCast(component, DBEViewIndexesBO).vidx_vw_pk = CInt(value)
					Case DBEViewIndexesBOFieldNames.vidx_name
						DirectCast(component, DBEViewIndexesBO).vidx_name = CStr(value)
					Case DBEViewIndexesBOFieldNames.vidx_desc
						DirectCast(component, DBEViewIndexesBO).vidx_desc = CStr(value)
					Case DBEViewIndexesBOFieldNames.vidx_clustered
						DirectCast(component, DBEViewIndexesBO).vidx_clustered = CBool(value)
					Case DBEViewIndexesBOFieldNames.vidx_unique
						DirectCast(component, DBEViewIndexesBO).vidx_unique = CBool(value)
					Case DBEViewIndexesBOFieldNames.vidx_padindex
						DirectCast(component, DBEViewIndexesBO).vidx_padindex = CBool(value)
					Case DBEViewIndexesBOFieldNames.vidx_fillfactor
						DirectCast(component, DBEViewIndexesBO).vidx_fillfactor = CInt(value)
					Case DBEViewIndexesBOFieldNames.vidx_indextype
						DirectCast(component, DBEViewIndexesBO).vidx_indextype = CInt(value)
					Case DBEViewIndexesBOFieldNames.vidx_timestamp
						DirectCast(component, DBEViewIndexesBO).vidx_timestamp = CDate(value)
					Case Else
						Throw New BusinessLayerException("Field not supported.")
				End Select
			End Sub

		End Class

#End Region

		''' <summary>
		''' Filled once, in Shared Sub New. The instance properties above return these same objects.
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
		''' Runs once, before the first use of the class. Each table is keyed by the column names of
		''' CreateTableSchema, and a name left out of one table is missing only from that one, so a
		''' new column must be added to every table.
		''' </summary>
		Shared Sub New()
			_PropertyDescriptors = New PropertyDescriptorDictionary(10)
			_PropertyDescriptors.Add("vidx_pk", New FieldDescriptor(DBEViewIndexesBOFieldNames.vidx_pk, GetType(Integer)))
			_PropertyDescriptors.Add("vidx_vw_pk", New FieldDescriptor(DBEViewIndexesBOFieldNames.vidx_vw_pk, GetType(Integer)))
			_PropertyDescriptors.Add("vidx_name", New FieldDescriptor(DBEViewIndexesBOFieldNames.vidx_name, GetType(String)))
			_PropertyDescriptors.Add("vidx_desc", New FieldDescriptor(DBEViewIndexesBOFieldNames.vidx_desc, GetType(String)))
			_PropertyDescriptors.Add("vidx_clustered", New FieldDescriptor(DBEViewIndexesBOFieldNames.vidx_clustered, GetType(Boolean)))
			_PropertyDescriptors.Add("vidx_unique", New FieldDescriptor(DBEViewIndexesBOFieldNames.vidx_unique, GetType(Boolean)))
			_PropertyDescriptors.Add("vidx_padindex", New FieldDescriptor(DBEViewIndexesBOFieldNames.vidx_padindex, GetType(Boolean)))
			_PropertyDescriptors.Add("vidx_fillfactor", New FieldDescriptor(DBEViewIndexesBOFieldNames.vidx_fillfactor, GetType(Integer)))
			_PropertyDescriptors.Add("vidx_indextype", New FieldDescriptor(DBEViewIndexesBOFieldNames.vidx_indextype, GetType(Integer)))
			_PropertyDescriptors.Add("vidx_timestamp", New FieldDescriptor(DBEViewIndexesBOFieldNames.vidx_timestamp, GetType(DateTime)))

			_AllFieldsList = New List(Of String)(10)
			_AllFieldsList.Add("vidx_pk")
			_AllFieldsList.Add("vidx_vw_pk")
			_AllFieldsList.Add("vidx_name")
			_AllFieldsList.Add("vidx_desc")
			_AllFieldsList.Add("vidx_clustered")
			_AllFieldsList.Add("vidx_unique")
			_AllFieldsList.Add("vidx_padindex")
			_AllFieldsList.Add("vidx_fillfactor")
			_AllFieldsList.Add("vidx_indextype")
			_AllFieldsList.Add("vidx_timestamp")

			_FieldDbTypes = New Dictionary(Of String, DbType)(10)
			_FieldDbTypes.Add("vidx_pk", DbType.Int32)
			_FieldDbTypes.Add("vidx_vw_pk", DbType.Int32)
			_FieldDbTypes.Add("vidx_name", DbType.String)
			_FieldDbTypes.Add("vidx_desc", DbType.String)
			_FieldDbTypes.Add("vidx_clustered", DbType.Boolean)
			_FieldDbTypes.Add("vidx_unique", DbType.Boolean)
			_FieldDbTypes.Add("vidx_padindex", DbType.Boolean)
			_FieldDbTypes.Add("vidx_fillfactor", DbType.Int32)
			_FieldDbTypes.Add("vidx_indextype", DbType.Int32)
			_FieldDbTypes.Add("vidx_timestamp", DbType.DateTime)

			' Unlike the other tables, this one also maps CUSTOM_FIELD, which is why it has eleven
			' entries against ten.
			_FieldEnums = New BusinessLayerFieldEnumDictionary(11)
			_FieldEnums.Add("vidx_pk", DBEViewIndexesBOFieldNames.vidx_pk)
			_FieldEnums.Add("vidx_vw_pk", DBEViewIndexesBOFieldNames.vidx_vw_pk)
			_FieldEnums.Add("vidx_name", DBEViewIndexesBOFieldNames.vidx_name)
			_FieldEnums.Add("vidx_desc", DBEViewIndexesBOFieldNames.vidx_desc)
			_FieldEnums.Add("vidx_clustered", DBEViewIndexesBOFieldNames.vidx_clustered)
			_FieldEnums.Add("vidx_unique", DBEViewIndexesBOFieldNames.vidx_unique)
			_FieldEnums.Add("vidx_padindex", DBEViewIndexesBOFieldNames.vidx_padindex)
			_FieldEnums.Add("vidx_fillfactor", DBEViewIndexesBOFieldNames.vidx_fillfactor)
			_FieldEnums.Add("vidx_indextype", DBEViewIndexesBOFieldNames.vidx_indextype)
			_FieldEnums.Add("vidx_timestamp", DBEViewIndexesBOFieldNames.vidx_timestamp)
			_FieldEnums.Add("CUSTOM_FIELD", DBEViewIndexesBOFieldNames.CUSTOM_FIELD)

			_FieldLengths = New Dictionary(Of String, Int32)(10)
			_FieldLengths.Add("vidx_pk", 4)
			_FieldLengths.Add("vidx_vw_pk", 4)
			_FieldLengths.Add("vidx_name", 128)
			' vidx_desc is the only field here with -1 instead of a positive size.
			_FieldLengths.Add("vidx_desc", -1)
			_FieldLengths.Add("vidx_clustered", 1)
			_FieldLengths.Add("vidx_unique", 1)
			_FieldLengths.Add("vidx_padindex", 1)
			_FieldLengths.Add("vidx_fillfactor", 4)
			_FieldLengths.Add("vidx_indextype", 4)
			_FieldLengths.Add("vidx_timestamp", 8)

			' Integer code for each field. Fields of the same .NET type share a code: 8 for the
			' Integer columns, 12 for the strings, 2 for the Booleans and 4 for the date.
			_FieldNativeDbTypes = New Dictionary(Of String, Int32)(10)
			_FieldNativeDbTypes.Add("vidx_pk", 8)
			_FieldNativeDbTypes.Add("vidx_vw_pk", 8)
			_FieldNativeDbTypes.Add("vidx_name", 12)
			_FieldNativeDbTypes.Add("vidx_desc", 12)
			_FieldNativeDbTypes.Add("vidx_clustered", 2)
			_FieldNativeDbTypes.Add("vidx_unique", 2)
			_FieldNativeDbTypes.Add("vidx_padindex", 2)
			_FieldNativeDbTypes.Add("vidx_fillfactor", 8)
			_FieldNativeDbTypes.Add("vidx_indextype", 8)
			_FieldNativeDbTypes.Add("vidx_timestamp", 4)

			' Empty, with capacity 0: no field of this table has a permission key.
			_FieldPermissionKeys = New Dictionary(Of String, String)(0)
		End Sub

#Region "Custom Methods"

		''' <summary>
		''' Handles the base class's SetDefaultValues event. Only these two columns get defaults
		''' here, so vidx_name, a required field, has to be set by the caller.
		''' </summary>
		Private Sub DBEViewIndexesBO_SetDefaultValues() Handles Me.SetDefaultValues
			Me.vidx_indextype = SQLIndexType.NonUnique
			Me.vidx_timestamp = DateTime.Now
		End Sub

		''' <summary>
		''' Fills the indexes of a view, by name.
		''' </summary>
		Public Sub GetAll(ByVal ViewPK As Int32)
			' Only the view key travels as a parameter; the table and column names come from this
			' class. FillDataTable loads the rows sorted by vidx_name, and a key with no indexes
			' gives no rows.
			Dim command As New SqlCommand("SELECT " & AllFieldNames & " FROM " & TableNameAndSchema & " WHERE vidx_vw_pk = @viewPk ORDER BY vidx_name")
			command.Parameters.Add("@viewPk", SqlDbType.Int).Value = ViewPK
			FillDataTable(command)
		End Sub

		''' <summary>
		''' Deletes every index of a view (their fields go with them).
		''' </summary>
		Public Sub DeleteByViewPrimaryKey(ByVal ViewPK As Integer)
			' Removes, in one statement, every row whose vidx_vw_pk equals ViewPK; a key with no
			' indexes deletes nothing.
			Dim command As New SqlCommand("DELETE FROM " & TableNameAndSchema & " WHERE vidx_vw_pk = @viewPk")
			command.Parameters.Add("@viewPk", SqlDbType.Int).Value = ViewPK
			ExecuteNonQuery(command)
		End Sub

#End Region

	End Class

End Namespace
