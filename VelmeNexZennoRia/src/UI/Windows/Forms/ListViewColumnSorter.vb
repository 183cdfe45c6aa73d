Imports System.Collections
Imports System.Globalization
Imports System.Windows.Forms

Namespace UI.Windows.Forms

    ''' <summary>
    ''' Sorts the rows of a ListView by one column (assign it to ListViewItemSorter). Cells that
    ''' both read as numbers, such as "1,024" or "75%", compare as numbers; others as text, case
    ''' ignored. With ListAutoInvertSortOrder on, setting the sort again on the column already
    ''' sorted inverts the order, so a second header click sorts the other way.
    ''' </summary>
    Public Class ListViewColumnSorter
        Implements IComparer

        Private _SortColumn As Integer
        Private _Order As SortOrder
        Private _ListAutoInvertSortOrder As Boolean = True

        Public Sub New(ByVal Order As SortOrder, ByVal Column As Integer)
            _Order = Order
            _SortColumn = Column
        End Sub

        ''' <summary>
        ''' Whether SetSort on the column already sorted inverts its order (on by default). When
        ''' off, SetSort applies the order given.
        ''' </summary>
        Public Property ListAutoInvertSortOrder() As Boolean
            Get
                Return _ListAutoInvertSortOrder
            End Get
            Set(ByVal value As Boolean)
                _ListAutoInvertSortOrder = value
            End Set
        End Property

        ''' <summary>
        ''' Sorts by a column in an order; SortOrder.None means ascending. See
        ''' ListAutoInvertSortOrder for a repeated column.
        ''' </summary>
        Public Sub SetSort(ByVal Order As SortOrder, ByVal Column As Integer)
            If _ListAutoInvertSortOrder AndAlso Column = _SortColumn AndAlso _Order <> SortOrder.None Then
                _Order = If(_Order = SortOrder.Ascending, SortOrder.Descending, SortOrder.Ascending)
            Else
                _SortColumn = Column
                _Order = If(Order = SortOrder.None, SortOrder.Ascending, Order)
            End If
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            If _Order = SortOrder.None Then Return 0

            Dim textX As String = CType(x, ListViewItem).SubItems(_SortColumn).Text
            Dim textY As String = CType(y, ListViewItem).SubItems(_SortColumn).Text
            Dim numberX, numberY As Double
            Dim result As Integer
            If Double.TryParse(textX.TrimEnd("%"c), NumberStyles.Number, CultureInfo.CurrentCulture, numberX) AndAlso _
               Double.TryParse(textY.TrimEnd("%"c), NumberStyles.Number, CultureInfo.CurrentCulture, numberY) Then
                result = numberX.CompareTo(numberY)
            Else
                result = String.Compare(textX, textY, True, CultureInfo.CurrentCulture)
            End If

            Return If(_Order = SortOrder.Descending, -result, result)
        End Function

    End Class

End Namespace
