Imports System.ComponentModel
Imports System.Data.SqlClient
Imports VelmeNex.ZennoRia.DBEngine.SQL
Imports VelmeNex.ZennoRia.Security
Imports VelmeNex.ZennoRia.UI.Windows.Forms

Namespace Business

	''' <summary>
	''' Business object over dbo.DBEHistory in the "ZennoRia" database, keyed by dbh_pk.
	''' </summary>
	Public Class DBEHistoryBO
		Inherits BusinessLayer

#Region "Create Table Schema Method"

		''' <summary>
		''' Builds the in-memory columns in the same order and with the same names as AllFieldNames
		''' and _AllFieldsList. A column added here must also be added to those lists, the property
		''' declarations, the enum and the shared maps.
		''' </summary>
		Protected Overrides Function CreateTableSchema() As DataColumn()
			Return New DataColumn() {New DataColumn("dbh_pk", GetType(Integer)), _
									 New DataColumn("dbh_dbe_pk", GetType(Integer)), _
									 New DataColumn("dbh_type", GetType(Integer)), _
									 New DataColumn("dbh_typepk", GetType(Integer)), _
									 New DataColumn("dbh_typeparentpk", GetType(Integer)), _
									 New DataColumn("dbh_oldname", GetType(String)), _
									 New DataColumn("dbh_historytype", GetType(Integer)), _
									 New DataColumn("dbh_timestamp", GetType(DateTime))}
		End Function

#End Region

		''' <summary>
		''' Only Dispose reads this container. It disposes it only when it is not Nothing.
		''' </summary>
		Private Components As System.ComponentModel.IContainer

		''' <summary>
		''' Parameterless constructor for code and designers that create the object without a
		''' container.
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
			' An IContainer disposes the components it holds when it is disposed, so the container
			' takes over disposal of this object.
			Container.Add(Me)
			InitializeComponent()
		End Sub

		''' <summary>
		''' When disposing is True the call comes from Dispose(), not the finalizer, so the owned
		''' container may still be touched. The base class is always called last, whichever path was
		''' taken.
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
			Dim dbh_dbe_pkRel As New VelmeNex.ZennoRia.Business.BusinessParentRelationship()
			dbh_dbe_pkRel.ForeignKeyField = New String() {"dbh_dbe_pk"}
			dbh_dbe_pkRel.ParentBusinessObjectType = "VelmeNex.ZennoRia.Business.DBEProfileBO"
			dbh_dbe_pkRel.ParentPrimaryKeyField = New String() {"dbe_pk"}
			Me.ParentRelationship = dbh_dbe_pkRel
			Me.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.None
		End Sub

		''' <summary>
		''' Passes straight through to the base class. The attributes hide the property from the
		''' property grid and keep the designer from writing it out.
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
		''' Pass-through like RequiredFields. InitializeComponent sets the value through this
		''' property, so the designer need not serialize it.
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
				' The bracketed names go verbatim into the SELECT in GetAll. Their order matches
				' CreateTableSchema.
				Return "[dbh_pk],[dbh_dbe_pk],[dbh_type],[dbh_typepk],[dbh_typeparentpk],[dbh_oldname],[dbh_historytype],[dbh_timestamp]"
			End Get
		End Property

#Region "Abstract method implementations"

		''' <summary>
		''' The owning database, table and schema below identify dbo.DBEHistory.
		''' </summary>
		Public Overrides ReadOnly Property Database() As String
			Get
				Return "ZennoRia"
			End Get
		End Property

		Public Overrides ReadOnly Property PrimaryKeyFields() As String()
			Get
				' Returns the shared array itself, not a copy, so every instance sees the same
				' single-element key list.
				Return _PrimaryKeyFields
			End Get
		End Property

		Public Overrides ReadOnly Property TableName() As String
			Get
				Return "DBEHistory"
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
		''' Typed wrapper that makes callers name the field with this class's enum rather than any
		''' Enum value.
		''' </summary>
		Protected Overloads Sub AddBrokenRule(ByVal Field As DBEHistoryBOFieldNames, ByVal ErrorMessage As String)
			MyBase.AddBrokenRule(Field, ErrorMessage)
		End Sub

		''' <summary>
		''' Same typed narrowing as AddBrokenRule, but passes a message key instead of message text.
		''' </summary>
		Protected Overloads Sub AddBrokenRuleByKey(ByVal Field As DBEHistoryBOFieldNames, ByVal ErrorMessageKey As String)
			MyBase.AddBrokenRuleByKey(Field, ErrorMessageKey)
		End Sub

