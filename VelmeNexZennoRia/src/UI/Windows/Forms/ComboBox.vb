Imports System.ComponentModel
Imports System.Windows.Forms
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.Tools

Namespace UI.Windows.Forms

    ''' <summary>
    ''' A combo box that fills itself (Requery) from the values of the enum PopulationEnumName
    ''' names or from the rows of a business object (PopulationDataSourceSettings, whose method
    ''' takes its parameters from ListPopulating), sorted by SortDirection, with TopMostItem
    ''' first; and that is bound to a field of a business object (see IBusinessBindable) through
    ''' its selected value, or its Text when BindingProperty says so. Its form fills it when it
    ''' loads, in the order of InitializationPriority.
    ''' </summary>
    Public Class ComboBox
        Inherits System.Windows.Forms.ComboBox
        Implements IBusinessBindable

        Private _BusinessObject As BusinessLayerBase
        Private _TopMostItem As New ComboBoxTopMostItem()
        ''' <summary>
        ''' Set while the items are replaced, so that the change of selection writes nothing back.
        ''' </summary>
        Private _Populating As Boolean
        Private _Populated As Boolean

        ''' <summary>
        ''' Raised before the method that fills the business object is called, to give its
        ''' parameters their values.
        ''' </summary>
        Public Event ListPopulating(ByVal e As ListPopulatingEventArgs)

#Region " Binding Properties "

        Public Property BindingField() As String = "" Implements IBusinessBindable.BindingField

        Public Property BindingProperty() As String = "SelectedValue" Implements IBusinessBindable.BindingProperty

        Public Property BusinessObject() As BusinessLayerBase Implements IBusinessBindable.BusinessObject
            Get
                Return Me._BusinessObject
            End Get
            Set(ByVal value As BusinessLayerBase)
                Me._BusinessObject = value
                If value IsNot Nothing AndAlso Not Me.DesignMode Then
                    value.AddToListOfBoundControls(Me)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Whether the field may be edited through the control.
        ''' </summary>
        Public Property BindingEditable() As Boolean = True Implements IBusinessBindable.BindingEditable

        Public Property BindingFormat() As String = "" Implements IBusinessBindable.BindingFormat

        Public Property ControlSourceUpdateMode() As ControlUpdateMode = ControlUpdateMode.OnPropertyChanged Implements IBusinessBindable.ControlSourceUpdateMode

        Private Function ShouldSerializeBindingUpdateMode() As Boolean Implements IBusinessBindable.ShouldSerializeBindingUpdateMode
            Return False
        End Function

        Private Sub ResetBindingUpdateMode() Implements IBusinessBindable.ResetBindingUpdateMode
        End Sub

        ''' <summary>
        ''' Set by the designer once it has read the business object's fields.
        ''' </summary>
        Public Property BusinessObjectEvaluated() As Boolean

        ''' <summary>
        ''' Whether the form leaves the control's read-only state alone.
        ''' </summary>
        Public Property IgnoreManageReadOnlyState() As Boolean

        Public Property ParentContainer() As ContainerControl

#End Region

