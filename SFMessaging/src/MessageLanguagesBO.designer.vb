Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.UI.Windows.Forms
Imports System.ComponentModel


Partial Public Class MessageLanguagesBO
    Inherits BusinessLayer

#Region " Component Designer generated code "

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyBase.New()

        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)

        InitializeComponent()

    End Sub

    'Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub InitializeComponent()
        Dim lng_prj_pkRel As VelmeNex.ZennoRia.Business.BusinessParentRelationship = New VelmeNex.ZennoRia.Business.BusinessParentRelationship
        Dim RequiredField1 As VelmeNex.ZennoRia.Business.RequiredField = New VelmeNex.ZennoRia.Business.RequiredField
        Dim RequiredField2 As VelmeNex.ZennoRia.Business.RequiredField = New VelmeNex.ZennoRia.Business.RequiredField
        Dim RequiredField3 As VelmeNex.ZennoRia.Business.RequiredField = New VelmeNex.ZennoRia.Business.RequiredField
        Dim RequiredField4 As VelmeNex.ZennoRia.Business.RequiredField = New VelmeNex.ZennoRia.Business.RequiredField
        Dim RequiredField5 As VelmeNex.ZennoRia.Business.RequiredField = New VelmeNex.ZennoRia.Business.RequiredField
        lng_prj_pkRel.ForeignKeyField = New String() {"lng_prj_pk"}
        lng_prj_pkRel.ParentBusinessObjectType = "SFMessaging.MessageProjectsBO"
        lng_prj_pkRel.ParentPrimaryKeyField = New String() {"prj_pk"}
        Me.ParentRelationship = lng_prj_pkRel
        RequiredField1.FieldName = "lng_yes"
        RequiredField1.FieldType = System.Data.SqlDbType.Text
        RequiredField2.FieldName = "lng_no"
        RequiredField2.FieldType = System.Data.SqlDbType.Text
        RequiredField3.FieldName = "lng_retry"
        RequiredField3.FieldType = System.Data.SqlDbType.Text
        RequiredField4.FieldName = "lng_cancel"
        RequiredField4.FieldType = System.Data.SqlDbType.Text
        RequiredField5.FieldName = "lng_EventId"
        RequiredField5.FieldType = System.Data.SqlDbType.Text
        Me.RequiredFields.AddRange(New VelmeNex.ZennoRia.Business.RequiredField() {RequiredField1, RequiredField2, RequiredField3, RequiredField4, RequiredField5})

    End Sub

#End Region

    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overloads Overrides Property RequiredFields() As RequiredFieldsCollection
        Get
            Return MyBase.RequiredFields
        End Get
        Set(ByVal Value As RequiredFieldsCollection)
            MyBase.RequiredFields = Value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overloads Overrides Property ParentRelationship() As IBusinessParentRelationship
        Get
            Return MyBase.ParentRelationship
        End Get
        Set(ByVal Value As IBusinessParentRelationship)
            MyBase.ParentRelationship = Value
        End Set
    End Property

    Protected Overrides ReadOnly Property AllFieldNames() As String
        Get
            Return "[lng_pk],[lng_prj_pk],[lng_codepage],[lng_isolanguage],[lng_yes],[lng_no],[lng_retry],[lng_cancel],[lng_EventId],[lng_baselanguage],[lng_SpellerLanguage],[lng_created]"
        End Get
    End Property

    Public Overrides ReadOnly Property Database() As String
        Get
            Return "ZennoRia"
        End Get
    End Property

    Private Shared _PrimaryKeyFields() As String = New String() {"lng_pk"}
    Public Overrides ReadOnly Property PrimaryKeyFields() As String()
        Get
            Return _PrimaryKeyFields
        End Get
    End Property

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return "MessageLanguages"
        End Get
    End Property

    Public Overrides ReadOnly Property TableSchema() As String
        Get
            Return "dbo"
        End Get
    End Property

    Protected Overrides Function CreateTableSchema() As System.Data.DataColumn()
        Return New System.Data.DataColumn() {New System.Data.DataColumn("lng_pk", GetType(Integer)), _
            New System.Data.DataColumn("lng_prj_pk", GetType(Integer)), _
            New System.Data.DataColumn("lng_codepage", GetType(Integer)), _
            New System.Data.DataColumn("lng_isolanguage", GetType(String)), _
            New System.Data.DataColumn("lng_yes", GetType(String)), _
            New System.Data.DataColumn("lng_no", GetType(String)), _
            New System.Data.DataColumn("lng_retry", GetType(String)), _
            New System.Data.DataColumn("lng_cancel", GetType(String)), _
            New System.Data.DataColumn("lng_EventId", GetType(String)), _
            New System.Data.DataColumn("lng_baselanguage", GetType(Boolean)), _
            New System.Data.DataColumn("lng_SpellerLanguage", GetType(Integer)), _
            New System.Data.DataColumn("lng_created", GetType(Date))}
    End Function


