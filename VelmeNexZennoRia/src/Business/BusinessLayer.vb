Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Runtime.Serialization
Imports VelmeNex.ZennoRia.Data
Imports VelmeNex.ZennoRia.Security

Namespace Business

    ''' <summary>
    ''' The base of every business object: one table of a database, loaded through SQL the
    ''' object sends to the data source its Database names, edited row by row in memory, checked
    ''' against required fields and business rules, and saved with generated, parameterized
    ''' INSERT, UPDATE and DELETE statements located by the primary key fields.
    ''' </summary>
    <Serializable()> _
    Public MustInherit Class BusinessLayer
        Inherits BusinessLayerBase
        Implements ICustomTypeDescriptor

#Region " Private Fields "

        Private _RequiredFields As New RequiredFieldsCollection()
        Private _ParentRelationship As IBusinessParentRelationship
        Private _UpdateConcurrencyType As ConcurrencyTypeOptions = ConcurrencyTypeOptions.None
        Private _BrokenRules As New List(Of BrokenRule)
        ''' <summary>
        ''' New rows get negative integer keys until Save reads the identity the database gives them.
        ''' </summary>
        Private _NextProvisionalKey As Integer = -1

#End Region

#Region " Events "

        ''' <summary>
        ''' Raised by Save for each added or changed row, made current; handlers call AddBrokenRule.
        ''' </summary>
        Public Event CheckRulesOnCurrentRow(ByVal e As CheckRulesEventArgs)

        ''' <summary>
        ''' Raised by NewRow with the new row current, to set its default values.
        ''' </summary>
        Public Event SetDefaultValues()

        ''' <summary>
        ''' Raised by Save before the rules are checked.
        ''' </summary>
        Public Event BeforeSave(ByVal e As BeforeSaveUndoEventArgs)

        ''' <summary>
        ''' Raised by GetFieldPermission; handlers narrow the permission of the field.
        ''' </summary>
        Public Event CheckFieldSecurity(ByVal sender As Object, ByVal e As CheckFieldSecurityEventArgsBase)

#End Region

#Region " Constructors "

        Public Sub New()
            MyBase.New()
        End Sub

        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region " MustOverride Members "

        ''' <summary>
        ''' The bracketed column list, "[a],[b]", for SELECT statements.
        ''' </summary>
        Protected MustOverride ReadOnly Property AllFieldNames() As String

        ''' <summary>
        ''' The database of the table; the key of the data source the object's SQL goes to (see
        ''' DataBasics.GetDataSource).
        ''' </summary>
        Public MustOverride ReadOnly Property Database() As String
        Public MustOverride ReadOnly Property PrimaryKeyFields() As String()
        Public MustOverride ReadOnly Property TableSchema() As String
        Public MustOverride ReadOnly Property AllFieldsList() As List(Of String)
        Public MustOverride ReadOnly Property FieldDbTypes() As Dictionary(Of String, DbType)
        Public MustOverride ReadOnly Property FieldEnums() As BusinessLayerFieldEnumDictionary
        ''' <summary>
        ''' The length of each field as its SQL parameter takes it; -1 for (max).
        ''' </summary>
        Public MustOverride ReadOnly Property FieldLengths() As Dictionary(Of String, Integer)
        ''' <summary>
        ''' The SqlDbType of each field, as a number.
        ''' </summary>
        Public MustOverride ReadOnly Property FieldNativeDbTypes() As Dictionary(Of String, Integer)
        Public MustOverride ReadOnly Property FieldPermissionKeys() As Dictionary(Of String, String)
        Public MustOverride Function GetFieldEnumType() As Type
        Protected MustOverride Function CreateNewFieldSecurityEventArgs(ByVal Field As [Enum], ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As PermissionInfo) As CheckFieldSecurityEventArgsBase
        Protected MustOverride Sub OnCheckFieldSecurity(ByVal e As CheckFieldSecurityEventArgsBase)
        Protected MustOverride ReadOnly Property AreCustomDescriptorsEvaluated() As Boolean
        Protected MustOverride ReadOnly Property PropertyDescriptors() As PropertyDescriptorDictionary