#Region " Population Properties "

        ''' <summary>
        ''' The value of the selected item. An enum value selects the item of its number, as
        ''' .NET's list finds it in a table's number column (Mono compares it as given).
        ''' </summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Shadows Property SelectedValue() As Object
            Get
                Return MyBase.SelectedValue
            End Get
            Set(ByVal value As Object)
                If TypeOf value Is [Enum] Then
                    value = Convert.ChangeType(value, [Enum].GetUnderlyingType(value.GetType()))
                End If
                MyBase.SelectedValue = value
            End Set
        End Property

        Public Property PopulationType() As ListPopulationType = ListPopulationType.BusinessObject

        ''' <summary>
        ''' The full name of the enum whose values fill the list.
        ''' </summary>
        Public Property PopulationEnumName() As String = ""

        Public Property PopulationDataSourceSettings() As ListPopulationSettings = New ListPopulationSettings()

        ''' <summary>
        ''' The names of the enum values left out.
        ''' </summary>
        Public Property EnumItemsToOmit() As String() = New String() {}

        ''' <summary>
        ''' Whether an enum name shows with spaces between its words ("FromLiveSQLServer" as
        ''' "From Live SQL Server").
        ''' </summary>
        Public Property EnumSeparatePascalCase() As Boolean

        ''' <summary>
        ''' The order of the items by their text; None keeps the order they come in.
        ''' </summary>
        Public Property SortDirection() As SortOrder = SortOrder.Ascending

        ''' <summary>
        ''' An item put before the others, such as "&lt;None&gt;"; none while its description
        ''' is empty.
        ''' </summary>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
        Public ReadOnly Property TopMostItem() As ComboBoxTopMostItem
            Get
                Return Me._TopMostItem
            End Get
        End Property

        ''' <summary>
        ''' The order in which the form fills its combo boxes, lowest first.
        ''' </summary>
        Public Property InitializationPriority() As Integer

#End Region

#Region " Public Methods "

        ''' <summary>
        ''' Fills the list again and selects the value of the bound field (or keeps the selection).
        ''' A combo box that names no enum and no business object keeps the items it was given.
        ''' </summary>
        Public Sub Requery()
            Dim items As New List(Of ComboBoxListItem)
            Dim previous As Object = Me.ShownValue

            If If(Me.PopulationType = ListPopulationType.Enumeration, Me.PopulationEnumName, Me.PopulationDataSourceSettings.BusinessObjectType).Length = 0 Then
                Return
            End If

            If Me.PopulationType = ListPopulationType.Enumeration Then
                items.AddRange(Me.GetEnumItems())
            Else
                items.AddRange(Me.GetBusinessObjectItems())
            End If
            If Me.SortDirection = SortOrder.Ascending Then
                items.Sort(Function(x, y) String.Compare(x.Display, y.Display, StringComparison.CurrentCultureIgnoreCase))
            ElseIf Me.SortDirection = SortOrder.Descending Then
                items.Sort(Function(x, y) String.Compare(y.Display, x.Display, StringComparison.CurrentCultureIgnoreCase))
            End If
            If Me.TopMostItem.TopMostDescription.Length > 0 Then
                items.Insert(0, New ComboBoxListItem(Me.TopMostItem.TopMostDescription, ConvertLike(Me.TopMostItem.TopMostValue, items)))
            End If

            Me._Populating = True
            Try
                Me.DataSource = Nothing
                Me.DisplayMember = "Display"
                Me.ValueMember = "Value"
                Me.DataSource = items
            Finally
                Me._Populating = False
            End Try
            Me._Populated = True
            Dim filled As Integer = Me.SelectedIndex
            Me.ShowBoundValue(previous)
            ' The filling's selection changed quietly: when the value shown keeps it, its change is
            ' raised now, as when the bound value selects another item.
            If filled >= 0 AndAlso Me.SelectedIndex = filled AndAlso Not Object.Equals(Me.ShownValue, previous) Then
                Me.OnSelectedValueChanged(EventArgs.Empty)
                Me.OnSelectedIndexChanged(EventArgs.Empty)
            End If
        End Sub

#End Region

#Region " Private Members "

        ''' <summary>
        ''' The values of the enum, one item a value (under the first of its names), each shown by
        ''' its EnumDisplayValue or its name.
        ''' </summary>
        Private Function GetEnumItems() As IEnumerable(Of ComboBoxListItem)
            Dim enumType As Type = ListPopulationSettings.FindType(Me.PopulationEnumName)
            Dim items As New List(Of ComboBoxListItem)
            Dim name As String
            Dim display As String

            For Each value As Object In [Enum].GetValues(enumType)
                name = [Enum].GetName(enumType, value)
                If items.Any(Function(item) item.Value.Equals(Convert.ToInt32(value))) OrElse _
                   [Enum].GetNames(enumType).Any(Function(other) [Enum].Parse(enumType, other).Equals(value) AndAlso Me.EnumItemsToOmit.Contains(other)) Then
                    Continue For
                End If
                display = GetEnumDisplayValue(CType(value, [Enum]))
                If display = SplitAtCaps(name) AndAlso Not Me.EnumSeparatePascalCase Then
                    display = name
                End If
                items.Add(New ComboBoxListItem(display, Convert.ToInt32(value)))
            Next
            Return items
        End Function

        ''' <summary>
        ''' One item a row of the business object that PopulationDataSourceSettings fills.
        ''' </summary>
        Private Function GetBusinessObjectItems() As IEnumerable(Of ComboBoxListItem)
            Dim settings As ListPopulationSettings = Me.PopulationDataSourceSettings
            Dim format As String = If(settings.DropDownFormatString.Length > 0, settings.DropDownFormatString, If(settings.FormatString.Length > 0, settings.FormatString, "{0}"))
            Dim items As New List(Of ComboBoxListItem)

            Using bo As BusinessLayerBase = settings.CreateBusinessObject(Sub(e) RaiseEvent ListPopulating(e))
                If bo.MoveFirst() Then
                    Do
                        items.Add(New ComboBoxListItem(String.Format(format, settings.GetDisplayValues(bo)), If(settings.ValueMember.Length > 0, settings.GetValue(bo), String.Format(format, settings.GetDisplayValues(bo)))))
                    Loop While bo.MoveNext()
                End If
            End Using
            Return items
        End Function

        ''' <summary>
        ''' The text as a value of the type the other items' values have.
        ''' </summary>
        Private Shared Function ConvertLike(ByVal Value As Object, ByVal Items As List(Of ComboBoxListItem)) As Object
            If Items.Count = 0 OrElse Items(0).Value Is Nothing Then
                Return Value
            End If
            Return BusinessLayerBase.ConvertForBinding(Value, Items(0).Value.GetType())
        End Function

        ''' <summary>
        ''' The value shown: the selected value, or the Text when BindingProperty says so.
        ''' </summary>
        Private ReadOnly Property ShownValue() As Object
            Get
                Return If(Me.BindingProperty = "Text", CObj(Me.Text), Me.SelectedValue)
            End Get
        End Property

        ''' <summary>
        ''' Selects the bound field's value of the current row, or else the value shown before.
        ''' </summary>
        Private Sub ShowBoundValue(ByVal Previous As Object)
            Dim value As Object = Previous
            If Me._BusinessObject IsNot Nothing AndAlso Me.BindingField.Length > 0 AndAlso Me._BusinessObject.CurrentRowIndex >= 0 Then
                value = TypeDescriptor.GetProperties(Me._BusinessObject)(Me.BindingField).GetValue(Me._BusinessObject)
            End If
            If value Is Nothing OrElse value Is DBNull.Value Then
                Return
            End If
            If Me.BindingProperty = "Text" Then
                ' The item filling selected first stays selected under a text it doesn't show,
                ' and choosing it would then change nothing: the text's own item is selected.
                Me.SelectedIndex = Me.FindStringExact(value.ToString())
                Me.Text = value.ToString()
            Else
                Dim items As List(Of ComboBoxListItem) = CType(Me.DataSource, List(Of ComboBoxListItem))
                Me.SelectedValue = ConvertLike(value, items)
            End If
        End Sub

        ''' <summary>
        ''' Fills a combo box that no form filled before it shows.
        ''' </summary>
        Protected Overrides Sub OnCreateControl()
            MyBase.OnCreateControl()
            If Not Me.DesignMode AndAlso Not Me._Populated Then
                Me.Requery()
            End If
        End Sub

        Friend ReadOnly Property Populated() As Boolean
            Get
                Return Me._Populated
            End Get
        End Property

        Protected Overrides Sub OnSelectedValueChanged(ByVal e As EventArgs)
            If Not Me._Populating Then
                MyBase.OnSelectedValueChanged(e)
            End If
        End Sub

        ''' <summary>
        ''' A new value member changes the selected value, as .NET reports it (Mono does not).
        ''' </summary>
        Protected Overrides Sub OnValueMemberChanged(ByVal e As EventArgs)
            MyBase.OnValueMemberChanged(e)
            Me.OnSelectedValueChanged(e)
        End Sub

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            If Not Me._Populating Then
                MyBase.OnTextChanged(e)
            End If
        End Sub

        ''' <summary>
        ''' A new selection changes a Text binding's text, as .NET reports it (Mono does not).
        ''' </summary>
        Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
            If Not Me._Populating Then
                MyBase.OnSelectedIndexChanged(e)
                If Me.BindingProperty = "Text" Then
                    Me.OnTextChanged(e)
                End If
            End If
        End Sub

#End Region

    End Class

    ''' <summary>
    ''' The item a combo box puts before the others.
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))> _
    Public Class ComboBoxTopMostItem

        Public Property TopMostDescription() As String = ""
        Public Property TopMostValue() As String = ""

    End Class

    ''' <summary>
    ''' An item of a combo box: the text shown and the value kept.
    ''' </summary>
    Public Class ComboBoxListItem

        Private _Display As String
        Private _Value As Object

        Public Sub New(ByVal Display As String, ByVal Value As Object)
            Me._Display = Display
            Me._Value = Value
        End Sub

        Public ReadOnly Property Display() As String
            Get
                Return Me._Display
            End Get
        End Property

        Public ReadOnly Property Value() As Object
            Get
                Return Me._Value
            End Get
        End Property

    End Class

End Namespace