#Region " Enumerations "

    Public Enum MessageLanguagesBOFieldNames
        lng_pk
        lng_prj_pk
        lng_codepage
        lng_isolanguage
        lng_yes
        lng_no
        lng_retry
        lng_cancel
        lng_EventId
        lng_baselanguage
        lng_SpellerLanguage
        lng_created
        CUSTOM_FIELD
    End Enum

#End Region

#Region " Broken Rules "

    Protected Sub AddBrokenRule(ByVal Field As MessageLanguagesBOFieldNames, ByVal ErrorMessage As String)
        MyBase.AddBrokenRule(Field, ErrorMessage)
    End Sub
    Protected Sub AddBrokenRule(ByVal FieldName As String, ByVal ErrorMessage As String)
        MyBase.AddBrokenRule(FieldName, ErrorMessage)
    End Sub


    Protected Sub AddBrokenRuleByKey(ByVal Field As MessageLanguagesBOFieldNames, ByVal ErrorMessageKey As String)
        MyBase.AddBrokenRuleByKey(Field, ErrorMessageKey)
    End Sub
    Protected Sub AddBrokenRuleByKey(ByVal FieldName As String, ByVal ErrorMessageKey As String)
        MyBase.AddBrokenRuleByKey(FieldName, ErrorMessageKey)
    End Sub


#End Region


#Region " BusinessLayer Property Overrides "

    Private Shared _AllFieldsList As List(Of String)
    Public Overrides ReadOnly Property AllFieldsList() As System.Collections.Generic.List(Of String)
        Get
            Return _AllFieldsList
        End Get
    End Property

    Private Shared _FieldDbTypes As Dictionary(Of String, DbType)
    Public Overrides ReadOnly Property FieldDbTypes() As System.Collections.Generic.Dictionary(Of String, System.Data.DbType)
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

    Private Shared _FieldLengths As Dictionary(Of String, Integer)
    Public Overrides ReadOnly Property FieldLengths() As System.Collections.Generic.Dictionary(Of String, Integer)
        Get
            Return _FieldLengths
        End Get
    End Property

    Private Shared _FieldNativeDbTypes As Dictionary(Of String, Integer)
    Public Overrides ReadOnly Property FieldNativeDbTypes() As System.Collections.Generic.Dictionary(Of String, Integer)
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