#End Region

#Region " Properties "

        Public Overridable Property RequiredFields() As RequiredFieldsCollection
            Get
                Return Me._RequiredFields
            End Get
            Set(ByVal value As RequiredFieldsCollection)
                Me._RequiredFields = value
            End Set
        End Property

        Public Overridable Property ParentRelationship() As IBusinessParentRelationship
            Get
                Return Me._ParentRelationship
            End Get
            Set(ByVal value As IBusinessParentRelationship)
                Me._ParentRelationship = value
            End Set
        End Property

        Public Property UpdateConcurrencyType() As ConcurrencyTypeOptions
            Get
                Return Me._UpdateConcurrencyType
            End Get
            Set(ByVal value As ConcurrencyTypeOptions)
                Me._UpdateConcurrencyType = value
            End Set
        End Property

        ''' <summary>
        ''' "[schema].[table]".
        ''' </summary>
        <Browsable(False)> _
        Public ReadOnly Property TableNameAndSchema() As String
            Get
                Return "[" & Me.TableSchema & "].[" & Me.TableName & "]"
            End Get
        End Property

        ''' <summary>
        ''' The rules the last Save found broken.
        ''' </summary>
        <Browsable(False)> _
        Public ReadOnly Property BrokenRules() As List(Of BrokenRule)
            Get
                Return Me._BrokenRules
            End Get
        End Property

#End Region

#Region " Rows "

        ''' <summary>
        ''' Adds a row and makes it current: text fields empty, numbers zero, flags False, an
        ''' integer primary key a provisional negative number; then raises SetDefaultValues.
        ''' </summary>
        Public Sub NewRow()
            Dim table As DataTable = Me.CurrentDataTable
            Dim row As DataRow = table.NewRow()

            For Each column As DataColumn In table.Columns
                If column.DataType Is GetType(String) Then
                    row(column) = ""
                ElseIf column.DataType Is GetType(Boolean) Then
                    row(column) = False
                ElseIf column.DataType.IsPrimitive OrElse column.DataType Is GetType(Decimal) Then
                    row(column) = Convert.ChangeType(0, column.DataType)
                End If
            Next
            For Each fieldName As String In Me.PrimaryKeyFields
                If table.Columns(fieldName).DataType Is GetType(Integer) Then
                    row(fieldName) = Me._NextProvisionalKey
                    Me._NextProvisionalKey -= 1
                End If
            Next

            table.Rows.Add(row)
            Me.NavigateToRow(row, False)
            RaiseEvent SetDefaultValues()
            Me.OnNavigated()
        End Sub

        ''' <summary>
        ''' Makes current the row whose (first) primary key field holds the value. Returns False
        ''' when the view shows no such row.
        ''' </summary>
        Public Function NavigateToPrimaryKey(ByVal PrimaryKey As Object) As Boolean
            Dim view As DataView = Me.CurrentDataTable.DefaultView
            Dim fieldName As String = Me.PrimaryKeyFields(0)
            Dim value As Object = Convert.ChangeType(PrimaryKey, Me.CurrentDataTable.Columns(fieldName).DataType)

            For index As Integer = 0 To view.Count - 1
                If value.Equals(view(index)(fieldName)) Then
                    Return Me.NavigateToIndex(index, True)
                End If
            Next
            Return False
        End Function

#End Region

