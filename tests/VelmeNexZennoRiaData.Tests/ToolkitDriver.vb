Imports System.IO
Imports System.Windows.Forms
Imports VelmeNex.ZennoRia.Application
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.Data
Imports VelmeNex.ZennoRia.UI

''' <summary>
''' Drives the Database Deployment Toolkit as its AppMain starts it: the data sources and the
''' forms of InitializingApplication, the main window; answers the modal dialogs it opens from a
''' timer that ticks in their loops; and makes the metadata the tests start from.
''' </summary>
Friend Class ToolkitDriver
    Implements IDisposable

    Public Main As DatabaseMain
    ''' <summary>
    ''' Answers the modal dialogs, as it does for the Translation Client's tests.
    ''' </summary>
    Private ReadOnly _Dialogs As New ClientDriver()

    Public Sub New()
        StandIn.Connect()
        ' The toolkit's own messages, not those of the other programs built beside the tests.
        Localization.MessageXmlPath = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "..", "VelmeNexZennoRiaData", "src")) & Path.DirectorySeparatorChar
    End Sub

#Region " Start "

    ''' <summary>
    ''' Raises AppMain's own SetDataSources and InitApplication handlers as RunApplication raises
    ''' them, and returns the form types the program asks to run.
    ''' </summary>
    Public Shared Function Initialize() As List(Of Type)
        Dim e As New InitializingApplicationEventArgs()
        Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static
        GetType(AppMain).GetMethod("SetDataSources", flags).Invoke(Nothing, Nothing)
        GetType(AppMain).GetMethod("InitApplication", flags).Invoke(Nothing, New Object() {e})
        Return e.Forms
    End Function

    ''' <summary>
    ''' Creates and shows the main window of the given type, as RunApplication runs it.
    ''' </summary>
    Public Sub Start(ByVal MainForm As Type)
        Me.Main = CType(Activator.CreateInstance(MainForm), DatabaseMain)
        Me.Main.Show()
        ClientDriver.Wait(800)
    End Sub

    Public ReadOnly Property Editor() As ProfileEditorDialog
        Get
            Return Me.Main.MdiChildren.OfType(Of ProfileEditorDialog)().FirstOrDefault()
        End Get
    End Property

    ''' <summary>
    ''' Clicks the item with this key of one of the main window's link menus, with the mouse
    ''' messages a click sends.
    ''' </summary>
    Public Sub ClickLink(ByVal MenuName As String, ByVal Key As String)
        Dim menu As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedLinkMenu = Find(Of VelmeNex.ZennoRia.UI.Windows.Forms.ThemedLinkMenu)(Me.Main, MenuName)
        Dim bounds = menu.ItemCollection.Item(Key).Bounds
        For Each mouse As Integer In {&H201, &H202}
            GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(menu, New Object() {Message.Create(menu.Handle, mouse, New IntPtr(1), New IntPtr((bounds.Top + 5) << 16 Or (bounds.Left + 30)))})
        Next
        ClientDriver.Wait(300)
    End Sub

#End Region

#Region " Dialogs "

    Public Sub Expect(ByVal Answer As Action(Of Form))
        _Dialogs.Expect(Answer)
    End Sub


    ''' <summary>
    ''' Fills the profile dialog and saves it.
    ''' </summary>
    Public Shared Function SaveProfile(ByVal Title As String, ByVal Category As String, ByVal Location As String, ByVal FileName As String, ByVal Password As String) As Action(Of Form)
        Return Sub(dialog)
                   Find(Of TextBox)(dialog, "txtTitle").Text = Title
                   Find(Of TextBox)(dialog, "txtCategory").Text = Category
                   Find(Of TextBox)(dialog, "txtDescription").Text = "Made by the tests"
                   Find(Of TextBox)(dialog, "txtPackageLocation").Text = Location
                   Find(Of TextBox)(dialog, "txtPackageName").Text = FileName
                   Find(Of TextBox)(dialog, "txtPackagePassword").Text = Password
                   Find(Of Button)(dialog, "cmdSave").PerformClick()
               End Sub
    End Function

    ''' <summary>
    ''' Opens the profile with this key from the profile list.
    ''' </summary>
    Public Shared Function OpenProfile(ByVal ProfilePK As Integer) As Action(Of Form)
        Return Sub(dialog)
                   Dim tree As TreeView = Find(Of TreeView)(dialog, "tvProfiles")
                   tree.SelectedNode = tree.Nodes.Cast(Of TreeNode)().SelectMany(Function(n) n.Nodes.Cast(Of TreeNode)()).First(Function(n) CInt(n.Tag) = ProfilePK)
                   Find(Of Button)(dialog, "cmdOpen").PerformClick()
               End Sub
    End Function


#End Region

#Region " Metadata "

    ''' <summary>
    ''' A saved profile (its package in Folder) with one database; returns the profile key.
    ''' </summary>
    Public Shared Function CreateProfile(ByVal Folder As String, ByRef DatabasePK As Integer) As Integer
        Using profile As New DBEProfileBO(), databases As New DBEDatabasesBO()
            profile.NewRow()
            profile.dbe_title = "Profile " & Guid.NewGuid().ToString("N")
            profile.dbe_packagelocation = Folder
            profile.dbe_packagename = "build.pkg"
            profile.dbe_packagepassword = "secret"
            Xunit.Assert.Equal(SaveUndoResult.Success, profile.Save())
            databases.NewRow()
            databases.db_dbe_pk = profile.dbe_pk
            databases.db_name = "Sales"
            Xunit.Assert.Equal(SaveUndoResult.Success, databases.Save())
            DatabasePK = databases.db_pk
            Return profile.dbe_pk
        End Using
    End Function

    ''' <summary>
    ''' A saved table of the database; returns its key.
    ''' </summary>
    Public Shared Function CreateTable(ByVal DatabasePK As Integer, ByVal Name As String, ByVal InsertProcedure As Boolean) As Integer
        Using tables As New DBETablesBO()
            tables.NewRow()
            tables.tbl_db_pk = DatabasePK
            tables.tbl_name = Name
            tables.tbl_schema = "dbo"
            tables.tbl_AutoPkIndexGeneration = True
            tables.tbl_insertsproc = InsertProcedure
            tables.tbl_insertsprocname = Name & "_Insert"
            Xunit.Assert.Equal(SaveUndoResult.Success, tables.Save())
            Return tables.tbl_pk
        End Using
    End Function

    ''' <summary>
    ''' A saved field of a table; returns its key.
    ''' </summary>
    Public Shared Function CreateField(ByVal TablePK As Integer, ByVal Name As String, ByVal PrimaryKey As Boolean) As Integer
        Using fields As New DBEFieldsBO()
            fields.NewRow()
            fields.fld_tbl_pk = TablePK
            fields.fld_name = Name
            fields.fld_type = SqlDbType.Int
            fields.fld_primarykey = PrimaryKey
            fields.fld_rank = If(PrimaryKey, 1, 2)
            Xunit.Assert.Equal(SaveUndoResult.Success, fields.Save())
            Return fields.fld_pk
        End Using
    End Function

    ''' <summary>
    ''' A saved relationship: the foreign key field of one table to the primary key of another;
    ''' as RelationshipProperties makes it, it belongs to the primary key table.
    ''' </summary>
    Public Shared Sub CreateRelationship(ByVal PrimaryTable As Integer, ByVal PrimaryField As Integer, ByVal ForeignTable As Integer, ByVal ForeignField As Integer)
        Using relationships As New DBERelationshipsBO()
            relationships.NewRow()
            relationships.rl_tbl_pk = PrimaryTable
            relationships.rl_name = "FK_" & ForeignTable & "_" & PrimaryTable
            relationships.rl_PrimaryKeyTable = PrimaryTable
            relationships.rl_PrimaryKeyField = PrimaryField
            relationships.rl_ForeignKeyTable = ForeignTable
            relationships.rl_ForeignKeyField = ForeignField
            Xunit.Assert.Equal(SaveUndoResult.Success, relationships.Save())
        End Using
    End Sub

