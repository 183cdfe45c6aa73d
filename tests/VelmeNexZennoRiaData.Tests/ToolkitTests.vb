Imports System.Diagnostics
Imports System.IO
Imports System.Windows.Forms
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.Data
Imports VelmeNex.ZennoRia.DBEngine.SQL
Imports VelmeNex.ZennoRia.IO.Compression
Imports Xunit

''' <summary>
''' The Database Deployment Toolkit's own tasks as its start joins them: the main window and the
''' profile list it opens, a profile made and opened in its editor, a table's structure, and the
''' unattended build of a profile's package.
''' </summary>
Public Class ToolkitTests
    Implements IDisposable

    Private ReadOnly _Folder As String = Path.Combine(Path.GetTempPath(), "toolkit_" & Guid.NewGuid().ToString("N"))
    Private ReadOnly _Driver As New ToolkitDriver()

    Public Sub New()
        Directory.CreateDirectory(_Folder)
    End Sub

    ''' <summary>
    ''' AppMain runs the main window, which opens the profile list on its own; opening a profile
    ''' there shows it in an editor window whose tree starts with the history, deployment data and
    ''' script nodes, then each database with its folders, each node filling the list, and the main
    ''' window lists it.
    ''' </summary>
    <Fact>
    Public Sub StartOpensTheProfileListAndTheChosenProfile()
        Dim databasePk As Integer
        Dim profilePk As Integer = ToolkitDriver.CreateProfile(_Folder, databasePk)
        ToolkitDriver.CreateTable(databasePk, "Orders", True)
        Dim forms As List(Of Type) = ToolkitDriver.Initialize()

        Assert.Equal({GetType(DatabaseMain)}, forms.ToArray())
        ' The editor keeps its Show Auto-Generated toggle in the registry, which outlives a run.
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\VelmeNex\MetaData").SetValue("ViewAutoGenSprocs", "True")
        _Driver.Expect(ToolkitDriver.OpenProfile(profilePk))
        _Driver.Start(forms(0))

        Dim editor As ProfileEditorDialog = _Driver.Editor
        Assert.NotNull(editor)
        Assert.Equal(profilePk, editor.ProfilePrimaryKey)
        Dim tree As TreeView = ToolkitDriver.Find(Of TreeView)(editor, "tvProfile")
        Assert.Equal({"Object Name History", "Deployment Data", "Profile Scripts", "Sales"}, tree.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text).ToArray())
        Assert.Equal({"File Groups", "Stored Procedures", "Assemblies", "Tables", "Views", "User-Defined Functions"}, tree.Nodes(3).Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text).ToArray())
        Assert.Equal(editor.Text, ToolkitDriver.Find(Of VelmeNex.ZennoRia.UI.Windows.Forms.ThemedLinkMenu)(_Driver.Main, "tlmOpenProfiles").ItemCollection.Item(profilePk.ToString()).Title)

        ' Every node fills the list without an error; the procedures show the generated one.
        Dim list As ListView = ToolkitDriver.Find(Of ListView)(editor, "lstDetail")
        For Each node As TreeNode In AllNodes(tree.Nodes)
            tree.SelectedNode = node
            ClientDriver.Wait(50)
            If node.Text = "Stored Procedures" Then
                Assert.Equal("dbo.Orders_Insert", list.Items.Cast(Of ListViewItem)().Single().SubItems(2).Text)
                Assert.Equal(0, CInt(list.Items(0).Tag))
            End If
        Next
    End Sub

    Private Shared Iterator Function AllNodes(ByVal Nodes As TreeNodeCollection) As IEnumerable(Of TreeNode)
        For Each node As TreeNode In Nodes
            Yield node
            For Each child As TreeNode In AllNodes(node.Nodes)
                Yield child
            Next
        Next
    End Function

    ''' <summary>
    ''' A profile made through the properties dialog comes back with what was typed when it is
    ''' opened again, in the dialog and in its editor.
    ''' </summary>
    <Fact>
    Public Sub ProfileMadeAndReopened()
        Dim title As String = "Made " & Guid.NewGuid().ToString("N")
        _Driver.Expect(ToolkitDriver.SaveProfile(title, "Tests", _Folder, "made.pkg", "secret"))

        Dim profilePk As Integer = DatabaseMain.ShowProfilePropertiesDialog()

        Assert.True(profilePk > 0)
        Using properties As New ProfileProperties(profilePk)
            Assert.Equal(title, ToolkitDriver.Find(Of TextBox)(properties, "txtTitle").Text)
            Assert.Equal("Tests", ToolkitDriver.Find(Of TextBox)(properties, "txtCategory").Text)
            Assert.Equal(_Folder, ToolkitDriver.Find(Of TextBox)(properties, "txtPackageLocation").Text)
            Assert.Equal("made.pkg", ToolkitDriver.Find(Of TextBox)(properties, "txtPackageName").Text)
        End Using
        Using editor As New ProfileEditorDialog(profilePk)
            Assert.Equal(title, editor.Text)
        End Using

        ' Cancelled, the dialog reports no profile.
        _Driver.Expect(ClientDriver.Press("Cancel"))
        Assert.Equal(-1, DatabaseMain.ShowProfilePropertiesDialog())
    End Sub

    ''' <summary>
    ''' Three fields added through the structure dialog are saved in their order, the key field
    ''' gets the table's primary key index and the table version goes up; a rename and a delete
    ''' leave their old names in the object name history.
    ''' </summary>
    <Fact>
    Public Sub TableStructureKeepsFieldsIndexAndHistory()
        Dim databasePk As Integer
        Dim profilePk As Integer = ToolkitDriver.CreateProfile(_Folder, databasePk)
        Dim tablePk As Integer = ToolkitDriver.CreateTable(databasePk, "Customers", False)
        Dim versionBefore As Integer = TableVersion(profilePk)

        Using dialog As New TableStructure(profilePk, tablePk, -1)
            dialog.Show()
            AddField(dialog, "CustomerID", "Int", True)
            AddField(dialog, "Name", "NVarChar", False)
            AddField(dialog, "Created", "DateTime", False)
            ToolkitDriver.Find(Of Button)(dialog, "cmdSave").PerformClick()
            Assert.Equal(DialogResult.OK, dialog.DialogResult)
        End Using

        Using fields As New DBEFieldsBO(), indexes As New DBEIndexesBO(), indexFields As New DBEIndexFieldsBO()
            fields.GetAll(tablePk)
            fields.Sort = "fld_rank"
            Assert.Equal({"CustomerID", "Name", "Created"}, fields.CurrentDataTable.Select("", "fld_rank").Select(Function(r) CStr(r("fld_name"))).ToArray())
            Assert.Equal({SqlDbType.Int, SqlDbType.NVarChar, SqlDbType.DateTime}, fields.CurrentDataTable.Select("", "fld_rank").Select(Function(r) CType(CInt(r("fld_type")), SqlDbType)).ToArray())
            Assert.True(fields.MoveByFieldName(tablePk, "CustomerID") AndAlso fields.fld_primarykey AndAlso fields.fld_identity AndAlso Not fields.fld_allownull)
            Dim keyField As Integer = fields.fld_pk

            indexes.GetAll(tablePk)
            Assert.Equal(1, indexes.Count)
            Assert.Equal("PK_Customers", indexes.idx_name)
            indexFields.GetAll(indexes.idx_pk)
            Assert.Equal(keyField, indexFields.idf_fieldpk)
            Assert.Equal(versionBefore + 1, TableVersion(profilePk))
        End Using

        Using dialog As New TableStructure(profilePk, tablePk, -1)
            dialog.Show()
            Dim list As ListView = ToolkitDriver.Find(Of ListView)(dialog, "lstFields")
            list.Items(1).Selected = True
            ToolkitDriver.Find(Of TextBox)(dialog, "txtName").Text = "FullName"
            list.Items(2).Selected = True
            _Driver.Expect(ClientDriver.Press("Yes"))
            ToolkitDriver.Find(Of Button)(dialog, "cmdDeleteField").PerformClick()
            ToolkitDriver.Find(Of Button)(dialog, "cmdSave").PerformClick()
        End Using

        Using fields As New DBEFieldsBO(), history As New DBEHistoryBO()
            fields.GetAll(tablePk)
            Assert.Equal({"CustomerID", "FullName"}, fields.CurrentDataTable.Select("", "fld_rank").Select(Function(r) CStr(r("fld_name"))).ToArray())
            history.GetAll(profilePk)
            Assert.Equal({"Created", "Name"}, history.CurrentDataTable.Select("dbh_type = " & CInt(DBEObjectType.Field), "dbh_oldname").Select(Function(r) CStr(r("dbh_oldname"))).ToArray())
        End Using
    End Sub

    Private Shared Function TableVersion(ByVal ProfilePK As Integer) As Integer
        Using profile As New DBEProfileBO()
            profile.FillByPrimaryKey(ProfilePK)
            Return profile.dbe_tableversion
        End Using
    End Function

    Private Shared Sub AddField(ByVal Dialog As TableStructure, ByVal Name As String, ByVal Type As String, ByVal PrimaryKey As Boolean)
        ToolkitDriver.Find(Of Button)(Dialog, "cmdNewField").PerformClick()
        ToolkitDriver.Find(Of TextBox)(Dialog, "txtName").Text = Name
        ToolkitDriver.Find(Of ComboBox)(Dialog, "cboType").SelectedItem = Type
        If PrimaryKey Then
            ToolkitDriver.Find(Of CheckBox)(Dialog, "chkPrimaryKey").Checked = True
            ToolkitDriver.Find(Of CheckBox)(Dialog, "chkIdentity").Checked = True
        End If
    End Sub

    ''' <summary>
    ''' /Build:&lt;pk&gt; writes the profile's package, protected by its password, with every metadata
    ''' table the import reads and the insert procedure generated for a table that asks for one,
    ''' and ends with exit code 0; a profile that names no package ends with -1 and says why.
    ''' </summary>
    <Fact>
    Public Sub CommandLineBuildWritesThePackage()
        Dim databasePk As Integer
        Dim profilePk As Integer = ToolkitDriver.CreateProfile(_Folder, databasePk)
        Dim tablePk As Integer = ToolkitDriver.CreateTable(databasePk, "Orders", True)
        Using fields As New DBEFieldsBO()
            fields.NewRow()
            fields.fld_tbl_pk = tablePk
            fields.fld_name = "OrderID"
            fields.fld_type = SqlDbType.Int
            fields.fld_primarykey = True
            fields.fld_identity = True
            fields.fld_identityseed = 1
            fields.fld_identityincrement = 1
            fields.fld_rank = 1
            fields.NewRow()
            fields.fld_tbl_pk = tablePk
            fields.fld_name = "Amount"
            fields.fld_type = SqlDbType.Decimal
            fields.fld_precision = 18
            fields.fld_scale = 2
            fields.fld_rank = 2
            Assert.Equal(SaveUndoResult.Success, fields.Save())
        End Using

        Assert.Equal(0, RunBuild(profilePk, ""))

        Dim target As String = Path.Combine(_Folder, "out")
        Dim procedures As New DataTable()
        Dim tables As New DataTable()
        Using package As New PackageFile(Path.Combine(_Folder, "build.pkg"), True, False, "secret", CompressionType.Unknown)
            Assert.Equal(18, package.GetIndexesByFileExtension("xml").Length)
            package.ExtractAllFiles(PackageExtractionType.SingleFolder, target, True)
        End Using
        tables.ReadXml(Path.Combine(target, "Tables.xml"))
        procedures.ReadXml(Path.Combine(target, "StoredProcedures.xml"))
        Assert.Equal("DBETables", tables.TableName)
        Assert.Equal("Orders", tables.Rows(0)("tbl_name"))
        Dim insert As DataRow = procedures.Select("sp_name = 'Orders_Insert'").Single()
        Assert.True(CInt(insert("sp_pk")) <= 0)
        Assert.Matches("(?s)^IF EXISTS.*DROP PROCEDURE \[dbo\]\.\[Orders_Insert\].*CREATE PROCEDURE \[dbo\]\.\[Orders_Insert\]\r\n.*INSERT INTO \[dbo\]\.\[Orders\]", CStr(insert("sp_procedure")))

        Using profile As New DBEProfileBO()
            profile.FillByPrimaryKey(profilePk)
            profile.dbe_packagename = ""
            Assert.Equal(SaveUndoResult.Success, profile.Save())
        End Using
        ' Environment.Exit(-1) reaches the shell as 255.
        Dim errors As String = ""
        Assert.Equal(255, RunBuild(profilePk, errors))
        Assert.Contains("no package location and file name", errors)
    End Sub

    ''' <summary>
    ''' Runs the toolkit with /Build from the tests' folder (where the connection settings are) and
    ''' returns its exit code and what it wrote to standard error.
    ''' </summary>
    Friend Shared Function RunBuild(ByVal ProfilePK As Integer, ByRef Errors As String) As Integer
        Dim toolkit As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "VelmeNexZennoRiaData.exe")
        Dim start As New ProcessStartInfo("mono", """" & toolkit & """ /Build:" & ProfilePK.ToString())
        start.UseShellExecute = False
        start.RedirectStandardError = True
        start.WorkingDirectory = Path.GetDirectoryName(toolkit)
        Using run As Process = Process.Start(start)
            Errors = run.StandardError.ReadToEnd()
            Assert.True(run.WaitForExit(60000))
            Return run.ExitCode
        End Using
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        _Driver.Dispose()
        Directory.Delete(_Folder, True)
    End Sub

End Class
