Imports System.Collections.ObjectModel
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Namespace UI.Windows.Forms

    ''' <summary>
    ''' A list of links, one a row of ItemHeight: each visible item shows its image and title (a
    ''' separator draws a line), the text in the hover and down colours under the mouse. Clicking
    ''' an item raises ItemClicked. With no visible item it shows NoItemsText.
    ''' </summary>
    Public Class ThemedLinkMenu
        Inherits Control

        Private _Items As ThemedLinkMenuItemCollection
        Private _HoverItem As ThemedLinkMenuItem
        Private _DownItem As ThemedLinkMenuItem

        Public Event ItemClicked(ByVal sender As Object, ByVal e As ThemedLinkMenuClickEventArgs)

        Public Sub New()
            MyBase.New()
            Me._Items = New ThemedLinkMenuItemCollection(Me)
            Me.SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
            ' A click leaves the focus where it was, as on Windows: under Mono a link menu that took it
            ' from the active MDI child kept that child from being deactivated when another is activated.
            Me.SetStyle(ControlStyles.Selectable, False)
        End Sub

#Region " Properties "

        Public ReadOnly Property ItemCollection() As ThemedLinkMenuItemCollection
            Get
                Return Me._Items
            End Get
        End Property

        Public Property ItemHeight() As Integer = 20
        Public Property BorderColor() As Color = Color.White
        Public Property GradientBegin() As Color = Color.White
        Public Property GradientEnd() As Color = Color.White
        Public Property SubItemBackgroundGradientEnd() As Color = SystemColors.GradientInactiveCaption
        Public Property ItemTextNormalColor() As Color = Color.Blue
        Public Property ItemTextHoverColor() As Color = Color.Blue
        Public Property ItemTextDownColor() As Color = Color.Purple
        Public Property NoItemsText() As String = ""
        Public Property ShowNoItemsText() As Boolean
        Public Property LinkItemBehavior() As LinkMenuItemBehavior = LinkMenuItemBehavior.Default
        Public Property LinkedPanelManager() As PanelManager
        Public Property ThemeSupport() As ApplicationThemeSupport = ApplicationThemeSupport.Full

#End Region

#Region " Layout and Painting "

        ''' <summary>
        ''' Gives each visible item its row, top down.
        ''' </summary>
        Friend Sub LayoutItems()
            Dim top As Integer = 2
            For Each item As ThemedLinkMenuItem In Me._Items
                If item.Visible Then
                    item.Bounds = New Rectangle(2, top, Math.Max(Me.Width - 4, 0), If(item.ItemType = LinkMenuItemType.Separator, 8, Me.ItemHeight))
                    top = item.Bounds.Bottom
                Else
                    item.Bounds = Rectangle.Empty
                End If
            Next
            Me.Invalidate()
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            Me.LayoutItems()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim colour As Color
            Dim visibleItems As Integer = 0

            If Me.Width > 0 AndAlso Me.Height > 0 Then
                Using brush As New LinearGradientBrush(Me.ClientRectangle, Me.GradientBegin, Me.GradientEnd, LinearGradientMode.Vertical)
                    e.Graphics.FillRectangle(brush, Me.ClientRectangle)
                End Using
            End If
            Using border As New Pen(Me.BorderColor)
                e.Graphics.DrawRectangle(border, 0, 0, Me.Width - 1, Me.Height - 1)
            End Using

            For Each item As ThemedLinkMenuItem In Me._Items.Where(Function(found) found.Visible)
                visibleItems += 1
                If item.ItemType = LinkMenuItemType.Separator Then
                    e.Graphics.DrawLine(SystemPens.ControlDark, item.Bounds.Left + 4, item.Bounds.Top + 4, item.Bounds.Right - 4, item.Bounds.Top + 4)
                    Continue For
                End If
                colour = If(item Is Me._DownItem, Me.ItemTextDownColor, If(item Is Me._HoverItem, Me.ItemTextHoverColor, Me.ItemTextNormalColor))
                If item.ItemImage IsNot Nothing Then
                    e.Graphics.DrawImage(item.ItemImage, item.Bounds.Left + 2, item.Bounds.Top + (item.Bounds.Height - 16) \ 2, 16, 16)
                End If
                Using textFont As New Font(Me.Font, If(item Is Me._HoverItem, FontStyle.Underline, FontStyle.Regular))
                    TextRenderer.DrawText(e.Graphics, item.Title, textFont, New Rectangle(item.Bounds.Left + 22, item.Bounds.Top, item.Bounds.Width - 34, item.Bounds.Height), colour, TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
                End Using
                If item.RightGlyph = ThemedLinkMenuGlyph.RightArrow Then
                    Dim middle As Integer = item.Bounds.Top + item.Bounds.Height \ 2
                    Using arrow As New SolidBrush(colour)
                        e.Graphics.FillPolygon(arrow, New Point() {New Point(item.Bounds.Right - 8, middle - 4), New Point(item.Bounds.Right - 4, middle), New Point(item.Bounds.Right - 8, middle + 4)})
                    End Using
                End If
            Next

            If visibleItems = 0 AndAlso Me.ShowNoItemsText Then
                TextRenderer.DrawText(e.Graphics, Me.NoItemsText, Me.Font, New Rectangle(4, 4, Me.Width - 8, Me.ItemHeight), SystemColors.GrayText, TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
            End If
            MyBase.OnPaint(e)
        End Sub

#End Region

#Region " Mouse "

        Private Function ItemAt(ByVal Location As Point) As ThemedLinkMenuItem
            Return Me._Items.FirstOrDefault(Function(item) item.Visible AndAlso item.ItemType <> LinkMenuItemType.Separator AndAlso item.Bounds.Contains(Location))
        End Function

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim item As ThemedLinkMenuItem = Me.ItemAt(e.Location)
            If item IsNot Me._HoverItem Then
                Me._HoverItem = item
                Me.Cursor = If(item Is Nothing, Cursors.Default, Cursors.Hand)
                Me.Invalidate()
            End If
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            MyBase.OnMouseLeave(e)
            Me._HoverItem = Nothing
            Me._DownItem = Nothing
            Me.Invalidate()
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Me._DownItem = Me.ItemAt(e.Location)
            Me.Invalidate()
        End Sub

        ''' <summary>
        ''' A click is an item pressed and released over the same item.
        ''' </summary>
        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            Dim item As ThemedLinkMenuItem = Me.ItemAt(e.Location)
            Dim pressed As ThemedLinkMenuItem = Me._DownItem
            Me._DownItem = Nothing
            Me.Invalidate()
            If item IsNot Nothing AndAlso item Is pressed Then
                RaiseEvent ItemClicked(Me, New ThemedLinkMenuClickEventArgs(item))
            End If
        End Sub

#End Region

    End Class

    ''' <summary>
    ''' The items of a link menu, also found by key. A change lays the menu out again.
    ''' </summary>
    Public Class ThemedLinkMenuItemCollection
        Inherits Collection(Of ThemedLinkMenuItem)

        Private _Owner As ThemedLinkMenu

        Friend Sub New(ByVal Owner As ThemedLinkMenu)
            MyBase.New()
            Me._Owner = Owner
        End Sub

        ''' <summary>
        ''' The item of the key, or Nothing.
        ''' </summary>
        Default Public Overloads ReadOnly Property Item(ByVal Key As String) As ThemedLinkMenuItem
            Get
                Return Me.FirstOrDefault(Function(found) String.Equals(found.Key, Key, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property

        Public Sub AddRange(ByVal Items() As ThemedLinkMenuItem)
            For Each newItem As ThemedLinkMenuItem In Items
                Me.Add(newItem)
            Next
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As ThemedLinkMenuItem)
            item.Parent = Me._Owner
            MyBase.InsertItem(index, item)
            Me._Owner.LayoutItems()
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            MyBase.RemoveItem(index)
            Me._Owner.LayoutItems()
        End Sub

    End Class

    ''' <summary>
    ''' A link of a ThemedLinkMenu.
    ''' </summary>
    Public Class ThemedLinkMenuItem

        Private _Visible As Boolean = True

        Public Property Key() As String = ""
        Public Property Title() As String = ""
        Public Property ItemImage() As Image
        Public Property ItemType() As LinkMenuItemType = LinkMenuItemType.Link
        Public Property RightGlyph() As ThemedLinkMenuGlyph = ThemedLinkMenuGlyph.None

        ''' <summary>
        ''' Whether the item shows; the menu lays itself out again when it changes.
        ''' </summary>
        Public Property Visible() As Boolean
            Get
                Return Me._Visible
            End Get
            Set(ByVal value As Boolean)
                Me._Visible = value
                If Me.Parent IsNot Nothing Then
                    CType(Me.Parent, ThemedLinkMenu).LayoutItems()
                End If
            End Set
        End Property

        ''' <summary>
        ''' The menu that holds the item.
        ''' </summary>
        Public Property Parent() As Control

        ''' <summary>
        ''' Where the item stands in its menu; empty while hidden.
        ''' </summary>
        Public Property Bounds() As Rectangle

    End Class

    ''' <summary>
    ''' Passed to ItemClicked: the item clicked.
    ''' </summary>
    Public Class ThemedLinkMenuClickEventArgs
        Inherits EventArgs

        Private _Item As ThemedLinkMenuItem

        Public Sub New(ByVal Item As ThemedLinkMenuItem)
            Me._Item = Item
        End Sub

        Public ReadOnly Property Item() As ThemedLinkMenuItem
            Get
                Return Me._Item
            End Get
        End Property

    End Class

    ''' <summary>
    ''' The glyph at the right of a link: none, or an arrow that tells of a menu it opens.
    ''' </summary>
    Public Enum ThemedLinkMenuGlyph As Integer
        None = 0
        RightArrow = 1
    End Enum

    ''' <summary>
    ''' A link, or a separator line between links.
    ''' </summary>
    Public Enum LinkMenuItemType As Integer
        Link = 0
        Separator = 1
    End Enum

    ''' <summary>
    ''' How a link behaves when clicked: it raises ItemClicked.
    ''' </summary>
    Public Enum LinkMenuItemBehavior As Integer
        [Default] = 0
    End Enum

End Namespace
