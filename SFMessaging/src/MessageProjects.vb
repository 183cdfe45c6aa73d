' Maps rows of the dbo.MessageProjects table in the ZennoRia database onto the BusinessLayer base
' class and adds message-project rules on top. Column metadata is held in shared dictionaries and
' descriptors that the shared constructor builds once. The typed row properties read and write the
' base class's CurrentRow. Event handlers reject duplicate titles and missing output folders, and
' set defaults on new rows. GetCommonRepositoryPrimaryKey finds the single project of type 1, or
' creates it together with a base language row. MessageTitleAndText is a separate plain holder for
' a message key, item type, title and text.
Imports System.IO
Imports VelmeNex.ZennoRia.Messaging
Imports VelmeNex.ZennoRia.Business

Public Class MessageProjectsBO
	Inherits VelmeNex.ZennoRia.Business.BusinessLayer

#Region "Generated Code"

	''' <summary>
	''' Members follow the table's column order, plus CUSTOM_FIELD, which has no column;
	''' CUSTOM_FIELD appears only in _FieldEnums and is rejected by FieldDescriptor.
	''' </summary>
	Public Enum MessageProjectsBOFieldNames
		prj_pk
		prj_title
		prj_type
		prj_outputpath
		prj_includecommon
		prj_created
		CUSTOM_FIELD
	End Enum

	''' <summary>
	''' The shared array is returned by reference from PrimaryKeyFields, so any change a caller
	''' makes to it is seen by every instance.
	''' </summary>
	Private Shared _PrimaryKeyFields() As String = {"prj_pk"}