#Region " Broken Rules "

        Protected Sub AddBrokenRule(ByVal Field As [Enum], ByVal ErrorMessage As String)
            Me.AddBrokenRule(Field.ToString(), ErrorMessage)
        End Sub

        Protected Sub AddBrokenRule(ByVal FieldName As String, ByVal ErrorMessage As String)
            Me._BrokenRules.Add(New BrokenRule(FieldName, ErrorMessage))
        End Sub

        Protected Sub AddBrokenRuleByKey(ByVal Field As [Enum], ByVal ErrorMessageKey As String)
            Me.AddBrokenRuleByKey(Field.ToString(), ErrorMessageKey)
        End Sub

        ''' <summary>
        ''' Adds a broken rule named by a message key, which stands as its description.
        ''' </summary>
        Protected Sub AddBrokenRuleByKey(ByVal FieldName As String, ByVal ErrorMessageKey As String)
            Me.AddBrokenRule(FieldName, ErrorMessageKey)
        End Sub

        ''' <summary>
        ''' Checks every added or changed row, made current in turn: its required fields, then
        ''' CheckRulesOnCurrentRow. Returns True when no rule is broken.
        ''' </summary>
        Private Function CheckRules() As Boolean
            Dim previousRow As DataRow = Me.CurrentRowOrNothing
            Dim rows As New List(Of DataRow)

            Me._BrokenRules.Clear()
            For Each row As DataRow In Me.CurrentDataTable.Rows
                If row.RowState = DataRowState.Added OrElse row.RowState = DataRowState.Modified Then
                    rows.Add(row)
                End If
            Next
            For Each row As DataRow In rows
                Me.NavigateToRow(row, False)
                For Each field As RequiredField In Me.RequiredFields
                    If IsEmptyValue(row(field.FieldName)) Then
                        Me.AddBrokenRule(field.FieldName, "A value is required.")
                    End If
                Next
                RaiseEvent CheckRulesOnCurrentRow(New CheckRulesEventArgs())
            Next
            Me.NavigateToRow(previousRow, False)

            Return Me._BrokenRules.Count = 0
        End Function

        ''' <summary>
        ''' NULL, blank text and a numeric zero count as no value.
        ''' </summary>
        Private Shared Function IsEmptyValue(ByVal Value As Object) As Boolean
            If Value Is DBNull.Value Then
                Return True
            End If
            If TypeOf Value Is String Then
                Return CStr(Value).Trim().Length = 0
            End If
            If (Value.GetType().IsPrimitive AndAlso Not TypeOf Value Is Boolean) OrElse TypeOf Value Is Decimal Then
                Return Convert.ToDecimal(Value) = 0
            End If
            Return False
        End Function

#End Region

