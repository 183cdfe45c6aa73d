Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.Data
Imports VelmeNex.ZennoRia.DBEngine.SQL
Imports Xunit

''' <summary>
''' The jobs of the profile editor as a user reaches them: a profile opened from the main window,
''' a tree node chosen, a toolbar button, menu entry, double-click or Delete key, and the dialogs
''' they open answered with the user's input, each with a mistake the code checks for.
''' </summary>
Public Class ProfileEditorJobTests
    Implements IDisposable

    Private ReadOnly _Folder As String = Path.Combine(Path.GetTempPath(), "editor_" & Guid.NewGuid().ToString("N"))
    Private ReadOnly _Driver As New ToolkitDriver()
    Private _ProfilePK As Integer
    Private _DatabasePK As Integer
    Private _Editor As ProfileEditorDialog

    Public Sub New()
        Directory.CreateDirectory(_Folder)
    End Sub

#Region " Driving the editor "

    ''' <summary>
    ''' A new profile with the database "Sales", opened in its editor from the main window.
    ''' </summary>
    Private Function Open() As ProfileEditorDialog
        _ProfilePK = ToolkitDriver.CreateProfile(_Folder, _DatabasePK)
        Dim forms As List(Of Type) = ToolkitDriver.Initialize()
        _Driver.Expect(ToolkitDriver.OpenProfile(_ProfilePK))
        _Driver.Start(forms(0))
        _Editor = _Driver.Editor
        Return _Editor
    End Function

    Private ReadOnly Property Tree() As TreeView
        Get
            Return ToolkitDriver.Find(Of TreeView)(_Editor, "tvProfile")
        End Get
    End Property

    Private ReadOnly Property List() As ListView
        Get
            Return ToolkitDriver.Find(Of ListView)(_Editor, "lstDetail")
        End Get
    End Property

    ''' <summary>
    ''' Chooses the tree node at the path of node texts, as a click on it does.
    ''' </summary>
    Private Sub SelectNode(ByVal ParamArray Texts() As String)
        Dim nodes As TreeNodeCollection = Me.Tree.Nodes
        Dim node As TreeNode = Nothing
        For Each text As String In Texts
            node = nodes.Cast(Of TreeNode)().First(Function(n) n.Text = text)
            nodes = node.Nodes
        Next
        Me.Tree.SelectedNode = Nothing
        Me.Tree.SelectedNode = node
        ClientDriver.Wait(300)
    End Sub

    ''' <summary>
    ''' Selects the list rows that show these names (in their second column).
    ''' </summary>
    Private Sub SelectRows(ByVal ParamArray Names() As String)
        For Each item As ListViewItem In Me.List.Items
            item.Selected = Names.Contains(item.SubItems(1).Text)
        Next
        ClientDriver.Wait(200)
    End Sub

    ''' <summary>
    ''' The second column of every row of the list.
    ''' </summary>
    Private Function Rows() As String()
        Return Me.List.Items.Cast(Of ListViewItem)().Select(Function(item) item.SubItems(1).Text).ToArray()
    End Function

    ''' <summary>
    ''' A toolbar button or menu entry of the editor.
    ''' </summary>
    Private Function Item(ByVal Name As String) As ToolStripItem
        Return CType(GetType(ProfileEditorDialog).GetProperty(Name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(_Editor), ToolStripItem)
    End Function

    ''' <summary>
    ''' Clicks a toolbar button or menu entry, which must be there to be clicked.
    ''' </summary>
    Private Sub Click(ByVal Name As String)
        Dim entry As ToolStripItem = Me.Item(Name)
        Assert.True(entry.Enabled, Name & " is not enabled")
        entry.PerformClick()
        ClientDriver.Wait(300)
    End Sub

    ''' <summary>
    ''' A key released on a control (the tree's or list's Delete).
    ''' </summary>
    Private Shared Sub KeyUp(ByVal Target As Control, ByVal Key As Keys)
        GetType(Control).GetMethod("OnKeyUp", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Target, New Object() {New KeyEventArgs(Key)})
        ClientDriver.Wait(300)
    End Sub

    Private Sub DoubleClickRow(ByVal Name As String)
        Me.SelectRows(Name)
        GetType(Control).GetMethod("OnDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Me.List, New Object() {EventArgs.Empty})
        ClientDriver.Wait(300)
    End Sub

    ''' <summary>
    ''' Expects a message with this title and presses one of its buttons.
    ''' </summary>
    Private Sub Answer(ByVal Title As String, ByVal ButtonText As String)
        _Driver.Expect(Sub(dialog)
                           Assert.Equal(Title, dialog.Text)
                           ClientDriver.FindButton(dialog, ButtonText).PerformClick()
                       End Sub)
    End Sub

    ''' <summary>
    ''' Expects a property dialog of this type: Fill fills it, then Save is pressed; with
    ''' Mistake set, Save is first pressed once on what Mistake leaves and must not close it.
    ''' </summary>
    Private Sub Dialog(Of T As Form)(ByVal Fill As Action(Of T), Optional ByVal Mistake As Action(Of T) = Nothing, Optional ByVal SaveButton As String = "cmdSave")
        _Driver.Expect(Sub(form)
                           Dim dialog As T = Assert.IsType(Of T)(form)
                           If Mistake IsNot Nothing Then
                               Mistake(dialog)
                               CType(ToolkitDriver.Find(Of Control)(dialog, SaveButton), IButtonControl).PerformClick()
                               Assert.True(dialog.Visible AndAlso dialog.DialogResult = DialogResult.None, GetType(T).Name & " saved the mistake")
                           End If
                           Fill(dialog)
                           CType(ToolkitDriver.Find(Of Control)(dialog, SaveButton), IButtonControl).PerformClick()
                       End Sub)
    End Sub

    Private Shared Function Text(Of T As Form)(ByVal Name As String, ByVal Value As String) As Action(Of T)
        Return Sub(dialog) ToolkitDriver.Find(Of Control)(dialog, Name).Text = Value
    End Function

    Private Function Profile() As DBEProfileBO
        Dim bo As New DBEProfileBO()
        bo.FillByPrimaryKey(_ProfilePK)
        Return bo
    End Function

    Private Function History() As DataRow()
        Using bo As New DBEHistoryBO()
            bo.GetAll(_ProfilePK)
            Return bo.CurrentDataTable.Select("", "dbh_pk")
        End Using
    End Function

#End Region

#Region " Databases "

    ''' <summary>
    ''' A database is added from the tree menu (a nameless one is refused), renamed from the
    ''' toolbar (an object name history entry and a database version bump) and deleted with the
    ''' tree's Delete key (No first keeps it).
    ''' </summary>
    <Fact>
    Public Sub DatabasesAddRenameDelete()
        Me.Open()
        Dialog(Of DatabaseProperties)(Text(Of DatabaseProperties)("txtName", "Archive"), Text(Of DatabaseProperties)("txtName", ""))
        Me.Click("cmi_Profile_AddDatabase")
        Assert.Contains("Archive", Me.Tree.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))

        Dim before As Integer = Me.Profile().dbe_databaseversion
        Me.SelectNode("Archive")
        Dialog(Of DatabaseProperties)(Text(Of DatabaseProperties)("txtName", "Archive2"))
        Me.Click("cmdEditDatabase")
        Assert.Contains("Archive2", Me.Tree.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
        Assert.Equal(before + 1, Me.Profile().dbe_databaseversion)
        Dim renamed As DataRow = Me.History().Last()
        Assert.Equal("Archive", renamed("dbh_oldname"))
        Assert.Equal(CInt(DBEObjectType.Database), CInt(renamed("dbh_type")))
        Assert.Equal(CInt(DBEHistoryType.Renamed), CInt(renamed("dbh_historytype")))

        Me.SelectNode("Archive2")
        Answer("Delete Database", "No")
        KeyUp(Me.Tree, Keys.Delete)
        Assert.Contains("Archive2", Me.Tree.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
        Answer("Delete Database", "Yes")
        KeyUp(Me.Tree, Keys.Delete)
        Assert.DoesNotContain("Archive2", Me.Tree.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
        Assert.Equal(before + 2, Me.Profile().dbe_databaseversion)
        Assert.Equal(CInt(DBEHistoryType.Deleted), CInt(Me.History().Last()("dbh_historytype")))
    End Sub

#End Region

    Public Sub Dispose() Implements IDisposable.Dispose
        _Driver.Dispose()
        Directory.Delete(_Folder, True)
    End Sub

End Class
