Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Windows.Forms

Namespace Business

    ''' <summary>
    ''' The in-memory side of a business object: a DataTable built from CreateTableSchema, a
    ''' current row with navigation, the Sort and Filter of its view, dirty tracking and copying
    ''' rows from another table or business object. BusinessLayer adds the database side.
    ''' </summary>
    <Serializable()> _
    Public MustInherit Class BusinessLayerBase
        Inherits Component
        Implements ISerializable

#Region " Private Fields "

        Private _DataTable As DataTable
        Private _CurrentRow As DataRow
        ''' <summary>
        ''' Where the current row was last found in the view; checked before use, because
        ''' sorting, filtering and edits move rows.
        ''' </summary>
        Private _CurrentIndex As Integer = -1
        Private _SavedRowIndexes As New Stack(Of Integer)
        Private _ParentContainer As ContainerControl
        Private _SynchronizingObject As ISynchronizeInvoke
        Private _BoundControls As New List(Of IBusinessBindable)
        ''' <summary>
        ''' Set while the bound controls are shown the current row, so that their Changed events
        ''' write nothing back.
        ''' </summary>
        Private _UpdatingBoundControls As Boolean = False
        ''' <summary>
        ''' The bound control whose change is being written to the current row.
        ''' </summary>
        Private _ChangingControl As IBusinessBindable

#End Region

#Region " Events "

        ''' <summary>
        ''' Raised after the current row changed.
        ''' </summary>
        Public Event Navigated(ByVal e As NavigatedEventArgs)

#End Region

#Region " Constructors "

        Public Sub New()
            MyBase.New()
            Me._DataTable = New DataTable(Me.TableName)
            Me._DataTable.Columns.AddRange(Me.CreateTableSchema())
            AddHandler Me._DataTable.ColumnChanged, AddressOf Me.DataTable_ColumnChanged
        End Sub

        ''' <summary>
        ''' Restores the rows written by GetObjectData.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New()
            Me._DataTable = DirectCast(info.GetValue("DataTable", GetType(DataTable)), DataTable)
            Me.MoveFirst()
        End Sub

        Public Overridable Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
            info.AddValue("DataTable", Me._DataTable)
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                Me._DataTable.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

#End Region

#Region " MustOverride Members "

        ''' <summary>
        ''' The columns of the business object's table.
        ''' </summary>
        Protected MustOverride Function CreateTableSchema() As DataColumn()

        ''' <summary>
        ''' The name of the table or view the business object stands for.
        ''' </summary>
        Public MustOverride ReadOnly Property TableName() As String

#End Region

#Region " Properties "

        ''' <summary>
        ''' The form or container the business object belongs to.
        ''' </summary>
        Public Property ParentContainer() As ContainerControl
            Get
                Return Me._ParentContainer
            End Get
            Set(ByVal value As ContainerControl)
                Me._ParentContainer = value
            End Set
        End Property

        ''' <summary>
        ''' The object whose thread events are raised on, usually the form.
        ''' </summary>
        <Browsable(False)> _
        Public Property SynchronizingObject() As ISynchronizeInvoke
            Get
                Return Me._SynchronizingObject
            End Get
            Set(ByVal value As ISynchronizeInvoke)
                Me._SynchronizingObject = value
            End Set
        End Property

        <Browsable(False)> _
        Public ReadOnly Property CurrentDataTable() As DataTable
            Get
                Return Me._DataTable
            End Get
        End Property

        <Browsable(False)> _
        Public ReadOnly Property CurrentRow() As DataRow
            Get
                If Me._CurrentRow Is Nothing Then
                    Throw New BusinessLayerException("The business object " & Me.GetType().Name & " has no current row.")
                End If
                Return Me._CurrentRow
            End Get
        End Property

        ''' <summary>
        ''' The current row, or Nothing when there is none.
        ''' </summary>
        Protected ReadOnly Property CurrentRowOrNothing() As DataRow
            Get
                Return Me._CurrentRow
            End Get
        End Property

        ''' <summary>
        ''' The position of the current row in the view (Sort and Filter applied), -1 when there
        ''' is no current row or the view does not show it. Setting it navigates.
        ''' </summary>
        <Browsable(False)> _
        Public Property CurrentRowIndex() As Integer
            Get
                Dim view As DataView = Me._DataTable.DefaultView
                If Me._CurrentRow Is Nothing Then
                    Return -1
                End If
                If Me._CurrentIndex >= 0 AndAlso Me._CurrentIndex < view.Count AndAlso view(Me._CurrentIndex).Row Is Me._CurrentRow Then
                    Return Me._CurrentIndex
                End If
                For index As Integer = 0 To view.Count - 1
                    If view(index).Row Is Me._CurrentRow Then
                        Me._CurrentIndex = index
                        Return index
                    End If
                Next
                Return -1
            End Get
            Set(ByVal value As Integer)
                Me.NavigateToIndex(value, True)
            End Set
        End Property

        ''' <summary>
        ''' The number of rows the view shows.
        ''' </summary>
        <Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me._DataTable.DefaultView.Count
            End Get
        End Property

        ''' <summary>
        ''' The sort of the view, as DataView.Sort takes it. Setting it moves to the first row.
        ''' </summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property Sort() As String
            Get
                Return Me._DataTable.DefaultView.Sort
            End Get
            Set(ByVal value As String)
                Me._DataTable.DefaultView.Sort = value
                Me.MoveFirst()
            End Set
        End Property

        ''' <summary>
        ''' The row filter of the view, as DataView.RowFilter takes it. Setting it moves to the
        ''' first row.
        ''' </summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property Filter() As String
            Get
                Return Me._DataTable.DefaultView.RowFilter
            End Get
            Set(ByVal value As String)
                Me._DataTable.DefaultView.RowFilter = value
                Me.MoveFirst()
            End Set
        End Property

        ''' <summary>
        ''' True when a row was added, changed or deleted since the last fill or save.
        ''' </summary>
        <Browsable(False)> _
        Public ReadOnly Property IsDirty() As Boolean
            Get
                For Each row As DataRow In Me._DataTable.Rows
                    If row.RowState <> DataRowState.Unchanged Then
                        Return True
                    End If
                Next
                Return False
            End Get
        End Property

        ''' <summary>
        ''' True when the view shows the rows marked deleted as well, so that a loop that deletes
        ''' rows as it moves on (MoveNext) keeps its place.
        ''' </summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Property ShowDeletedRows() As Boolean
            Get
                Return (Me._DataTable.DefaultView.RowStateFilter And DataViewRowState.Deleted) = DataViewRowState.Deleted
            End Get
            Set(ByVal value As Boolean)
                Me._DataTable.DefaultView.RowStateFilter = If(value, DataViewRowState.CurrentRows Or DataViewRowState.Deleted, DataViewRowState.CurrentRows)
            End Set
        End Property

        ''' <summary>
        ''' True when the view shows no row.
        ''' </summary>
        Public Function IsEmpty() As Boolean
            Return Me.Count = 0
        End Function