#Region " Component Designer generated code "

	''' <summary>
	''' Container must not be Nothing, since Container.Add(Me) is called on it before
	''' InitializeComponent runs.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> _
	Public Sub New(ByVal Container As System.ComponentModel.IContainer)
		MyBase.New()

		'Required for Windows.Forms Class Composition Designer support
		Container.Add(Me)
		InitializeComponent()
	End Sub

	<System.Diagnostics.DebuggerNonUserCode()> _
	Public Sub New()
		MyBase.New()

		'This call is required by the Component Designer.
		InitializeComponent()

	End Sub

	'Component overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		' The owned components container is disposed only on an explicit Dispose (disposing True);
		' the base Dispose runs in both cases.
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Component Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Component Designer
	'It can be modified using the Component Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Dim RequiredField2 As VelmeNex.ZennoRia.Business.RequiredField = New VelmeNex.ZennoRia.Business.RequiredField
		Dim RequiredField3 As VelmeNex.ZennoRia.Business.RequiredField = New VelmeNex.ZennoRia.Business.RequiredField
		'
		'RequiredField2
		'
		RequiredField2.FieldName = "prj_title"
		RequiredField2.FieldType = System.Data.SqlDbType.Text
		'
		'RequiredField3
		'
		RequiredField3.FieldName = "prj_outputpath"
		RequiredField3.FieldType = System.Data.SqlDbType.Text
		'
		'MessageProjectsBO
		'
		Me.RequiredFields.AddRange(New VelmeNex.ZennoRia.Business.RequiredField() {RequiredField2, RequiredField3})

	End Sub

	''' <summary>
	''' This override and ParentRelationship only pass through to the base; the attributes keep them
	''' out of the property grid and out of designer-generated code.
	''' </summary>
	<System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public Overrides Property RequiredFields() As VelmeNex.ZennoRia.Business.RequiredFieldsCollection
		Get
			Return MyBase.RequiredFields
		End Get
		Set(ByVal Value As VelmeNex.ZennoRia.Business.RequiredFieldsCollection)
			MyBase.RequiredFields = Value
		End Set
	End Property

	<System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public Overrides Property ParentRelationship() As VelmeNex.ZennoRia.Business.IBusinessParentRelationship
		Get
			Return MyBase.ParentRelationship
		End Get
		Set(ByVal Value As VelmeNex.ZennoRia.Business.IBusinessParentRelationship)
			MyBase.ParentRelationship = Value
		End Set
	End Property

#End Region

#End Region

	''' <summary>
	''' The bracketed list is pasted into GetAll's SELECT, so its column order matches
	''' CreateTableSchema and the enum.
	''' </summary>
	Protected Overrides ReadOnly Property AllFieldNames() As String
		Get
			Return "[prj_pk],[prj_title],[prj_type],[prj_outputpath],[prj_includecommon],[prj_created]"
		End Get
	End Property

	Public Overrides ReadOnly Property Database() As String
		Get
			Return "ZennoRia"
		End Get
	End Property

	Public Overrides ReadOnly Property PrimaryKeyFields() As String()
		Get
			Return _PrimaryKeyFields
		End Get
	End Property

	Public Overrides ReadOnly Property TableName() As String
		Get
			Return "MessageProjects"
		End Get
	End Property

	Public Overrides ReadOnly Property TableSchema() As String
		Get
			Return "dbo"
		End Get
	End Property

	Protected Overrides Function CreateTableSchema() As System.Data.DataColumn()

		' Each DataColumn type must match the CType in the matching row property; for example
		' prj_includecommon is Boolean here and is cast to Boolean when read.
		Return New System.Data.DataColumn() {New System.Data.DataColumn("prj_pk", GetType(System.Int32)), _
		New System.Data.DataColumn("prj_title", GetType(System.String)), _
		New System.Data.DataColumn("prj_type", GetType(System.Int32)), _
		New System.Data.DataColumn("prj_outputpath", GetType(System.String)), _
		New System.Data.DataColumn("prj_includecommon", GetType(System.Boolean)), _
		New System.Data.DataColumn("prj_created", GetType(System.DateTime))}

	End Function

	''' <summary>
	''' These overloads forward to the base, so rules can be raised either by enum member or by
	''' column-name string.
	''' </summary>
	Protected Overloads Sub AddBrokenRule(ByVal Field As MessageProjectsBOFieldNames, ByVal ErrorMessage As String)
		MyBase.AddBrokenRule(Field, ErrorMessage)
	End Sub

	Protected Overloads Sub AddBrokenRule(ByVal FieldName As String, ByVal ErrorMessage As String)
		MyBase.AddBrokenRule(FieldName, ErrorMessage)
	End Sub

	Protected Overloads Sub AddBrokenRuleByKey(ByVal Field As MessageProjectsBOFieldNames, ByVal ErrorMessageKey As String)
		MyBase.AddBrokenRuleByKey(Field, ErrorMessageKey)
	End Sub

	Protected Overloads Sub AddBrokenRuleByKey(ByVal FieldName As String, ByVal ErrorMessageKey As String)
		MyBase.AddBrokenRuleByKey(FieldName, ErrorMessageKey)
	End Sub

#Region " Shared Properties "

	''' <summary>
	''' Each metadata collection below is shared by all instances and filled once by the shared
	''' constructor; the properties return the same object each time.
	''' </summary>
	Private Shared _AllFieldsList As List(Of String)
	Public Overrides ReadOnly Property AllFieldsList() As System.Collections.Generic.List(Of String)
		Get
			Return _AllFieldsList
		End Get
	End Property

	Private Shared _FieldDbTypes As Dictionary(Of String, DbType)
	Public Overrides ReadOnly Property FieldDbTypes() As System.Collections.Generic.Dictionary(Of String, DbType)
		Get
			Return _FieldDbTypes
		End Get
	End Property

	Private Shared _FieldEnums As BusinessLayerFieldEnumDictionary
	Public Overrides ReadOnly Property FieldEnums() As BusinessLayerFieldEnumDictionary
		Get
			Return _FieldEnums
		End Get
	End Property

	Private Shared _FieldLengths As Dictionary(Of String, Int32)
	Public Overrides ReadOnly Property FieldLengths() As System.Collections.Generic.Dictionary(Of String, Int32)
		Get
			Return _FieldLengths
		End Get
	End Property

	Private Shared _FieldNativeDbTypes As Dictionary(Of String, Int32)
	Public Overrides ReadOnly Property FieldNativeDbTypes() As System.Collections.Generic.Dictionary(Of String, Int32)
		Get
			Return _FieldNativeDbTypes
		End Get
	End Property

	Private Shared _FieldPermissionKeys As Dictionary(Of String, String)
	Public Overrides ReadOnly Property FieldPermissionKeys() As System.Collections.Generic.Dictionary(Of String, String)
		Get
			Return _FieldPermissionKeys
		End Get
	End Property

#End Region

#Region " Current Row Properties "

	''' <summary>
	''' Every row property reads and writes CurrentRow by column name; reading a column that holds
	''' DBNull makes the CType cast throw, so only read fields that have been set or loaded.
	''' </summary>
	<VelmeNex.ZennoRia.UI.Windows.Forms.BusinessFieldDisplayInEditor, System.ComponentModel.Description("Primary Key"), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.ComponentModel.Browsable(False)> _
	Public Property prj_pk() As System.Int32
		Get
			Return CType(CurrentRow("prj_pk"), System.Int32)
		End Get
		Set(ByVal Value As System.Int32)
			CurrentRow("prj_pk") = Value
		End Set
	End Property

	<VelmeNex.ZennoRia.UI.Windows.Forms.BusinessFieldDisplayInEditor, System.ComponentModel.Description("Title"), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.ComponentModel.Browsable(False)> _
	Public Property prj_title() As System.String
		Get
			Return CType(CurrentRow("prj_title"), System.String)
		End Get
		Set(ByVal Value As System.String)
			CurrentRow("prj_title") = Value
		End Set
	End Property

	<VelmeNex.ZennoRia.UI.Windows.Forms.BusinessFieldDisplayInEditor, System.ComponentModel.Description("Project Type"), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.ComponentModel.Browsable(False)> _
	Public Property prj_type() As System.Int32
		Get
			Return CType(CurrentRow("prj_type"), System.Int32)
		End Get
		Set(ByVal Value As System.Int32)
			CurrentRow("prj_type") = Value
		End Set
	End Property

	<VelmeNex.ZennoRia.UI.Windows.Forms.BusinessFieldDisplayInEditor, System.ComponentModel.Description("Output Path"), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.ComponentModel.Browsable(False)> _
	Public Property prj_outputpath() As System.String
		Get
			Return CType(CurrentRow("prj_outputpath"), System.String)
		End Get
		Set(ByVal Value As System.String)
			CurrentRow("prj_outputpath") = Value
		End Set
	End Property

	<VelmeNex.ZennoRia.UI.Windows.Forms.BusinessFieldDisplayInEditor, System.ComponentModel.Description("Include Common Repository"), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.ComponentModel.Browsable(False)> _
	Public Property prj_includecommon() As System.Boolean
		Get
			Return CType(CurrentRow("prj_includecommon"), System.Boolean)
		End Get
		Set(ByVal Value As System.Boolean)
			CurrentRow("prj_includecommon") = Value
		End Set
	End Property

	<VelmeNex.ZennoRia.UI.Windows.Forms.BusinessFieldDisplayInEditor, System.ComponentModel.Description("Time Stamp"), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.ComponentModel.Browsable(False)> _
	Public Property prj_created() As System.DateTime
		Get
			Return CType(CurrentRow("prj_created"), System.DateTime)
		End Get
		Set(ByVal Value As System.DateTime)
			CurrentRow("prj_created") = Value
		End Set
	End Property

#End Region

	''' <summary>
	''' Gives the base class the enum type it uses to map field names to members.
	''' </summary>
	Public Overrides Function GetFieldEnumType() As System.Type

		Return GetType(MessageProjectsBOFieldNames)

	End Function

	''' <summary>
	''' Builds the generic, enum-typed argument that OnCheckFieldSecurity later casts back; both
	''' must use MessageProjectsBOFieldNames, or that cast fails.
	''' </summary>
	Protected Overrides Function CreateNewFieldSecurityEventArgs(ByVal Field As System.Enum, ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As VelmeNex.ZennoRia.Security.PermissionInfo) As VelmeNex.ZennoRia.Business.CheckFieldSecurityEventArgsBase

		Return New VelmeNex.ZennoRia.Business.CheckFieldSecurityEventArgs(Of MessageProjectsBOFieldNames)(Field, CustomField, PermissionKey, Perm)

	End Function

	''' <summary>
	''' Handlers get the field as a MessageProjectsBOFieldNames member, not as a plain System.Enum.
	''' </summary>
	Public Event CheckFieldSecurity(ByVal sender As Object, ByVal e As VelmeNex.ZennoRia.Business.CheckFieldSecurityEventArgs(Of MessageProjectsBOFieldNames))

	Protected Overrides Sub OnCheckFieldSecurity(ByVal e As VelmeNex.ZennoRia.Business.CheckFieldSecurityEventArgsBase)

		RaiseEvent CheckFieldSecurity(Me, CType(e, VelmeNex.ZennoRia.Business.CheckFieldSecurityEventArgs(Of MessageProjectsBOFieldNames)))

	End Sub

#Region " Custom Property Descriptor Code "

	''' <summary>
	''' Shared across all instances; its property getter sets it to True on the first read.
	''' </summary>
	Private Shared _AreCustomDescriptorsEvaluated As Boolean = False

	Private Shared _PropertyDescriptors As VelmeNex.ZennoRia.Business.PropertyDescriptorDictionary

	''' <summary>
	''' One descriptor per column lets data binding get and set the typed properties without
	''' reflection; the Select Case on Field picks the property.
	''' </summary>
	Private Class FieldDescriptor
		Inherits FieldPropertyDescriptor(Of MessageProjectsBOFieldNames)
		Private Shared _ComponentType As System.Type = GetType(MessageProjectsBO)
		Public Sub New(ByVal field As MessageProjectsBOFieldNames, ByVal fieldType As System.Type)
			MyBase.New(field, fieldType)
		End Sub
		Public Overrides Function GetValue(ByVal component As Object) As Object
			Select Case Field
				Case MessageProjectsBO.MessageProjectsBOFieldNames.prj_pk
					Return CType(component, MessageProjectsBO).prj_pk
				Case MessageProjectsBO.MessageProjectsBOFieldNames.prj_title
					Return CType(component, MessageProjectsBO).prj_title
				Case MessageProjectsBO.MessageProjectsBOFieldNames.prj_type
					Return CType(component, MessageProjectsBO).prj_type
				Case MessageProjectsBO.MessageProjectsBOFieldNames.prj_outputpath
					Return CType(component, MessageProjectsBO).prj_outputpath
				Case MessageProjectsBO.MessageProjectsBOFieldNames.prj_includecommon
					Return CType(component, MessageProjectsBO).prj_includecommon
				Case MessageProjectsBO.MessageProjectsBOFieldNames.prj_created
					Return CType(component, MessageProjectsBO).prj_created
				Case Else
					' Reached for CUSTOM_FIELD, the only enum member without a case here.
					Throw New BusinessLayerException("Field not supported.")
			End Select
		End Function
		''' <summary>
		''' Values go through CType, so Nothing becomes 0, False or the default date for value-type
		''' fields, and values that can't be converted throw.
		''' </summary>
		Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
			Select Case Field
				Case MessageProjectsBO.MessageProjectsBOFieldNames.prj_pk
					CType(component, MessageProjectsBO).prj_pk = CType(value, System.Int32)
				Case MessageProjectsBO.MessageProjectsBOFieldNames.prj_title
					CType(component, MessageProjectsBO).prj_title = CType(value, System.String)
				Case MessageProjectsBO.MessageProjectsBOFieldNames.prj_type
					CType(component, MessageProjectsBO).prj_type = CType(value, System.Int32)
				Case MessageProjectsBO.MessageProjectsBOFieldNames.prj_outputpath
					CType(component, MessageProjectsBO).prj_outputpath = CType(value, System.String)
				Case MessageProjectsBO.MessageProjectsBOFieldNames.prj_includecommon
					CType(component, MessageProjectsBO).prj_includecommon = CType(value, System.Boolean)
				Case MessageProjectsBO.MessageProjectsBOFieldNames.prj_created
					CType(component, MessageProjectsBO).prj_created = CType(value, System.DateTime)
				Case Else
					Throw New BusinessLayerException("Field not supported.")
			End Select
		End Sub
		Public Overrides ReadOnly Property ComponentType() As System.Type
			Get
				Return _ComponentType
			End Get
		End Property
	End Class

	''' <summary>
	''' The getter changes state: the first read in the process returns False, and every later read
	''' from any instance returns True.
	''' </summary>
	Protected Overrides ReadOnly Property AreCustomDescriptorsEvaluated() As Boolean
		Get
			Dim RetVal As Boolean = _AreCustomDescriptorsEvaluated
			_AreCustomDescriptorsEvaluated = True
			Return RetVal
		End Get
	End Property
	Protected Overrides ReadOnly Property PropertyDescriptors() As VelmeNex.ZennoRia.Business.PropertyDescriptorDictionary
		Get
			Return _PropertyDescriptors
		End Get
	End Property

