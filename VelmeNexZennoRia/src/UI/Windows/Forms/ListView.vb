Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports VelmeNex.ZennoRia.Business

Namespace UI.Windows.Forms

    ''' <summary>
    ''' A list view that fills itself from a business object (see ListViewPopulationSettings): on
    ''' Requery it creates the business object from its type name, raises ListPopulating for the
    ''' parameters of the filling method, calls the method, and adds one row a business object row,
    ''' raising RowPopulating for each.
    ''' </summary>
    Public Class ListView
        Inherits System.Windows.Forms.ListView

        ''' <summary>
        ''' Raised before the method that fills the business object is called, to give its
        ''' parameters their values.
        ''' </summary>
        Public Event ListPopulating(ByVal e As ListPopulatingEventArgs)

        ''' <summary>
        ''' Raised for each row before it is added, with the business object on the row.
        ''' </summary>
        Public Event RowPopulating(ByVal e As RowPopulatingEventArgs)

        ''' <summary>
        ''' Raised when Requery has added every row.
        ''' </summary>
        Public Event AfterRequery()

#Region " Properties "

        Public Property ParentContainer() As ContainerControl

        Public Property PopulateOnFormLoad() As PopulateOnLoadOptions = PopulateOnLoadOptions.DoNotPopulate

        Public Property PopulationDataSourceSettings() As ListViewPopulationSettings = New ListViewPopulationSettings()

#End Region

#Region " Public Methods "

        ''' <summary>
        ''' Fills the list again. Each column shows its format string over the display fields of
        ''' the row; the row's Tag holds its ValueMember field; RowPopulating may set its image, its
        ''' group (one a header text) and its colour.
        ''' </summary>
        Public Sub Requery()
            Using bo As BusinessLayerBase = Me.PopulationDataSourceSettings.CreateBusinessObject(Sub(e) RaiseEvent ListPopulating(e))
                Me.BeginUpdate()
                Me.Items.Clear()
                Me.Groups.Clear()
                If bo.MoveFirst() Then
                    Do
                        Me.Items.Add(Me.CreateRow(bo))
                    Loop While bo.MoveNext()
                End If
                Me.EndUpdate()
            End Using
            RaiseEvent AfterRequery()
        End Sub

#End Region

#Region " Private Members "

        ''' <summary>
        ''' The row of the business object's current row: each column starts as its format string
        ''' over the display fields (empty for a column left to the event), then RowPopulating may
        ''' change the values, the image, the group and the colours.
        ''' </summary>
        Private Function CreateRow(ByVal BusinessObject As BusinessLayerBase) As ListViewItem
            Dim settings As ListViewPopulationSettings = Me.PopulationDataSourceSettings
            Dim values() As Object = settings.GetDisplayValues(BusinessObject)
            Dim e As New RowPopulatingEventArgs(BusinessObject, settings.FormatColumns.Select(Function(column) If(column.PopulationType = ListViewColumnPopulationType.PopulatedThroughEvent, "", String.Format(column.FormatString, values))))
            Dim item As ListViewItem

            RaiseEvent RowPopulating(e)
            item = New ListViewItem(e.Values.Select(Function(value) If(value.DisplayValue Is Nothing, "", value.DisplayValue.ToString())).ToArray())
            item.Tag = settings.GetValue(BusinessObject)
            If e.ImageKey.Length > 0 Then
                item.ImageKey = e.ImageKey
            Else
                item.ImageIndex = e.ImageIndex
            End If
            If e.UseGroup Then
                item.Group = If(Me.Groups(e.GroupHeaderText), Me.Groups.Add(e.GroupHeaderText, e.GroupHeaderText))
            End If
            If Not e.RowBackColor.IsEmpty Then
                item.BackColor = e.RowBackColor
            End If
            If Not e.RowForeColor.IsEmpty Then
                item.ForeColor = e.RowForeColor
            End If
            Return item
        End Function

#End Region

    End Class

    ''' <summary>
    ''' Passed to RowPopulating: the business object on the row, and how the row is shown.
    ''' </summary>
    Public Class RowPopulatingEventArgs
        Inherits EventArgs

        Private _BusinessObject As BusinessLayerBase

        Private _Values As New RowPopulatingValueCollection()

        Public Sub New(ByVal BusinessObject As BusinessLayerBase, ByVal ColumnValues As IEnumerable(Of String))
            Me._BusinessObject = BusinessObject
            For Each value As String In ColumnValues
                Me._Values.Add(New RowPopulatingValue(value))
            Next
        End Sub

        Public ReadOnly Property BusinessObject() As BusinessLayerBase
            Get
                Return Me._BusinessObject
            End Get
        End Property

        ''' <summary>
        ''' The values of the row's columns, the first column first.
        ''' </summary>
        Public ReadOnly Property Values() As RowPopulatingValueCollection
            Get
                Return Me._Values
            End Get
        End Property

        ''' <summary>
        ''' The image of the row in the list's image list; -1 for none.
        ''' </summary>
        Public Property ImageIndex() As Integer = -1

        ''' <summary>
        ''' The key of the row's image in the list's image list; it takes the place of ImageIndex
        ''' when set.
        ''' </summary>
        Public Property ImageKey() As String = ""

        ''' <summary>
        ''' Whether the row goes into the group of GroupHeaderText.
        ''' </summary>
        Public Property UseGroup() As Boolean

        Public Property GroupHeaderText() As String = ""

        ''' <summary>
        ''' The background of the row; the list's own while empty.
        ''' </summary>
        Public Property RowBackColor() As Color = Color.Empty

        ''' <summary>
        ''' The text colour of the row; the list's own while empty.
        ''' </summary>
        Public Property RowForeColor() As Color = Color.Empty

    End Class

    ''' <summary>
    ''' The values of a row's columns, by column index.
    ''' </summary>
    Public Class RowPopulatingValueCollection
        Inherits List(Of RowPopulatingValue)

        Public Function ItemByColumnIndex(ByVal ColumnIndex As Integer) As RowPopulatingValue
            Return Me(ColumnIndex)
        End Function

    End Class

    ''' <summary>
    ''' The value a column of a row shows.
    ''' </summary>
    Public Class RowPopulatingValue

        Public Sub New(ByVal DisplayValue As Object)
            Me.DisplayValue = DisplayValue
        End Sub

        Public Property DisplayValue() As Object

    End Class

End Namespace
