Imports System.ComponentModel
Imports System.Data.SqlClient
Imports VelmeNex.ZennoRia.DBEngine.SQL
Imports VelmeNex.ZennoRia.Security
Imports VelmeNex.ZennoRia.UI.Windows.Forms

Namespace Business

	''' <summary>
	''' Business object over dbo.DBEViewIndexFields in the "ZennoRia" database, keyed by idf_pk.
	''' </summary>
	Public Class DBEViewIndexFieldsBO
		Inherits BusinessLayer

#Region "Create Table Schema Method"

		''' <summary>
		''' Builds the in-memory columns for one DBEViewIndexFields row; the names are the keys used
		''' by the typed properties below, and the types match their CInt, CStr and CDate
		''' conversions, so a change here must be made there and in AllFieldNames too.
		''' </summary>
		Protected Overrides Function CreateTableSchema() As DataColumn()
			Return New DataColumn() {New DataColumn("idf_pk", GetType(Integer)), _
									 New DataColumn("idf_vidx_pk", GetType(Integer)), _
									 New DataColumn("idf_fieldname", GetType(String)), _
									 New DataColumn("idf_direction", GetType(Integer)), _
									 New DataColumn("idf_timestamp", GetType(DateTime))}
		End Function

#End Region

		''' <summary>
		''' Released in Dispose only when it is not Nothing; neither constructor nor
		''' InitializeComponent assigns it.
		''' </summary>
		Private Components As System.ComponentModel.IContainer

		''' <summary>
		''' Base constructor first, then InitializeComponent links the row to DBEViewIndexesBO,
		''' makes idf_fieldname required and sets the concurrency option.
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
			' Registers this component with the container before setup; a Nothing Container throws
			' NullReferenceException here and InitializeComponent never runs.
			Container.Add(Me)
			InitializeComponent()
		End Sub

		''' <summary>
		''' The container is released only on an explicit Dispose (disposing True); the base call
		''' runs in both cases.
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
			Dim idf_vidx_pkRel As New VelmeNex.ZennoRia.Business.BusinessParentRelationship()
			Dim RequiredField1 As New VelmeNex.ZennoRia.Business.RequiredField()
			idf_vidx_pkRel.ForeignKeyField = New String() {"idf_vidx_pk"}
			idf_vidx_pkRel.ParentBusinessObjectType = "VelmeNex.ZennoRia.Business.DBEViewIndexesBO"
			idf_vidx_pkRel.ParentPrimaryKeyField = New String() {"vidx_pk"}
			Me.ParentRelationship = idf_vidx_pkRel
			RequiredField1.FieldName = "idf_fieldname"
			RequiredField1.FieldType = System.Data.SqlDbType.Text
			Me.RequiredFields.AddRange(New VelmeNex.ZennoRia.Business.RequiredField() {RequiredField1})
			Me.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.None
		End Sub

		''' <summary>
		''' Hidden from the property grid and from designer serialization since InitializeComponent
		''' fills the collection in code; only forwards to the base.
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
		''' Forwards to the base; holds the link from idf_vidx_pk to vidx_pk of DBEViewIndexesBO.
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
				' Bracket-quoted column list in CreateTableSchema order, for use inside SELECT
				' statements.
				Return "[idf_pk],[idf_vidx_pk],[idf_fieldname],[idf_direction],[idf_timestamp]"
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
		''' Single-column key, idf_pk, held in one shared array.
		''' </summary>
		Public Overrides ReadOnly Property PrimaryKeyFields() As String()
			Get
				Return _PrimaryKeyFields
			End Get
		End Property

		Public Overrides ReadOnly Property TableName() As String
			Get
				Return "DBEViewIndexFields"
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
		''' Typed overload taking this class's field enum; forwards unchanged to the base method.
		''' </summary>
		Protected Overloads Sub AddBrokenRule(ByVal Field As DBEViewIndexFieldsBOFieldNames, ByVal ErrorMessage As String)
			MyBase.AddBrokenRule(Field, ErrorMessage)
		End Sub

		''' <summary>
		''' Same as AddBrokenRule but passes a message key instead of message text.
		''' </summary>
		Protected Overloads Sub AddBrokenRuleByKey(ByVal Field As DBEViewIndexFieldsBOFieldNames, ByVal ErrorMessageKey As String)
			MyBase.AddBrokenRuleByKey(Field, ErrorMessageKey)
		End Sub

#End Region

#Region "Field Collection Properties..."

		''' <summary>
		''' This and the following properties return shared metadata built once in the shared
		''' constructor, common to all instances.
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

		Private Shared _PrimaryKeyFields As String() = {"idf_pk"}