#End Region

	Shared Sub New()
		' Runs once before first use of the type. The numbers passed to the constructors are only
		' initial capacities. _FieldEnums has seven entries because it includes CUSTOM_FIELD.
		_PropertyDescriptors = New VelmeNex.ZennoRia.Business.PropertyDescriptorDictionary(11)
		_PropertyDescriptors.Add("prj_pk", New FieldDescriptor(MessageProjectsBOFieldNames.prj_pk, GetType(System.Int32)))
		_PropertyDescriptors.Add("prj_title", New FieldDescriptor(MessageProjectsBOFieldNames.prj_title, GetType(System.String)))
		_PropertyDescriptors.Add("prj_type", New FieldDescriptor(MessageProjectsBOFieldNames.prj_type, GetType(System.Int32)))
		_PropertyDescriptors.Add("prj_outputpath", New FieldDescriptor(MessageProjectsBOFieldNames.prj_outputpath, GetType(System.String)))
		_PropertyDescriptors.Add("prj_includecommon", New FieldDescriptor(MessageProjectsBOFieldNames.prj_includecommon, GetType(System.Boolean)))
		_PropertyDescriptors.Add("prj_created", New FieldDescriptor(MessageProjectsBOFieldNames.prj_created, GetType(System.DateTime)))
		_AllFieldsList = New System.Collections.Generic.List(Of String)(6)
		_AllFieldsList.Add("prj_pk")
		_AllFieldsList.Add("prj_title")
		_AllFieldsList.Add("prj_type")
		_AllFieldsList.Add("prj_outputpath")
		_AllFieldsList.Add("prj_includecommon")
		_AllFieldsList.Add("prj_created")
		_FieldDbTypes = New System.Collections.Generic.Dictionary(Of String, DbType)(6)
		_FieldDbTypes.Add("prj_pk", DbType.Int32)
		_FieldDbTypes.Add("prj_title", DbType.String)
		_FieldDbTypes.Add("prj_type", DbType.Int32)
		_FieldDbTypes.Add("prj_outputpath", DbType.String)
		_FieldDbTypes.Add("prj_includecommon", DbType.Boolean)
		_FieldDbTypes.Add("prj_created", DbType.DateTime)
		_FieldEnums = New BusinessLayerFieldEnumDictionary(7)
		_FieldEnums.Add("prj_pk", MessageProjectsBOFieldNames.prj_pk)
		_FieldEnums.Add("prj_title", MessageProjectsBOFieldNames.prj_title)
		_FieldEnums.Add("prj_type", MessageProjectsBOFieldNames.prj_type)
		_FieldEnums.Add("prj_outputpath", MessageProjectsBOFieldNames.prj_outputpath)
		_FieldEnums.Add("prj_includecommon", MessageProjectsBOFieldNames.prj_includecommon)
		_FieldEnums.Add("prj_created", MessageProjectsBOFieldNames.prj_created)
		_FieldEnums.Add("CUSTOM_FIELD", MessageProjectsBOFieldNames.CUSTOM_FIELD)
		_FieldLengths = New System.Collections.Generic.Dictionary(Of String, Int32)(6)
		' Lengths and native type codes below are stored as given and only passed on through the
		' FieldLengths and FieldNativeDbTypes properties.
		_FieldLengths.Add("prj_pk", 4)
		_FieldLengths.Add("prj_title", 255)
		_FieldLengths.Add("prj_type", 4)
		_FieldLengths.Add("prj_outputpath", -1)
		_FieldLengths.Add("prj_includecommon", 1)
		_FieldLengths.Add("prj_created", 8)
		_FieldNativeDbTypes = New System.Collections.Generic.Dictionary(Of String, Int32)(6)
		_FieldNativeDbTypes.Add("prj_pk", 8)
		_FieldNativeDbTypes.Add("prj_title", 12)
		_FieldNativeDbTypes.Add("prj_type", 8)
		_FieldNativeDbTypes.Add("prj_outputpath", 12)
		_FieldNativeDbTypes.Add("prj_includecommon", 2)
		_FieldNativeDbTypes.Add("prj_created", 4)
		' Created empty, so FieldPermissionKeys has no key for any field.
		_FieldPermissionKeys = New System.Collections.Generic.Dictionary(Of String, String)(6)
	End Sub

	Public Sub GetAll()
		' Loads every column of every project into the data table, sorted by title;
		' TableNameAndSchema comes from the base class.
		FillDataTable("SELECT " & AllFieldNames & " FROM " & TableNameAndSchema & " ORDER BY prj_title")
	End Sub

	''' <summary>
	''' Counts the other rows that share the current title by leaving out the current key. For
	''' example, if row 5 is titled "Alerts" and row 7 already is too, the result is 1.
	''' </summary>
	Private Function GetTitleCount() As Integer
		Dim cmd As New Data.SqlClient.SqlCommand
		' Both values go in as typed parameters, not concatenated, so a title with quotes still
		' matches as text.
		cmd.Parameters.Add("@prj_title", Data.SqlDbType.VarChar)
		cmd.Parameters.Add("@prj_pk", Data.SqlDbType.Int)
		cmd.CommandText = "SELECT Count(*) FROM MessageProjects WHERE prj_title=@prj_title AND prj_pk != @prj_pk"
		cmd.Parameters("@prj_title").Value = prj_title
		cmd.Parameters("@prj_pk").Value = prj_pk
		Return CType(ExecuteScalar(cmd), Integer)
	End Function

	''' <summary>
	''' Runs when the base checks the current row. Both checks always run, so a row can break both
	''' rules at once, and each rule adds its own message for its field.
	''' </summary>
	Private Sub MessageProjectsBO_CheckRulesOnCurrentRow(ByVal e As VelmeNex.ZennoRia.Business.CheckRulesEventArgs) Handles Me.CheckRulesOnCurrentRow
		If GetTitleCount() > 0 Then
			AddBrokenRule("prj_title", "A project with the specified name already exists.")
		End If
		' Directory.Exists returns False for Nothing, an empty string, a malformed path or a
		' folder the process can't see. The check is made on the machine running this code.
		If System.IO.Directory.Exists(prj_outputpath) = False Then
			AddBrokenRule("prj_outputpath", "The output path must be a valid folder location.")
		End If
	End Sub

	''' <summary>
	''' Type 1 is what GetCommonRepositoryPrimaryKey and CreateCommonRepository treat as the common
	''' repository, so new projects default to 2. The created time is local, not UTC.
	''' </summary>
	Private Sub MessageProjectsBO_SetDefaultValues() Handles Me.SetDefaultValues
		prj_type = 2
		prj_created = Date.Now
	End Sub

	''' <summary>
	''' Uses a separate instance so the caller's current row and data table are untouched. RetVal
	''' starts at -1, so a failed query falls through to creation.
	''' </summary>
	Public Function GetCommonRepositoryPrimaryKey() As Integer
		Dim RetVal As Integer = -1
		Dim Projects As New MessageProjectsBO
		Try
			' 1.ToString turns the filter into the literal text prj_type=1.
			RetVal = CType(Projects.ExecuteScalar("SELECT prj_pk FROM MessageProjects WHERE prj_type=" & 1.ToString), Integer)
		Catch ex As Exception
			'Do nothing
		End Try
		' Any key below 1, including -1 from a failure or 0 from a result that converts to zero,
		' is treated as "no repository".
		If RetVal < 1 Then
			RetVal = CreateCommonRepository()
		End If
		Projects.Dispose()
		Return RetVal
	End Function

	''' <summary>
	''' Shared, so it can be called without an instance. The project is saved first, and the
	''' language row takes its key from Projects.prj_pk after that Save. The key returned is read
	''' from that same instance.
	''' </summary>
	Public Shared Function CreateCommonRepository() As Integer
		Dim Projects As New MessageProjectsBO
		Dim languages As New MessageLanguagesBO
		Projects.NewRow()
		Projects.prj_title = "Common Repository"
		' The output folder is the application path, so this row can pass the folder check in
		' CheckRulesOnCurrentRow on the machine that creates it.
		Projects.prj_outputpath = VelmeNex.ZennoRia.Tools.Common.AppPath
		Projects.prj_type = 1
		Projects.prj_includecommon = False
		Projects.Save()
		' The language row is linked by lng_prj_pk, gets fixed Yes/No/Retry/Cancel captions and is
		' marked as the base language.
		languages.NewRow()
		languages.lng_prj_pk = Projects.prj_pk
		languages.lng_codepage = 1033
		languages.lng_created = Date.Now
		languages.lng_no = "No"
		languages.lng_retry = "Retry"
		languages.lng_yes = "Yes"
		languages.lng_cancel = "Cancel"
		languages.lng_baselanguage = True
		languages.Save()
		Projects.Dispose()
		languages.Dispose()
		Return Projects.prj_pk
	End Function

End Class

''' <summary>
''' Plain data holder with no validation; the parameterless constructor leaves the strings Nothing
''' and ItemType at the enum's zero value.
''' </summary>
Public Class MessageTitleAndText

	Private _Key As String
	Private _Title As String
	Private _Text As String
	Private _ItemType As MessageItemType

	Public Property ItemType() As MessageItemType
		Get
			Return _ItemType
		End Get
		Set(ByVal value As MessageItemType)
			_ItemType = value
		End Set
	End Property

	Public Property MessageKey() As String
		Get
			Return _Key
		End Get
		Set(ByVal value As String)
			_Key = value
		End Set
	End Property

	Public Property Title() As String
		Get
			Return _Title
		End Get
		Set(ByVal value As String)
			_Title = value
		End Set
	End Property

	Public Property Text() As String
		Get
			Return _Text
		End Get
		Set(ByVal value As String)
			_Text = value
		End Set
	End Property

	Public Sub New()

	End Sub

	''' <summary>
	''' Arguments come in key, type, title, text order, which differs from the order the fields are
	''' assigned; the result is the same.
	''' </summary>
	Public Sub New(ByVal MessageKeyArg As String, ByVal ItemTypeArg As MessageItemType, ByVal TitleArg As String, ByVal TextArg As String)
		_Title = TitleArg
		_Text = TextArg
		_Key = MessageKeyArg
		_ItemType = ItemTypeArg
	End Sub
End Class