#End Region

#Region "Field Collection Properties..."

		''' <summary>
		''' This property and the ones below return shared collections built once in the shared
		''' constructor. All instances therefore share them.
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
				' Returns the shared flag, which starts as False.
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
		''' Matches the key named in the class summary and the PrimaryKeyFields property.
		''' </summary>
		Private Shared _PrimaryKeyFields As String() = {"dbh_pk"}

#Region "Property Declarations..."

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Primary Key"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property dbh_pk() As Integer
			Get
				' CInt on a DBNull value throws InvalidCastException. The getter therefore needs
				' the column to hold a value. The same holds for every getter below.
				Return CInt(CurrentRow("dbh_pk"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("dbh_pk") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Profile"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property dbh_dbe_pk() As Integer
			Get
				Return CInt(CurrentRow("dbh_dbe_pk"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("dbh_dbe_pk") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Object Type"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property dbh_type() As VelmeNex.ZennoRia.DBEngine.SQL.DBEObjectType
			Get
				' The column is stored as Integer, and the getter casts it back to DBEObjectType.
				' For example, a stored 1 comes back as the member whose value is 1.
				Return CType(CurrentRow("dbh_type"), VelmeNex.ZennoRia.DBEngine.SQL.DBEObjectType)
			End Get
			Set(ByVal Value As VelmeNex.ZennoRia.DBEngine.SQL.DBEObjectType)
				CurrentRow("dbh_type") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Object"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property dbh_typepk() As Integer
			Get
				Return CInt(CurrentRow("dbh_typepk"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("dbh_typepk") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Parent Object"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property dbh_typeparentpk() As Integer
			Get
				Return CInt(CurrentRow("dbh_typeparentpk"))
			End Get
			Set(ByVal Value As Integer)
				CurrentRow("dbh_typeparentpk") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Old Name"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property dbh_oldname() As String
			Get
				' CStr of DBNull throws, so a row whose old name is null cannot be read through
				' this property.
				Return CStr(CurrentRow("dbh_oldname"))
			End Get
			Set(ByVal Value As String)
				CurrentRow("dbh_oldname") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("History Type"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property dbh_historytype() As VelmeNex.ZennoRia.DBEngine.SQL.DBEHistoryType
			Get
				' Same Integer-to-enum cast as dbh_type, here for DBEHistoryType.
				Return CType(CurrentRow("dbh_historytype"), VelmeNex.ZennoRia.DBEngine.SQL.DBEHistoryType)
			End Get
			Set(ByVal Value As VelmeNex.ZennoRia.DBEngine.SQL.DBEHistoryType)
				CurrentRow("dbh_historytype") = Value
			End Set
		End Property

		<Browsable(False), BusinessFieldDisplayInEditor(), Description("Date"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
		Property dbh_timestamp() As DateTime
			Get
				' CDate needs a non-null value. A new row gets one from the SetDefaultValues
				' handler.
				Return CDate(CurrentRow("dbh_timestamp"))
			End Get
			Set(ByVal Value As DateTime)
				CurrentRow("dbh_timestamp") = Value
			End Set
		End Property

#End Region

#Region "DBEHistoryBO Enum..."

		''' <summary>
		''' Members take the implicit values 0 to 8 in column order. CUSTOM_FIELD, at 8, maps to no
		''' column: it appears only in _FieldEnums, and the FieldDescriptor methods reject it.
		''' </summary>
		Enum DBEHistoryBOFieldNames
			dbh_pk
			dbh_dbe_pk
			dbh_type
			dbh_typepk
			dbh_typeparentpk
			dbh_oldname
			dbh_historytype
			dbh_timestamp
			CUSTOM_FIELD
		End Enum

		''' <summary>
		''' Gives the base class the enum type so it can map field names to this class's members.
		''' </summary>
		Public Overrides Function GetFieldEnumType() As System.Type
			Return GetType(DBEHistoryBOFieldNames)
		End Function

