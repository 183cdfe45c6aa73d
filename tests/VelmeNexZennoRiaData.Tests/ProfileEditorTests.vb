Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.Data
Imports VelmeNex.ZennoRia.DBEngine.SQL
Imports Xunit

''' <summary>
''' The tasks of the profile editor as a user reaches them: a profile opened from the main window,
''' a tree node chosen, a toolbar button, menu entry, double-click or Delete key, and the dialogs
''' they open answered with the user's input, each with a mistake the code checks for.
''' </summary>
Public Class ProfileEditorTests
    Implements IDisposable

    Private ReadOnly _Folder As String = Path.Combine(Path.GetTempPath(), "editor_" & Guid.NewGuid().ToString("N"))
    Private ReadOnly _Driver As New ToolkitDriver()
    Private _ProfilePK As Integer
    Private _DatabasePK As Integer
    Private _Editor As ProfileEditorDialog

    Public Sub New()
        Directory.CreateDirectory(_Folder)
        _ProfilePK = ToolkitDriver.CreateProfile(_Folder, _DatabasePK)
    End Sub

#Region " Driving the editor "

    ''' <summary>
    ''' The test's profile (with the database "Sales"), opened in its editor from the main window.
    ''' </summary>
    Private Function Open() As ProfileEditorDialog
        _Editor = _Driver.OpenEditor(_ProfilePK)
        Return _Editor
    End Function

    Private ReadOnly Property Tree() As TreeView
        Get
            Return ToolkitDriver.Find(Of TreeView)(_Editor, "tvProfile")
        End Get
    End Property

    ''' <summary>
    ''' A column (the second unless told) of every row of the list.
    ''' </summary>
    Private Function Rows(Optional ByVal Column As Integer = 1) As String()
        Return _Driver.List.Items.Cast(Of ListViewItem)().Select(Function(item) item.SubItems(Column).Text).ToArray()
    End Function

    ''' <summary>
    ''' A key released on a control (the tree's or list's Delete).
    ''' </summary>
    Private Shared Sub KeyUp(ByVal Target As Control, ByVal Key As Keys)
        GetType(Control).GetMethod("OnKeyUp", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Target, New Object() {New KeyEventArgs(Key)})
        ClientDriver.Wait(300)
    End Sub

    Private Sub DoubleClickRow(ByVal Name As String)
        _Driver.SelectRows(Name)
        _Driver.Click(Nothing)
    End Sub

    ''' <summary>
    ''' Expects a property dialog of this type: Fill fills it, then Save is pressed and must close
    ''' it; with Mistake set, Save is first pressed once on what Mistake leaves and must not.
    ''' </summary>
    Private Sub Dialog(Of T As Form)(ByVal Fill As Action(Of T), Optional ByVal Mistake As Action(Of T) = Nothing, Optional ByVal SaveButton As String = "cmdSave")
        _Driver.ExpectForm(Of T)(Sub(dialog)
                            If Mistake IsNot Nothing Then
                                Mistake(dialog)
                                CType(ToolkitDriver.Find(Of Control)(dialog, SaveButton), IButtonControl).PerformClick()
                                If Not dialog.Visible OrElse dialog.DialogResult <> DialogResult.None Then
                                    _Driver.DialogError = GetType(T).Name & " saved the mistake"
                                End If
                            End If
                            Fill(dialog)
                            CType(ToolkitDriver.Find(Of Control)(dialog, SaveButton), IButtonControl).PerformClick()
                            ' A dialog left open would stop the test.
                            If dialog.Visible AndAlso dialog.DialogResult = DialogResult.None Then
                                _Driver.DialogError = GetType(T).Name & " did not save"
                                dialog.DialogResult = DialogResult.Cancel
                            End If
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

    ''' <summary>
    ''' Holds Ctrl down while the detail list's menu opens, as the user does for the variants it
    ''' offers then.
    ''' </summary>
    Private Sub OpenDetailMenuWithCtrl()
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(_Editor, New Object() {New KeyEventArgs(Keys.Control Or Keys.ControlKey)})
        Dim menu As ContextMenuStrip = CType(GetType(ProfileEditorDialog).GetProperty("cmsListDetail", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(_Editor), ContextMenuStrip)
        GetType(ToolStripDropDown).GetMethod("OnOpening", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(menu, New Object() {New System.ComponentModel.CancelEventArgs()})
    End Sub

    ''' <summary>
    ''' A saved view of the database; returns its key.
    ''' </summary>
    Private Function CreateView(ByVal Name As String, ByVal Sql As String, ByVal BindToSchema As Boolean) As Integer
        Using views As New DBEViewsBO()
            views.NewRow()
            views.vw_db_pk = _DatabasePK
            views.vw_name = Name
            views.vw_schema = "dbo"
            views.vw_sqltext = Sql
            views.vw_bindtoschema = BindToSchema
            Assert.Equal(SaveUndoResult.Success, views.Save())
            Return views.vw_pk
        End Using
    End Function

    ''' <summary>
    ''' A saved procedure of the database in a category; returns its key.
    ''' </summary>
    Private Function CreateProcedure(ByVal Name As String, ByVal Category As String) As Integer
        Using procedures As New DBEProceduresBO()
            procedures.NewRow()
            procedures.sp_db_pk = _DatabasePK
            procedures.sp_name = Name
            procedures.sp_schema = "dbo"
            procedures.sp_Category = Category
            procedures.sp_procedure = "AS SELECT 1"
            Assert.Equal(SaveUndoResult.Success, procedures.Save())
            Return procedures.sp_pk
        End Using
    End Function

    ''' <summary>
    ''' Adds an index from the toolbar: saving it with no field is refused, then the first entry
    ''' of the field dialog is chosen and it is saved; the list shows it.
    ''' </summary>
    Private Sub AddIndex(ByVal Name As String)
        Dialog(Of Form)(Sub(dialog)
                            _Driver.ExpectForm(Of Form)(Sub(fieldDialog)
                                                   ToolkitDriver.Find(Of ComboBox)(fieldDialog, "cboField").SelectedIndex = 0
                                                   ToolkitDriver.Find(Of Button)(fieldDialog, "cmdOK").PerformClick()
                                               End Sub)
                            CType(dialog.GetType().GetProperty("cmdAddField", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(dialog), ToolStripItem).PerformClick()
                        End Sub,
                        Sub(dialog)
                            ToolkitDriver.Find(Of Control)(dialog, "txtName").Text = Name
                            _Driver.Answer("Index", "OK")
                        End Sub)
        _Driver.Click("cmdAddIndex")
        Assert.Equal({Name}, Me.Rows())
    End Sub

    ''' <summary>
    ''' The text a message shows.
    ''' </summary>
    Private Shared Function MessageText(ByVal Message As Form) As String
        Dim text As String = String.Join(vbLf, Message.Controls.OfType(Of Label)().Select(Function(label) label.Text))
        ClientDriver.FindButton(Message, "OK").PerformClick()
        Return text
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
        _Driver.Click("cmi_Profile_AddDatabase")
        Assert.Contains("Archive", Me.Tree.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))

        Dim before As Integer = Me.Profile().dbe_databaseversion
        _Driver.SelectNode("Archive")
        Dialog(Of DatabaseProperties)(Text(Of DatabaseProperties)("txtName", "Archive2"))
        _Driver.Click("cmdEditDatabase")
        Assert.Contains("Archive2", Me.Tree.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
        Assert.Equal(before + 1, Me.Profile().dbe_databaseversion)
        Dim renamed As DataRow = Me.History().Last()
        Assert.Equal("Archive", renamed("dbh_oldname"))
        Assert.Equal(CInt(DBEObjectType.Database), CInt(renamed("dbh_type")))
        Assert.Equal(CInt(DBEHistoryType.Renamed), CInt(renamed("dbh_historytype")))

        _Driver.SelectNode("Archive2")
        _Driver.Answer("Delete Database", "No")
        KeyUp(Me.Tree, Keys.Delete)
        Assert.Contains("Archive2", Me.Tree.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
        _Driver.Answer("Delete Database", "Yes")
        KeyUp(Me.Tree, Keys.Delete)
        Assert.DoesNotContain("Archive2", Me.Tree.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
        Assert.Equal(before + 2, Me.Profile().dbe_databaseversion)
        Assert.Equal(CInt(DBEHistoryType.Deleted), CInt(Me.History().Last()("dbh_historytype")))
    End Sub

#End Region

#Region " Tables "

    ''' <summary>
    ''' A table made from the tree menu (a nameless one refused) gets the default file group and
    ''' the insert procedure's default name; the detail menu's Table Properties renames it (history
    ''' "schema.name", table version up); a double-click opens its structure, where a new Float
    ''' field gets its default precision 53, and with Ctrl held the detail menu changes the structure
    ''' without object history.
    ''' </summary>
    <Fact>
    Public Sub TablesPropertiesAndStructure()
        Me.Open()
        _Driver.SelectNode("Sales")
        Dim procedureName As String = ""
        Dim versionFieldEnabled As Boolean
        Dialog(Of TableProperties)(Sub(dialog)
                                       ToolkitDriver.Find(Of Control)(dialog, "txtName").Text = "Orders"
                                       ToolkitDriver.Find(Of CheckBox)(dialog, "chkCreateInsertSproc").Checked = True
                                       procedureName = ToolkitDriver.Find(Of Control)(dialog, "txtInsertSprocName").Text
                                       ToolkitDriver.Find(Of CheckBox)(dialog, "chkCreateUpdateSproc").Checked = True
                                       ToolkitDriver.Find(Of ComboBox)(dialog, "cboUpdateConcurrencyType").SelectedValue = CInt(ConcurrencyTypeOptions.UseVersionNumberColumns)
                                       versionFieldEnabled = ToolkitDriver.Find(Of ComboBox)(dialog, "cboVersionField").Enabled
                                   End Sub, Text(Of TableProperties)("txtName", ""))
        _Driver.Click("cmi_Profile_AddTable")
        ' The new table is chosen in the tree.
        Assert.Equal("dbo.Orders", Me.Tree.SelectedNode.Text)
        Assert.Equal("Orders_Insert", procedureName)
        Assert.True(versionFieldEnabled, "version field")
        Dim ordersPk As Integer
        Using tables As New DBETablesBO(), fileGroups As New DBEFileGroupsBO()
            tables.GetAll(_DatabasePK)
            Assert.True(tables.MoveByTableNameAndSchema(_DatabasePK, "Orders", "dbo"))
            ordersPk = tables.tbl_pk
            Assert.True(tables.tbl_insertsproc AndAlso tables.tbl_updatesproc, "procedure flags")
            Assert.Equal("Orders_Insert", tables.tbl_insertsprocname)
            Assert.Equal(fileGroups.GetDefaultFileGroup(_DatabasePK), tables.tbl_filegroup)
        End Using

        Dim before As Integer = Me.Profile().dbe_tableversion
        _Driver.SelectNode("Sales")
        _Driver.SelectRows("dbo.Orders")
        Dialog(Of TableProperties)(Text(Of TableProperties)("txtName", "SalesOrders"))
        _Driver.Click("cmi_Detail_TableProperties")
        Assert.Equal(before + 1, Me.Profile().dbe_tableversion)
        Assert.Equal("dbo.Orders", Me.History().Last()("dbh_oldname"))
        Assert.Equal(CInt(DBEObjectType.Table), CInt(Me.History().Last()("dbh_type")))

        _Driver.SelectNode("Sales")
        ToolkitDriver.CreateField(ordersPk, "Old", False)
        Dialog(Of TableStructure)(Sub(dialog)
                                      ToolkitDriver.Find(Of Button)(dialog, "cmdNewField").PerformClick()
                                      ToolkitDriver.Find(Of ComboBox)(dialog, "cboType").SelectedItem = "Float"
                                  End Sub)
        Me.DoubleClickRow("dbo.SalesOrders")
        Using fields As New DBEFieldsBO()
            fields.GetAll(ordersPk)
            Assert.True(fields.Seek("fld_type = " & CInt(SqlDbType.Float)), "Float field")
            Assert.Equal(53, fields.fld_precision)
        End Using
        _Driver.SelectRows("dbo.SalesOrders")
        Me.OpenDetailMenuWithCtrl()
        Assert.True(_Driver.Item("cmi_Detail_ModifyTable_NoHistory").Available AndAlso Not _Driver.Item("cmi_Detail_ModifyTable").Available, "ctrl menu")
        Dim historyBefore As Integer = Me.History().Length
        _Driver.Expect(Sub(dialog)
                           ToolkitDriver.Find(Of ListView)(dialog, "lstFields").Items(0).Selected = True
                           _Driver.Expect(ClientDriver.Press("Yes"))
                           ToolkitDriver.Find(Of Button)(dialog, "cmdDeleteField").PerformClick()
                           ToolkitDriver.Find(Of Button)(dialog, "cmdSave").PerformClick()
                       End Sub)
        _Driver.Click("cmi_Detail_ModifyTable_NoHistory")
        Using fields As New DBEFieldsBO()
            fields.GetAll(ordersPk)
            Assert.Equal(1, fields.Count)
        End Using
        Assert.Equal(historyBefore, Me.History().Length)
        Assert.False(DBEHistoryBO.IgnoreHistoryRecordCreation)
    End Sub

    ''' <summary>
    ''' A table that holds a foreign key is not deleted (Delete key); the primary key table is, after
    ''' the warning about the relationships that go with it (toolbar), with a history entry and a
    ''' table version bump; Delete Selected Tables deletes every selected table.
    ''' </summary>
    <Fact>
    Public Sub TablesDeleteRules()
        Me.Open()
        Dim customers As Integer = ToolkitDriver.CreateTable(_DatabasePK, "Customers", False)
        Dim orders As Integer = ToolkitDriver.CreateTable(_DatabasePK, "Orders", False)
        ToolkitDriver.CreateTable(_DatabasePK, "Notes", False)
        ToolkitDriver.CreateRelationship(customers, ToolkitDriver.CreateField(customers, "CustomerID", True), orders, ToolkitDriver.CreateField(orders, "CustomerID", False))
        _Driver.SelectNode("Sales")

        _Driver.SelectRows("dbo.Orders")
        _Driver.Answer("Delete Table", "OK")
        KeyUp(_Driver.List, Keys.Delete)
        Assert.Contains("dbo.Orders", Me.Rows())

        Dim before As Integer = Me.Profile().dbe_tableversion
        _Driver.SelectRows("dbo.Customers")
        _Driver.Answer("Delete Table", "Yes")
        _Driver.Answer("Delete Table", "Yes")
        _Driver.Click("cmdDeleteTable")
        _Driver.SelectNode("Sales")
        Assert.Equal({"dbo.Notes", "dbo.Orders"}, Me.Rows().OrderBy(Function(n) n).ToArray())
        Assert.Equal(before + 1, Me.Profile().dbe_tableversion)
        Assert.Equal("dbo.Customers", Me.History().Last()("dbh_oldname"))
        Assert.Equal(CInt(DBEHistoryType.Deleted), CInt(Me.History().Last()("dbh_historytype")))

        _Driver.SelectRows("dbo.Orders", "dbo.Notes")
        _Driver.Answer("Delete Tables", "Yes")
        _Driver.Click("cmi_Detail_DeleteTable")
        _Driver.SelectNode("Sales")
        Assert.Empty(Me.Rows())
    End Sub

    ''' <summary>
    ''' Copy to, from a database's table list, copies the selected tables into another database
    ''' with their fields, indexes and relationships, each under the first free name (_1, _2).
    ''' </summary>
    <Fact>
    Public Sub TablesCopyToAnotherDatabase()
        Me.Open()
        Dim customers As Integer = ToolkitDriver.CreateTable(_DatabasePK, "Customers", False)
        Dim orders As Integer = ToolkitDriver.CreateTable(_DatabasePK, "Orders", False)
        Dim customerId As Integer = ToolkitDriver.CreateField(customers, "CustomerID", True)
        ToolkitDriver.CreateRelationship(customers, customerId, orders, ToolkitDriver.CreateField(orders, "CustomerID", False))
        Using indexes As New DBEIndexesBO(), indexFields As New DBEIndexFieldsBO()
            indexes.NewRow()
            indexes.idx_tbl_pk = customers
            indexes.idx_name = "PK_Customers"
            Assert.Equal(SaveUndoResult.Success, indexes.Save())
            indexFields.NewRow()
            indexFields.idf_idx_pk = indexes.idx_pk
            indexFields.idf_fieldpk = customerId
            Assert.Equal(SaveUndoResult.Success, indexFields.Save())
        End Using
        Dim archive As Integer
        Using databases As New DBEDatabasesBO()
            databases.NewRow()
            databases.db_dbe_pk = _ProfilePK
            databases.db_name = "Archive"
            Assert.Equal(SaveUndoResult.Success, databases.Save())
            archive = databases.db_pk
        End Using
        ToolkitDriver.CreateTable(archive, "Customers", False)
        ToolkitDriver.CreateTable(archive, "Customers_1", False)
        ToolkitDriver.CreateTable(archive, "Orders", False)
        _Driver.SelectNode("Sales")

        _Driver.SelectRows("dbo.Customers", "dbo.Orders")
        _Driver.Expect(Sub(dialog)
                           ToolkitDriver.Find(Of ComboBox)(dialog, "cboProfile").SelectedValue = _ProfilePK
                           ToolkitDriver.Find(Of ComboBox)(dialog, "cboDatabase").SelectedValue = archive
                           ToolkitDriver.Find(Of Button)(dialog, "cmdOK").PerformClick()
                       End Sub)
        _Driver.Click("cmi_Detail_CopyTableTo")

        Using tables As New DBETablesBO(), fields As New DBEFieldsBO(), indexes As New DBEIndexesBO(), indexFields As New DBEIndexFieldsBO(), relationships As New DBERelationshipsBO()
            tables.GetAll(archive)
            Assert.Equal({"Customers", "Customers_1", "Customers_2", "Orders", "Orders_1"}, tables.CurrentDataTable.Select("", "tbl_name").Select(Function(r) CStr(r("tbl_name"))).ToArray())
            Assert.True(tables.MoveByTableNameAndSchema(archive, "Customers_2", "dbo"))
            Dim newCustomers As Integer = tables.tbl_pk
            Assert.True(tables.MoveByTableNameAndSchema(archive, "Orders_1", "dbo"))
            Dim newOrders As Integer = tables.tbl_pk
            fields.GetAll(newCustomers)
            Assert.True(fields.MoveByFieldName(newCustomers, "CustomerID"))
            Dim newKey As Integer = fields.fld_pk
            indexes.GetAll(newCustomers)
            Assert.Equal("PK_Customers", indexes.idx_name)
            indexFields.GetAll(indexes.idx_pk)
            Assert.Equal(newKey, indexFields.idf_fieldpk)
            relationships.FillByParentPrimaryKey(newCustomers)
            Assert.Equal(1, relationships.Count)
            Assert.Equal(newOrders, relationships.rl_ForeignKeyTable)
            Assert.Equal(newKey, relationships.rl_PrimaryKeyField)
            fields.GetAll(newOrders)
            Assert.True(fields.MoveByFieldName(newOrders, "CustomerID"))
            Assert.Equal(fields.fld_pk, relationships.rl_ForeignKeyField)
        End Using
    End Sub

#End Region

#Region " Indexes, relationships, triggers and views "

    ''' <summary>
    ''' An index made from the toolbar is refused with no field, then takes its field through the
    ''' field dialog; the Delete key deletes it. A view's index is refused while the view does not
    ''' bind to its schema.
    ''' </summary>
    <Fact>
    Public Sub IndexesAndViewIndexes()
        Dim customers As Integer = ToolkitDriver.CreateTable(_DatabasePK, "Customers", False)
        ToolkitDriver.CreateField(customers, "CustomerID", True)
        CreateView("vwCustomers", "SELECT c.CustomerID FROM dbo.Customers c", False)
        Me.Open()
        _Driver.SelectNode("Sales", "Tables", "dbo.Customers", "Indexes")

        Me.AddIndex("IX_Customers")
        Using indexes As New DBEIndexesBO(), indexFields As New DBEIndexFieldsBO()
            indexes.GetAll(customers)
            indexFields.GetAll(indexes.idx_pk)
            Assert.Equal(1, indexFields.Count)
        End Using
        _Driver.SelectRows("IX_Customers")
        _Driver.Answer("Delete Index", "Yes")
        KeyUp(_Driver.List, Keys.Delete)
        Assert.Empty(Me.Rows())

        _Driver.SelectNode("Sales", "Views", "dbo.vwCustomers", "Indexes")
        _Driver.Answer("View Index", "OK")
        _Driver.Click("cmdAddIndex")
        Assert.Empty(Me.Rows())
    End Sub

    ''' <summary>
    ''' A relationship made from the toolbar joins the key of the table to a field of another and,
    ''' opened for edit, keeps that field when saved; in that other table's list it shows as
    ''' inherited and can neither be opened nor deleted there, while in its own table's list the
    ''' Delete key deletes it.
    ''' </summary>
    <Fact>
    Public Sub RelationshipsOwnAndInherited()
        Dim customers As Integer = ToolkitDriver.CreateTable(_DatabasePK, "Customers", False)
        Dim orders As Integer = ToolkitDriver.CreateTable(_DatabasePK, "Orders", False)
        ToolkitDriver.CreateField(customers, "CustomerID", True)
        Dim foreignField As Integer = ToolkitDriver.CreateField(orders, "CustomerID", False)
        Me.Open()
        _Driver.SelectNode("Sales", "Tables", "dbo.Customers", "Relationships")

        Dialog(Of RelationshipProperties)(Sub(dialog)
                                              ToolkitDriver.Find(Of Control)(dialog, "txtName").Text = "FK_Orders_Customers"
                                              ToolkitDriver.Find(Of ComboBox)(dialog, "cboPrimaryKeyField").SelectedIndex = 0
                                              ToolkitDriver.Find(Of ComboBox)(dialog, "cboForeignKeyTable").SelectedValue = orders
                                              ToolkitDriver.Find(Of ComboBox)(dialog, "cboForeignKeyField").SelectedValue = foreignField
                                          End Sub)
        _Driver.Click("cmdNewRelationship")
        Assert.Equal({"FK_Orders_Customers"}, Me.Rows())
        Dialog(Of RelationshipProperties)(Text(Of RelationshipProperties)("txtDescription", "Orders of a customer"))
        Me.DoubleClickRow("FK_Orders_Customers")
        Using relationships As New DBERelationshipsBO()
            relationships.FillByParentPrimaryKey(customers)
            Assert.Equal({"Orders of a customer", foreignField.ToString()}, {relationships.rl_desc, relationships.rl_ForeignKeyField.ToString()})
        End Using

        _Driver.SelectNode("Sales", "Tables", "dbo.Orders", "Relationships")
        Assert.Equal({"FK_Orders_Customers"}, Me.Rows())
        Assert.Equal("branch_gray.png", _Driver.List.Items(0).ImageKey)
        Me.DoubleClickRow("FK_Orders_Customers")
        _Driver.Answer("Delete Relationship", "OK")
        KeyUp(_Driver.List, Keys.Delete)
        Assert.Equal({"FK_Orders_Customers"}, Me.Rows())

        _Driver.SelectNode("Sales", "Tables", "dbo.Customers", "Relationships")
        _Driver.SelectRows("FK_Orders_Customers")
        _Driver.Answer("Delete Relationship", "Yes")
        KeyUp(_Driver.List, Keys.Delete)
        Assert.Empty(Me.Rows())
    End Sub

    ''' <summary>
    ''' A trigger is made from the toolbar (a nameless one refused) and deleted from the detail
    ''' menu; a view's Show Tables and Show Fields list what its SQL names, and unbinding the
    ''' schema of a view with indexes deletes them once the user agrees.
    ''' </summary>
    <Fact>
    Public Sub TriggersAndViews()
        ToolkitDriver.CreateTable(_DatabasePK, "Customers", False)
        Me.Open()
        _Driver.SelectNode("Sales", "Tables", "dbo.Customers", "Triggers")
        Dialog(Of TriggerProperties)(Sub(dialog)
                                         ToolkitDriver.Find(Of Control)(dialog, "txtName").Text = "trCustomers"
                                         ToolkitDriver.Find(Of Control)(dialog, "syntaxCode").Text = "FOR INSERT AS SET NOCOUNT ON"
                                     End Sub, Text(Of TriggerProperties)("txtName", ""))
        _Driver.Click("cmdTriggerAdd")
        Assert.Equal({"trCustomers"}, Me.Rows())
        _Driver.SelectRows("trCustomers")
        _Driver.Answer("Delete Trigger", "Yes")
        _Driver.Click("cmi_Detail_DeleteTrigger")
        Assert.Empty(Me.Rows())

        Dim viewPk As Integer = CreateView("vwOrders", "SELECT o.OrderID, c.Name AS CustomerName FROM dbo.Orders o INNER JOIN dbo.Customers c ON c.CustomerID = o.CustomerID", True)
        Using indexes As New DBEViewIndexesBO()
            indexes.NewRow()
            indexes.vidx_vw_pk = viewPk
            indexes.vidx_name = "IX_vwOrders"
            Assert.Equal(SaveUndoResult.Success, indexes.Save())
        End Using
        _Driver.SelectNode("Sales", "Views")
        Dim tables As String = "", fields As String = ""
        Dialog(Of ViewProperties)(Sub(dialog)
                                      _Driver.Expect(Sub(message) tables = MessageText(message))
                                      ToolkitDriver.Find(Of Button)(dialog, "Button1").PerformClick()
                                      _Driver.Expect(Sub(message) fields = MessageText(message))
                                      ToolkitDriver.Find(Of Button)(dialog, "Button2").PerformClick()
                                      ToolkitDriver.Find(Of CheckBox)(dialog, "CheckBox1").Checked = False
                                      _Driver.Answer("View Indexes", "Yes")
                                  End Sub)
        Me.DoubleClickRow("dbo.vwOrders")
        Assert.Contains("dbo.Orders" & vbCrLf & "dbo.Customers", tables.Replace(vbLf, vbCrLf).Replace(vbCr & vbCrLf, vbCrLf))
        Assert.Contains("Orders.OrderID", fields)
        Assert.Contains("Customers.CustomerName", fields)
        Using indexes As New DBEViewIndexesBO()
            indexes.GetAll(viewPk)
            Assert.Equal(0, indexes.Count)
        End Using
    End Sub

#End Region

#Region " Procedures, functions and assemblies "

    ''' <summary>
    ''' The procedures of a database are grouped by category in the tree; a table's generated
    ''' insert procedure is listed (while the toolbar shows them) and cannot be opened; a procedure
    ''' made from the toolbar (a nameless one refused) in a new category gets its tree node; the
    ''' Delete key deletes it. A function is made and deleted the same way.
    ''' </summary>
    <Fact>
    Public Sub ProceduresAndFunctions()
        ToolkitDriver.CreateTable(_DatabasePK, "Orders", True)
        Me.CreateProcedure("GetOrders", "Reports")
        Me.Open()
        _Driver.SelectNode("Sales", "Stored Procedures", "Reports")
        Assert.Equal({"dbo.GetOrders"}, Me.Rows(2))

        _Driver.SelectNode("Sales", "Stored Procedures")
        ' The toolbar's choice is kept from the last run.
        If Not CType(_Driver.Item("cmdShowAutoGenProcedures"), ToolStripButton).Checked Then
            _Driver.Click("cmdShowAutoGenProcedures")
        End If
        Assert.Contains("dbo.Orders_Insert", Me.Rows(2))
        _Driver.Answer("Generated Procedure", "OK")
        Me.DoubleClickRow("dbo.Orders_Insert")
        _Driver.Click("cmdShowAutoGenProcedures")
        Assert.DoesNotContain("dbo.Orders_Insert", Me.Rows(2))

        Dialog(Of StoredProceduresProperties)(Sub(dialog)
                                                  ToolkitDriver.Find(Of Control)(dialog, "txtName").Text = "GetCustomers"
                                                  ToolkitDriver.Find(Of Control)(dialog, "cboCategory").Text = "Lists"
                                                  ToolkitDriver.Find(Of Control)(dialog, "syntaxCode").Text = "AS SELECT 2"
                                              End Sub, Text(Of StoredProceduresProperties)("txtName", ""))
        _Driver.Click("cmdNewProcedure")
        _Driver.SelectNode("Sales", "Stored Procedures", "Lists")
        Assert.Equal({"dbo.GetCustomers"}, Me.Rows(2))
        _Driver.SelectRows("dbo.GetCustomers")
        _Driver.Answer("Delete Stored Procedure", "Yes")
        KeyUp(_Driver.List, Keys.Delete)
        Assert.Empty(Me.Rows(2))

        _Driver.SelectNode("Sales", "User-Defined Functions")
        Dialog(Of UserDefinedFunctionProperties)(Sub(dialog)
                                                     ToolkitDriver.Find(Of Control)(dialog, "txtName").Text = "fnTotal"
                                                     Assert.Equal("CREATE FUNCTION [dbo].[fnTotal]", ToolkitDriver.Find(Of VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox)(dialog, "grpProcedure").Title)
                                                     ToolkitDriver.Find(Of Control)(dialog, "syntaxCode").Text = "() RETURNS int AS BEGIN RETURN 1 END"
                                                 End Sub, Text(Of UserDefinedFunctionProperties)("txtName", ""))
        _Driver.Click("cmdNewFunction")
        Assert.Contains("dbo.fnTotal", Me.Rows(2))
        _Driver.SelectRows("dbo.fnTotal")
        _Driver.Answer("Delete Function", "Yes")
        _Driver.Click("cmi_Detail_DeleteFunction")
        Assert.Empty(Me.Rows())
    End Sub

    ''' <summary>
    ''' An assembly chosen by its path shows the details read from the DLL; a new assembly is
    ''' ranked after the others; moving it up keeps the new order as the ranks; an assembly whose
    ''' DLL is gone shows the missing icon.
    ''' </summary>
    <Fact>
    Public Sub AssembliesDetailsRankAndMissingFile()
        Dim dll As String = Path.Combine(_Folder, "Sales.Clr.dll")
        File.Copy(GetType(ProfileEditorTests).Assembly.Location, dll)
        Dim saved As Func(Of String()) = Function()
                                             Using assemblies As New DBEAssembliesBO()
                                                 assemblies.GetAll(_DatabasePK)
                                                 Return assemblies.CurrentDataTable.Select("", "as_Rank").Select(Function(r) Path.GetFileName(CStr(r("as_assemblypath"))) & " " & CStr(r("as_Rank"))).ToArray()
                                             End Using
                                         End Function
        Using assemblies As New DBEAssembliesBO()
            assemblies.NewRow()
            assemblies.as_db_pk = _DatabasePK
            assemblies.as_assemblypath = Path.Combine(_Folder, "Gone.dll")
            Assert.Equal(SaveUndoResult.Success, assemblies.Save())
        End Using
        Me.Open()
        _Driver.SelectNode("Sales", "Assemblies")
        Assert.Equal("gear_error.png", _Driver.List.Items(0).ImageKey)

        Dim details As Object = Nothing
        Dialog(Of AssemblyProperties)(Sub(dialog)
                                          ToolkitDriver.Find(Of Control)(dialog, "txtPath").Text = dll
                                          details = ToolkitDriver.Find(Of PropertyGrid)(dialog, "grdProperty").SelectedObject
                                      End Sub)
        _Driver.Click("cmdNewAssembly")
        Assert.Equal({"Gone", "Sales.Clr"}, Me.Rows())
        Assert.Equal({"Gone.dll 1", "Sales.Clr.dll 2"}, saved())
        Assert.Equal(GetType(ProfileEditorTests).Assembly.FullName, details.GetType().GetProperty("Name").GetValue(details))
        Assert.Equal("gear.png", _Driver.List.Items(1).ImageKey)

        _Driver.SelectRows("Sales.Clr")
        _Driver.Click("cmi_Detail_MoveAssemblyUp")
        _Driver.SelectNode("Sales", "Assemblies")
        Assert.Equal({"Sales.Clr", "Gone"}, Me.Rows())
        Assert.Equal({"Sales.Clr.dll 1", "Gone.dll 2"}, saved())
    End Sub

#End Region

#Region " Profiles and object name history "

    ''' <summary>
    ''' The profile list groups the profiles by category; Delete takes one away after the
    ''' confirmation (No keeps it) and leaves nothing chosen; the editor's Profile button edits the
    ''' opened profile and its title follows.
    ''' </summary>
    <Fact>
    Public Sub ProfilesListDeleteAndProperties()
        Dim otherDatabasePk As Integer
        Dim other As Integer = ToolkitDriver.CreateProfile(_Folder, otherDatabasePk)
        Dim category As String = "Retail " & Guid.NewGuid().ToString("N")
        For Each pk As Integer In {_ProfilePK, other}
            Using profile As New DBEProfileBO()
                profile.FillByPrimaryKey(pk)
                profile.dbe_Category = category
                Assert.Equal(SaveUndoResult.Success, profile.Save())
            End Using
        Next
        Dim grouped As String() = Nothing
        Dim afterDelete As Boolean() = Nothing
        _Driver.ExpectForm(Of ProfileOpen)(Sub(dialog)
                                   Dim tree As TreeView = ToolkitDriver.Find(Of TreeView)(dialog, "tvProfiles")
                                   Dim group As TreeNode = tree.Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = category)
                                   grouped = group.Nodes.Cast(Of TreeNode)().Select(Function(n) CStr(CInt(n.Tag))).ToArray()
                                   tree.SelectedNode = group.Nodes.Cast(Of TreeNode)().First(Function(n) CInt(n.Tag) = other)
                                   _Driver.Answer("Delete Data Profile?", "No")
                                   ToolkitDriver.Find(Of Button)(dialog, "cmdDelete").PerformClick()
                                   _Driver.Answer("Delete Data Profile?", "Yes")
                                   ToolkitDriver.Find(Of Button)(dialog, "cmdDelete").PerformClick()
                                   afterDelete = {"cmdOpen", "cmdDelete", "cmdEdit"}.Select(Function(n) ToolkitDriver.Find(Of Button)(dialog, n).Enabled).Concat({dialog.ReturnValue <> 0}).ToArray()
                                   ToolkitDriver.OpenProfile(_ProfilePK)(dialog)
                               End Sub)
        _Driver.Start(ToolkitDriver.Initialize()(0))
        _Editor = _Driver.Editor
        Assert.Null(_Driver.DialogError)
        Assert.Equal({_ProfilePK.ToString(), other.ToString()}.OrderBy(Function(k) k), grouped.OrderBy(Function(k) k))
        ' Nothing is chosen after a Delete: Open, Delete and Properties... are off, no key returned.
        Assert.Equal({False, False, False, False}, afterDelete)
        Using profile As New DBEProfileBO()
            profile.FillByPrimaryKey(other)
            Assert.Equal(0, profile.Count)
        End Using

        Dialog(Of ProfileProperties)(Text(Of ProfileProperties)("txtTitle", "Renamed profile"), Text(Of ProfileProperties)("txtTitle", ""))
        _Driver.Click("cmdProfileSettings")
        Assert.Equal("Renamed profile", _Editor.Text)
    End Sub

    ''' <summary>
    ''' The object name history lists the renames and deletions, filtered by object type and by
    ''' status; Delete deletes the selected entry and Clear History all of them.
    ''' </summary>
    <Fact>
    Public Sub HistoryFiltersDeleteAndClear()
        Using history As New DBEHistoryBO()
            history.CreateHistoryEntry("OldSales", DBEObjectType.Database, _ProfilePK, _DatabasePK, _ProfilePK, DBEHistoryType.Renamed, True)
            history.CreateHistoryEntry("dbo.Gone", DBEObjectType.Table, _ProfilePK, 1, _DatabasePK, DBEHistoryType.Deleted, True)
            history.CreateHistoryEntry("dbo.Before", DBEObjectType.Table, _ProfilePK, 2, _DatabasePK, DBEHistoryType.Renamed, True)
        End Using
        Me.Open()
        _Driver.SelectNode("Object Name History")
        Assert.Equal(3, _Driver.List.Items.Count)
        CType(_Driver.Item("cboHistoryObjectType"), ToolStripComboBox).SelectedIndex = 2
        ClientDriver.Wait(300)
        Assert.Equal(2, _Driver.List.Items.Count)
        CType(_Driver.Item("cboHistoryFilterStatus"), ToolStripComboBox).SelectedIndex = 1
        ClientDriver.Wait(300)
        Assert.Equal(1, _Driver.List.Items.Count)
        Assert.Contains("dbo.Gone", _Driver.List.Items(0).SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(cell) cell.Text))

        _Driver.List.Items(0).Selected = True
        _Driver.Answer("Delete History Entries", "Yes")
        KeyUp(_Driver.List, Keys.Delete)
        CType(_Driver.Item("cboHistoryObjectType"), ToolStripComboBox).SelectedIndex = 0
        CType(_Driver.Item("cboHistoryFilterStatus"), ToolStripComboBox).SelectedIndex = 0
        ClientDriver.Wait(300)
        Assert.Equal(2, _Driver.List.Items.Count)
        _Driver.Answer("Clear Object Name History", "Yes")
        _Driver.Click("cmdClearHistory")
        Assert.Equal(0, _Driver.List.Items.Count)
        Assert.Empty(Me.History())
    End Sub

#End Region

#Region " Search "

    ''' <summary>
    ''' Search finds a procedure and a view by their names, and a double-click opens each row's
    ''' own, though their keys are the same; with procedures left out of the options the procedure
    ''' is not found, and the options are kept for the next window.
    ''' </summary>
    <Fact>
    Public Sub SearchFindsOpensAndKeepsItsOptions()
        ' Keys of different types overlap: procedures and views the search does not find are
        ' added until both stand at one key, so the next procedure and view share theirs.
        Dim procedure As Integer = Me.CreateProcedure("Other", "")
        Dim view As Integer = Me.CreateView("Other", "SELECT 1", False)
        Do Until procedure = view
            If procedure < view Then procedure = Me.CreateProcedure("Other", "") Else view = Me.CreateView("Other", "SELECT 1", False)
        Loop
        Me.CreateProcedure("FindMeOrders", "")
        Me.CreateView("FindMeView", "SELECT 1", False)
        Me.Open()
        Dim options As ToolStripMenuItem = CType(_Driver.Item("mi_Search_StoredProcedures"), ToolStripMenuItem)
        options.Checked = True
        CType(_Driver.Item("mi_Search_Views"), ToolStripMenuItem).Checked = True
        _Driver.Click("cmdSearchArea")
        _Driver.Item("txtSearchText").Text = "FindMe"
        _Driver.Click("cmdFind")
        Dim results As ListView = ToolkitDriver.Find(Of ListView)(_Editor, "lstSearchResults")
        Dim opened As New List(Of String)
        For Each row As ListViewItem In results.Items
            row.Selected = True
            _Driver.Expect(Sub(dialog)
                               opened.Add(dialog.GetType().Name)
                               ToolkitDriver.Find(Of Button)(dialog, "cmdCancel").PerformClick()
                           End Sub)
            GetType(Control).GetMethod("OnDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(results, New Object() {EventArgs.Empty})
            ClientDriver.Wait(300)
        Next
        Assert.Equal({"StoredProceduresProperties", "ViewProperties"}, opened)

        options.Checked = False
        _Driver.Click("cmdFind")
        Assert.Equal(1, results.Items.Count)
        _Editor.Close()
        Using reopened As New ProfileEditorDialog(_ProfilePK)
            Assert.False(CType(GetType(ProfileEditorDialog).GetProperty("mi_Search_StoredProcedures", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(reopened), ToolStripMenuItem).Checked)
        End Using
    End Sub

#End Region

#Region " Setup "

    ''' <summary>
    ''' Setup's Database Connection tests a connection string (a wrong port, then the right one),
    ''' keeps the one chosen and closes the profile windows, which then open on it; About shows
    ''' the version.
    ''' </summary>
    <Fact>
    Public Sub SetupConnectionAndAbout()
        Me.Open()
        Dim good As String = ""
        Dim tests As New List(Of String)
        _Driver.Expect(Sub(dialog)
                           Dim connection As TextBox = ToolkitDriver.Find(Of TextBox)(dialog, "txtConnection")
                           good = connection.Text
                           For Each text As String In {"Data Source=127.0.0.1,1;User ID=sa;Password=any", good}
                               connection.Text = text
                               _Driver.Expect(Sub(message)
                                                  tests.Add(message.Text)
                                                  message.Close()
                                              End Sub)
                               ClientDriver.FindButton(dialog, "Test").PerformClick()
                           Next
                           ClientDriver.FindButton(dialog, "OK").PerformClick()
                       End Sub)
        GetType(DatabaseMain).GetMethod("mi_Setup_DatabaseConnection_Click", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(_Driver.Main, New Object() {Nothing, EventArgs.Empty})
        ClientDriver.Wait(300)
        ' Each test reports (the message box draws its text itself).
        Assert.Equal(2, tests.Count)
        Assert.Empty(_Driver.Main.MdiChildren)
        Assert.Contains(good, File.ReadAllText(VelmeNex.ZennoRia.Data.ConnectionManager.SettingsFilePath))
        GetType(DatabaseMain).GetMethod("OpenDialog", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(_Driver.Main, New Object() {_ProfilePK})
        Assert.NotNull(_Driver.Editor)

        Dim version As String = ""
        _Driver.Expect(Sub(dialog)
                           version = ToolkitDriver.Find(Of Label)(dialog, "lblVersion").Text
                           dialog.Close()
                       End Sub)
        GetType(DatabaseMain).GetMethod("mi_Setup_About_Click", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(_Driver.Main, New Object() {Nothing, EventArgs.Empty})
        ClientDriver.Wait(300)
        Assert.Equal(Diagnostics.FileVersionInfo.GetVersionInfo(GetType(DatabaseMain).Assembly.Location).FileVersion, version)
    End Sub

#End Region

#Region " File groups "

    ''' <summary>
    ''' A file group made from the toolbar is refused with no data file, then takes two through
    ''' its New button (name, size and growth), loses the one chosen in the list to Delete and is
    ''' saved with the other; Edit makes it read-only.
    ''' </summary>
    <Fact>
    Public Sub FileGroupsAddWithDataFileAndEdit()
        Me.Open()
        _Driver.SelectNode("Sales", "File Groups")
        Dialog(Of FileGroupProperties)(Sub(dialog)
                                           _Driver.ExpectForm(Of FileGroupPropertiesDataDialog)(Sub(fileDialog)
                                                                                           ToolkitDriver.Find(Of Control)(fileDialog, "txtFileName").Text = "$DbName$_Spare.ndf"
                                                                                           ToolkitDriver.Find(Of Button)(fileDialog, "M4ButtonSave1").PerformClick()
                                                                                       End Sub)
                                           CType(GetType(FileGroupProperties).GetProperty("tsiNew", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(dialog), ToolStripItem).PerformClick()
                                           _Driver.ExpectForm(Of FileGroupPropertiesDataDialog)(Sub(fileDialog)
                                                                                           ToolkitDriver.Find(Of Control)(fileDialog, "txtFileName").Text = "$DbName$_Archive.ndf"
                                                                                           ToolkitDriver.Find(Of NumericUpDown)(fileDialog, "txtInitialSize").Value = 5
                                                                                           ToolkitDriver.Find(Of ComboBox)(fileDialog, "cboGrowthType").SelectedValue = CInt(DBESQLGrowthType.Megabytes)
                                                                                           ToolkitDriver.Find(Of NumericUpDown)(fileDialog, "txtGrowthAmount").Value = 2
                                                                                           ToolkitDriver.Find(Of Button)(fileDialog, "M4ButtonSave1").PerformClick()
                                                                                       End Sub)
                                           CType(GetType(FileGroupProperties).GetProperty("tsiNew", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(dialog), ToolStripItem).PerformClick()
                                           ToolkitDriver.Find(Of ListView)(dialog, "lstDataFiles").Items.Cast(Of ListViewItem)().Single(Function(item) item.Text = "$DbName$_Spare.ndf").Selected = True
                                           _Driver.Answer("Delete Data File", "OK")
                                           CType(GetType(FileGroupProperties).GetProperty("tsiDelete", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(dialog), ToolStripItem).PerformClick()
                                       End Sub,
                                       Sub(dialog)
                                           ToolkitDriver.Find(Of Control)(dialog, "txtName").Text = "Archive"
                                           _Driver.Answer("File Group", "OK")
                                       End Sub, "M4ButtonSave1")
        _Driver.Click("cmdAddFileGroup")
        Assert.Contains("Archive", Me.Rows())
        Using fileGroups As New DBEFileGroupsBO(), files As New DBEDataFilesBO()
            fileGroups.GetAll(_DatabasePK)
            Dim archive As DataRow = fileGroups.CurrentDataTable.Select("fg_name = 'Archive'").Single()
            files.GetAll(CInt(archive("fg_pk")))
            Assert.Equal(1, files.Count)
            Assert.Equal("$DbName$_Archive.ndf", files.fil_name)
            Assert.Equal(5, files.fil_initialfilesize)
            Assert.Equal(DBESQLGrowthType.Megabytes, files.fil_growthtype)
            Assert.Equal(2, files.fil_growthamt)
        End Using

        _Driver.SelectRows("Archive")
        Dialog(Of FileGroupProperties)(Sub(dialog) ToolkitDriver.Find(Of CheckBox)(dialog, "chkReadOnly").Checked = True, SaveButton:="M4ButtonSave1")
        _Driver.Click("cmi_Detail_EditFileGroup")
        _Driver.SelectNode("Sales", "File Groups")
        Assert.Equal("Yes", _Driver.List.Items.Cast(Of ListViewItem)().Single(Function(item) item.SubItems(1).Text = "Archive").SubItems(3).Text)
    End Sub

    ''' <summary>
    ''' Set as Default makes another group the database's default; Delete then refuses that group
    ''' and a group that holds a table, and deletes the former default once the user agrees.
    ''' </summary>
    <Fact>
    Public Sub FileGroupsDefaultAndDeleteRules()
        Dim keys As New Dictionary(Of String, Integer)
        Using fileGroups As New DBEFileGroupsBO(), tables As New DBETablesBO()
            For Each name As String In {"Archive", "Spare"}
                fileGroups.NewRow()
                fileGroups.fg_db_pk = _DatabasePK
                fileGroups.fg_name = name
                Assert.Equal(SaveUndoResult.Success, fileGroups.Save())
                keys(name) = fileGroups.fg_pk
            Next
            tables.FillByPrimaryKey(ToolkitDriver.CreateTable(_DatabasePK, "Orders", False))
            tables.tbl_filegroup = keys("Archive")
            Assert.Equal(SaveUndoResult.Success, tables.Save())
        End Using
        Me.Open()
        _Driver.SelectNode("Sales", "File Groups")
        _Driver.SelectRows("Spare")
        _Driver.Click("cmi_Detail_SetDefaultFileGroup")
        Using fileGroups As New DBEFileGroupsBO()
            Assert.Equal(keys("Spare"), fileGroups.GetDefaultFileGroup(_DatabasePK))
        End Using

        Dim refusals As New List(Of String)
        For Each name As String In {"Spare", "Archive"}
            _Driver.SelectRows(name)
            _Driver.Expect(Sub(message) refusals.Add(MessageText(message)))
            _Driver.Click("cmdDeleteFileGroup")
        Next
        Assert.Contains("default file group", refusals(0))
        Assert.Contains("holds 1 table(s)", refusals(1))
        _Driver.SelectRows("PRIMARY")
        _Driver.Answer("Delete File Group", "Yes")
        _Driver.Click("cmdDeleteFileGroup")
        Assert.Equal({"Archive", "Spare"}, Me.Rows().OrderBy(Function(n) n).ToArray())
    End Sub

#End Region

#Region " View indexes "

    ''' <summary>
    ''' An index of a view that binds to its schema is made from the toolbar: refused with no
    ''' field, then given the view's first field through the field dialog, and saved with it.
    ''' </summary>
    <Fact>
    Public Sub ViewIndexWithFieldFromItsDialog()
        Dim viewPk As Integer = CreateView("vwOrders", "SELECT o.OrderID, o.CustomerID FROM dbo.Orders o", True)
        Me.Open()
        _Driver.SelectNode("Sales", "Views", "dbo.vwOrders", "Indexes")
        Me.AddIndex("IX_vwOrders")
        Using indexes As New DBEViewIndexesBO(), indexFields As New DBEViewIndexFieldsBO()
            indexes.GetAll(viewPk)
            indexFields.FillByParentPrimaryKey(indexes.vidx_pk)
            Assert.Equal(1, indexFields.Count)
            Assert.Equal("CustomerID", indexFields.idf_fieldname)
        End Using
    End Sub

#End Region

    Public Sub Dispose() Implements IDisposable.Dispose
        _Driver.Dispose()
        Directory.Delete(_Folder, True)
    End Sub

End Class
