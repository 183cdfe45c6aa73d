#Region " Imports "

Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports VelmeNex.ZennoRia

#End Region

Partial Public Class ProfileEditorDialog
    Inherits UI.Windows.Forms.StandardForm

#Region " Methods "

    ''' <summary>
    ''' Uses the profile's dbe_title as both the window caption and the header banner title so the
    ''' two never differ.
    ''' </summary>
    Private Sub SetFormHeader()
        Me.Text = Me.DBEProfile.dbe_title : Me.grdHeader.Title = Me.DBEProfile.dbe_title
    End Sub

    ''' <summary>
    ''' Keeps the _ShowAutoGenProcedures field and both the toolbar button and the context-menu item
    ''' in the same checked state, so toggling from either place leaves all three agreeing.
    ''' </summary>
    Private Sub SetProceduresAutoGenDisplay(ByVal Display As Boolean)
        Me._ShowAutoGenProcedures = Display
        Me.cmdShowAutoGenProcedures.Checked = Display
        Me.cmi_Detail_ShowAutoGenProcedures.Checked = Display

        ' Only the stored-procedure listing depends on this flag, so other object types skip the
        ' requery.
        If Me._CurrentObjectType = DBEngine.SQL.DBEObjectType.StoredProcedures Then
            Me.lstDetail.Requery()
        End If
    End Sub

    ''' <summary>
    ''' SearchArea is the only tool type that can open the bottom tools panel, and only while its
    ''' toolbar button is checked; every other value, and an unchecked button, collapses Panel2.
    ''' </summary>
    Private Sub SetToolArea(ByVal toolType As ToolAreaType)
        Select Case toolType
            Case ProfileEditorDialog.ToolAreaType.SearchArea
                If Me.cmdSearchArea.Checked = True Then
                    Me.pmTools.SetActivePage(Me.PageSearchArea)
                    Me.spToolsBottom.Panel2Collapsed = False
                Else
                    Me.spToolsBottom.Panel2Collapsed = True
                End If
            Case Else
                Me.spToolsBottom.Panel2Collapsed = True
        End Select
    End Sub

    ''' <summary>
    ''' An AssemblyPK of -1 is the default passed when no existing assembly is given. On OK the
    ''' assembly ranks are reset before the list is requeried, so the refreshed list reflects the
    ''' new ordering.
    ''' </summary>
    Private Sub ShowAssemblyProperties(Optional ByVal AssemblyPK As Integer = -1)
        Dim properties As New AssemblyProperties(Me._ProfilePK, Me._DatabasePK, AssemblyPK)
        Dim result As System.Windows.Forms.DialogResult = properties.ShowDialog()

        If result = Windows.Forms.DialogResult.OK Then
            Me.ResetAssemblyRanks()
            Me.lstDetail.Requery()
        End If

        properties.Close() : properties.Dispose()
    End Sub

    ''' <summary>
    ''' Databases are root nodes of the tree, so an OK result rebuilds the entire tree instead of
    ''' just requerying the detail list.
    ''' </summary>
    Private Sub ShowDatabaseProperties(Optional ByVal DatabasePK As Integer = -1)
        Dim properties As New DatabaseProperties(Me._ProfilePK, DatabasePK)
        Dim result As System.Windows.Forms.DialogResult = properties.ShowDialog()

        If result = Windows.Forms.DialogResult.OK Then
            Me.LoadTreeView()
        End If

        properties.Close() : properties.Dispose()
    End Sub

    Private Sub ShowDeploymentPackageProperties(Optional ByVal DeploymentPK As Integer = -1)
        Dim properties As New DeploymentPackageProperties(Me._ProfilePK, DeploymentPK)
        ' Abort from the constructor (no database or table to deploy to) is not shown.
        Dim result As System.Windows.Forms.DialogResult = properties.DialogResult
        ' The dialog's DialogResult is read before it is shown; only when the constructor has not
        ' already set Abort is the dialog displayed and its real result taken.
        If result <> Windows.Forms.DialogResult.Abort Then result = properties.ShowDialog()

        If result = Windows.Forms.DialogResult.OK Then
            Me.lstDetail.Requery()
        End If

        properties.Close() : properties.Dispose()
    End Sub

    ''' <summary>
    ''' The tree is reloaded whatever the wizard returns, because the wizard's result is not
    ''' checked.
    ''' </summary>
    Private Sub ShowDeploymentPackageWizard()
        Dim wizard As New DeploymentDataWizard(Me.DBEProfile.dbe_pk)
        wizard.ShowDialog()
        wizard.Close()
        wizard.Dispose()

        Me.LoadTreeView()
    End Sub

    ''' <summary>
    ''' File groups belong to a database, so only _DatabasePK and the file group key are passed, not
    ''' the profile key.
    ''' </summary>
    Private Sub ShowFileGroupProperties(Optional ByVal FileGroupPK As Integer = -1)
        Dim properties As New FileGroupProperties(Me._DatabasePK, FileGroupPK)
        Dim result As System.Windows.Forms.DialogResult = properties.ShowDialog()

        If result = Windows.Forms.DialogResult.OK Then
            Me.lstDetail.Requery()
        End If

        properties.Close() : properties.Dispose()
    End Sub

    Private Sub ShowFunctionProperties(Optional ByVal functionPk As Integer = -1)
        Dim properties As New UserDefinedFunctionProperties(Me._ProfilePK, Me._DatabasePK, functionPk)
        Dim result As System.Windows.Forms.DialogResult = properties.ShowDialog()

        If result = Windows.Forms.DialogResult.OK Then
            ' Before requerying, the Tag of the first selected row is stored in
            ' _PkToReselectedAfterQuery; with no selection the field keeps whatever value it
            ' already had.
            If Me.lstDetail.SelectedItems.Count > 0 Then
                Me._PkToReselectedAfterQuery = Me.lstDetail.SelectedItems(0).Tag
            End If

            'refresh
            Me.lstDetail.Requery()
        End If

        properties.Close() : properties.Dispose()
    End Sub

    ''' <summary>
    ''' Shows or hides the history filter separator, both filter combo boxes and the filter label
    ''' together as one group.
    ''' </summary>
    Private Sub ShowHistoryToolbarItems(ByVal Show As Boolean)
        Me.HistorySep.Visible = Show
        Me.cboHistoryFilterStatus.Visible = Show
        Me.cboHistoryObjectType.Visible = Show
        Me.lblFilterText.Visible = Show
    End Sub

    Private Sub ShowIndexProperties(Optional ByVal IndexPK As Integer = -1)

        ' When the current list is a table's Index list the table index dialog opens; any other
        ' current type is handled as an index on the current view.
        If Me._CurrentObjectType = DBEngine.SQL.DBEObjectType.Index Then
            Dim properties As New IndexProperties(Me._ProfilePK, Me._CurrentTableName, Me._TablePK, IndexPK)
            Dim result As System.Windows.Forms.DialogResult = properties.ShowDialog()

            If result = Windows.Forms.DialogResult.OK Then
                Me.lstDetail.Requery()
            End If

            properties.Close() : properties.Dispose()
        Else
            ' Reloads the shared DBEViews object with the current view's row to read its
            ' vw_bindtoschema flag, replacing whatever rows it held from building the tree.
            Me.DBEViews.FillByPrimaryKey(Me._ViewPK)

            ' A view that is not bound to schema cannot be given an index here; the message names
            ' the view and the dialog is never opened.
            If Not (Me.DBEViews.vw_bindtoschema) Then
                MyBase.ShowMessageByKey("DMTViewMustBindToSchema", Me._CurrentViewName)
                Return
            End If

            Dim properties As New ViewIndexProperties(Me._ProfilePK, Me._CurrentViewName, Me._ViewPK, IndexPK)
            Dim result As System.Windows.Forms.DialogResult = properties.ShowDialog()

            If result = Windows.Forms.DialogResult.OK Then
                Me.lstDetail.Requery()
            End If

            properties.Close() : properties.Dispose()
        End If

    End Sub

    Private Sub ShowProcedureProperties(Optional ByVal ProcedurePK As Integer = -1)
        If ProcedurePK = 0 Then
            MyBase.ShowMessageByKey("DMTNoEditAutoGeneratedProcedure", Me.lstDetail.SelectedItems(0).SubItems(2).Text)
            Return
        End If

        Dim properties As New StoredProceduresProperties(Me._ProfilePK, Me._DatabasePK, ProcedurePK)
        ' The selected node's item is captured before the dialog opens because LoadTreeView below
        ' replaces every node, and this item is then the only record of what was selected;
        ' tvProfile.SelectedNode must not be Nothing here.
        Dim currentNode As DBETVItem = CType(Me.tvProfile.SelectedNode.Tag, DBETVItem)
        Dim result As System.Windows.Forms.DialogResult = properties.ShowDialog()

        If result = Windows.Forms.DialogResult.OK Then
            If Me.lstDetail.SelectedItems.Count > 0 Then
                Me._PkToReselectedAfterQuery = Me.lstDetail.SelectedItems(0).Tag
            End If

            ' A category change moves the procedure to a different category node, so the tree is
            ' rebuilt; for a category node the captured item is given the new category so
            ' SelectTreeItem finds the node the procedure now sits under.
            If properties.IsCategoryChanged = True Then
                Me.LoadTreeView()

                If currentNode.IsCategoryNode Then
                    currentNode.Category = properties.Category
                End If

                Me.SelectTreeItem(Me.tvProfile.Nodes, currentNode)
            Else
                Me.lstDetail.Requery()
            End If
        End If

        properties.Close() : properties.Dispose()
    End Sub

    ''' <summary>
    ''' Relationships are edited in the context of the current table, so the table name and _TablePK
    ''' are passed along with the relationship key.
    ''' </summary>
    Private Sub ShowRelationshipProperties(Optional ByVal RelationshipPK As Integer = -1)
        Dim properties As New RelationshipProperties(Me._ProfilePK, Me._DatabasePK, Me._CurrentTableName, Me._TablePK, RelationshipPK)
        Dim result As System.Windows.Forms.DialogResult = properties.ShowDialog()

        If result = Windows.Forms.DialogResult.OK Then
            Me.lstDetail.Requery()
        End If

        properties.Close() : properties.Dispose()
    End Sub

    ''' <summary>
    ''' Parameterless overload that passes -1, the same default the other dialogs use when no
    ''' existing record is given.
    ''' </summary>
    Private Sub ShowScriptProperties()
        ShowScriptProperties(-1)
    End Sub

    Private Sub ShowScriptProperties(scriptPk As Integer)
        ' The Using block disposes the dialog on every path, including when ShowDialog throws.
        Using properties As New ScriptProperties(Me._ProfilePK, scriptPk)
            Dim result As System.Windows.Forms.DialogResult = properties.ShowDialog()

            If result = Windows.Forms.DialogResult.OK Then
                If Me.lstDetail.SelectedItems.Count > 0 Then
                    Me._PkToReselectedAfterQuery = Me.lstDetail.SelectedItems(0).Tag
                End If

                Me.lstDetail.Requery()
            End If
        End Using
    End Sub

    ''' <summary>
    ''' The selected node's item is read before the dialog for the same reason as in
    ''' ShowProcedureProperties: a rename rebuilds the tree and discards the old nodes.
    ''' </summary>
    Private Sub ShowTableProperties(Optional ByVal TablePK As Integer = -1)
        Dim properties As New TableProperties(Me._ProfilePK, Me._CurrentDatabaseName, Me._DatabasePK, TablePK)
        Dim currentNode As DBETVItem = CType(Me.tvProfile.SelectedNode.Tag, DBETVItem)
        Dim result As System.Windows.Forms.DialogResult = properties.ShowDialog()

        If result = Windows.Forms.DialogResult.OK Then
            ' A renamed table's node text is schema-qualified, so the tree is rebuilt and the
            ' captured item is refilled from the dialog's DBETables record to serve as the search
            ' key for SelectTreeItem. ProcessTreeviewSelection then refreshes the detail area for
            ' the reselected node.
            If properties.IsTableNameChanged = True Then
                Me.LoadTreeView()
                currentNode.Text = properties.TableName
                currentNode.PrimaryKey = properties.DBETables.tbl_pk
                currentNode.DatabasePK = properties.DBETables.tbl_db_pk
                currentNode.ParentPK = properties.DBETables.tbl_db_pk
                currentNode.Type = DBEngine.SQL.DBEObjectType.Table
                Me.SelectTreeItem(Me.tvProfile.Nodes, currentNode)
                Me.ProcessTreeviewSelection(currentNode)
            Else
                ' refresh
                Me.lstDetail.Requery()
            End If
        End If

        properties.Close() : properties.Dispose()
    End Sub

    ''' <summary>
    ''' TablePK is required while FieldPK defaults to -1; both are handed to the structure dialog,
    ''' and an OK result requeries the detail list.
    ''' </summary>
    Private Sub ShowTableStructureDialog(ByVal TablePK As Integer, Optional ByVal FieldPK As Integer = -1)
        Dim tableStructure As New TableStructure(Me._ProfilePK, TablePK, FieldPK)
        Dim result As System.Windows.Forms.DialogResult

        result = tableStructure.ShowDialog()

        If result = Windows.Forms.DialogResult.OK Then
            Me.lstDetail.Requery()
        End If

        tableStructure.Close()
        tableStructure.Dispose()
    End Sub

    ''' <summary>
    ''' Triggers hang under a table node, so the current _TablePK is passed with the database and
    ''' trigger keys.
    ''' </summary>
    Private Sub ShowTriggerProperties(Optional ByVal triggerPk As Integer = -1)
        Dim properties As New TriggerProperties(Me._ProfilePK, Me._DatabasePK, Me._TablePK, triggerPk)
        Dim result As System.Windows.Forms.DialogResult = properties.ShowDialog()

        If result = Windows.Forms.DialogResult.OK Then
            ' refresh
            Me.lstDetail.Requery()
        End If

        properties.Close() : properties.Dispose()
    End Sub

    Private Sub ShowViewProperties(Optional ByVal ViewPK As Integer = -1)
        Dim properties As New ViewProperties(Me._ProfilePK, Me._CurrentTableName, Me._DatabasePK, ViewPK)
        Dim currentNode As DBETVItem = CType(Me.tvProfile.SelectedNode.Tag, DBETVItem)
        Dim result As System.Windows.Forms.DialogResult = properties.ShowDialog()

        ' Unlike the other dialogs, an OK result with no change to the view does nothing, not even
        ' a requery.
        If result = Windows.Forms.DialogResult.OK AndAlso properties.IsViewChanged Then
            Me.LoadTreeView()
            ' The item is rebuilt with schema.name text and the DBEViewField type, the same values
            ' tv_LoadViews gives a view node, so SelectTreeItem can match the rebuilt node.
            currentNode.Text = properties.DBEViews.vw_schema & "." & properties.DBEViews.vw_name
            currentNode.Type = DBEngine.SQL.DBEObjectType.DBEViewField
            currentNode.PrimaryKey = properties.DBEViews.vw_pk
            currentNode.Description = properties.DBEViews.vw_desc
            currentNode.ParentPK = properties.DBEViews.vw_db_pk
            currentNode.DatabasePK = properties.DBEViews.vw_db_pk

            Me.SelectTreeItem(Me.tvProfile.Nodes, currentNode)
            Me.ProcessTreeviewSelection(currentNode)
        End If

        properties.Close() : properties.Dispose()
    End Sub

    ''' <summary>
    ''' Lets the user pick SQL script files and, for each, copies the body of the first CREATE or
    ''' ALTER PROCEDURE/FUNCTION statement into the matching stored procedure or function record of
    ''' the current database. Each file is handled on its own: a failure is reported in a message
    ''' box and the loop moves on to the next file.
    ''' </summary>
    Private Sub SyncStoredProceduresToFiles()
        Using dlg As New OpenFileDialog()
            ' tell it to allow multiple files
            dlg.Multiselect = True

            ' show the dialog
            If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' loop through the selected files
                For Each fileName As String In dlg.FileNames
                    ' Encoding.Default reads the file with the system's default encoding. Schema
                    ' and name are each either bracketed (letters, digits, underscore and spaces)
                    ' or a bare word, and Singleline lets SprocBody run to the end of the file
                    ' across newlines. For example "ALTER PROCEDURE [dbo].[Get Orders] AS SELECT
                    ' 1" gives Type PROCEDURE, Schema dbo, Name "Get Orders" and SprocBody " AS
                    ' SELECT 1", so the stored text excludes the CREATE/ALTER header.
                    Dim m As Match = Regex.Match(
                        File.ReadAllText(fileName, Encoding.Default),
                        "(?:CREATE|ALTER) (?<Type>PROCEDURE|FUNCTION) (?:\[(?<Schema>[a-zA-Z0-9_ ]+?)\]|(?<Schema>\b[a-zA-Z0-9_]+\b))\.(?:\[(?<Name>[a-zA-Z0-9_ ]+?)\]|(?<Name>\b[a-zA-Z0-9_]+\b))(?<SprocBody>.*)$",
                        RegexOptions.IgnoreCase Or RegexOptions.Singleline)

                    ' check for success
                    If (Not m.Success) Then
                        MsgBox("The regex did not match the content of file """ + fileName + """.")
                        Continue For
                    End If

                    ' Type can only be PROCEDURE or FUNCTION, so anything other than PROCEDURE is
                    ' handled as a function.
                    If (m.Groups("Type").Value.Equals("PROCEDURE", StringComparison.OrdinalIgnoreCase)) Then
                        ' load the procedure and update the sproc text
                        Using dbeSprocs As New Business.DBEProceduresBO()
                            Dim schema As String = m.Groups("Schema").Value
                            Dim name As String = m.Groups("Name").Value

                            ' fill by procedure name
                            dbeSprocs.FillByProcedureName(Me._DatabasePK, schema, name)

                            ' empty?
                            If (dbeSprocs.IsEmpty()) Then
                                ' Continue For inside the Using block still disposes dbeSprocs
                                ' before the next file is processed.
                                MsgBox("The procedure [" & schema & "].[" & name & "] could not be found...")
                                Continue For
                            End If

                            ' set the new procedure text
                            dbeSprocs.sp_procedure = m.Groups("SprocBody").Value

                            ' save the changes
                            If (dbeSprocs.Save() <> 0) Then
                                ' Save returning anything other than 0 is treated as a failure;
                                ' the file loop carries on either way.
                                MsgBox("Error saving sproc [" & schema & "].[" & name & "].")
                            End If
                        End Using
                    Else
                        ' load the function and update the function text
                        Using dbeFunctions As New Business.DBEFunctionsBO()
                            Dim schema As String = m.Groups("Schema").Value
                            Dim name As String = m.Groups("Name").Value

                            ' fill by function name
                            dbeFunctions.FillByFunctionName(Me._DatabasePK, schema, name)

                            ' empty?
                            If (dbeFunctions.IsEmpty()) Then
                                ' When no function matches the schema and name, the file is
                                ' skipped without changing any record.
                                MsgBox("The function [" & schema & "].[" & name & "] could not be found...")
                                Continue For
                            End If

                            ' set the new function text
                            dbeFunctions.udf_Procedure = m.Groups("SprocBody").Value

                            ' save the changes
                            If (dbeFunctions.Save() <> 0) Then
                                MsgBox("Error saving function [" & schema & "].[" & name & "].")
                            End If
                        End Using
                    End If
                Next

                ' Shown once after every selected file has been processed, whether or not
                ' individual files failed.
                MsgBox("Done.")
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Takes its PrimaryKey from the current row of DBEDatabases, so it must be called while
    ''' tv_LoadDatabase is positioned on the database that owns tvNode.
    ''' </summary>
    Private Sub tv_LoadAssemblies(ByVal tvNode As TreeNode)
        Dim assembliesNode As New System.Windows.Forms.TreeNode("Assemblies")
        assembliesNode.ImageKey = "gears.png"
        assembliesNode.SelectedImageKey = "gears.png"

        Dim dbeTvItem As New DBETVItem()
        dbeTvItem.Text = assembliesNode.Text
        dbeTvItem.Type = DBEngine.SQL.DBEObjectType.Assemblies
        dbeTvItem.PrimaryKey = Me.DBEDatabases.db_pk

        assembliesNode.Tag = dbeTvItem

        tvNode.Nodes.Add(assembliesNode)
    End Sub

    ''' <summary>
    ''' Builds one root node per database in the profile, each with File Groups, Stored Procedures,
    ''' Assemblies, Tables, Views and User-Defined Functions children added in that order. With no
    ''' databases MoveFirst fails and no root nodes are added.
    ''' </summary>
    Private Sub tv_LoadDatabase()
        Me.DBEDatabases.GetAll(Me._ProfilePK)
        With Me.DBEDatabases
            If Me.DBEDatabases.MoveFirst() Then
                Do
                    Dim tvDatabaseNode As New TreeNode(.db_name)
                    tvDatabaseNode.ImageIndex = 1
                    tvDatabaseNode.SelectedImageIndex = 1

                    Dim dbeTvItem As New DBETVItem()
                    dbeTvItem.Text = tvDatabaseNode.Text
                    dbeTvItem.Type = DBEngine.SQL.DBEObjectType.Database
                    dbeTvItem.PrimaryKey = .db_pk
                    dbeTvItem.Description = .db_desc
                    dbeTvItem.ParentPK = .db_dbe_pk
                    dbeTvItem.DatabasePK = dbeTvItem.PrimaryKey

                    tvDatabaseNode.Tag = dbeTvItem
                    ' These first three loaders read Me.DBEDatabases.db_pk themselves, so they
                    ' must run before MoveNext advances the cursor; the later loaders get the key
                    ' passed in explicitly.
                    Me.tv_LoadFileGroups(tvDatabaseNode)
                    Me.tv_LoadStoredProcedures(tvDatabaseNode)
                    Me.tv_LoadAssemblies(tvDatabaseNode)
                    Me.tv_LoadTables(dbeTvItem.PrimaryKey, tvDatabaseNode)
                    Me.tv_LoadViews(dbeTvItem.PrimaryKey, tvDatabaseNode)
                    Me.tv_LoadUserDefinedFunctions(dbeTvItem.PrimaryKey, tvDatabaseNode)
                    ' The database node is added to the tree only after all its children are
                    ' built.
                    Me.tvProfile.Nodes.Add(tvDatabaseNode)
                Loop While (Me.DBEDatabases.MoveNext())
            End If
        End With
    End Sub

    ''' <summary>
    ''' Loads the profile's deployment data into DBEDeploymentData but adds only a single root node
    ''' with no children; its item has no PrimaryKey set.
    ''' </summary>
    Private Sub tv_LoadDeployment()
        Dim deployNode As System.Windows.Forms.TreeNode
        Dim dbeTvItem As DBETVItem

        DBEDeploymentData.GetAll(Me._ProfilePK)
        deployNode = New System.Windows.Forms.TreeNode("Deployment Data")
        deployNode.ImageKey = "cubes_green.png"
        deployNode.SelectedImageKey = "cubes_green.png"

        dbeTvItem = New DBETVItem()
        dbeTvItem.Text = deployNode.Text
        dbeTvItem.Type = DBEngine.SQL.DBEObjectType.DeploymentPackage

        deployNode.Tag = dbeTvItem
        Me.tvProfile.Nodes.Add(deployNode)
    End Sub

    ''' <summary>
    ''' Uses the current DBEDatabases row for its key, like tv_LoadAssemblies.
    ''' </summary>
    Private Sub tv_LoadFileGroups(ByVal tvNode As TreeNode)
        Dim fileGroupsNode As New System.Windows.Forms.TreeNode("File Groups")
        fileGroupsNode.ImageKey = "books.png"
        fileGroupsNode.SelectedImageKey = "books.png"
        Dim dbeTvItem As New DBETVItem()
        dbeTvItem.Text = fileGroupsNode.Text
        dbeTvItem.Type = DBEngine.SQL.DBEObjectType.FileGroups
        dbeTvItem.PrimaryKey = Me.DBEDatabases.db_pk
        fileGroupsNode.Tag = dbeTvItem
        tvNode.Nodes.Add(fileGroupsNode)
    End Sub

    ''' <summary>
    ''' A childless root node whose item carries only its text and the DBEHistory type, with no
    ''' keys.
    ''' </summary>
    Private Sub tv_LoadHistory()
        Dim historyNode As New System.Windows.Forms.TreeNode("Object Name History")
        historyNode.ImageKey = "history.png"
        historyNode.SelectedImageKey = "history.png"
        Dim dbeTvItem As New DBETVItem()
        dbeTvItem.Text = historyNode.Text
        dbeTvItem.Type = DBEngine.SQL.DBEObjectType.DBEHistory
        historyNode.Tag = dbeTvItem
        Me.tvProfile.Nodes.Add(historyNode)
    End Sub


    ''' <summary>
    ''' A placeholder node with no children: its PrimaryKey is 0, the owning table's key is carried
    ''' in ParentPK and the database key in DatabasePK.
    ''' </summary>
    Private Sub tv_LoadIndexes(ByVal DatabasePK As Integer, ByVal TablePK As Integer, ByVal tvNode As TreeNode)
        Dim indexesNode As New System.Windows.Forms.TreeNode("Indexes")
        indexesNode.ImageIndex = 3
        indexesNode.SelectedImageIndex = 3
        Dim dbeTvItem As New DBETVItem()
        dbeTvItem.Text = indexesNode.Text
        dbeTvItem.Type = DBEngine.SQL.DBEObjectType.Index
        dbeTvItem.PrimaryKey = 0
        dbeTvItem.Description = ""
        dbeTvItem.ParentPK = TablePK
        dbeTvItem.DatabasePK = DatabasePK
        indexesNode.Tag = dbeTvItem
        tvNode.Nodes.Add(indexesNode)
    End Sub

    ''' <summary>
    ''' A childless root node with only text and the ProfileScript type; no keys are set.
    ''' </summary>
    Private Sub tv_LoadProfileScripts()
        Dim scriptsNode As New System.Windows.Forms.TreeNode("Profile Scripts")
        scriptsNode.ImageKey = "profile_scripts.png"
        scriptsNode.SelectedImageKey = "profile_scripts.png"
        Dim dbeTvItem As New DBETVItem()
        dbeTvItem.Text = scriptsNode.Text
        dbeTvItem.Type = DBEngine.SQL.DBEObjectType.ProfileScript
        scriptsNode.Tag = dbeTvItem
        Me.tvProfile.Nodes.Add(scriptsNode)
    End Sub

    ''' <summary>
    ''' Same shape as the Indexes node: PrimaryKey 0, the table's key in ParentPK.
    ''' </summary>
    Private Sub tv_LoadRelationships(ByVal DatabasePK As Integer, ByVal TablePK As Integer, ByVal tvNode As TreeNode)
        Dim refNode As New System.Windows.Forms.TreeNode("Relationships")
        refNode.ImageIndex = 4
        refNode.SelectedImageIndex = 4
        Dim dbeTvItem As New DBETVItem()
        dbeTvItem.Text = refNode.Text
        dbeTvItem.Type = DBEngine.SQL.DBEObjectType.Relationship
        dbeTvItem.PrimaryKey = 0
        dbeTvItem.DatabasePK = DatabasePK
        dbeTvItem.Description = ""
        dbeTvItem.ParentPK = TablePK
        refNode.Tag = dbeTvItem
        tvNode.Nodes.Add(refNode)
    End Sub

    ''' <summary>
    ''' Adds one child per distinct procedure category under the Stored Procedures node; the
    ''' categories come from every procedure loaded for the profile through GetAllByProfilePK, with
    ''' no database filter applied here.
    ''' </summary>
    Private Sub tv_LoadStoredProcedures(ByVal tvNode As TreeNode)
        Dim procsNode As New System.Windows.Forms.TreeNode("Stored Procedures")
        procsNode.ImageKey = "AllSprocs"
        procsNode.SelectedImageKey = "AllSprocs"
        Dim dbeTvItem As New DBETVItem()
        dbeTvItem.Text = procsNode.Text
        dbeTvItem.Type = DBEngine.SQL.DBEObjectType.StoredProcedures
        dbeTvItem.PrimaryKey = Me.DBEDatabases.db_pk
        procsNode.Tag = dbeTvItem

        Dim categories As New List(Of String)
        ' The sentinel only has to differ from the first category so that the first row always
        ' starts a new node.
        Dim lastCategory As String = "ZZZ"   ' needs to be something unique

        Me.DBEProcedures.GetAllByProfilePK(Me._ProfilePK)
        ' Sorting by category puts equal categories next to each other, so comparing with the
        ' previous row is enough to skip duplicates. For sorted categories "", "Admin", "Admin",
        ' "Reports" the loop creates Default, Admin and Reports nodes.
        Me.DBEProcedures.Sort = "sp_Category"

        For Each item As Business.DBEProceduresBO In Me.DBEProcedures.GetEnumerable
            ' The comparison ignores case, so adjacent rows "Admin" and "admin" produce a single
            ' node named after the first one.
            If Not (item.sp_Category.Equals(lastCategory, StringComparison.OrdinalIgnoreCase)) Then
                lastCategory = item.sp_Category

                Dim TreeviewNode As System.Windows.Forms.TreeNode

                ' An empty category is displayed as Default, but the item's Category stays empty
                ' so it still matches procedures with no category.
                If String.IsNullOrEmpty(item.sp_Category) Then
                    TreeviewNode = New System.Windows.Forms.TreeNode("Default")
                Else
                    TreeviewNode = New System.Windows.Forms.TreeNode(item.sp_Category)
                End If

                TreeviewNode.ImageKey = "scroll.png"
                TreeviewNode.SelectedImageKey = "scroll.png"

                Dim TreeviewItem As New DBETVItem()

                TreeviewItem.Text = TreeviewNode.Text
                TreeviewItem.Type = DBEngine.SQL.DBEObjectType.StoredProcedures
                TreeviewItem.PrimaryKey = Me.DBEDatabases.db_pk
                TreeviewItem.Category = item.sp_Category
                TreeviewItem.IsCategoryNode = True
                TreeviewNode.Tag = TreeviewItem

                procsNode.Nodes.Add(TreeviewNode)
            End If
        Next

        ' The sort is cleared so later users of the shared DBEProcedures object see it unsorted.
        Me.DBEProcedures.Sort = ""
        tvNode.Nodes.Add(procsNode)
    End Sub

    ''' <summary>
    ''' Builds the Tables group and one child per table in the given database, each with Indexes,
    ''' Relationships and Triggers placeholders.
    ''' </summary>
    Private Sub tv_LoadTables(ByVal DatabasePK As Integer, ByVal tvNode As TreeNode)
        Dim tablesNode As New System.Windows.Forms.TreeNode("Tables")
        tablesNode.ImageKey = "tables_16.png"
        tablesNode.SelectedImageKey = "tables_16.png"
        Dim dbeTvItem As New DBETVItem()
        dbeTvItem.Text = "Tables"
        dbeTvItem.Type = DBEngine.SQL.DBEObjectType.Tables
        ' The group's Tag is assigned before dbeTvItem is reused for the tables, so the group
        ' keeps its own item.
        tablesNode.Tag = dbeTvItem
        Me.DBETables.GetAll(DatabasePK)

        With Me.DBETables
            If Me.DBETables.MoveFirst() Then
                Do
                    ' Table nodes show schema.name, the same form ShowTableProperties uses when it
                    ' rebuilds an item after a rename.
                    Dim tableNode As New TreeNode(.tbl_schema & "." & .tbl_name)
                    tableNode.ImageIndex = 2
                    tableNode.SelectedImageIndex = 2
                    dbeTvItem = New DBETVItem()
                    dbeTvItem.Text = tableNode.Text
                    dbeTvItem.Type = DBEngine.SQL.DBEObjectType.Table
                    dbeTvItem.PrimaryKey = .tbl_pk
                    dbeTvItem.Description = .tbl_desc
                    dbeTvItem.ParentPK = .tbl_db_pk
                    dbeTvItem.DatabasePK = DatabasePK
                    tableNode.Tag = dbeTvItem
                    ' The child placeholders get the table row's own tbl_db_pk rather than the
                    ' DatabasePK argument.
                    Me.tv_LoadIndexes(.tbl_db_pk, .tbl_pk, tableNode)
                    Me.tv_LoadRelationships(.tbl_db_pk, .tbl_pk, tableNode)
                    Me.tv_LoadTriggers(.tbl_db_pk, .tbl_pk, tableNode)
                    tablesNode.Nodes.Add(tableNode)
                Loop While (Me.DBETables.MoveNext())
            End If
        End With

        tvNode.Nodes.Add(tablesNode)
    End Sub

    ''' <summary>
    ''' Another placeholder: PrimaryKey 0, table key in ParentPK, no children.
    ''' </summary>
    Private Sub tv_LoadTriggers(ByVal DatabasePK As Integer, ByVal TablePK As Integer, ByVal tvNode As TreeNode)
        Dim trigsNode As New System.Windows.Forms.TreeNode("Triggers")
        trigsNode.ImageKey = "trigger"
        trigsNode.SelectedImageKey = "trigger"
        Dim dbeTvItem As New DBETVItem()
        dbeTvItem.Text = trigsNode.Text
        dbeTvItem.Type = DBEngine.SQL.DBEObjectType.Trigger
        dbeTvItem.PrimaryKey = 0
        dbeTvItem.DatabasePK = DatabasePK
        dbeTvItem.Description = ""
        dbeTvItem.ParentPK = TablePK
        trigsNode.Tag = dbeTvItem
        tvNode.Nodes.Add(trigsNode)
    End Sub

    ''' <summary>
    ''' Unlike the Tables and Views groups, this node has no children, and the database key is
    ''' stored in PrimaryKey.
    ''' </summary>
    Private Sub tv_LoadUserDefinedFunctions(ByVal DatabasePK As Integer, ByVal tvNode As TreeNode)
        Dim funcsNode As New System.Windows.Forms.TreeNode("User-Defined Functions")
        funcsNode.ImageKey = "node.png"
        funcsNode.SelectedImageKey = "node.png"
        Dim dbeTvItem As New DBETVItem()
        dbeTvItem.Text = funcsNode.Text
        dbeTvItem.Type = DBEngine.SQL.DBEObjectType.UserDefinedFunctions
        dbeTvItem.PrimaryKey = DatabasePK
        funcsNode.Tag = dbeTvItem
        tvNode.Nodes.Add(funcsNode)
    End Sub

    ''' <summary>
    ''' Same as tv_LoadIndexes but typed ViewIndexes, with the view's key in ParentPK.
    ''' </summary>
    Private Sub tv_LoadViewIndexes(ByVal DatabasePK As Integer, ByVal ViewPK As Integer, ByVal tvNode As TreeNode)
        Dim indexesNode As New System.Windows.Forms.TreeNode("Indexes")
        indexesNode.ImageIndex = 3
        indexesNode.SelectedImageIndex = 3
        Dim dbeTvItem As New DBETVItem()
        dbeTvItem.Text = indexesNode.Text
        dbeTvItem.Type = DBEngine.SQL.DBEObjectType.ViewIndexes
        dbeTvItem.PrimaryKey = 0
        dbeTvItem.Description = ""
        dbeTvItem.ParentPK = ViewPK
        dbeTvItem.DatabasePK = DatabasePK
        indexesNode.Tag = dbeTvItem
        tvNode.Nodes.Add(indexesNode)
    End Sub

    ''' <summary>
    ''' Builds the Views group and one child per view in the database, each given an Indexes
    ''' placeholder. Views are typed DBEViewField here, which ShowViewProperties relies on when
    ''' reselecting a changed view.
    ''' </summary>
    Private Sub tv_LoadViews(ByVal DatabasePK As Integer, ByVal tvNode As TreeNode)
        Dim viewsNode As New System.Windows.Forms.TreeNode("Views")
        viewsNode.ImageKey = "tables.png"
        viewsNode.SelectedImageKey = "tables.png"
        Dim dbeTvItem As New DBETVItem()
        dbeTvItem.Text = "Views"
        dbeTvItem.Type = DBEngine.SQL.DBEObjectType.Views
        viewsNode.Tag = dbeTvItem
        Me.DBEViews.GetAll(DatabasePK)
        With Me.DBEViews

            If .MoveFirst() Then
                Do
                    Dim viewNode As New TreeNode(.vw_schema & "." & .vw_name)
                    viewNode.ImageKey = "table.png"
                    viewNode.SelectedImageKey = "table.png"
                    dbeTvItem = New DBETVItem()
                    dbeTvItem.Text = viewNode.Text
                    dbeTvItem.Type = DBEngine.SQL.DBEObjectType.DBEViewField
                    dbeTvItem.PrimaryKey = .vw_pk
                    dbeTvItem.Description = .vw_desc
                    dbeTvItem.ParentPK = .vw_db_pk
                    dbeTvItem.DatabasePK = DatabasePK
                    viewNode.Tag = dbeTvItem
                    tv_LoadViewIndexes(.vw_db_pk, .vw_pk, viewNode)
                    viewsNode.Nodes.Add(viewNode)
                Loop While (.MoveNext())
            End If

        End With

        tvNode.Nodes.Add(viewsNode)
    End Sub

    ''' <summary>
    ''' Walks the tree depth-first in pre-order, numbering nodes through the ByRef NodeCount, and
    ''' selects, expands and scrolls to the node whose number equals LastKnownTVIndex. With roots A
    ''' (children A1, A2) and B and a start count of 0, A is 0, A1 is 1, A2 is 2 and B is 3.
    ''' Collapsed nodes are counted too.
    ''' </summary>
    Private Function tv_SynchronizeTreeNode(ByRef NodeCount As Integer, ByVal LastKnownTVIndex As Integer, _
                                            ByVal CurrentNode As TreeNode) As Boolean
        Dim node As TreeNode, found As Boolean = False

        If (NodeCount = LastKnownTVIndex) Then
            Me.tvProfile.SelectedNode = CurrentNode
            Me.tvProfile.SelectedNode.Expand()
            Me.tvProfile.SelectedNode.EnsureVisible()
            found = True
        Else
            ' The count is incremented only when the node is not the target, and being ByRef it
            ' carries across siblings and subtrees so numbering continues where the previous
            ' branch stopped.
            NodeCount += 1

            For Each node In CurrentNode.Nodes
                If (Me.tv_SynchronizeTreeNode(NodeCount, LastKnownTVIndex, node)) Then
                    found = True
                    ' Stops at the first match so no later node can take the selection.
                    Exit For
                End If
            Next
        End If

        Return found
    End Function

    ''' <summary>
    ''' The caller supplies the starting NodeCount, normally 0 for the first root; the root loop
    ''' ends as soon as a subtree reports the target found.
    ''' </summary>
    Private Sub tv_SynchronizeTreeViewSelection(ByRef NodeCount As Integer, ByVal LastKnownTVIndex As Integer)
        Dim node As TreeNode

        For Each node In Me.tvProfile.Nodes
            If (Me.tv_SynchronizeTreeNode(NodeCount, LastKnownTVIndex, node)) Then
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' When the form is hosted inside a parent control, it is moved to the parent's top-left corner
    ''' and sized to the parent's client area; without a parent nothing changes.
    ''' </summary>
    Public Sub UpdateSizeAndPosition()
        If (Me.Parent IsNot Nothing) Then
            Me.Left = 0 : Me.Top = 0
            Me.Width = Me.Parent.ClientRectangle.Width
            Me.Height = Me.Parent.ClientRectangle.Height
        End If
    End Sub

#End Region

End Class
