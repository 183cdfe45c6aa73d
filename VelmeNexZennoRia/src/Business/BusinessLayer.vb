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
        ''' <summary>
        ''' The key each row saved under a provisional key got, by provisional key.
        ''' </summary>
        Private _PostSavePrimaryKeys As New Dictionary(Of Object, Object)
        Private _ParentBusinessObject As BusinessLayer
        ''' <summary>
        ''' The business objects whose rows refer to this object's rows, with the key field of this
        ''' object they refer to; Save carries a new row's key into them.
        ''' </summary>
        Private _ForeignKeys As New List(Of KeyValuePair(Of BusinessLayer, String))
        Private _SkipRulesCheck As Boolean = False
        Private _ManageUIReadOnlyState As Boolean = False
        Private _IsEditing As Boolean = False
        Private _InsertUsingStoredProcedure As Boolean = False
        Private _UpdateUsingStoredProcedure As Boolean = False
        Private _DeleteUsingStoredProcedure As Boolean = False
        Private _RowVersionOrTimestampColumn As String = ""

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

        ''' <summary>
        ''' Raised by Save after the rules were checked, on the thread of SynchronizingObject;
        ''' handlers may set IgnoreRulesAndForceSave.
        ''' </summary>
        Public Event BusinessRulesChecked(ByVal e As BusinessRulesCheckedEventArgs)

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
        ''' The business object this one is a child of: a new row takes its foreign key (the first
        ''' of ParentRelationship) from the parent's current row, and the parent's Save carries the
        ''' key a new parent row gets into this object's rows.
        ''' </summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property ParentBusinessObject() As BusinessLayer
            Get
                Return Me._ParentBusinessObject
            End Get
            Set(ByVal value As BusinessLayer)
                If Me._ParentBusinessObject IsNot Nothing Then
                    Me.UnregisterForeignKey(Me._ParentBusinessObject)
                End If
                Me._ParentBusinessObject = value
                If value IsNot Nothing Then
                    Me.RegisterForeignKey(value, value.PrimaryKeyFields(0))
                End If
            End Set
        End Property

        ''' <summary>
        ''' True to save without checking required fields and business rules.
        ''' </summary>
        Public Property SkipRulesCheck() As Boolean
            Get
                Return Me._SkipRulesCheck
            End Get
            Set(ByVal value As Boolean)
                Me._SkipRulesCheck = value
            End Set
        End Property

        ''' <summary>
        ''' True when the form keeps the controls bound to this object read-only unless the object
        ''' is being edited (see IsEditing).
        ''' </summary>
        Public Property ManageUIReadOnlyState() As Boolean
            Get
                Return Me._ManageUIReadOnlyState
            End Get
            Set(ByVal value As Boolean)
                Me._ManageUIReadOnlyState = value
            End Set
        End Property

        ''' <summary>
        ''' True after Add or Edit, until the rows are saved or all undone.
        ''' </summary>
        <Browsable(False)> _
        Public ReadOnly Property IsEditing() As Boolean
            Get
                Return Me._IsEditing
            End Get
        End Property

        ''' <summary>
        ''' True to insert rows through the stored procedure [schema].[table_Insert], which takes
        ''' every field and gives the identity key and the RowVersionOrTimestampColumn back as
        ''' output parameters.
        ''' </summary>
        Public Property InsertUsingStoredProcedure() As Boolean
            Get
                Return Me._InsertUsingStoredProcedure
            End Get
            Set(ByVal value As Boolean)
                Me._InsertUsingStoredProcedure = value
            End Set
        End Property

        ''' <summary>
        ''' True to update rows through [schema].[table_Update], which takes every field (the
        ''' RowVersionOrTimestampColumn as read, given back as saved).
        ''' </summary>
        Public Property UpdateUsingStoredProcedure() As Boolean
            Get
                Return Me._UpdateUsingStoredProcedure
            End Get
            Set(ByVal value As Boolean)
                Me._UpdateUsingStoredProcedure = value
            End Set
        End Property

        ''' <summary>
        ''' True to delete rows through [schema].[table_Delete], which takes the primary key fields
        ''' and the RowVersionOrTimestampColumn.
        ''' </summary>
        Public Property DeleteUsingStoredProcedure() As Boolean
            Get
                Return Me._DeleteUsingStoredProcedure
            End Get
            Set(ByVal value As Boolean)
                Me._DeleteUsingStoredProcedure = value
            End Set
        End Property

        ''' <summary>
        ''' The field the database changes on each save, that the concurrency check compares.
        ''' </summary>
        Public Property RowVersionOrTimestampColumn() As String
            Get
                Return Me._RowVersionOrTimestampColumn
            End Get
            Set(ByVal value As String)
                Me._RowVersionOrTimestampColumn = If(value, "")
            End Set
        End Property

        ''' <summary>
        ''' A field of the current row.
        ''' </summary>
        <Browsable(False)> _
        Default Public Property Item(ByVal FieldName As String) As Object
            Get
                Return Me.CurrentRow(FieldName)
            End Get
            Set(ByVal value As Object)
                Me.CurrentRow(FieldName) = value
            End Set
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
            If Me._ParentBusinessObject IsNot Nothing AndAlso Me.ParentRelationship IsNot Nothing AndAlso Me._ParentBusinessObject.CurrentRowOrNothing IsNot Nothing Then
                row(Me.ParentRelationship.ForeignKeyField(0)) = Me._ParentBusinessObject.CurrentRow(Me._ParentBusinessObject.PrimaryKeyFields(0))
            End If

            table.Rows.Add(row)
            Me.NavigateToRow(row, False)
            RaiseEvent SetDefaultValues()
            Me.OnNavigated()
        End Sub

        ''' <summary>
        ''' Adds a row (NewRow) for the user to fill in; the object is being edited from now on.
        ''' </summary>
        Public Sub Add()
            Me.NewRow()
            Me._IsEditing = True
        End Sub

        ''' <summary>
        ''' Starts editing the current rows; Undo takes them back.
        ''' </summary>
        Public Sub Edit()
            Me._IsEditing = True
        End Sub

        ''' <summary>
        ''' Takes the current row, or every row, back to how it was last filled or saved; a row
        ''' not yet saved is dropped.
        ''' </summary>
        Public Function Undo(ByVal UndoType As BusinessUndoType) As SaveUndoResult
            Dim index As Integer = Math.Max(Me.CurrentRowIndex, 0)

            If UndoType = BusinessUndoType.AllRows Then
                Me.CurrentDataTable.RejectChanges()
                Me._IsEditing = False
            ElseIf Me.CurrentRowOrNothing IsNot Nothing Then
                Me.CurrentRow.RejectChanges()
            End If
            If Not Me.NavigateToIndex(Math.Min(index, Me.Count - 1), True) Then
                Me.NavigateToRow(Nothing, True)
            End If
            Return SaveUndoResult.Success
        End Function

        ''' <summary>
        ''' The rows one at a time: each step makes the next row of the view current and gives the
        ''' business object itself.
        ''' </summary>
        Public Iterator Function GetEnumerable() As IEnumerable(Of BusinessLayer)
            Dim rows As New List(Of DataRow)
            For Each rowView As DataRowView In Me.CurrentDataTable.DefaultView
                rows.Add(rowView.Row)
            Next
            For Each row As DataRow In rows
                Me.NavigateToRow(row, True)
                Yield Me
            Next
        End Function

        ''' <summary>
        ''' Makes current the row whose (first) primary key field holds the value. Returns False
        ''' when the view shows no such row.
        ''' </summary>
        Public Function SeekToPrimaryKey(ByVal PrimaryKey As Object) As Boolean
            Return Me.NavigateToPrimaryKey(PrimaryKey)
        End Function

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
                Me.CheckCurrentRow()
            Next
            Me.NavigateToRow(previousRow, False)

            Return Me._BrokenRules.Count = 0
        End Function

        Private Sub CheckCurrentRow()
            For Each field As RequiredField In Me.RequiredFields
                If IsEmptyValue(Me.CurrentRow(field.FieldName)) Then
                    Me.AddBrokenRule(field.FieldName, "A value is required.")
                End If
            Next
            RaiseEvent CheckRulesOnCurrentRow(New CheckRulesEventArgs())
        End Sub

        ''' <summary>
        ''' Checks the current row alone, as Save would. Returns True when no rule is broken;
        ''' BrokenRules holds those that are.
        ''' </summary>
        Public Function CheckRulesOnRow() As Boolean
            Me._BrokenRules.Clear()
            Me.CheckCurrentRow()
            Return Me._BrokenRules.Count = 0
        End Function

        ''' <summary>
        ''' The description a field's property carries, or the field name when it has none.
        ''' </summary>
        Public Function GetFieldDescription(ByVal FieldName As String) As String
            Dim fieldProperty As Reflection.PropertyInfo = Me.GetType().GetProperty(FieldName)
            If fieldProperty IsNot Nothing Then
                For Each attribute As DescriptionAttribute In fieldProperty.GetCustomAttributes(GetType(DescriptionAttribute), True)
                    If attribute.Description.Length > 0 Then
                        Return attribute.Description
                    End If
                Next
            End If
            Return FieldName
        End Function

        ''' <summary>
        ''' Raises BusinessRulesChecked, through SynchronizingObject when Save runs on another
        ''' thread.
        ''' </summary>
        Private Sub OnBusinessRulesChecked(ByVal e As BusinessRulesCheckedEventArgs)
            If Me.SynchronizingObject IsNot Nothing AndAlso Me.SynchronizingObject.InvokeRequired Then
                Me.SynchronizingObject.Invoke(New Action(Of BusinessRulesCheckedEventArgs)(AddressOf Me.OnBusinessRulesChecked), New Object() {e})
            Else
                RaiseEvent BusinessRulesChecked(e)
            End If
        End Sub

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
        ''' Raises BeforeSave, checks the rules of the added and changed rows (unless
        ''' SkipRulesCheck) and raises BusinessRulesChecked, then writes the deleted, added and
        ''' changed rows to the database, in that order, each row accepted as soon as it is
        ''' written. An added row's provisional key is replaced by its identity, here and in the
        ''' rows of the business objects that refer to it (see RegisterForeignKey).
        ''' </summary>
        Public Overridable Function Save() As SaveUndoResult
            Dim rows As New List(Of DataRow)
            Dim rulesChecked As BusinessRulesCheckedEventArgs

            If Not Me.IsDirty Then
                Me._IsEditing = False
                Return SaveUndoResult.Success
            End If
            RaiseEvent BeforeSave(New BeforeSaveUndoEventArgs())
            If Not Me.SkipRulesCheck Then
                Me.CheckRules()
                rulesChecked = New BusinessRulesCheckedEventArgs(Me, Me._BrokenRules)
                Me.OnBusinessRulesChecked(rulesChecked)
                If Me._BrokenRules.Count > 0 AndAlso Not rulesChecked.IgnoreRulesAndForceSave Then
                    Return SaveUndoResult.FailedBrokenRules
                End If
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
            Me._IsEditing = False
            Return SaveUndoResult.Success
        End Function

        ''' <summary>
        ''' The key the row that held a provisional key got when it was saved; Nothing when no row
        ''' of this object was saved under that key.
        ''' </summary>
        Public Function GetPostSavePrimaryKeyValue(ByVal ProvisionalKey As Object) As Object
            Dim value As Object = Nothing
            If ProvisionalKey IsNot Nothing AndAlso Me._PostSavePrimaryKeys.TryGetValue(ProvisionalKey, value) Then
                Return value
            End If
            Return Nothing
        End Function

        ''' <summary>
        ''' Has the parent's Save carry the key each of its new rows gets (its ParentKeyField) into
        ''' this object's rows that hold the row's provisional key (see GetForeignKeyFields).
        ''' </summary>
        Public Sub RegisterForeignKey(ByVal Parent As BusinessLayer, ByVal ParentKeyField As String)
            Parent._ForeignKeys.Add(New KeyValuePair(Of BusinessLayer, String)(Me, ParentKeyField))
        End Sub

        Public Sub UnregisterForeignKey(ByVal Parent As BusinessLayer)
            Parent._ForeignKeys.RemoveAll(Function(item) item.Key Is Me)
        End Sub

        ''' <summary>
        ''' The fields of this object that hold the parent's key field: the foreign key of
        ''' ParentRelationship when it names that field. A business object whose other fields refer
        ''' to a key overrides this.
        ''' </summary>
        Protected Overridable Function GetForeignKeyFields(ByVal ParentKeyField As String) As String()
            If Me.ParentRelationship IsNot Nothing AndAlso Me.ParentRelationship.ParentPrimaryKeyField.Length > 0 _
                AndAlso String.Equals(Me.ParentRelationship.ParentPrimaryKeyField(0), ParentKeyField, StringComparison.OrdinalIgnoreCase) Then
                Return New String() {Me.ParentRelationship.ForeignKeyField(0)}
            End If
            Return New String() {}
        End Function

        ''' <summary>
        ''' Notes the key a row saved under a provisional key got, and writes it into the rows of
        ''' the registered business objects that hold the provisional key.
        ''' </summary>
        Private Sub ReplaceProvisionalKey(ByVal FieldName As String, ByVal ProvisionalKey As Object, ByVal NewKey As Object)
            Me._PostSavePrimaryKeys(ProvisionalKey) = NewKey
            For Each foreignKey As KeyValuePair(Of BusinessLayer, String) In Me._ForeignKeys
                If String.Equals(foreignKey.Value, FieldName, StringComparison.OrdinalIgnoreCase) Then
                    For Each childField As String In foreignKey.Key.GetForeignKeyFields(FieldName)
                        For Each row As DataRow In foreignKey.Key.CurrentDataTable.Rows
                            If row.RowState <> DataRowState.Deleted AndAlso ProvisionalKey.Equals(row(childField)) Then
                                row(childField) = NewKey
                            End If
                        Next
                    Next
                End If
            Next
        End Sub

        Private Sub InsertRow(ByVal Row As DataRow, ByVal Connection As SqlConnection)
            Dim fields As New List(Of String)
            Dim identityField As String = Nothing
            Dim provisionalKey As Object = Nothing

            Using command As New SqlCommand()
                For Each fieldName As String In Me.AllFieldsList
                    If Row.Table.Columns.Contains(fieldName) Then
                        If Array.IndexOf(Me.PrimaryKeyFields, fieldName) >= 0 AndAlso IsProvisionalKey(Row(fieldName)) Then
                            identityField = fieldName
                            provisionalKey = Row(fieldName)
                        Else
                            fields.Add(fieldName)
                            command.Parameters.Add(Me.CreateParameter("@" & fieldName, fieldName, Row(fieldName)))
                        End If
                    End If
                Next
                command.Connection = Connection
                If Me.InsertUsingStoredProcedure Then
                    If identityField IsNot Nothing Then
                        command.Parameters.Add(Me.CreateParameter("@" & identityField, identityField, DBNull.Value))
                    End If
                    Me.ExecuteStoredProcedure(command, "Insert", Row, identityField)
                ElseIf identityField Is Nothing Then
                    command.CommandText = "INSERT INTO " & Me.TableNameAndSchema & " ([" & String.Join("],[", fields.ToArray()) & "]) VALUES (@" & String.Join(",@", fields.ToArray()) & ")"
                    command.ExecuteNonQuery()
                Else
                    command.CommandText = "INSERT INTO " & Me.TableNameAndSchema & " ([" & String.Join("],[", fields.ToArray()) & "]) VALUES (@" & String.Join(",@", fields.ToArray()) & "); SELECT SCOPE_IDENTITY()"
                    Row(identityField) = Convert.ChangeType(command.ExecuteScalar(), Row.Table.Columns(identityField).DataType)
                End If
                If identityField IsNot Nothing Then
                    Me.ReplaceProvisionalKey(identityField, provisionalKey, Row(identityField))
                End If
            End Using
        End Sub

        ''' <summary>
        ''' Runs the command as the stored procedure [schema].[table_Operation]: the identity field
        ''' (when given) and the RowVersionOrTimestampColumn come back as output parameters and
        ''' are written to the row. Returns the number of rows the procedure affected.
        ''' </summary>
        Private Function ExecuteStoredProcedure(ByVal Command As SqlCommand, ByVal Operation As String, ByVal Row As DataRow, ByVal IdentityField As String) As Integer
            Dim outputFields As New List(Of String)
            Dim affected As Integer

            If IdentityField IsNot Nothing Then
                outputFields.Add(IdentityField)
            End If
            If Me.RowVersionOrTimestampColumn.Length > 0 AndAlso Command.Parameters.Contains("@" & Me.RowVersionOrTimestampColumn) Then
                outputFields.Add(Me.RowVersionOrTimestampColumn)
            End If
            For Each fieldName As String In outputFields
                Command.Parameters("@" & fieldName).Direction = ParameterDirection.InputOutput
            Next
            Command.CommandText = "[" & Me.TableSchema & "].[" & Me.TableName & "_" & Operation & "]"
            Command.CommandType = CommandType.StoredProcedure
            affected = Command.ExecuteNonQuery()
            If Operation <> "Delete" Then
                For Each fieldName As String In outputFields
                    Row(fieldName) = Convert.ChangeType(Command.Parameters("@" & fieldName).Value, Row.Table.Columns(fieldName).DataType)
                Next
            End If
            Return affected
        End Function

        ''' <summary>
        ''' Writes only the fields whose value changed; a row with none is left alone.
        ''' </summary>
        Private Sub UpdateRow(ByVal Row As DataRow, ByVal Connection As SqlConnection)
            Dim assignments As New List(Of String)

            Using command As New SqlCommand()
                If Me.UpdateUsingStoredProcedure Then
                    For Each fieldName As String In Me.AllFieldsList
                        If Row.Table.Columns.Contains(fieldName) Then
                            command.Parameters.Add(Me.CreateParameter("@" & fieldName, fieldName, Row(fieldName, If(fieldName = Me.RowVersionOrTimestampColumn, DataRowVersion.Original, DataRowVersion.Current))))
                        End If
                    Next
                    command.Connection = Connection
                    Me.ExecuteStoredProcedure(command, "Update", Row, Nothing)
                    Return
                End If
                For Each fieldName As String In Me.AllFieldsList
                    If Row.Table.Columns.Contains(fieldName) AndAlso Array.IndexOf(Me.PrimaryKeyFields, fieldName) < 0 _
                        AndAlso Not Object.Equals(Row(fieldName, DataRowVersion.Original), Row(fieldName, DataRowVersion.Current)) Then
                        assignments.Add("[" & fieldName & "]=@" & fieldName)
                        command.Parameters.Add(Me.CreateParameter("@" & fieldName, fieldName, Row(fieldName)))
                    End If
                Next
                If assignments.Count > 0 Then
                    Dim versionNumber As Boolean = Me.UpdateConcurrencyType = ConcurrencyTypeOptions.UseVersionNumberColumns AndAlso Row.Table.Columns.Contains(Me.RowVersionOrTimestampColumn)
                    If versionNumber Then
                        assignments.Add("[" & Me.RowVersionOrTimestampColumn & "]=[" & Me.RowVersionOrTimestampColumn & "]+1")
                    End If
                    command.CommandText = "UPDATE " & Me.TableNameAndSchema & " SET " & String.Join(",", assignments.ToArray()) & " WHERE " & Me.CreatePrimaryKeyCriteria(Row, command)
                    Me.ExecuteWithConcurrencyCheck(command, Row, Connection)
                    If versionNumber Then
                        Row(Me.RowVersionOrTimestampColumn) = CInt(Row(Me.RowVersionOrTimestampColumn, DataRowVersion.Original)) + 1
                    End If
                End If
            End Using
        End Sub

        ''' <summary>
        ''' Runs the UPDATE or DELETE with the concurrency check UpdateConcurrencyType asks for
        ''' added to its WHERE clause: the changed fields, all fields or the
        ''' RowVersionOrTimestampColumn still hold the values the row was read with (NULL matching
        ''' NULL). Throws when the check finds the row changed or gone; returns the rows affected.
        ''' </summary>
        Private Function ExecuteWithConcurrencyCheck(ByVal Command As SqlCommand, ByVal Row As DataRow, ByVal Connection As SqlConnection) As Integer
            Dim checked As Boolean = False
            Dim affected As Integer

            For Each fieldName As String In Me.AllFieldsList
                If Row.Table.Columns.Contains(fieldName) AndAlso Array.IndexOf(Me.PrimaryKeyFields, fieldName) < 0 AndAlso Me.IsConcurrencyField(Row, fieldName) Then
                    Command.CommandText &= " AND ([" & fieldName & "]=@org_" & fieldName & " OR ([" & fieldName & "] IS NULL AND @org_" & fieldName & " IS NULL))"
                    Command.Parameters.Add(Me.CreateParameter("@org_" & fieldName, fieldName, Row(fieldName, DataRowVersion.Original)))
                    checked = True
                End If
            Next
            Command.Connection = Connection
            affected = Command.ExecuteNonQuery()
            If checked AndAlso affected = 0 Then
                Throw New BusinessLayerException("The " & Me.TableName & " row was changed or deleted by another user since it was read.")
            End If
            Return affected
        End Function

        Private Function IsConcurrencyField(ByVal Row As DataRow, ByVal FieldName As String) As Boolean
            Select Case Me.UpdateConcurrencyType
                Case ConcurrencyTypeOptions.DirtyOnlyConcurrency
                    Return Row.RowState = DataRowState.Modified AndAlso Not Object.Equals(Row(FieldName, DataRowVersion.Original), Row(FieldName, DataRowVersion.Current))
                Case ConcurrencyTypeOptions.ConcurrentWhereAllColumns
                    Return True
                Case ConcurrencyTypeOptions.UseVersionNumberColumns, ConcurrencyTypeOptions.UseVersionColumns
                    Return FieldName = Me.RowVersionOrTimestampColumn
            End Select
            Return False
        End Function

        ''' <summary>
        ''' Deletes the row, as it was read, from the database; returns the number of rows deleted.
        ''' </summary>
        Private Function DeleteRow(ByVal Row As DataRow, ByVal Connection As SqlConnection) As Integer
            Dim version As DataRowVersion = If(Row.HasVersion(DataRowVersion.Original), DataRowVersion.Original, DataRowVersion.Default)

            Using command As New SqlCommand()
                command.Connection = Connection
                If Me.DeleteUsingStoredProcedure Then
                    For Each fieldName As String In Me.PrimaryKeyFields
                        command.Parameters.Add(Me.CreateParameter("@" & fieldName, fieldName, Row(fieldName, version)))
                    Next
                    If Me.RowVersionOrTimestampColumn.Length > 0 Then
                        command.Parameters.Add(Me.CreateParameter("@" & Me.RowVersionOrTimestampColumn, Me.RowVersionOrTimestampColumn, Row(Me.RowVersionOrTimestampColumn, version)))
                    End If
                    Return Me.ExecuteStoredProcedure(command, "Delete", Row, Nothing)
                End If
                command.CommandText = "DELETE FROM " & Me.TableNameAndSchema & " WHERE " & Me.CreatePrimaryKeyCriteria(Row, command)
                Return Me.ExecuteWithConcurrencyCheck(command, Row, Connection)
            End Using
        End Function

        ''' <summary>
        ''' Deletes the current row: marked deleted until Save when DeferUntilSave, else at once
        ''' in the database. Returns the number of rows deleted (1 for a deferred one), 0 when the
        ''' user does not confirm the deletion that the form asks about (see
        ''' StandardForm.ConfirmDelete).
        ''' </summary>
        Public Function DeleteCurrentRow(Optional ByVal DeferUntilSave As Boolean = True) As Integer
            Dim deleted As Integer = 1
            Dim form As UI.Windows.Forms.StandardForm = TryCast(Me.ParentContainer, UI.Windows.Forms.StandardForm)

            If form IsNot Nothing AndAlso Not form.ConfirmDelete() Then
                Return 0
            End If

            If Not DeferUntilSave AndAlso Me.CurrentRow.RowState <> DataRowState.Added Then
                Using connection As SqlConnection = Me.CreateConnection()
                    connection.Open()
                    deleted = Me.DeleteRow(Me.CurrentRow, connection)
                End Using
            End If
            Me.RemoveCurrentRow(Not DeferUntilSave)
            Return deleted
        End Function

        ''' <summary>
        ''' Deletes the row with the primary key from the database at once (and from the rows held);
        ''' returns the number of rows deleted.
        ''' </summary>
        Public Function DeleteByPrimaryKey(ByVal PrimaryKey As Object) As Integer
            Dim fieldName As String = Me.PrimaryKeyFields(0)

            Me.SaveCurrentRowIndex()
            If Me.NavigateToPrimaryKey(PrimaryKey) Then
                Return Me.DeleteCurrentRow(False)
            End If
            Me.RestoreCurrentRowIndex(False)
            If Me.DeleteUsingStoredProcedure Then
                Dim row As DataRow = Me.CurrentDataTable.NewRow()
                row(fieldName) = PrimaryKey
                Using connection As SqlConnection = Me.CreateConnection()
                    connection.Open()
                    Return Me.DeleteRow(row, connection)
                End Using
            End If
            Using command As New SqlCommand("DELETE FROM " & Me.TableNameAndSchema & " WHERE [" & fieldName & "]=@primaryKey")
                command.Parameters.Add(Me.CreateParameter("@primaryKey", fieldName, PrimaryKey))
                Return Me.ExecuteNonQuery(command)
            End Using
        End Function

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
        ''' Fills the row whose (first) primary key field holds the value.
        ''' </summary>
        Public Sub FillByPrimaryKey(ByVal PrimaryKey As Object)
            Dim fieldName As String = Me.PrimaryKeyFields(0)
            Using command As New SqlCommand("SELECT " & Me.AllFieldNames & " FROM " & Me.TableNameAndSchema & " WHERE [" & fieldName & "]=@primaryKey")
                command.Parameters.Add(Me.CreateParameter("@primaryKey", fieldName, PrimaryKey))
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