#End Region

#Region " The profile editor "

    ''' <summary>
    ''' What went wrong in a dialog answered through ExpectForm.
    ''' </summary>
    Public DialogError As String

    ''' <summary>
    ''' Opens the profile with this key in its editor from the main window.
    ''' </summary>
    Public Function OpenEditor(ByVal ProfilePK As Integer) As ProfileEditorDialog
        Dim forms As List(Of Type) = Initialize()
        Me.Expect(OpenProfile(ProfilePK))
        Me.Start(forms(0))
        Return Me.Editor
    End Function

    ''' <summary>
    ''' Chooses the editor's tree node at the path of node texts, as a click on it does.
    ''' </summary>
    Public Sub SelectNode(ByVal ParamArray Texts() As String)
        Dim tree As TreeView = Find(Of TreeView)(Me.Editor, "tvProfile")
        Dim nodes As TreeNodeCollection = tree.Nodes
        Dim node As TreeNode = Nothing
        For Each text As String In Texts
            node = nodes.Cast(Of TreeNode)().First(Function(n) n.Text = text)
            nodes = node.Nodes
        Next
        tree.SelectedNode = Nothing
        tree.SelectedNode = node
        ClientDriver.Wait(300)
    End Sub

    ''' <summary>
    ''' The editor's detail list.
    ''' </summary>
    Public ReadOnly Property List() As ListView
        Get
            Return Find(Of ListView)(Me.Editor, "lstDetail")
        End Get
    End Property

    ''' <summary>
    ''' Selects the detail rows that show one of these names.
    ''' </summary>
    Public Sub SelectRows(ByVal ParamArray Names() As String)
        For Each item As ListViewItem In Me.List.Items
            item.Selected = item.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Any(Function(cell) Names.Contains(cell.Text))
        Next
        ClientDriver.Wait(200)
    End Sub

    ''' <summary>
    ''' A toolbar button or menu entry of the editor.
    ''' </summary>
    Public Function Item(ByVal Name As String) As ToolStripItem
        Return CType(GetType(ProfileEditorDialog).GetProperty(Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).GetValue(Me.Editor), ToolStripItem)
    End Function

    ''' <summary>
    ''' Clicks a toolbar button or menu entry, which must be enabled, or double-clicks the
    ''' detail list (Name Nothing); what went wrong in an expected dialog fails the test.
    ''' </summary>
    Public Sub Click(ByVal Name As String)
        If Name Is Nothing Then
            GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Me.List, New Object() {EventArgs.Empty})
        Else
            Xunit.Assert.True(Me.Item(Name).Enabled, Name & " is not enabled")
            Me.Item(Name).PerformClick()
        End If
        ClientDriver.Wait(300)
        Xunit.Assert.Null(Me.DialogError)
    End Sub

    ''' <summary>
    ''' Expects a message with this title and presses one of its buttons.
    ''' </summary>
    Public Sub Answer(ByVal Title As String, ByVal ButtonText As String)
        Me.ExpectForm(Of Form)(Sub(dialog)
                                   Xunit.Assert.Equal(Title, dialog.Text)
                                   ClientDriver.FindButton(dialog, ButtonText).PerformClick()
                               End Sub)
    End Sub

    ''' <summary>
    ''' Expects a dialog of this type and answers it; what goes wrong is kept in DialogError.
    ''' </summary>
    Public Sub ExpectForm(Of T As Form)(ByVal Answer As Action(Of T))
        Me.Expect(Sub(form)
                      Try
                          Answer(CType(form, T))
                      Catch ex As Exception
                          Me.DialogError = form.GetType().Name & ": " & ex.ToString()
                          form.DialogResult = DialogResult.Cancel
                      End Try
                  End Sub)
    End Sub

#End Region

    Public Shared Function Find(Of T As Control)(ByVal Parent As Control, ByVal Name As String) As T
        Return CType(Parent.Controls.Find(Name, True)(0), T)
    End Function



    Public Sub Dispose() Implements IDisposable.Dispose
        If Me.Main IsNot Nothing AndAlso Not Me.Main.IsDisposed Then
            Me.Main.Close()
            Me.Main.Dispose()
        End If
        _Dialogs.Dispose()
    End Sub

End Class
