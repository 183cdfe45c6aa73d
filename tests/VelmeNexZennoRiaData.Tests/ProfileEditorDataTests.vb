Imports System.IO
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.Data
Imports VelmeNex.ZennoRia.DBEngine.SQL
Imports Xunit

''' <summary>
''' The profile editor's tasks over the profile's own data: deployment data sets, profile scripts
''' and the procedures and functions synchronized from .sql files, each reached from the editor
''' as a user reaches it, with a mistake the code checks for.
''' </summary>
Public Class ProfileEditorDataTests
    Implements IDisposable

    ''' <summary>
    ''' Each instance gets its own folder under the temp path. The GUID in "N" format has no
    ''' hyphens. The profile is created in this folder, and the sync test writes its .sql files
    ''' here. Dispose deletes the folder recursively.
    ''' </summary>
    Private ReadOnly _Folder As String = Path.Combine(Path.GetTempPath(), "editordata_" & Guid.NewGuid().ToString("N"))
    Private ReadOnly _Driver As New ToolkitDriver()
    Private _ProfilePK As Integer
    ''' <summary>
    ''' This field is only ever set through the CreateProfile call in the constructor. Every test
    ''' uses it as the key of the profile's one database.
    ''' </summary>
    Private _DatabasePK As Integer

    ''' <summary>
    ''' xUnit builds a new instance for each Fact, so each test starts with a fresh folder and a
    ''' fresh profile.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(_Folder)
        _ProfilePK = ToolkitDriver.CreateProfile(_Folder, _DatabasePK)
    End Sub

    ''' <summary>
    ''' The text of each row of the deployment data's Children Levels preview.
    ''' </summary>
    Private Shared Function Preview(ByVal Dialog As Form) As String()
        ' Reads column index 2, the third column, of every preview row. The root table's row shows
        ' "N/A", and each child row shows its relationship as "Child.Field -> Parent.Field".
        Return ToolkitDriver.Find(Of ListView)(Dialog, "lvData").Items.Cast(Of ListViewItem)().Select(Function(item) item.SubItems(2).Text).ToArray()
    End Function

    ''' <summary>
    ''' With no table in the profile, Add refuses deployment data. A set made from the toolbar (a
    ''' nameless one refused) previews the child tables of its table to the levels chosen; a
    ''' double-click edits it (its server browsed for, a field to skip existing rows by) and opens
    ''' it again with its preview and statement; the toolbar's Delete deletes it.
    ''' </summary>
    <Fact>
    Public Sub DeploymentDataChildrenLevelsEditAndDelete()
        _Driver.OpenEditor(_ProfilePK)
        _Driver.SelectNode("Deployment Data")
        ' The answer is queued before the click because the message that refuses Add is modal. It
        ' would block the click if nothing were waiting to press OK.
        _Driver.Answer("Deployment Data", "OK")
        _Driver.Click("cmdAddDeploymentPackage")

        ' These tables and relationships form the chain Customers -> Orders -> OrderLines. Level
        ' Two therefore reaches OrderLines, and level One stops at Orders.
        Dim customers As Integer = ToolkitDriver.CreateTable(_DatabasePK, "Customers", False)
        Dim orders As Integer = ToolkitDriver.CreateTable(_DatabasePK, "Orders", False)
        Dim lines As Integer = ToolkitDriver.CreateTable(_DatabasePK, "OrderLines", False)
        Dim customerID As Integer = ToolkitDriver.CreateField(customers, "CustomerID", True)
        ToolkitDriver.CreateRelationship(customers, customerID, orders, ToolkitDriver.CreateField(orders, "CustomerID", False))
        ToolkitDriver.CreateRelationship(orders, ToolkitDriver.CreateField(orders, "OrderID", True), lines, ToolkitDriver.CreateField(lines, "OrderID", False))
        Dim twoLevels As String() = Nothing
        ' The handler is registered here and runs only when the Add click below opens the dialog.
        _Driver.ExpectForm(Of DeploymentPackageProperties)(Sub(dialog)
                                                              ToolkitDriver.Find(Of Control)(dialog, "txtName").Text = ""
                                                              ToolkitDriver.Find(Of Button)(dialog, "M4ButtonSave1").PerformClick()
                                                              ' A refused save must leave the dialog open with
                                                              ' DialogResult still None. If it did not, the
                                                              ' handler could not go on to fill the dialog in.
                                                              Assert.True(dialog.Visible AndAlso dialog.DialogResult = DialogResult.None, "a nameless set was saved")
                                                              ToolkitDriver.Find(Of Control)(dialog, "txtName").Text = "Customer data"
                                                              ToolkitDriver.Find(Of ComboBox)(dialog, "cboTables").SelectedValue = customers
                                                              ToolkitDriver.Find(Of ComboBox)(dialog, "cboLevels").SelectedValue = CInt(DBEDeploymentChildrenLevels.Two)
                                                              ' The preview is captured after level Two is chosen.
                                                              ' It is asserted below to hold the root row plus one
                                                              ' row per level: three rows.
                                                              twoLevels = Preview(dialog)
                                                              ToolkitDriver.Find(Of Button)(dialog, "M4ButtonSave1").PerformClick()
                                                          End Sub)
        _Driver.Click("cmdAddDeploymentPackage")
        Assert.Equal({"N/A", "Orders.CustomerID -> Customers.CustomerID", "OrderLines.OrderID -> Orders.OrderID"}, twoLevels)

        Dim shown As String() = Nothing, oneLevel As String() = Nothing
        ' Selecting the row and then clicking with Nothing acts as the double-click that opens the
        ' set for editing.
        _Driver.SelectRows("Customer data")
        _Driver.ExpectForm(Of DeploymentPackageProperties)(Sub(dialog)
                                                              shown = Preview(dialog)
                                                              ToolkitDriver.Find(Of ComboBox)(dialog, "cboLevels").SelectedValue = CInt(DBEDeploymentChildrenLevels.One)
                                                              oneLevel = Preview(dialog)
                                                              ToolkitDriver.Find(Of Control)(dialog, "txtSelect").Text = "CustomerID > 10"
                                                              ToolkitDriver.Find(Of ComboBox)(dialog, "cboImportType").SelectedValue = CInt(DBEDeploymentDataImportType.FromLiveSQLServer)
                                                              ' The browse dialog is expected before
                                                              ' cmdServerOrFileName is pressed. Its list loads in
                                                              ' the background, so this loop polls every 100 ms
                                                              ' until the placeholder text is gone, then accepts
                                                              ' whatever server is shown.
                                                              _Driver.ExpectForm(Of BrowseSQLServers)(Sub(browse)
                                                                                                          Dim servers As ComboBox = ToolkitDriver.Find(Of ComboBox)(browse, "cboSQLServers")
                                                                                                          While servers.Text = "Loading servers..."
                                                                                                              ClientDriver.Wait(100)
                                                                                                          End While
                                                                                                          ToolkitDriver.Find(Of Button)(browse, "cmdOK").PerformClick()
                                                                                                      End Sub)
                                                              ToolkitDriver.Find(Of Button)(dialog, "cmdServerOrFileName").PerformClick()
                                                              Dim fields As ComboBox = ToolkitDriver.Find(Of ComboBox)(dialog, "cboFields")
                                                              ' Choosing the IfExistsUseField merge type is what
                                                              ' enables cboFields. The assert checks this before a
                                                              ' field is picked.
                                                              ToolkitDriver.Find(Of ComboBox)(dialog, "cboMergeType").SelectedValue = CInt(DBEDeploymentMergeType.IfExistsUseField)
                                                              Assert.True(fields.Enabled, "the If Exists field stays disabled")
                                                              fields.SelectedValue = customerID
                                                              ToolkitDriver.Find(Of Button)(dialog, "M4ButtonSave1").PerformClick()
                                                          End Sub)
        _Driver.Click(Nothing)
        ' Reopened at level Two, the set shows the same preview it showed when it was made.
        Assert.Equal(twoLevels, shown)
        ' Take(2) keeps the root row and the Orders row. Level One must drop the OrderLines row.
        Assert.Equal(twoLevels.Take(2), oneLevel)
        Using data As New DBEDeploymentDataBO()
            data.GetAll(_ProfilePK)
            ' A count of 1 shows that the edit updated the existing set rather than adding a
            ' second one.
            Assert.Equal(1, data.Count)
            Assert.Equal(customers, data.dd_table)
            Assert.Equal(DBEDeploymentChildrenLevels.One, data.dd_childlevels)
            Assert.Equal("CustomerID > 10", data.dd_selectioncriteria)
            ' The saved server must equal the SMO_SQL_SERVERS environment variable. The test
            ' therefore relies on the browse list showing that server first.
            Assert.Equal(Environment.GetEnvironmentVariable("SMO_SQL_SERVERS"), data.dd_serverorfilename)
            Assert.Equal(DBEDeploymentMergeType.IfExistsUseField, data.dd_mergetype)
            Assert.Equal(customerID, data.dd_fld_IfExistsField)
        End Using
        ' Opened again on its first table and first level, it shows them as it loads.
        Dim statement As String = Nothing
        _Driver.SelectRows("Customer data")
        _Driver.ExpectForm(Of DeploymentPackageProperties)(Sub(dialog)
                                                              shown = Preview(dialog)
                                                              ' The group box title shows the start of the
                                                              ' statement. The criteria typed in txtSelect follow
                                                              ' it.
                                                              statement = ToolkitDriver.Find(Of VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox)(dialog, "grpSELECT").Title
                                                              ' Setting DialogResult to Cancel closes the dialog
                                                              ' without saving.
                                                              dialog.DialogResult = DialogResult.Cancel
                                                          End Sub)
        _Driver.Click(Nothing)
        ' Joining each preview with "|" lets one Equal compare the title and the whole preview
        ' together.
        Assert.Equal({"SELECT * FROM Customers WHERE", String.Join("|", oneLevel)}, {statement, String.Join("|", shown)})

        _Driver.SelectRows("Customer data")
        ' Yes answers the delete confirmation, after which the list must be empty.
        _Driver.Answer("Delete Deployment Data", "Yes")
        _Driver.Click("cmdDeleteDeploymentPackage")
        Assert.Equal(0, _Driver.List.Items.Count)
    End Sub

    ''' <summary>
    ''' A profile script made from the toolbar (one without T-SQL refused) runs on the database
    ''' chosen; a double-click edits it; the toolbar's Delete deletes it after the confirmation (No
    ''' first keeps it).
    ''' </summary>
    <Fact>
    Public Sub ProfileScriptsAddEditDelete()
        _Driver.OpenEditor(_ProfilePK)
        _Driver.SelectNode("Profile Scripts")
        _Driver.ExpectForm(Of ScriptProperties)(Sub(dialog)
                                                   ToolkitDriver.Find(Of Control)(dialog, "txtDescription").Text = "Seed settings"
                                                   ToolkitDriver.Find(Of Button)(dialog, "cmdSave").PerformClick()
                                                   ' Saving with a description but no T-SQL must keep
                                                   ' the dialog open.
                                                   Assert.True(dialog.Visible AndAlso dialog.DialogResult = DialogResult.None, "a script without T-SQL was saved")
                                                   ToolkitDriver.Find(Of Control)(dialog, "syntaxCode").Text = "INSERT INTO Settings VALUES (1)"
                                                   ToolkitDriver.Find(Of ComboBox)(dialog, "cboExecuteOnDatabase").SelectedValue = _DatabasePK
                                                   ToolkitDriver.Find(Of Button)(dialog, "cmdSave").PerformClick()
                                               End Sub)
        _Driver.Click("cmdAddScript")
        _Driver.SelectRows("Seed settings")
        _Driver.ExpectForm(Of ScriptProperties)(Sub(dialog)
                                                   ' On reopening, the dialog must reload the database
                                                   ' chosen when the script was added.
                                                   Assert.Equal(_DatabasePK, CInt(ToolkitDriver.Find(Of ComboBox)(dialog, "cboExecuteOnDatabase").SelectedValue))
                                                   ToolkitDriver.Find(Of Control)(dialog, "txtDescription").Text = "Seed all settings"
                                                   ToolkitDriver.Find(Of Button)(dialog, "cmdSave").PerformClick()
                                               End Sub)
        _Driver.Click(Nothing)
        Using scripts As New DBEScriptsBO()
            scripts.FillAllByProfile(_ProfilePK)
            ' A single row shows that the edit changed the script instead of adding another one.
            Assert.Equal(1, scripts.Count)
            Assert.Equal("Seed all settings", scripts.sc_Description)
            Assert.Equal("INSERT INTO Settings VALUES (1)", scripts.sc_Sql)
            Assert.Equal(_DatabasePK, scripts.sc_db_ToExecuteOn)
        End Using

        _Driver.SelectRows("Seed all settings")
        ' No must keep the row. The same button is pressed again with Yes, which deletes it.
        _Driver.Answer("Delete Profile Script", "No")
        _Driver.Click("cmdDeleteScript")
        Assert.Equal(1, _Driver.List.Items.Count)
        _Driver.Answer("Delete Profile Script", "Yes")
        _Driver.Click("cmdDeleteScript")
        Assert.Equal(0, _Driver.List.Items.Count)
    End Sub

    ''' <summary>
    ''' The Sync button shows for a developer only (the registry flag); the .sql files chosen
    ''' replace the bodies of the procedure and the function they name, a file that names none is
    ''' reported and skipped, and Done ends the run.
    ''' </summary>
    <Fact>
    Public Sub SyncProceduresAndFunctionsFromFiles()
        ' The rows are seeded straight through the business objects, with bodies stored without
        ' their CREATE header. The sync must replace exactly these bodies.
        Using procedures As New DBEProceduresBO(), functions As New DBEFunctionsBO()
            procedures.NewRow()
            procedures.sp_db_pk = _DatabasePK
            procedures.sp_name = "GetOrders"
            procedures.sp_schema = "dbo"
            procedures.sp_procedure = "AS SELECT 1"
            Assert.Equal(SaveUndoResult.Success, procedures.Save())
            functions.NewRow()
            functions.udf_db_pk = _DatabasePK
            functions.udf_Name = "fnTotal"
            functions.udf_Schema = "dbo"
            functions.udf_Procedure = "() RETURNS int AS BEGIN RETURN 1 END"
            Assert.Equal(SaveUndoResult.Success, functions.Save())
        End Using
        ' Three cases: a bracketed CREATE header followed by a line break; a file with no header
        ' at all, which must be reported and skipped; and a lower-case alter with unbracketed
        ' names.
        Dim files As String() = {Path.Combine(_Folder, "GetOrders.sql"), Path.Combine(_Folder, "notes.sql"), Path.Combine(_Folder, "fnTotal.sql")}
        File.WriteAllText(files(0), "CREATE PROCEDURE [dbo].[GetOrders]" & vbCrLf & "AS SELECT 2")
        File.WriteAllText(files(1), "SELECT 3")
        File.WriteAllText(files(2), "alter function dbo.fnTotal() RETURNS int AS BEGIN RETURN 2 END")

        ' Writing under LocalMachine needs rights to that hive. The previous flag value is kept so
        ' the Finally block can restore it, or delete it if there was none.
        Dim key As RegistryKey = Registry.LocalMachine.CreateSubKey("Software\VelmeNex\VSAddIns")
        Dim flag As Object = key.GetValue("IsVelmeNexDeveloper")
        Try
            ' The flag is stored as the string "False". Flush pushes it to the registry before the
            ' editor reads it.
            key.SetValue("IsVelmeNexDeveloper", "False")
            key.Flush()
            _Driver.OpenEditor(_ProfilePK)
            _Driver.SelectNode("Sales", "Stored Procedures")
            Assert.False(_Driver.Item("cmdSyncProceduresToFiles").Visible)
            key.SetValue("IsVelmeNexDeveloper", "True")
            key.Flush()
            ' Selecting the node again makes the editor re-read the flag. The button's visibility
            ' must follow the new "True" value.
            _Driver.SelectNode("Sales", "Stored Procedures")
            Assert.True(_Driver.Item("cmdSyncProceduresToFiles").Visible, "Sync hidden from a developer")

            Dim messages As New List(Of String)
            ' Multiple files are given in the quoted, space-separated form a multi-select file
            ' name box accepts.
            _Driver.ExpectForm(Of Form)(ClientDriver.ChooseFile(String.Join(" ", files.Select(Function(f) """" & f & """"))))
            ' The loop value is unused. It only queues two handlers, one for each message the run
            ' shows, in order.
            For Each message As Integer In {1, 2}
                _Driver.ExpectForm(Of Form)(Sub(dialog)
                                                ' The text is read from the private msgbox_text
                                                ' field of the message box, then its OK is pressed.
                                                messages.Add(CStr(dialog.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(dialog)))
                                                ClientDriver.FindButton(dialog, "OK").PerformClick()
                                            End Sub)
            Next
            _Driver.Click("cmdSyncProceduresToFiles")
            ' Only notes.sql is reported; the other two files match. "Done." closes the run.
            Assert.Equal({"The regex did not match the content of file """ & files(1) & """.", "Done."}, messages)
        Finally
            ' The registry is restored even when an assert fails, so later runs see the original
            ' developer flag.
            If flag Is Nothing Then key.DeleteValue("IsVelmeNexDeveloper") Else key.SetValue("IsVelmeNexDeveloper", flag)
            key.Close()
        End Try
        Using procedures As New DBEProceduresBO(), functions As New DBEFunctionsBO()
            procedures.FillByProcedureName(_DatabasePK, "dbo", "GetOrders")
            ' The stored body keeps the line break that followed the header. With "CREATE
            ' PROCEDURE [dbo].[GetOrders]" removed, vbCrLf & "AS SELECT 2" remains.
            Assert.Equal(vbCrLf & "AS SELECT 2", procedures.sp_procedure)
            functions.FillByFunctionName(_DatabasePK, "dbo", "fnTotal")
            ' The header match is case-insensitive and accepts unbracketed names. With "alter
            ' function dbo.fnTotal" removed, the body starts at "()".
            Assert.Equal("() RETURNS int AS BEGIN RETURN 2 END", functions.udf_Procedure)
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The driver is disposed first. The folder, with the profile and the .sql files, is then
        ' deleted recursively.
        _Driver.Dispose()
        Directory.Delete(_Folder, True)
    End Sub

End Class