#End Region

#Region " Navigation "

        Public Function MoveFirst() As Boolean
            Return Me.NavigateToIndex(0, True)
        End Function

        Public Function MoveNext() As Boolean
            Return Me.NavigateToIndex(Me.CurrentRowIndex + 1, True)
        End Function

        ''' <summary>
        ''' Makes current the first row of the view that matches the filter (DataView.RowFilter
        ''' syntax, e.g. "tbl_name='Orders'"). Returns False, and leaves the current row as it was,
        ''' when none matches.
        ''' </summary>
        Public Function Seek(ByVal FilterExpression As String) As Boolean
            Dim matches As New List(Of DataRow)(Me._DataTable.Select(FilterExpression))
            Dim view As DataView = Me._DataTable.DefaultView

            For index As Integer = 0 To view.Count - 1
                If matches.Contains(view(index).Row) Then
                    Return Me.NavigateToIndex(index, True)
                End If
            Next
            Return False
        End Function

        ''' <summary>
        ''' Makes the row at the given position of the view current. Returns False, and leaves the
        ''' current row as it was, when there is no such row.
        ''' </summary>
        Protected Function NavigateToIndex(ByVal Index As Integer, ByVal RaiseNavigatedEvent As Boolean) As Boolean
            Dim view As DataView = Me._DataTable.DefaultView
            If Index < 0 OrElse Index >= view.Count Then
                Return False
            End If
            Me._CurrentRow = view(Index).Row
            Me._CurrentIndex = Index
            If RaiseNavigatedEvent Then
                Me.OnNavigated()
            End If
            Return True
        End Function

        ''' <summary>
        ''' Makes the given row (or none) current, whether the view shows it or not.
        ''' </summary>
        Protected Sub NavigateToRow(ByVal Row As DataRow, ByVal RaiseNavigatedEvent As Boolean)
            Me._CurrentRow = Row
            Me._CurrentIndex = -1
            If RaiseNavigatedEvent Then
                Me.OnNavigated()
            End If
        End Sub

        ''' <summary>
        ''' Shows the current row in the bound controls, then raises Navigated.
        ''' </summary>
        Protected Sub OnNavigated()
            Me.ShowInBoundControls("")
            RaiseEvent Navigated(New NavigatedEventArgs())
        End Sub

        ''' <summary>
        ''' Remembers the position of the current row, for RestoreCurrentRowIndex. Calls nest.
        ''' </summary>
        Public Sub SaveCurrentRowIndex()
            Me._SavedRowIndexes.Push(Me.CurrentRowIndex)
        End Sub

        ''' <summary>
        ''' Goes back to the position the last SaveCurrentRowIndex remembered.
        ''' </summary>
        Public Sub RestoreCurrentRowIndex(ByVal RaiseNavigatedEvent As Boolean)
            If Me._SavedRowIndexes.Count > 0 Then
                Me.NavigateToIndex(Me._SavedRowIndexes.Pop(), RaiseNavigatedEvent)
            End If
        End Sub

#End Region

#Region " Bound Controls "

        ''' <summary>
        ''' Binds a control to the business object: from now on each move shows the current row's
        ''' BindingField in the control's BindingProperty, and each change of that property (its
        ''' Changed event) is written to the current row.
        ''' </summary>
        Public Sub AddToListOfBoundControls(ByVal Control As IBusinessBindable)
            Me._BoundControls.Add(Control)
            Control.GetType().GetEvent(Control.BindingProperty & "Changed").AddEventHandler(Control, New EventHandler(AddressOf Me.BoundControl_Changed))
        End Sub

        Private Sub BoundControl_Changed(ByVal sender As Object, ByVal e As EventArgs)
            Dim control As IBusinessBindable = CType(sender, IBusinessBindable)
            If Me._UpdatingBoundControls OrElse Me._CurrentRow Is Nothing OrElse control.BindingField.Length = 0 Then
                Return
            End If
            Dim field As PropertyDescriptor = TypeDescriptor.GetProperties(Me)(control.BindingField)
            Me._ChangingControl = control
            Try
                field.SetValue(Me, ConvertForBinding(TypeDescriptor.GetProperties(control)(control.BindingProperty).GetValue(control), field.PropertyType))
            Finally
                Me._ChangingControl = Nothing
            End Try
        End Sub

        ''' <summary>
        ''' Shows a value that code sets in the current row in the other controls bound to its field.
        ''' </summary>
        Private Sub DataTable_ColumnChanged(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
            If e.Row Is Me._CurrentRow AndAlso Not Me._UpdatingBoundControls Then
                Me.ShowInBoundControls(e.Column.ColumnName)
            End If
        End Sub

        ''' <summary>
        ''' Shows the current row in the bound controls (those bound to Field, or all when it is
        ''' empty), but for the control whose change is being written to it.
        ''' </summary>
        Private Sub ShowInBoundControls(ByVal Field As String)
            Me._UpdatingBoundControls = True
            Try
                For Each control As IBusinessBindable In Me._BoundControls
                    If Me._CurrentRow IsNot Nothing AndAlso control.BindingField.Length > 0 AndAlso control IsNot Me._ChangingControl AndAlso _
                       (Field.Length = 0 OrElse String.Equals(control.BindingField, Field, StringComparison.OrdinalIgnoreCase)) Then
                        Dim target As PropertyDescriptor = TypeDescriptor.GetProperties(control)(control.BindingProperty)
                        target.SetValue(control, ConvertForBinding(TypeDescriptor.GetProperties(Me)(control.BindingField).GetValue(Me), target.PropertyType))
                    End If
                Next
            Finally
                Me._UpdatingBoundControls = False
            End Try
        End Sub

        ''' <summary>
        ''' The value as the type a bound property or field takes: a number as an enum or as
        ''' another number (a NumericUpDown's Decimal for an Integer field), a text as a number; an
        ''' empty value, or one of the type already, as it is.
        ''' </summary>
        Friend Shared Function ConvertForBinding(ByVal Value As Object, ByVal TargetType As Type) As Object
            Dim underlying As Type = If(Nullable.GetUnderlyingType(TargetType), TargetType)
            If Value Is Nothing OrElse Value Is DBNull.Value OrElse TargetType.IsInstanceOfType(Value) OrElse TargetType Is GetType(Object) Then
                Return Value
            End If
            If underlying.IsEnum Then
                Return [Enum].ToObject(underlying, Convert.ChangeType(Value, [Enum].GetUnderlyingType(underlying)))
            End If
            If TypeOf Value Is IConvertible AndAlso GetType(IConvertible).IsAssignableFrom(underlying) Then
                Return Convert.ChangeType(If(TypeOf Value Is [Enum], Convert.ToInt32(Value), Value), underlying)
            End If
            Return Value
        End Function

#End Region

#Region " Data Methods "

        ''' <summary>
        ''' Marks the current row deleted (a row not yet saved is dropped) and moves to the row
        ''' that takes its place in the view (the row itself while ShowDeletedRows is set). The
        ''' deletion reaches the database on Save; with AcceptDeletion the row is dropped at once.
        ''' </summary>
        Protected Sub RemoveCurrentRow(ByVal AcceptDeletion As Boolean)
            Dim index As Integer = Me.CurrentRowIndex
            Dim row As DataRow = Me.CurrentRow
            row.Delete()
            If AcceptDeletion AndAlso row.RowState = DataRowState.Deleted Then
                row.AcceptChanges()
            End If
            If Not Me.NavigateToIndex(Math.Min(index, Me.Count - 1), True) Then
                Me.NavigateToRow(Nothing, True)
            End If
        End Sub

        ''' <summary>
        ''' Drops every row, with no trace for Save.
        ''' </summary>
        Public Sub Clear()
            Me._DataTable.Clear()
            Me._DataTable.AcceptChanges()
            Me.NavigateToRow(Nothing, True)
        End Sub

        ''' <summary>
        ''' Replaces the rows with those of the reader, adding a column for any field the table
        ''' lacks, and moves to the first row.
        ''' </summary>
        Protected Sub LoadRows(ByVal Reader As IDataReader)
            Dim columnIndexes(Reader.FieldCount - 1) As Integer
            Dim row As DataRow

            Me._DataTable.Clear()
            For field As Integer = 0 To Reader.FieldCount - 1
                If Not Me._DataTable.Columns.Contains(Reader.GetName(field)) Then
                    Me._DataTable.Columns.Add(Reader.GetName(field), Reader.GetFieldType(field))
                End If
                columnIndexes(field) = Me._DataTable.Columns.IndexOf(Reader.GetName(field))
            Next

            Me._DataTable.BeginLoadData()
            Do While Reader.Read()
                row = Me._DataTable.NewRow()
                For field As Integer = 0 To Reader.FieldCount - 1
                    row(columnIndexes(field)) = Reader.GetValue(field)
                Next
                Me._DataTable.Rows.Add(row)
            Loop
            Me._DataTable.EndLoadData()
            Me._DataTable.AcceptChanges()

            Me.NavigateToRow(Nothing, False)
            Me.MoveFirst()
        End Sub

        ''' <summary>
        ''' Replaces the rows with those of another business object.
        ''' </summary>
        Public Sub CopyDataFrom(ByVal Source As BusinessLayerBase, ByVal CloneType As BusinessCloneDataType)
            Me.CopyDataFrom(Source.CurrentDataTable, CloneType)
        End Sub

        ''' <summary>
        ''' Replaces the rows with those of a table, keeping their row states; see
        ''' BusinessCloneDataType for which rows. Moves to the first row.
        ''' </summary>
        Public Sub CopyDataFrom(ByVal SourceTable As DataTable, ByVal CloneType As BusinessCloneDataType)
            Me._DataTable.Clear()
            Me._DataTable.BeginLoadData()
            If CloneType = BusinessCloneDataType.ClearAndFillFromDefaultView Then
                For Each rowView As DataRowView In SourceTable.DefaultView
                    Me._DataTable.ImportRow(rowView.Row)
                Next
            Else
                For Each row As DataRow In SourceTable.Rows
                    Me._DataTable.ImportRow(row)
                Next
            End If
            Me._DataTable.EndLoadData()

            If CloneType = BusinessCloneDataType.All Then
                Me._DataTable.DefaultView.Sort = SourceTable.DefaultView.Sort
                Me._DataTable.DefaultView.RowFilter = SourceTable.DefaultView.RowFilter
            End If

            Me.NavigateToRow(Nothing, False)
            Me.MoveFirst()
        End Sub

#End Region

    End Class

End Namespace