#Region " Define the BO Properties "

    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), BusinessFieldDisplayInEditorAttribute(), Description("Primary Key")> _
    Public Property lng_pk() As Integer
        Get
            Return CType(Me.CurrentRow.Item("lng_pk"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Me.CurrentRow.Item("lng_pk") = Value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), BusinessFieldDisplayInEditorAttribute(), Description("Foreign Key")> _
    Public Property lng_prj_pk() As Integer
        Get
            Return CType(Me.CurrentRow.Item("lng_prj_pk"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Me.CurrentRow.Item("lng_prj_pk") = Value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), BusinessFieldDisplayInEditorAttribute(), Description("Code Page")> _
    Public Property lng_codepage() As Integer
        Get
            Return CType(Me.CurrentRow.Item("lng_codepage"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Me.CurrentRow.Item("lng_codepage") = Value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), BusinessFieldDisplayInEditorAttribute(), Description("ISO Language")> _
    Public Property lng_isolanguage() As String
        Get
            Return CType(Me.CurrentRow.Item("lng_isolanguage"), String)
        End Get
        Set(ByVal Value As String)
            Me.CurrentRow.Item("lng_isolanguage") = Value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), BusinessFieldDisplayInEditorAttribute(), Description("Yes Text")> _
    Public Property lng_yes() As String
        Get
            Return CType(Me.CurrentRow.Item("lng_yes"), String)
        End Get
        Set(ByVal Value As String)
            Me.CurrentRow.Item("lng_yes") = Value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), BusinessFieldDisplayInEditorAttribute(), Description("No Text")> _
    Public Property lng_no() As String
        Get
            Return CType(Me.CurrentRow.Item("lng_no"), String)
        End Get
        Set(ByVal Value As String)
            Me.CurrentRow.Item("lng_no") = Value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), BusinessFieldDisplayInEditorAttribute(), Description("Retry Text")> _
    Public Property lng_retry() As String
        Get
            Return CType(Me.CurrentRow.Item("lng_retry"), String)
        End Get
        Set(ByVal Value As String)
            Me.CurrentRow.Item("lng_retry") = Value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), BusinessFieldDisplayInEditorAttribute(), Description("Cancel Text")> _
    Public Property lng_cancel() As String
        Get
            Return CType(Me.CurrentRow.Item("lng_cancel"), String)
        End Get
        Set(ByVal Value As String)
            Me.CurrentRow.Item("lng_cancel") = Value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), BusinessFieldDisplayInEditorAttribute(), Description("Event Identification text")> _
    Public Property lng_EventId() As String
        Get
            Return CType(Me.CurrentRow.Item("lng_EventId"), String)
        End Get
        Set(ByVal Value As String)
            Me.CurrentRow.Item("lng_EventId") = Value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), BusinessFieldDisplayInEditorAttribute(), Description("Is Base Language")> _
    Public Property lng_baselanguage() As Boolean
        Get
            Return CType(Me.CurrentRow.Item("lng_baselanguage"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Me.CurrentRow.Item("lng_baselanguage") = Value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), BusinessFieldDisplayInEditorAttribute(), Description("Speller Language")> _
    Public Property lng_SpellerLanguage() As SpellerLanguages
        Get
            Return CType(Me.CurrentRow.Item("lng_SpellerLanguage"), SpellerLanguages)
        End Get
        Set(ByVal Value As SpellerLanguages)
            Me.CurrentRow.Item("lng_SpellerLanguage") = Value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), BusinessFieldDisplayInEditorAttribute(), Description("Time Stamp")> _
    Public Property lng_created() As Date
        Get
            Return CType(Me.CurrentRow.Item("lng_created"), Date)
        End Get
        Set(ByVal Value As Date)
            Me.CurrentRow.Item("lng_created") = Value
        End Set
    End Property

#End Region

#Region " BusinessLayer - Field Security "

    Public Overrides Function GetFieldEnumType() As System.Type
        Return GetType(MessageLanguagesBOFieldNames)
    End Function

    Protected Overrides Function CreateNewFieldSecurityEventArgs(ByVal Field As System.Enum, ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As VelmeNex.ZennoRia.Security.PermissionInfo) As CheckFieldSecurityEventArgsBase
        Return New CheckFieldSecurityEventArgs(Of MessageLanguagesBOFieldNames)(Field, CustomField, PermissionKey, Perm)
    End Function

    Public Delegate Sub CheckFieldSecurityEventHandler(ByVal sender As Object, ByVal e As CheckFieldSecurityEventArgs(Of MessageLanguagesBOFieldNames))

    Public Event CheckFieldSecurity As CheckFieldSecurityEventHandler

    Protected Overrides Sub OnCheckFieldSecurity(ByVal e As CheckFieldSecurityEventArgsBase)
        RaiseEvent CheckFieldSecurity(Me, e)
    End Sub

#End Region