#End Region

#Region "ICustomTypeDescriptor..."

		Protected Overrides Function CreateNewFieldSecurityEventArgs(ByVal Field As [Enum], ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As PermissionInfo) As CheckFieldSecurityEventArgsBase
			' Builds the generic args so handlers of the shadowing CheckFieldSecurity event
			' receive the field as DBEHistoryBOFieldNames.
			Return New CheckFieldSecurityEventArgs(Of DBEHistoryBOFieldNames)(Field, CustomField, PermissionKey, Perm)
		End Function

		''' <summary>
		''' Shadows hides the base event. Handlers of this class's event are raised only through
		''' OnCheckFieldSecurity below.
		''' </summary>
		Shadows Event CheckFieldSecurity(ByVal sender As Object, ByVal e As CheckFieldSecurityEventArgs(Of DBEHistoryBOFieldNames))

		Protected Overrides Sub OnCheckFieldSecurity(ByVal e As CheckFieldSecurityEventArgsBase)
			' The DirectCast relies on e having come from CreateNewFieldSecurityEventArgs. Args of
			' any other type throw InvalidCastException.
			RaiseEvent CheckFieldSecurity(Me, DirectCast(e, CheckFieldSecurityEventArgs(Of DBEHistoryBOFieldNames)))
		End Sub

		''' <summary>
		''' One descriptor per column. Data binding reads and writes fields through it instead of
		''' reflection.
		''' </summary>
		Private Class FieldDescriptor
			Inherits FieldPropertyDescriptor(Of DBEHistoryBOFieldNames)

			Private Shared _ComponentType As Type = GetType(DBEHistoryBO)

			Public Sub New(ByVal [field] As DBEHistoryBOFieldNames, ByVal fieldType As Type)
				MyBase.New([field], fieldType)
			End Sub

			Public Overrides ReadOnly Property ComponentType() As System.Type
				Get
					Return _ComponentType
				End Get
			End Property

			''' <summary>
			''' Reads through the typed properties, so their conversions and DBNull behaviour apply.
			''' The component must be a DBEHistoryBO, or DirectCast throws.
			''' </summary>
			Public Overrides Function GetValue(ByVal component As Object) As Object
				Select Case Field
					Case DBEHistoryBOFieldNames.dbh_pk
						Return DirectCast(component, DBEHistoryBO).dbh_pk
					Case DBEHistoryBOFieldNames.dbh_dbe_pk
						Return DirectCast(component, DBEHistoryBO).dbh_dbe_pk
					Case DBEHistoryBOFieldNames.dbh_type
						Return DirectCast(component, DBEHistoryBO).dbh_type
					Case DBEHistoryBOFieldNames.dbh_typepk
						Return DirectCast(component, DBEHistoryBO).dbh_typepk
					Case DBEHistoryBOFieldNames.dbh_typeparentpk
						Return DirectCast(component, DBEHistoryBO).dbh_typeparentpk
					Case DBEHistoryBOFieldNames.dbh_oldname
						Return DirectCast(component, DBEHistoryBO).dbh_oldname
					Case DBEHistoryBOFieldNames.dbh_historytype
						Return DirectCast(component, DBEHistoryBO).dbh_historytype
					Case DBEHistoryBOFieldNames.dbh_timestamp
						Return DirectCast(component, DBEHistoryBO).dbh_timestamp
					Case Else
						' Reached for CUSTOM_FIELD, the only enum member without a case.
						Throw New BusinessLayerException("Field not supported.")
				End Select
			End Function

			''' <summary>
			''' Values go through VB conversions before the typed setters. For example, "12" for
			''' dbh_pk becomes 12, and Nothing becomes 0 (or Nothing for dbh_oldname). DBNull.Value
			''' throws InvalidCastException.
			''' </summary>
			Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
				Select Case Field
					Case DBEHistoryBOFieldNames.dbh_pk
						DirectCast(component, DBEHistoryBO).dbh_pk = CInt(value)
					Case DBEHistoryBOFieldNames.dbh_dbe_pk
						DirectCast(component, DBEHistoryBO).dbh_dbe_pk = CInt(value)
					Case DBEHistoryBOFieldNames.dbh_type
						DirectCast(component, DBEHistoryBO).dbh_type = CType(value, VelmeNex.ZennoRia.DBEngine.SQL.DBEObjectType)
					Case DBEHistoryBOFieldNames.dbh_typepk
						DirectCast(component, DBEHistoryBO).dbh_typepk = CInt(value)
					Case DBEHistoryBOFieldNames.dbh_typeparentpk
						DirectCast(component, DBEHistoryBO).dbh_typeparentpk = CInt(value)
					Case DBEHistoryBOFieldNames.dbh_oldname
						DirectCast(component, DBEHistoryBO).dbh_oldname = CStr(value)
					Case DBEHistoryBOFieldNames.dbh_historytype
						DirectCast(component, DBEHistoryBO).dbh_historytype = CType(value, VelmeNex.ZennoRia.DBEngine.SQL.DBEHistoryType)
					Case DBEHistoryBOFieldNames.dbh_timestamp
						DirectCast(component, DBEHistoryBO).dbh_timestamp = CDate(value)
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
		''' Runs once before the class is first used and fills every shared map keyed by column
		''' name. Each map holds the same eight names; _FieldEnums also holds CUSTOM_FIELD, hence
		''' its capacity of 9.
		''' </summary>
		Shared Sub New()
			' Each descriptor's type must match its property's type. For example, the two
			' enum-typed fields use their enums, not Integer.
			_PropertyDescriptors = New PropertyDescriptorDictionary(8)
			_PropertyDescriptors.Add("dbh_pk", New FieldDescriptor(DBEHistoryBOFieldNames.dbh_pk, GetType(Integer)))
			_PropertyDescriptors.Add("dbh_dbe_pk", New FieldDescriptor(DBEHistoryBOFieldNames.dbh_dbe_pk, GetType(Integer)))
			_PropertyDescriptors.Add("dbh_type", New FieldDescriptor(DBEHistoryBOFieldNames.dbh_type, GetType(VelmeNex.ZennoRia.DBEngine.SQL.DBEObjectType)))
			_PropertyDescriptors.Add("dbh_typepk", New FieldDescriptor(DBEHistoryBOFieldNames.dbh_typepk, GetType(Integer)))
			_PropertyDescriptors.Add("dbh_typeparentpk", New FieldDescriptor(DBEHistoryBOFieldNames.dbh_typeparentpk, GetType(Integer)))
			_PropertyDescriptors.Add("dbh_oldname", New FieldDescriptor(DBEHistoryBOFieldNames.dbh_oldname, GetType(String)))
			_PropertyDescriptors.Add("dbh_historytype", New FieldDescriptor(DBEHistoryBOFieldNames.dbh_historytype, GetType(VelmeNex.ZennoRia.DBEngine.SQL.DBEHistoryType)))
			_PropertyDescriptors.Add("dbh_timestamp", New FieldDescriptor(DBEHistoryBOFieldNames.dbh_timestamp, GetType(DateTime)))

			_AllFieldsList = New List(Of String)(8)
			_AllFieldsList.Add("dbh_pk")
			_AllFieldsList.Add("dbh_dbe_pk")
			_AllFieldsList.Add("dbh_type")
			_AllFieldsList.Add("dbh_typepk")
			_AllFieldsList.Add("dbh_typeparentpk")
			_AllFieldsList.Add("dbh_oldname")
			_AllFieldsList.Add("dbh_historytype")
			_AllFieldsList.Add("dbh_timestamp")

			_FieldDbTypes = New Dictionary(Of String, DbType)(8)
			_FieldDbTypes.Add("dbh_pk", DbType.Int32)
			_FieldDbTypes.Add("dbh_dbe_pk", DbType.Int32)
			_FieldDbTypes.Add("dbh_type", DbType.Int32)
			_FieldDbTypes.Add("dbh_typepk", DbType.Int32)
			_FieldDbTypes.Add("dbh_typeparentpk", DbType.Int32)
			_FieldDbTypes.Add("dbh_oldname", DbType.String)
			_FieldDbTypes.Add("dbh_historytype", DbType.Int32)
			_FieldDbTypes.Add("dbh_timestamp", DbType.DateTime)

			_FieldEnums = New BusinessLayerFieldEnumDictionary(9)
			_FieldEnums.Add("dbh_pk", DBEHistoryBOFieldNames.dbh_pk)
			_FieldEnums.Add("dbh_dbe_pk", DBEHistoryBOFieldNames.dbh_dbe_pk)
			_FieldEnums.Add("dbh_type", DBEHistoryBOFieldNames.dbh_type)
			_FieldEnums.Add("dbh_typepk", DBEHistoryBOFieldNames.dbh_typepk)
			_FieldEnums.Add("dbh_typeparentpk", DBEHistoryBOFieldNames.dbh_typeparentpk)
			_FieldEnums.Add("dbh_oldname", DBEHistoryBOFieldNames.dbh_oldname)
			_FieldEnums.Add("dbh_historytype", DBEHistoryBOFieldNames.dbh_historytype)
			_FieldEnums.Add("dbh_timestamp", DBEHistoryBOFieldNames.dbh_timestamp)
			_FieldEnums.Add("CUSTOM_FIELD", DBEHistoryBOFieldNames.CUSTOM_FIELD)

			' Lengths are bytes for fixed-size types: 4 for Integer, 8 for DateTime. For
			' dbh_oldname the value is the 255-character limit.
			_FieldLengths = New Dictionary(Of String, Int32)(8)
			_FieldLengths.Add("dbh_pk", 4)
			_FieldLengths.Add("dbh_dbe_pk", 4)
			_FieldLengths.Add("dbh_type", 4)
			_FieldLengths.Add("dbh_typepk", 4)
			_FieldLengths.Add("dbh_typeparentpk", 4)
			_FieldLengths.Add("dbh_oldname", 255)
			_FieldLengths.Add("dbh_historytype", 4)
			_FieldLengths.Add("dbh_timestamp", 8)

			' Holds one code per column as it stands; Integer columns share one code.
			_FieldNativeDbTypes = New Dictionary(Of String, Int32)(8)
			_FieldNativeDbTypes.Add("dbh_pk", 8)
			_FieldNativeDbTypes.Add("dbh_dbe_pk", 8)
			_FieldNativeDbTypes.Add("dbh_type", 8)
			_FieldNativeDbTypes.Add("dbh_typepk", 8)
			_FieldNativeDbTypes.Add("dbh_typeparentpk", 8)
			_FieldNativeDbTypes.Add("dbh_oldname", 12)
			_FieldNativeDbTypes.Add("dbh_historytype", 8)
			_FieldNativeDbTypes.Add("dbh_timestamp", 4)

			' Empty with capacity 0, so no field has a permission key in this map.
			_FieldPermissionKeys = New Dictionary(Of String, String)(0)
		End Sub

#Region "Custom Methods"

		''' <summary>
		''' Shared, so the switch covers every DBEHistoryBO in the process, not one instance.
		''' Nothing here synchronizes access across threads.
		''' </summary>
		Private Shared _IgnoreHistoryRecordCreation As Boolean = False

		''' <summary>
		''' While True, CreateHistoryEntry records nothing (for every history object).
		''' </summary>
		Public Shared Property IgnoreHistoryRecordCreation() As Boolean
			Get
				Return _IgnoreHistoryRecordCreation
			End Get
			Set(ByVal value As Boolean)
				' Stays set until assigned again. A caller that sets it should restore it, for
				' example in a Finally block, or later history entries are silently dropped.
				_IgnoreHistoryRecordCreation = value
			End Set
		End Property

		Private Sub DBEHistoryBO_SetDefaultValues() Handles Me.SetDefaultValues
			' Uses local time, not UTC. CreateHistoryEntry sets no timestamp, so a new entry's
			' dbh_timestamp comes from here, and GetAll sorts on it.
			Me.dbh_timestamp = DateTime.Now
		End Sub

		''' <summary>
		''' Adds a history entry for an object of the profile that was renamed or deleted: its old
		''' name, its kind, its key and its parent's key; saved at once when SaveNow. Does nothing
		''' while IgnoreHistoryRecordCreation is set.
		''' </summary>
		Public Sub CreateHistoryEntry(ByVal OldName As String, ByVal ObjectType As DBEObjectType, ByVal ProfilePK As Integer, ByVal ObjectPK As Integer, ByVal ParentPK As Integer, ByVal HistoryType As DBEHistoryType, ByVal SaveNow As Boolean)
			' Checked before NewRow, so while the switch is on no row is even added to the object.
			If IgnoreHistoryRecordCreation Then
				Return
			End If
			' dbh_pk is left untouched here and must come from the row defaults or the database.
			Me.NewRow()
			Me.dbh_oldname = OldName
			Me.dbh_type = ObjectType
			Me.dbh_dbe_pk = ProfilePK
			Me.dbh_typepk = ObjectPK
			Me.dbh_typeparentpk = ParentPK
			Me.dbh_historytype = HistoryType
			' Without SaveNow the new row stays only in this object until a later Save call on it.
			If SaveNow Then
				Me.Save()
			End If
		End Sub

		''' <summary>
		''' Fills the history of a profile, the latest first.
		''' </summary>
		Public Sub GetAll(ByVal ProfilePK As Int32)
			' Only the profile key varies, and it goes in as a parameter. The other pieces are
			' this class's own fixed names. dbh_pk DESC breaks timestamp ties: two entries stamped
			' at the same instant with keys 41 and 42 list 42 first.
			Dim command As New SqlCommand("SELECT " & AllFieldNames & " FROM " & TableNameAndSchema & " WHERE dbh_dbe_pk = @profilePk ORDER BY dbh_timestamp DESC, dbh_pk DESC")
			command.Parameters.Add("@profilePk", SqlDbType.Int).Value = ProfilePK
			' FillDataTable runs the command and loads the result into this object.
			FillDataTable(command)
		End Sub

		''' <summary>
		''' Fills the history of a profile and shows the entries the filter (DataView.RowFilter
		''' syntax over the dbh_ fields, such as "dbh_type = 1"; empty for all) keeps.
		''' </summary>
		Public Sub GetAllFiltered(ByVal ProfilePK As Int32, ByVal HistoryFilter As String)
			' The full history is always loaded first. The filter then works in memory on the
			' loaded rows and does not narrow the query.
			Me.GetAll(ProfilePK)
			' Nothing becomes an empty string, which keeps all loaded rows.
			Me.Filter = If(HistoryFilter, "")
		End Sub

		''' <summary>
		''' Deletes the whole history of a profile.
		''' </summary>
		Public Sub DeleteAll(ByVal ProfilePK As Integer)
			' Deletes straight in the database, without loading the rows or going through Save.
			Dim command As New SqlCommand("DELETE FROM " & TableNameAndSchema & " WHERE dbh_dbe_pk = @profilePk")
			command.Parameters.Add("@profilePk", SqlDbType.Int).Value = ProfilePK
			ExecuteNonQuery(command)
			' Clears the loaded rows afterwards so no deleted entry stays in memory. If
			' ExecuteNonQuery throws, this line is not reached and the loaded rows remain.
			Me.Clear()
		End Sub

#End Region

	End Class

End Namespace