#Region " Save "

        ''' <summary>
        ''' Raises BeforeSave, checks the rules of the added and changed rows, then writes the
        ''' deleted, added and changed rows to the database, in that order, each row accepted as
        ''' soon as it is written. An added row's provisional key is replaced by its identity.
        ''' </summary>
        Public Overridable Function Save() As SaveUndoResult
            Dim rows As New List(Of DataRow)

            If Not Me.IsDirty Then
                Return SaveUndoResult.Success
            End If
            RaiseEvent BeforeSave(New BeforeSaveUndoEventArgs())
            If Not Me.CheckRules() Then
                Return SaveUndoResult.FailedBrokenRules
            End If

            For Each row As DataRow In Me.CurrentDataTable.Rows
                If row.RowState = DataRowState.Deleted Then
                    rows.Add(row)
                End If
            Next
            For Each row As DataRow In Me.CurrentDataTable.Rows
                If row.RowState = DataRowState.Added OrElse row.RowState = DataRowState.Modified Then
                    rows.Add(row)
                End If
            Next

            Using connection As SqlConnection = Me.CreateConnection()
                connection.Open()
                For Each row As DataRow In rows
                    Select Case row.RowState
                        Case DataRowState.Deleted
                            Me.DeleteRow(row, connection)
                        Case DataRowState.Added
                            Me.InsertRow(row, connection)
                        Case DataRowState.Modified
                            Me.UpdateRow(row, connection)
                    End Select
                    row.AcceptChanges()
                Next
            End Using
            Return SaveUndoResult.Success
        End Function

        Private Sub InsertRow(ByVal Row As DataRow, ByVal Connection As SqlConnection)
            Dim fields As New List(Of String)
            Dim identityField As String = Nothing

            Using command As New SqlCommand()
                For Each fieldName As String In Me.AllFieldsList
                    If Row.Table.Columns.Contains(fieldName) Then
                        If Array.IndexOf(Me.PrimaryKeyFields, fieldName) >= 0 AndAlso IsProvisionalKey(Row(fieldName)) Then
                            identityField = fieldName
                        Else
                            fields.Add(fieldName)
                            command.Parameters.Add(Me.CreateParameter("@" & fieldName, fieldName, Row(fieldName)))
                        End If
                    End If
                Next
                command.CommandText = "INSERT INTO " & Me.TableNameAndSchema & " ([" & String.Join("],[", fields.ToArray()) & "]) VALUES (@" & String.Join(",@", fields.ToArray()) & ")"
                command.Connection = Connection
                If identityField Is Nothing Then
                    command.ExecuteNonQuery()
                Else
                    command.CommandText &= "; SELECT SCOPE_IDENTITY()"
                    Row(identityField) = Convert.ChangeType(command.ExecuteScalar(), Row.Table.Columns(identityField).DataType)
                End If
            End Using
        End Sub

        ''' <summary>
        ''' Writes only the fields whose value changed; a row with none is left alone.
        ''' </summary>
        Private Sub UpdateRow(ByVal Row As DataRow, ByVal Connection As SqlConnection)
            Dim assignments As New List(Of String)

            Using command As New SqlCommand()
                For Each fieldName As String In Me.AllFieldsList
                    If Row.Table.Columns.Contains(fieldName) AndAlso Array.IndexOf(Me.PrimaryKeyFields, fieldName) < 0 _
                        AndAlso Not Object.Equals(Row(fieldName, DataRowVersion.Original), Row(fieldName, DataRowVersion.Current)) Then
                        assignments.Add("[" & fieldName & "]=@" & fieldName)
                        command.Parameters.Add(Me.CreateParameter("@" & fieldName, fieldName, Row(fieldName)))
                    End If
                Next
                If assignments.Count > 0 Then
                    command.CommandText = "UPDATE " & Me.TableNameAndSchema & " SET " & String.Join(",", assignments.ToArray()) & " WHERE " & Me.CreatePrimaryKeyCriteria(Row, command)
                    command.Connection = Connection
                    command.ExecuteNonQuery()
                End If
            End Using
        End Sub

        Private Sub DeleteRow(ByVal Row As DataRow, ByVal Connection As SqlConnection)
            Using command As New SqlCommand()
                command.CommandText = "DELETE FROM " & Me.TableNameAndSchema & " WHERE " & Me.CreatePrimaryKeyCriteria(Row, command)
                command.Connection = Connection
                command.ExecuteNonQuery()
            End Using
        End Sub

        ''' <summary>
        ''' "[pk]=@pk_pk AND ..." over the primary key fields as the row was read, adding the
        ''' parameters to the command.
        ''' </summary>
        Private Function CreatePrimaryKeyCriteria(ByVal Row As DataRow, ByVal Command As SqlCommand) As String
            Dim criteria As New List(Of String)

            If Me.PrimaryKeyFields.Length = 0 Then
                Throw New BusinessLayerException("The business object " & Me.GetType().Name & " has no primary key, so its rows cannot be updated or deleted.")
            End If
            For Each fieldName As String In Me.PrimaryKeyFields
                criteria.Add("[" & fieldName & "]=@pk_" & fieldName)
                Command.Parameters.Add(Me.CreateParameter("@pk_" & fieldName, fieldName, Row(fieldName, DataRowVersion.Original)))
            Next
            Return String.Join(" AND ", criteria.ToArray())
        End Function

        ''' <summary>
        ''' A parameter typed by the field's native type and length.
        ''' </summary>
        Private Function CreateParameter(ByVal ParameterName As String, ByVal FieldName As String, ByVal Value As Object) As SqlParameter
            Dim parameter As New SqlParameter(ParameterName, Value)
            If Me.FieldNativeDbTypes.ContainsKey(FieldName) Then
                parameter.SqlDbType = CType(Me.FieldNativeDbTypes(FieldName), SqlDbType)
            End If
            If Me.FieldLengths.ContainsKey(FieldName) Then
                parameter.Size = Me.FieldLengths(FieldName)
            End If
            Return parameter
        End Function

        Private Shared Function IsProvisionalKey(ByVal Value As Object) As Boolean
            Return Value Is DBNull.Value OrElse (TypeOf Value Is Integer AndAlso CInt(Value) < 0)
        End Function

#End Region

#Region " Database Access "

        ''' <summary>
        ''' A new connection to the data source of the business object's Database.
        ''' </summary>
        Protected Function CreateConnection() As SqlConnection
            Return New SqlConnection(DataBasics.GetDataSource(Me.Database).ConnectionString)
        End Function

        ''' <summary>
        ''' Replaces the rows with those the command returns, on the object's connection.
        ''' </summary>
        Protected Sub FillDataTable(ByVal Command As SqlCommand)
            Using connection As SqlConnection = Me.CreateConnection()
                Command.Connection = connection
                connection.Open()
                Using reader As SqlDataReader = Command.ExecuteReader()
                    Me.LoadRows(reader)
                End Using
            End Using
        End Sub

        Protected Sub FillDataTable(ByVal SqlText As String)
            Using command As New SqlCommand(SqlText)
                Me.FillDataTable(command)
            End Using
        End Sub

        ''' <summary>
        ''' Fills the rows whose foreign key (the first of ParentRelationship) holds the value.
        ''' </summary>
        Public Sub FillByParentPrimaryKey(ByVal ParentPrimaryKey As Object)
            Dim fieldName As String = Me.ParentRelationship.ForeignKeyField(0)
            Using command As New SqlCommand("SELECT " & Me.AllFieldNames & " FROM " & Me.TableNameAndSchema & " WHERE [" & fieldName & "]=@parentPrimaryKey")
                command.Parameters.Add(Me.CreateParameter("@parentPrimaryKey", fieldName, ParentPrimaryKey))
                Me.FillDataTable(command)
            End Using
        End Sub

        ''' <summary>
        ''' A separate table with the rows the command returns; the object's rows stay as they are.
        ''' </summary>
        Protected Function GetDataTable(ByVal Command As SqlCommand) As DataTable
            Dim table As New DataTable()
            Using connection As SqlConnection = Me.CreateConnection()
                Command.Connection = connection
                Using adapter As New SqlDataAdapter(Command)
                    adapter.Fill(table)
                End Using
            End Using
            Return table
        End Function

        Protected Function GetDataTable(ByVal SqlText As String) As DataTable
            Using command As New SqlCommand(SqlText)
                Return Me.GetDataTable(command)
            End Using
        End Function

        Protected Function ExecuteScalar(ByVal Command As SqlCommand) As Object
            Using connection As SqlConnection = Me.CreateConnection()
                Command.Connection = connection
                connection.Open()
                Return Command.ExecuteScalar()
            End Using
        End Function

        Protected Function ExecuteScalar(ByVal SqlText As String) As Object
            Using command As New SqlCommand(SqlText)
                Return Me.ExecuteScalar(command)
            End Using
        End Function

        ''' <summary>
        ''' Runs the command and returns the number of rows it affected.
        ''' </summary>
        Protected Function ExecuteNonQuery(ByVal Command As SqlCommand) As Integer
            Using connection As SqlConnection = Me.CreateConnection()
                Command.Connection = connection
                connection.Open()
                Return Command.ExecuteNonQuery()
            End Using
        End Function

        Protected Function ExecuteNonQuery(ByVal SqlText As String) As Integer
            Using command As New SqlCommand(SqlText)
                Return Me.ExecuteNonQuery(command)
            End Using
        End Function