#Region " Custom BO Property Descriptors (used by Presentation Controls) "

    Private Class FieldDescriptor
        Inherits FieldPropertyDescriptor(Of MessageLanguagesBOFieldNames)

        ' cache custom business object type (not just "object" type when used in BusinessView grid)
        Private Shared _ComponentType As Type = GetType(MessageLanguagesBO)

        Public Sub New(ByVal [field] As MessageLanguagesBOFieldNames, ByVal fieldType As Type)
            MyBase.New([field], fieldType)
        End Sub

        Public Overrides Function GetValue(ByVal component As Object) As Object
            Select Case Me.Field
                Case MessageLanguagesBOFieldNames.lng_pk
                    Return CType(component, MessageLanguagesBO).lng_pk
                Case MessageLanguagesBOFieldNames.lng_prj_pk
                    Return CType(component, MessageLanguagesBO).lng_prj_pk
                Case MessageLanguagesBOFieldNames.lng_codepage
                    Return CType(component, MessageLanguagesBO).lng_codepage
                Case MessageLanguagesBOFieldNames.lng_isolanguage
                    Return CType(component, MessageLanguagesBO).lng_isolanguage
                Case MessageLanguagesBOFieldNames.lng_yes
                    Return CType(component, MessageLanguagesBO).lng_yes
                Case MessageLanguagesBOFieldNames.lng_no
                    Return CType(component, MessageLanguagesBO).lng_no
                Case MessageLanguagesBOFieldNames.lng_retry
                    Return CType(component, MessageLanguagesBO).lng_retry
                Case MessageLanguagesBOFieldNames.lng_cancel
                    Return CType(component, MessageLanguagesBO).lng_cancel
                Case MessageLanguagesBOFieldNames.lng_EventId
                    Return CType(component, MessageLanguagesBO).lng_EventId
                Case MessageLanguagesBOFieldNames.lng_baselanguage
                    Return CType(component, MessageLanguagesBO).lng_baselanguage
                Case MessageLanguagesBOFieldNames.lng_SpellerLanguage
                    Return CType(component, MessageLanguagesBO).lng_SpellerLanguage
                Case MessageLanguagesBOFieldNames.lng_created
                    Return CType(component, MessageLanguagesBO).lng_created
                Case Else
                    Throw New BusinessLayerException("Field not supported.")
            End Select
        End Function

        Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
            Select Case Me.Field
                Case MessageLanguagesBOFieldNames.lng_pk
                    CType(component, MessageLanguagesBO).lng_pk = CType(value, Integer)
                Case MessageLanguagesBOFieldNames.lng_prj_pk
                    CType(component, MessageLanguagesBO).lng_prj_pk = CType(value, Integer)
                Case MessageLanguagesBOFieldNames.lng_codepage
                    CType(component, MessageLanguagesBO).lng_codepage = CType(value, Integer)
                Case MessageLanguagesBOFieldNames.lng_isolanguage
                    CType(component, MessageLanguagesBO).lng_isolanguage = CType(value, String)
                Case MessageLanguagesBOFieldNames.lng_yes
                    CType(component, MessageLanguagesBO).lng_yes = CType(value, String)
                Case MessageLanguagesBOFieldNames.lng_no
                    CType(component, MessageLanguagesBO).lng_no = CType(value, String)
                Case MessageLanguagesBOFieldNames.lng_retry
                    CType(component, MessageLanguagesBO).lng_retry = CType(value, String)
                Case MessageLanguagesBOFieldNames.lng_cancel
                    CType(component, MessageLanguagesBO).lng_cancel = CType(value, String)
                Case MessageLanguagesBOFieldNames.lng_EventId
                    CType(component, MessageLanguagesBO).lng_EventId = CType(value, String)
                Case MessageLanguagesBOFieldNames.lng_baselanguage
                    CType(component, MessageLanguagesBO).lng_baselanguage = CType(value, Boolean)
                Case MessageLanguagesBOFieldNames.lng_SpellerLanguage
                    CType(component, MessageLanguagesBO).lng_SpellerLanguage = CType(value, SpellerLanguages)
                Case MessageLanguagesBOFieldNames.lng_created
                    CType(component, MessageLanguagesBO).lng_created = CType(value, Date)
                Case Else
                    Throw New BusinessLayerException("Field not supported.")
            End Select
        End Sub

        Public Overrides ReadOnly Property ComponentType() As Type
            Get
                Return _ComponentType
            End Get
        End Property
    End Class

    Protected Overrides ReadOnly Property AreCustomDescriptorsEvaluated() As Boolean
        Get
            Dim result As Boolean = _AreCustomDescriptorsEvaluated
            _AreCustomDescriptorsEvaluated = True
            Return result
        End Get
    End Property

    Private Shared _AreCustomDescriptorsEvaluated As Boolean = False
    Private Shared _PropertyDescriptors As PropertyDescriptorDictionary = New PropertyDescriptorDictionary(17)
    Protected Overrides ReadOnly Property PropertyDescriptors() As PropertyDescriptorDictionary
        Get
            Return _PropertyDescriptors
        End Get
    End Property

    Shared Sub New()
        _PropertyDescriptors.Add("lng_pk", New FieldDescriptor(MessageLanguagesBOFieldNames.lng_pk, GetType(Integer)))
        _PropertyDescriptors.Add("lng_prj_pk", New FieldDescriptor(MessageLanguagesBOFieldNames.lng_prj_pk, GetType(Integer)))
        _PropertyDescriptors.Add("lng_codepage", New FieldDescriptor(MessageLanguagesBOFieldNames.lng_codepage, GetType(Integer)))
        _PropertyDescriptors.Add("lng_isolanguage", New FieldDescriptor(MessageLanguagesBOFieldNames.lng_isolanguage, GetType(String)))
        _PropertyDescriptors.Add("lng_yes", New FieldDescriptor(MessageLanguagesBOFieldNames.lng_yes, GetType(String)))
        _PropertyDescriptors.Add("lng_no", New FieldDescriptor(MessageLanguagesBOFieldNames.lng_no, GetType(String)))
        _PropertyDescriptors.Add("lng_retry", New FieldDescriptor(MessageLanguagesBOFieldNames.lng_retry, GetType(String)))
        _PropertyDescriptors.Add("lng_cancel", New FieldDescriptor(MessageLanguagesBOFieldNames.lng_cancel, GetType(String)))
        _PropertyDescriptors.Add("lng_EventId", New FieldDescriptor(MessageLanguagesBOFieldNames.lng_EventId, GetType(String)))
        _PropertyDescriptors.Add("lng_baselanguage", New FieldDescriptor(MessageLanguagesBOFieldNames.lng_baselanguage, GetType(Boolean)))
        _PropertyDescriptors.Add("lng_SpellerLanguage", New FieldDescriptor(MessageLanguagesBOFieldNames.lng_SpellerLanguage, GetType(SpellerLanguages)))
        _PropertyDescriptors.Add("lng_created", New FieldDescriptor(MessageLanguagesBOFieldNames.lng_created, GetType(Date)))

        _AllFieldsList = New List(Of String)(12)
        _AllFieldsList.Add("lng_pk")
        _AllFieldsList.Add("lng_prj_pk")
        _AllFieldsList.Add("lng_codepage")
        _AllFieldsList.Add("lng_isolanguage")
        _AllFieldsList.Add("lng_yes")
        _AllFieldsList.Add("lng_no")
        _AllFieldsList.Add("lng_retry")
        _AllFieldsList.Add("lng_cancel")
        _AllFieldsList.Add("lng_EventId")
        _AllFieldsList.Add("lng_baselanguage")
        _AllFieldsList.Add("lng_SpellerLanguage")
        _AllFieldsList.Add("lng_created")

        _FieldDbTypes = New Dictionary(Of String, DbType)(12)
        _FieldDbTypes.Add("lng_pk", DbType.Int32)
        _FieldDbTypes.Add("lng_prj_pk", DbType.Int32)
        _FieldDbTypes.Add("lng_codepage", DbType.Int32)
        _FieldDbTypes.Add("lng_isolanguage", DbType.AnsiString)
        _FieldDbTypes.Add("lng_yes", DbType.String)
        _FieldDbTypes.Add("lng_no", DbType.String)
        _FieldDbTypes.Add("lng_retry", DbType.String)
        _FieldDbTypes.Add("lng_cancel", DbType.String)
        _FieldDbTypes.Add("lng_EventId", DbType.String)
        _FieldDbTypes.Add("lng_baselanguage", DbType.Boolean)
        _FieldDbTypes.Add("lng_SpellerLanguage", DbType.Int32)
        _FieldDbTypes.Add("lng_created", DbType.DateTime)

        _FieldEnums = New BusinessLayerFieldEnumDictionary(13)
        _FieldEnums.Add("lng_pk", MessageLanguagesBOFieldNames.lng_pk)
        _FieldEnums.Add("lng_prj_pk", MessageLanguagesBOFieldNames.lng_prj_pk)
        _FieldEnums.Add("lng_codepage", MessageLanguagesBOFieldNames.lng_codepage)
        _FieldEnums.Add("lng_isolanguage", MessageLanguagesBOFieldNames.lng_isolanguage)
        _FieldEnums.Add("lng_yes", MessageLanguagesBOFieldNames.lng_yes)
        _FieldEnums.Add("lng_no", MessageLanguagesBOFieldNames.lng_no)
        _FieldEnums.Add("lng_retry", MessageLanguagesBOFieldNames.lng_retry)
        _FieldEnums.Add("lng_cancel", MessageLanguagesBOFieldNames.lng_cancel)
        _FieldEnums.Add("lng_EventId", MessageLanguagesBOFieldNames.lng_EventId)
        _FieldEnums.Add("lng_baselanguage", MessageLanguagesBOFieldNames.lng_baselanguage)
        _FieldEnums.Add("lng_SpellerLanguage", MessageLanguagesBOFieldNames.lng_SpellerLanguage)
        _FieldEnums.Add("lng_created", MessageLanguagesBOFieldNames.lng_created)
        _FieldEnums.Add("CUSTOM_FIELD", MessageLanguagesBOFieldNames.CUSTOM_FIELD)

        _FieldLengths = New Dictionary(Of String, Integer)(12)
        _FieldLengths.Add("lng_pk", 4)
        _FieldLengths.Add("lng_prj_pk", 4)
        _FieldLengths.Add("lng_codepage", 4)
        _FieldLengths.Add("lng_isolanguage", 3)
        _FieldLengths.Add("lng_yes", 255)
        _FieldLengths.Add("lng_no", 255)
        _FieldLengths.Add("lng_retry", 255)
        _FieldLengths.Add("lng_cancel", 255)
        _FieldLengths.Add("lng_EventId", 255)
        _FieldLengths.Add("lng_baselanguage", 1)
        _FieldLengths.Add("lng_SpellerLanguage", 4)
        _FieldLengths.Add("lng_created", 8)

        _FieldNativeDbTypes = New Dictionary(Of String, Integer)(12)
        _FieldNativeDbTypes.Add("lng_pk", 8)
        _FieldNativeDbTypes.Add("lng_prj_pk", 8)
        _FieldNativeDbTypes.Add("lng_codepage", 8)
        _FieldNativeDbTypes.Add("lng_isolanguage", 22)
        _FieldNativeDbTypes.Add("lng_yes", 12)
        _FieldNativeDbTypes.Add("lng_no", 12)
        _FieldNativeDbTypes.Add("lng_retry", 12)
        _FieldNativeDbTypes.Add("lng_cancel", 12)
        _FieldNativeDbTypes.Add("lng_EventId", 12)
        _FieldNativeDbTypes.Add("lng_baselanguage", 2)
        _FieldNativeDbTypes.Add("lng_SpellerLanguage", 8)
        _FieldNativeDbTypes.Add("lng_created", 4)

        _FieldPermissionKeys = New Dictionary(Of String, String)(12)
    End Sub