#Region "Property Declarations..."

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Primary Key"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property idf_pk() As Integer
			Get
				' CInt throws InvalidCastException when the stored value is DBNull; every getter
				' below has the same rule with its own conversion.
				Return CInt(CurrentRow("idf_pk"))
			End Get
			Set(ByVal Value As Integer)
				' Writes straight into the current row with no check in this class.
				CurrentRow("idf_pk") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("View Index"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property idf_vidx_pk() As Integer
			Get
				' Foreign key to vidx_pk of DBEViewIndexesBO, per the parent relationship set in
				' InitializeComponent.
				Return CInt(CurrentRow("idf_vidx_pk"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("idf_vidx_pk") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Field Name"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property idf_fieldname() As String
			Get
				' The one required field; FieldLengths records 128 for it, though this setter
				' enforces neither.
				Return CStr(CurrentRow("idf_fieldname"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("idf_fieldname") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Sort Order"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property idf_direction() As Integer
			Get
				' Stored as a plain Integer; this class puts no range on it.
				Return CInt(CurrentRow("idf_direction"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("idf_direction") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Modified"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property idf_timestamp() As DateTime
			Get
				' Given a local-time value only by the SetDefaultValues handler at the end of this
				' class.
				Return CDate(CurrentRow("idf_timestamp"))
			End Get
			Set(ByVal Value As DateTime)
				CurrentRow("idf_timestamp") = Value
			End Set
		End Property

#End Region

#Region "DBEViewIndexFieldsBO Enum..."

		''' <summary>
		''' Member order follows the columns; CUSTOM_FIELD has no column or descriptor, so GetValue
		''' and SetValue throw for it.
		''' </summary>
		Enum DBEViewIndexFieldsBOFieldNames
			idf_pk
			idf_vidx_pk
			idf_fieldname
			idf_direction
			idf_timestamp
			CUSTOM_FIELD
		End Enum

		''' <summary>
		''' Returns the enum whose members name the fields, matching the keys of FieldEnums.
		''' </summary>
		Public Overrides Function GetFieldEnumType() As System.Type
			Return GetType(DBEViewIndexFieldsBOFieldNames)
		End Function

#End Region

#Region "ICustomTypeDescriptor..."

		''' <summary>
		''' The only source of typed args; OnCheckFieldSecurity casts to
		''' CheckFieldSecurityEventArgs(Of DBEViewIndexFieldsBOFieldNames) and throws
		''' InvalidCastException on any other args type.
		''' </summary>
		Protected Overrides Function CreateNewFieldSecurityEventArgs(ByVal Field As [Enum], ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As PermissionInfo) As CheckFieldSecurityEventArgsBase
			Return New CheckFieldSecurityEventArgs(Of DBEViewIndexFieldsBOFieldNames)(Field, CustomField, PermissionKey, Perm)
		End Function

		''' <summary>
		''' Shadows replaces the base event with a typed one, reachable only through a
		''' DBEViewIndexFieldsBO reference.
		''' </summary>
		Shadows Event CheckFieldSecurity(ByVal sender As Object, ByVal e As CheckFieldSecurityEventArgs(Of DBEViewIndexFieldsBOFieldNames))

		Protected Overrides Sub OnCheckFieldSecurity(ByVal e As CheckFieldSecurityEventArgsBase)
			RaiseEvent CheckFieldSecurity(Me, DirectCast(e, CheckFieldSecurityEventArgs(Of DBEViewIndexFieldsBOFieldNames)))
		End Sub

		''' <summary>
		''' One descriptor per column, built in the shared constructor; access goes through the
		''' typed properties, so their DBNull rules apply.
		''' </summary>
		Private Class FieldDescriptor
			Inherits FieldPropertyDescriptor(Of DBEViewIndexFieldsBOFieldNames)

			''' <summary>
			''' One Type value shared by all descriptors, returned as ComponentType.
			''' </summary>
			Private Shared _ComponentType As Type = GetType(DBEViewIndexFieldsBO)

			Public Sub New(ByVal [field] As DBEViewIndexFieldsBOFieldNames, ByVal fieldType As Type)
				MyBase.New([field], fieldType)
			End Sub

			Public Overrides ReadOnly Property ComponentType() As System.Type
				Get
					Return _ComponentType
				End Get
			End Property

			''' <summary>
			''' Selects the property by the descriptor's enum member and returns it boxed; a
			''' component of another type throws InvalidCastException at DirectCast.
			''' </summary>
			Public Overrides Function GetValue(ByVal component As Object) As Object
				Select Case Field
					Case DBEViewIndexFieldsBOFieldNames.idf_pk
						Return DirectCast(component, DBEViewIndexFieldsBO).idf_pk
					Case DBEViewIndexFieldsBOFieldNames.idf_vidx_pk
						Return DirectCast(component, DBEViewIndexFieldsBO).idf_vidx_pk
					Case DBEViewIndexFieldsBOFieldNames.idf_fieldname
						Return DirectCast(component, DBEViewIndexFieldsBO).idf_fieldname
					Case DBEViewIndexFieldsBOFieldNames.idf_direction
						Return DirectCast(component, DBEViewIndexFieldsBO).idf_direction
					Case DBEViewIndexFieldsBOFieldNames.idf_timestamp
						Return DirectCast(component, DBEViewIndexFieldsBO).idf_timestamp
					Case Else
						Throw New BusinessLayerException("Field not supported.")
				End Select
			End Function

			''' <summary>
			''' Converts with VB rules before the setter: "1" gives 1 for idf_direction, Nothing
			''' gives 0 for integer fields and Nothing for idf_fieldname, and unparsable text throws
			''' InvalidCastException.
			''' </summary>
			Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
				Select Case Field
					Case DBEViewIndexFieldsBOFieldNames.idf_pk
						DirectCast(component, DBEViewIndexFieldsBO).idf_pk = CInt(value)
					Case DBEViewIndexFieldsBOFieldNames.idf_vidx_pk
						DirectCast(component, DBEViewIndexFieldsBO).idf_vidx_pk = CInt(value)
					Case DBEViewIndexFieldsBOFieldNames.idf_fieldname
						DirectCast(component, DBEViewIndexFieldsBO).idf_fieldname = CStr(value)
					Case DBEViewIndexFieldsBOFieldNames.idf_direction
						DirectCast(component, DBEViewIndexFieldsBO).idf_direction = CInt(value)
					Case DBEViewIndexFieldsBOFieldNames.idf_timestamp
						DirectCast(component, DBEViewIndexFieldsBO).idf_timestamp = CDate(value)
					Case Else
						Throw New BusinessLayerException("Field not supported.")
				End Select
			End Sub

		End Class

#End Region

		''' <summary>
		''' Shared metadata, filled once in the shared constructor.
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
		''' Runs once before first use of the class; each map is keyed by column name, and
		''' Dictionary.Add throws ArgumentException on a repeated key.
		''' </summary>
		Shared Sub New()
			' Capacity 5, one descriptor per column; CUSTOM_FIELD gets none.
			_PropertyDescriptors = New PropertyDescriptorDictionary(5)
			_PropertyDescriptors.Add("idf_pk", New FieldDescriptor(DBEViewIndexFieldsBOFieldNames.idf_pk, GetType(Integer)))
			_PropertyDescriptors.Add("idf_vidx_pk", New FieldDescriptor(DBEViewIndexFieldsBOFieldNames.idf_vidx_pk, GetType(Integer)))
			_PropertyDescriptors.Add("idf_fieldname", New FieldDescriptor(DBEViewIndexFieldsBOFieldNames.idf_fieldname, GetType(String)))
			_PropertyDescriptors.Add("idf_direction", New FieldDescriptor(DBEViewIndexFieldsBOFieldNames.idf_direction, GetType(Integer)))
			_PropertyDescriptors.Add("idf_timestamp", New FieldDescriptor(DBEViewIndexFieldsBOFieldNames.idf_timestamp, GetType(DateTime)))

			_AllFieldsList = New List(Of String)(5)
			_AllFieldsList.Add("idf_pk")
			_AllFieldsList.Add("idf_vidx_pk")
			_AllFieldsList.Add("idf_fieldname")
			_AllFieldsList.Add("idf_direction")
			_AllFieldsList.Add("idf_timestamp")

			_FieldDbTypes = New Dictionary(Of String, DbType)(5)
			_FieldDbTypes.Add("idf_pk", DbType.Int32)
			_FieldDbTypes.Add("idf_vidx_pk", DbType.Int32)
			_FieldDbTypes.Add("idf_fieldname", DbType.String)
			_FieldDbTypes.Add("idf_direction", DbType.Int32)
			_FieldDbTypes.Add("idf_timestamp", DbType.DateTime)

			' Capacity 6: the five columns plus CUSTOM_FIELD, the only map holding that name.
			_FieldEnums = New BusinessLayerFieldEnumDictionary(6)
			_FieldEnums.Add("idf_pk", DBEViewIndexFieldsBOFieldNames.idf_pk)
			_FieldEnums.Add("idf_vidx_pk", DBEViewIndexFieldsBOFieldNames.idf_vidx_pk)
			_FieldEnums.Add("idf_fieldname", DBEViewIndexFieldsBOFieldNames.idf_fieldname)
			_FieldEnums.Add("idf_direction", DBEViewIndexFieldsBOFieldNames.idf_direction)
			_FieldEnums.Add("idf_timestamp", DBEViewIndexFieldsBOFieldNames.idf_timestamp)
			_FieldEnums.Add("CUSTOM_FIELD", DBEViewIndexFieldsBOFieldNames.CUSTOM_FIELD)

			' 4 for the integer columns, 128 for idf_fieldname and 8 for idf_timestamp.
			_FieldLengths = New Dictionary(Of String, Int32)(5)
			_FieldLengths.Add("idf_pk", 4)
			_FieldLengths.Add("idf_vidx_pk", 4)
			_FieldLengths.Add("idf_fieldname", 128)
			_FieldLengths.Add("idf_direction", 4)
			_FieldLengths.Add("idf_timestamp", 8)

			' Numeric codes kept per column: the integer columns share one code, idf_fieldname and
			' idf_timestamp each have their own.
			_FieldNativeDbTypes = New Dictionary(Of String, Int32)(5)
			_FieldNativeDbTypes.Add("idf_pk", 8)
			_FieldNativeDbTypes.Add("idf_vidx_pk", 8)
			_FieldNativeDbTypes.Add("idf_fieldname", 12)
			_FieldNativeDbTypes.Add("idf_direction", 8)
			_FieldNativeDbTypes.Add("idf_timestamp", 4)

			' Created empty, so no field carries a permission key.
			_FieldPermissionKeys = New Dictionary(Of String, String)(0)
		End Sub

#Region "Custom Methods"

		''' <summary>
		''' Handles the base SetDefaultValues event; only idf_timestamp gets a default, taken in
		''' local time from DateTime.Now.
		''' </summary>
		Private Sub DBEViewIndexFieldsBO_SetDefaultValues() Handles Me.SetDefaultValues
			Me.idf_timestamp = DateTime.Now
		End Sub

#End Region

	End Class

End Namespace