#End Region

#Region " Field Security "

        ''' <summary>
        ''' The permission the user has on a field: raises CheckFieldSecurity, and the business
        ''' object's typed event, for the handlers to narrow it.
        ''' </summary>
        Public Function GetFieldPermission(ByVal FieldName As String) As PermissionInfo
            Dim field As [Enum] = Nothing
            Dim customField As String = ""
            Dim permissionKey As String = Nothing
            Dim e As CheckFieldSecurityEventArgsBase

            If Not Me.FieldEnums.TryGetValue(FieldName, field) Then
                field = Me.FieldEnums("CUSTOM_FIELD")
                customField = FieldName
            End If
            Me.FieldPermissionKeys.TryGetValue(FieldName, permissionKey)
            e = Me.CreateNewFieldSecurityEventArgs(field, customField, If(permissionKey, ""), New PermissionInfo())
            RaiseEvent CheckFieldSecurity(Me, e)
            Me.OnCheckFieldSecurity(e)
            Return e.Permission
        End Function

#End Region

#Region " ICustomTypeDescriptor "

        ''' <summary>
        ''' The properties for binding: the object's own, with each field's read and written
        ''' through the field descriptor of the business object.
        ''' </summary>
        Private Function GetProperties(ByVal attributes() As Attribute) As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
            Dim properties As New List(Of PropertyDescriptor)
            Dim fieldDescriptor As PropertyDescriptor = Nothing

            For Each descriptor As PropertyDescriptor In TypeDescriptor.GetProperties(Me, attributes, True)
                If Me.PropertyDescriptors.TryGetValue(descriptor.Name, fieldDescriptor) Then
                    properties.Add(fieldDescriptor)
                Else
                    properties.Add(descriptor)
                End If
            Next
            Return New PropertyDescriptorCollection(properties.ToArray())
        End Function

        Private Function GetProperties() As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
            Return Me.GetProperties(Nothing)
        End Function

        Private Function GetAttributes() As AttributeCollection Implements ICustomTypeDescriptor.GetAttributes
            Return TypeDescriptor.GetAttributes(Me, True)
        End Function

        Private Function GetClassName() As String Implements ICustomTypeDescriptor.GetClassName
            Return TypeDescriptor.GetClassName(Me, True)
        End Function

        Private Function GetComponentName() As String Implements ICustomTypeDescriptor.GetComponentName
            Return TypeDescriptor.GetComponentName(Me, True)
        End Function

        Private Function GetConverter() As TypeConverter Implements ICustomTypeDescriptor.GetConverter
            Return TypeDescriptor.GetConverter(Me, True)
        End Function

        Private Function GetDefaultEvent() As EventDescriptor Implements ICustomTypeDescriptor.GetDefaultEvent
            Return TypeDescriptor.GetDefaultEvent(Me, True)
        End Function

        Private Function GetDefaultProperty() As PropertyDescriptor Implements ICustomTypeDescriptor.GetDefaultProperty
            Return TypeDescriptor.GetDefaultProperty(Me, True)
        End Function

        Private Function GetEditor(ByVal editorBaseType As Type) As Object Implements ICustomTypeDescriptor.GetEditor
            Return TypeDescriptor.GetEditor(Me, editorBaseType, True)
        End Function

        Private Function GetEvents() As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
            Return TypeDescriptor.GetEvents(Me, True)
        End Function

        Private Function GetEvents(ByVal attributes() As Attribute) As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
            Return TypeDescriptor.GetEvents(Me, attributes, True)
        End Function

        Private Function GetPropertyOwner(ByVal pd As PropertyDescriptor) As Object Implements ICustomTypeDescriptor.GetPropertyOwner
            Return Me
        End Function

#End Region

    End Class

End Namespace