#End Region

    Public Sub FillByParentPrimaryKey(ByVal ProjectPK As Integer)

        FillDataTable("SELECT " & AllFieldNames & " FROM " & TableNameAndSchema & " WHERE lng_prj_pk = " & ProjectPK.ToString() & " ORDER BY lng_isolanguage, lng_codepage")

    End Sub

    Public Sub CopyFromMessageLanguages(ByVal OtherBO As MessageLanguagesBO)

        CopyDataFrom(OtherBO, BusinessCloneDataType.ClearAndFillFromCompleteTable)
        Me.Sort = "lng_isolanguage,lng_codepage"

    End Sub

    Public Function GetCodePageCount(ByVal CodePage As Integer) As Integer
        Dim cmd As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand
        Dim Count As Integer = 0

        cmd.Parameters.Add("@lng_codepage", SqlDbType.Int)
        cmd.Parameters.Add("@lng_pk", SqlDbType.Int)
        cmd.Parameters.Add("@lng_prj_pk", SqlDbType.Int)
        cmd.CommandText = "SELECT Count(*) FROM " & TableNameAndSchema & " WHERE lng_pk != @lng_pk AND lng_prj_pk = @lng_prj_pk AND lng_codepage = @lng_codepage"
        cmd.Parameters("@lng_codepage").Value = CodePage
        cmd.Parameters("@lng_pk").Value = Me.lng_pk
        cmd.Parameters("@lng_prj_pk").Value = Me.lng_prj_pk

        Count = CType(Me.ExecuteScalar(cmd), Integer)

        Dim rows() As System.Data.DataRow = Me.CurrentDataTable.Select("lng_pk<>" & Me.lng_pk.ToString() & " AND lng_codepage=" & CodePage.ToString())
        Dim x As Integer
        For x = 0 To rows.Length - 1
            If rows(x).RowState = System.Data.DataRowState.Added Then
                Count += 1
            End If
        Next

        Return Count
    End Function

    Public Function GetBaseLanguageCount(ByVal CodePage As Integer, Optional ByVal ExcludeSelf As Boolean = True)
        Dim Count As Integer = 0
        Dim ISOLanguage As String = VelmeNex.ZennoRia.Messaging.MessagingBasics.GetISOLanguageName(CodePage)

        Dim sFilter As String
        If ExcludeSelf Then
            sFilter = "lng_pk<>" & Me.lng_pk.ToString() & " AND lng_baselanguage=1 AND lng_isolanguage='" & ISOLanguage & "'"
        Else
            sFilter = "lng_baselanguage=1 AND lng_isolanguage='" & ISOLanguage & "'"
        End If
        Dim rows() As System.Data.DataRow = Me.CurrentDataTable.Select(sFilter)
        Dim x As Integer
        For x = 0 To rows.Length - 1
            If rows(x).RowState <> System.Data.DataRowState.Deleted Then
                Count += 1
            End If
        Next

        Return Count

    End Function

    Public Function GetFirstBaseLanguageCodePage(ByVal ProjectPK As Integer) As Integer

        Dim dt As DataTable = Me.GetDataTable("SELECT DISTINCT lng_isolanguage, lng_codepage FROM MessageLanguages WHERE lng_baselanguage=1 AND lng_prj_pk=" & ProjectPK.ToString() & " ORDER BY lng_isolanguage, lng_codepage")
        Dim ReturnValue As Integer = 1033
        If dt.Rows.Count > 0 Then
            ReturnValue = CType(dt.Rows(0).Item("lng_codepage"), Integer)
        End If
        dt.Dispose()
        dt = Nothing
        Return ReturnValue

    End Function

    Private Sub MessageLanguagesBO_BeforeSave(ByVal e As VelmeNex.ZennoRia.Data.BeforeSaveUndoEventArgs) Handles Me.BeforeSave

        Dim CurRow As Integer = Me.CurrentRowIndex
        If Me.MoveFirst() Then
            Do
                Me.lng_isolanguage = VelmeNex.ZennoRia.Messaging.MessagingBasics.GetISOLanguageName(Me.lng_codepage)
                If Me.GetBaseLanguageCount(Me.lng_codepage, False) = 0 Then
                    If Me.CurrentRow.RowState = DataRowState.Unchanged Then
                        Me.CurrentRow.SetModified()
                    End If
                    Me.lng_baselanguage = True
                End If
            Loop While Me.MoveNext()
        End If
        Me.CurrentRowIndex = CurRow

    End Sub

    Private Sub MessageLanguagesBO_CheckRulesOnCurrentRow(ByVal e As VelmeNex.ZennoRia.Business.CheckRulesEventArgs) Handles MyBase.CheckRulesOnCurrentRow

        'count the number of records with current code page and default project
        If Me.GetCodePageCount(Me.lng_codepage) > 0 Then
            Me.AddBrokenRule("lng_codepage", "The specified language (code page) has already been established for the current project.")
        End If

        If Me.lng_baselanguage Then
            If Me.GetBaseLanguageCount(Me.lng_codepage, True) > 0 Then
                Me.AddBrokenRule("lng_baselanguage", "A base language has already been selected for the specified ISO language.")
            End If
        End If

    End Sub

    Private Sub MessageLanguagesBO_SetDefaultValues() Handles MyBase.SetDefaultValues

        Me.lng_codepage = 1033
        Me.lng_isolanguage = "eng"
        Me.lng_yes = "Yes"
        Me.lng_no = "No"
        Me.lng_retry = "Retry"
        Me.lng_cancel = "Cancel"
        Me.lng_EventId = "Event ID"
        Me.lng_created = DateTime.Now
        Me.lng_SpellerLanguage = SpellerLanguages.None

    End Sub

End Class
