' Handles the profile editor's deletions, search, tree rebuild and saved view options. Selecting a
' tree node calls ProcessTreeviewSelection, which fills the detail list and enables toolbar groups
' based on the current object type. Delete commands branch on the same _CurrentObjectType, confirm
' through keyed messages, remove rows through the DBE collection objects and bump the profile
' version. They then requery either the detail list or, through LoadTreeView, the whole tree,
' which reselects the previous node through SelectTreeItem. The security and messaging imports
' first remove any copies already in the target database and then run the import wizard on a
' package from the common folder.
Imports System.Runtime.InteropServices
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.BO
Imports VelmeNex.ZennoRia.Application
Imports VelmeNex.ZennoRia.Messaging
Imports VelmeNex.ZennoRia.DBEngine.SQL
Imports VelmeNex.ZennoRia.UI
Imports VelmeNex.ZennoRia.UI.Windows.Forms
Imports VelmeNex.ZennoRia.Data.BO

Partial Public Class ProfileEditorDialog
    Inherits StandardForm


#Region "Buttonbar Methods"

#Region "Detail Methods"

    ''' <summary>
    ''' Opens the property editor for the first selected search result, or does nothing when no
    ''' result is selected.
    ''' </summary>
    Private Sub ModifySelectedSearchItem()
        If lstSearchResults.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        ' The list shows the search results' rows in their order, and the keys of different
        ' types overlap, so the row is found by the item's index. Only the first selected item
        ' is used, and result types other than the four below do nothing.
        DatabaseProfileSearch.CurrentRowIndex = lstSearchResults.SelectedIndices(0)
        ' Reading the index back confirms that the search object moved to the requested row; if it
        ' did not, no editor opens, so a stale row's key is never used.
        If DatabaseProfileSearch.CurrentRowIndex = lstSearchResults.SelectedIndices(0) Then
            Select Case DatabaseProfileSearch.search_Type
                Case ProfileSearchType.StoredProcedure
                    ShowProcedureProperties(DatabaseProfileSearch.search_PrimaryKey)
                Case ProfileSearchType.UserDefinedFunction
                    ShowFunctionProperties(DatabaseProfileSearch.search_PrimaryKey)
                Case ProfileSearchType.View
                    ShowViewProperties(DatabaseProfileSearch.search_PrimaryKey)
                Case ProfileSearchType.Script
                    ShowScriptProperties(DatabaseProfileSearch.search_PrimaryKey)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Routes the delete command by the type of the node selected in the tree. Index, relationship
    ''' and trigger deletions take their name from the second column and their key from the Tag of
    ''' the first selected detail row, so one row must be selected for those types.
    ''' </summary>
    Private Sub DeleteSelectedItem()
        Select Case _CurrentObjectType
            Case DBEObjectType.DBEDatabase
                DeleteDatabase()
            Case DBEObjectType.DBETable, DBEObjectType.DBERecycleBinTable
                DeleteTable()
            Case DBEObjectType.DBEIndex, DBEObjectType.DBEViewIndex
                DeleteIndex(lstDetail.SelectedItems(0).SubItems(1).Text, CInt(lstDetail.SelectedItems(0).Tag))
            Case DBEObjectType.DBERelationship
                DeleteRelationship(lstDetail.SelectedItems(0).SubItems(1).Text, CInt(lstDetail.SelectedItems(0).Tag))
            Case DBEObjectType.DBETrigger
                DeleteTrigger(lstDetail.SelectedItems(0).SubItems(1).Text, CInt(lstDetail.SelectedItems(0).Tag))
            Case DBEObjectType.DBEStoredProcedure
                DeleteStoredProcedure()
            Case DBEObjectType.DBEUserDefinedFunction
                DeleteUserDefinedFunction()
            Case DBEObjectType.DBEFileGroup
                DeleteFileGroup()
            Case DBEObjectType.DBEDeploymentItems
                DeleteDeploymentData()
            Case DBEObjectType.DBEHistory
                DeleteHistory()
            Case DBEObjectType.DBEView
            Case DBEObjectType.DBEAssembly
        End Select
    End Sub

    ''' <summary>
    ''' Deletes every selected table after a single confirmation. Each table is removed through
    ''' DeleteTable with its own prompt and tree reload suppressed, and the tree is rebuilt once at
    ''' the end.
    ''' </summary>
    Private Sub DeleteSelectedTables()
        Dim itmLoop As ListViewItem
        Dim blnShowDelete As Boolean
        Dim intCount As Integer
        Dim response As MessageFunctionType

        ' The user's confirmation setting is saved here and restored after the loop, so turning it
        ' off for the batch does not outlast this call.
        blnShowDelete = AutoShowDeleteConfirmation
        intCount = 0

        MyWaitWindow.ShowWaitWindow("Delete tables?", "Waiting for response...")

        ' Only an explicit No stops the batch; any other response goes on to delete.
        response = ShowMessageByKey("DMTDeleteSelectedTables", lstDetail.SelectedItems.Count)
        If response = MessageFunctionType.No Then
            MyWaitWindow.HideWaitWindow()
            Exit Sub
        Else
            MyWaitWindow.Title = "Deleting Tables..."
            AutoShowDeleteConfirmation = False
            For Each itmLoop In lstDetail.SelectedItems
                intCount = intCount + 1
                ' With three tables selected, the second pass shows "Deleting table 2 of 3, please
                ' wait...".
                MyWaitWindow.Message = "Deleting table " & intCount.ToString & " of " & lstDetail.SelectedItems.Count.ToString & ", please wait..."
                ' DeleteTable reads the form fields _TablePK and _CurrentTableName instead of
                ' taking arguments, so both must be set before each call. The foreign-key block
                ' and the relationships prompt inside DeleteTable can still appear for an
                ' individual table.
                _TablePK = CInt(itmLoop.Tag)
                _CurrentTableName = DBETables.GetTableName(_TablePK)
                DeleteTable(True, True)
            Next
        End If
        LoadTreeView()
        MyWaitWindow.HideWaitWindow()
        AutoShowDeleteConfirmation = blnShowDelete
    End Sub

#End Region

#End Region

#Region "Search Methods"

    ''' <summary>
    ''' Refills the search results for the current profile, using the six search menu check states
    ''' as filters, then requeries the list so it shows the new result set.
    ''' </summary>
    Private Sub ExecuteSearch()
        DatabaseProfileSearch.FillWithSearchResults(_ProfilePK, txtSearchText.Text, mi_Search_NameAndDescription.Checked, mi_Search_CodeAreas.Checked, mi_Search_StoredProcedures.Checked, mi_Search_UserDefinedFunctions.Checked, mi_Search_Views.Checked, mi_Search_Scripts.Checked)
        lstSearchResults.Requery()
    End Sub

#End Region

    ''' <summary>
    ''' Marks the framework's nine security tables and two security views as deleted in the given
    ''' database. Names are compared without regard to case, and each collection is saved once after
    ''' its loop instead of once per row.
    ''' </summary>
    Private Sub DeleteSecurityTables(ByVal DatabasePK As Integer)
        ' Fill tables and views collections
        DBETables.ShowDeletedRows = True
        DBEViews.ShowDeletedRows = True
        DBETables.FillByParentPrimaryKey(DatabasePK)
        DBEViews.FillByParentPrimaryKey(DatabasePK)

        ' Delete all security tables from this database
        If DBETables.MoveFirst Then
            Do
                If DBETables.tbl_name.Equals("SFSPermissions", StringComparison.OrdinalIgnoreCase) _
                    OrElse DBETables.tbl_name.Equals("SFSRestrictionItems", StringComparison.OrdinalIgnoreCase) _
                    OrElse DBETables.tbl_name.Equals("SFSRestrictions", StringComparison.OrdinalIgnoreCase) _
                    OrElse DBETables.tbl_name.Equals("SFSRoles", StringComparison.OrdinalIgnoreCase) _
                    OrElse DBETables.tbl_name.Equals("SFSRolesXPermissions", StringComparison.OrdinalIgnoreCase) _
                    OrElse DBETables.tbl_name.Equals("SFSUsers", StringComparison.OrdinalIgnoreCase) _
                    OrElse DBETables.tbl_name.Equals("SFSUsersXPermissions", StringComparison.OrdinalIgnoreCase) _
                    OrElse DBETables.tbl_name.Equals("SFSUsersXRoles", StringComparison.OrdinalIgnoreCase) _
                    OrElse DBETables.tbl_name.Equals("SFSPreferences", StringComparison.OrdinalIgnoreCase) _
            Then
                    ' The row is only marked in the collection here; nothing is written until Save
                    ' runs after the loop.
                    DBETables.DeleteCurrentRow(True)
                End If
            Loop While (DBETables.MoveNext)
            DBETables.Save()
        End If

        ' Delete all security views from this database
        If DBEViews.MoveFirst Then
            Do
                If DBEViews.vw_name.Equals("SFSUserPermissionInfo", StringComparison.OrdinalIgnoreCase) _
                    OrElse DBEViews.vw_name.Equals("SFSUserRolePermissionInfo", StringComparison.OrdinalIgnoreCase) _
            Then
                    DBEViews.DeleteCurrentRow(True)
                End If
            Loop While (DBEViews.MoveNext)
            DBEViews.Save()
        End If

        ' Clean up: disable the ShowDeletedRows in the collection objects
        DBETables.ShowDeletedRows = False
        DBEViews.ShowDeletedRows = False
    End Sub

    Private Sub DeleteStoredProcedure()
        If CInt(lstDetail.SelectedItems(0).Tag) = 0 Then
            ShowMessageByKey("DMTNoEditAutoGeneratedProcedure", lstDetail.SelectedItems(0).SubItems(2).Text)
        Else
            Dim response = MessageForm.ShowMessageByKey("DMTDeleteProcedure", lstDetail.SelectedItems(0).SubItems(2).Text)

            If response = MessageFunctionType.Yes Then
                ' The profile version is bumped before the delete call and regardless of whether
                ' any row was removed.
                DBEIncrementVersion(_ProfilePK)
                DBEProcedures.DeleteByPrimaryKey(CInt(lstDetail.SelectedItems(0).Tag))

                lstDetail.Requery()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes the table in _TablePK after checking its relationships. SkipMessage skips only the
    ''' first confirmation, and SkipReload leaves the tree rebuild to the caller.
    ''' </summary>
    Private Sub DeleteTable(Optional SkipReload As Boolean = False, Optional SkipMessage As Boolean = False)
        Dim dicList As New List(Of Object)
        Dim strLocal As String
        Dim strMessage As String
        Dim strAry() As String

        ' The message parameters are positional: 0 is the table name, 1 the count of relationships
        ' where this table is the foreign-key side, and 2 and 3 are filled later with name lists.
        dicList.Add(_CurrentTableName)
        dicList.Add(DBERelationships.GetCountByForeignKeyTablePK(_TablePK))
        dicList.Add("")
        dicList.Add("")

        ' When another table is referenced through this one's foreign keys, the delete is refused
        ' and the user sees the primary table names, one per line. Names A and B become "A" &
        ' vbCrLf & "B".
        If CType(dicList(1), Integer) > 0 Then
            DBERelationships.GetAllByTableReference(_TablePK)
            strAry = DBERelationships.GetAllPrimaryTableNames(_TablePK)
            strMessage = ""
            For Each strLocal In strAry
                If strMessage.Length > 0 Then
                    strMessage = strMessage & vbCrLf
                End If
                strMessage = strMessage & strLocal
            Next
            dicList(2) = strMessage
            MessageForm.ShowMessageByKey("DMTTableHasForeignKeys", dicList.ToArray)
        Else
            If SkipMessage OrElse MessageForm.ShowMessageByKey("DMTDeleteTable", dicList.ToArray) = MessageFunctionType.Yes Then
                ' When the table is not blocked, the tables on the other side of its relationships
                ' go into parameter 3. If there are any, a second prompt asks whether to go on,
                ' and No cancels the delete.
                strAry = DBERelationships.GetAllForeignTableNames(_TablePK)
                If strAry.Length > 0 Then
                    strMessage = ""
                    For Each strLocal In strAry
                        If strMessage.Length > 0 Then
                            strMessage = strMessage & vbCrLf
                        End If
                        strMessage = strMessage & strLocal
                    Next
                    dicList(3) = strMessage

                    Dim response = MessageForm.ShowMessageByKey("DMTTableHasRelationships", dicList.ToArray)
                    If response = MessageFunctionType.No Then
                        Exit Sub
                    End If
                End If

                ' The history entry and version bump happen only when the delete reports at least
                ' one affected row.
                If DBETables.DeleteByPrimaryKey(_TablePK) > 0 Then
                    DBEHistory.CreateHistoryEntry(_CurrentTableName, DBEObjectType.DBETable, _ProfilePK, _TablePK, _DatabasePK, DBEHistoryType.Delete, True)
                    DBEIncrementVersion(_ProfilePK, DBEObjectType.DBETable)
                    If Not SkipReload Then
                        LoadTreeView()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Confirms and deletes one trigger by key. Trigger changes bump the version under the table
    ''' object type, and only the detail list is requeried because the tree does not change.
    ''' </summary>
    Private Sub DeleteTrigger(ByVal triggerName As String, ByVal triggerPk As Integer)
        Dim dicList As New List(Of Object)

        dicList.Add(triggerName)
        Dim response = MessageForm.ShowMessageByKey("DMTDeleteTrigger", dicList.ToArray)
        If response = MessageFunctionType.Yes Then
            If DBETriggers.DeleteByPrimaryKey(triggerPk) > 0 Then
                DBEIncrementVersion(_ProfilePK, DBEObjectType.DBETable)
                lstDetail.Requery()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Confirms with the function name from the third detail column, bumps the version, deletes by
    ''' the row's Tag key and requeries the detail list.
    ''' </summary>
    Private Sub DeleteUserDefinedFunction()
        Dim response As MessageFunctionType

        response = MessageForm.ShowMessageByKey("DMTDeleteFunction", lstDetail.SelectedItems(0).SubItems(2).Text)

        If response = MessageFunctionType.Yes Then
            DBEIncrementVersion(_ProfilePK)
            DBEFunctions.DeleteByPrimaryKey(CInt(lstDetail.SelectedItems(0).Tag))

            lstDetail.Requery()
        End If
    End Sub

    ''' <summary>
    ''' Confirms and deletes one view. A successful delete bumps the version under the table object
    ''' type and rebuilds the whole tree.
    ''' </summary>
    Private Sub DeleteView(ByVal ViewName As String, ByVal ViewPK As Integer)
        Dim response As MessageFunctionType

        response = MessageForm.ShowMessageByKey("DMTDeleteView", ViewName)
        If response = MessageFunctionType.Yes Then
            If DBEViews.DeleteByPrimaryKey(ViewPK) > 0 Then
                DBEIncrementVersion(_ProfilePK, DBEObjectType.DBETable)
                LoadTreeView()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Keeps the dialog's layout in step when the parent window is resized.
    ''' </summary>
    Private Sub HandleParentSizeChanged(ByVal sender As Object, ByVal e As EventArgs)
        UpdateSizeAndPosition()
    End Sub
    ''' <summary>
    ''' Imports the messaging tables into a database picked from the profile. A MessageItems table
    ''' marks a previous import, and any answer other than Yes leaves the database untouched.
    ''' </summary>
    Private Sub ImportMessagingTables()
        Dim Wizard As ImportDatabaseWizard
        Dim dbPicker As SelectDatabaseFromProfileDialog
        Dim response As MessageFunctionType

        dbPicker = New SelectDatabaseFromProfileDialog(DBEProfile.dbe_pk, False)
        If dbPicker.ShowDialog = DialogResult.OK Then
            If DBETables.HasTable(dbPicker.DatabasePK, "MessageItems") Then
                response = ShowMessageByKey("DMTMessageTablesAlreadyExist", dbPicker.DatabaseName)
                If response <> MessageFunctionType.Yes Then
                    dbPicker.Close()
                    dbPicker.Dispose()
                    Exit Sub
                End If
                ' The old messaging tables are removed before the wizard runs, so the package can
                ' create them again.
                DeleteMessagingTables(dbPicker.DatabasePK)
            End If

            Wizard = New ImportDatabaseWizard(DBEProfile.dbe_pk, GetCommonFolder() & "ZennoRiaMessaging.pkg", "framework", dbPicker.DatabasePK)
            Wizard.ShowDialog()
            Wizard.Close()
            Wizard.Dispose()

            LoadTreeView()
        End If
        ' The picker is closed and disposed on both the cancel path and the completed path; the
        ' early exit above does the same itself.
        dbPicker.Close()
        dbPicker.Dispose()
    End Sub

    ''' <summary>
    ''' Same flow as the messaging import, but SFSPermissions marks a previous import and
    ''' DeleteSecurityTables clears the old tables first.
    ''' </summary>
    Private Sub ImportSecurityTables()
        Dim Wizard As ImportDatabaseWizard
        Dim dbPicker As SelectDatabaseFromProfileDialog
        Dim response As MessageFunctionType

        dbPicker = New SelectDatabaseFromProfileDialog(DBEProfile.dbe_pk, False)
        If dbPicker.ShowDialog = DialogResult.OK Then
            If DBETables.HasTable(dbPicker.DatabasePK, "SFSPermissions") Then
                response = ShowMessageByKey("DMTSecurityTablesAlreadyExist", dbPicker.DatabaseName)
                If response <> MessageFunctionType.Yes Then
                    dbPicker.Close()
                    dbPicker.Dispose()
                    Exit Sub
                End If
                DeleteSecurityTables(dbPicker.DatabasePK)
            End If

            Wizard = New ImportDatabaseWizard(DBEProfile.dbe_pk, GetCommonFolder() & "Security.pkg", "framework", dbPicker.DatabasePK)
            Wizard.ShowDialog()
            Wizard.Close()
            Wizard.Dispose()

            LoadTreeView()
        End If
        dbPicker.Close()
        dbPicker.Dispose()
    End Sub

    ''' <summary>
    ''' Reads the IsVelmeNexDeveloper flag from the local machine registry and returns False
    ''' whenever the key or value is missing or cannot be read.
    ''' </summary>
    Private Function IsVelmeNexDeveloper() As Boolean
        Dim rkVelmeNexAddin As Microsoft.Win32.RegistryKey = Nothing

        IsVelmeNexDeveloper = False
        Try
            rkVelmeNexAddin = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\VelmeNex\VSAddIns\")
            ' A pointer size of 8 means a 64-bit process. Values written by 32-bit installers sit
            ' under Wow6432Node, so that path is tried when the normal one is missing.
            If rkVelmeNexAddin Is Nothing AndAlso Marshal.SizeOf(GetType(System.IntPtr)) = 8 Then
                rkVelmeNexAddin = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Wow6432Node\VelmeNex\VSAddIns\")
            End If

            If Not rkVelmeNexAddin Is Nothing Then
                ' Boolean.Parse accepts "True" or "False" in any case. Any other stored text
                ' throws, the catch swallows it, and the result stays False.
                IsVelmeNexDeveloper = Boolean.Parse(CStr(rkVelmeNexAddin.GetValue("IsVelmeNexDeveloper", "False")))
            End If
        Catch ex As Exception
            ' Fail silently
        Finally
            If Not rkVelmeNexAddin Is Nothing Then
                rkVelmeNexAddin.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the profile tree from scratch and then tries to reselect the node that was selected
    ''' before.
    ''' </summary>
    Private Sub LoadTreeView()
        Dim reSelectItem As Boolean
        Dim tvItem As DBETVItem

        reSelectItem = False
        ' This flag stays True while the nodes are rebuilt and is cleared before the reselection
        ' below. SelectTreeItem checks it before doing anything.
        _IsLoadingTreeView = True
        Try
            ' With no node selected, SelectedNode is Nothing and the cast throws, so the catch
            ' just leaves reselection off.
            tvItem = CType(Me.tvProfile.SelectedNode.Tag, DBETVItem)
            reSelectItem = True
        Catch ex As Exception
            tvItem = Nothing
        End Try

        ' BeginUpdate and EndUpdate keep the tree from redrawing while every node is cleared and
        ' reloaded.
        Me.tvProfile.BeginUpdate()
        Me.tvProfile.Nodes.Clear()

        ' The order of these loaders sets the order of the root nodes.
        tv_LoadHistory()
        tv_LoadDeployment()
        tv_LoadProfileScripts()
        tv_LoadDatabase()

        ' The first root node is selected as a fallback. If reselection finds a match, it replaces
        ' this selection.
        Me.tvProfile.SelectedNode = Me.tvProfile.Nodes(0)

        _IsLoadingTreeView = False
        If reSelectItem Then
            SelectTreeItem(Me.tvProfile.Nodes, tvItem)
        End If
        Me.tvProfile.EndUpdate()

        Try
            Me.tvProfile.SelectedNode.EnsureVisible()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Moves the selected assembly by offset rows, for example -1 for up and +1 for down, and then
    ''' saves ranks that match the new order.
    ''' </summary>
    Private Sub MoveSelectedAssembly(ByVal offset As Integer)
        Dim itmMove As ListViewItem
        Dim indMove As Integer

        itmMove = lstDetail.SelectedItems(0)
        indMove = itmMove.Index
        lstDetail.Items.Remove(itmMove)
        ' Moving index 2 with offset -1 removes the item and reinserts it at index 1. The index
        ' plus offset must stay between 0 and the count minus one, measured after the removal.
        lstDetail.Items.Insert(indMove + offset, itmMove)

        ResetAssemblyRanks()
    End Sub

    ''' <summary>
    ''' Clears any sort order and multi-select left by the previous view before loading the details
    ''' for the chosen node type. Recycle-bin tables load the database details.
    ''' </summary>
    Private Sub PopulateDetailList(ByVal tvitem As DBEObjectType)
        ShowHistoryToolbarItems(False)
        lstDetail.ListViewItemSorter = Nothing
        lstDetail.MultiSelect = False

        Select Case tvitem
            Case DBEObjectType.DBEDatabase, DBEObjectType.DBERecycleBinTable
                Load_DatabaseDetails()
            Case DBEObjectType.DBETable
                Load_TableDetails()
            Case DBEObjectType.DBEIndex
                Load_IndexDetails()
            Case DBEObjectType.DBERelationship
                Load_RelationshipDetails()
            Case DBEObjectType.DBEHistory
                Load_HistoryCombos()
                Load_HistoryDetails()
            Case DBEObjectType.DBEFileGroup
                Load_FileGroupDetails()
            Case DBEObjectType.DBEDeploymentItems
                Load_DeploymentDataDetails()
            Case DBEObjectType.DBEFolders
                Load_ViewFolderDetails()
            Case DBEObjectType.DBEViewField
                Load_ViewDetails()
            Case DBEObjectType.DBEViewIndex
                Load_ViewIndexDetails()
            Case DBEObjectType.DBEStoredProcedure
                Load_StoredProceduresDetails()
            Case DBEObjectType.DBEAssembly
                Load_AssembliesDetails()
            Case DBEObjectType.DBEUserDefinedFunction
                Load_UserDefinedFunctionDetails()
            Case DBEObjectType.DBEScript
                Load_ProfileScriptDetails()
            Case DBEObjectType.DBETrigger
                Load_TriggersDetails()
        End Select
    End Sub

    ''' <summary>
    ''' Errors from loading the details or setting up the toolbar are shown in the exception dialog
    ''' and go no further, so a bad node does not break the tree's event handling.
    ''' </summary>
    Private Sub ProcessTreeviewSelection(ByVal tvItem As DBETVItem)
        Try
            lstDetail.ListViewItemSorter = Nothing
            PopulateDetailList(tvItem.Type)
            SetAvailableToolbarButtons()
        Catch ex As Exception
            ZennoRiaApplication.ShowRedExceptionDialog(ex)
        End Try
    End Sub

#Region " Registry Handling "

    ''' <summary>
    ''' Restores the view and search options. Each key is written by SaveRegistry with
    ''' Boolean.ToString, which gives "True" or "False", and Boolean.Parse reads that text back.
    ''' </summary>
    Private Sub ReadRegistry()
        Dim val As String
        val = MyRegistry.ReadString("ViewAutoGenSprocs", "True")
        SetProceduresAutoGenDisplay(Boolean.Parse(val))
        val = MyRegistry.ReadString("ViewSearch", "False")
        cmdSearchArea.Checked = Boolean.Parse(val)

        val = MyRegistry.ReadString("SearchNameAndDescription", "True")
        mi_Search_NameAndDescription.Checked = Boolean.Parse(val)
        val = MyRegistry.ReadString("SearchCodeBody", "True")
        mi_Search_CodeAreas.Checked = Boolean.Parse(val)
        val = MyRegistry.ReadString("IncludeProcedures", "True")
        mi_Search_StoredProcedures.Checked = Boolean.Parse(val)
        val = MyRegistry.ReadString("IncludeFunctions", "True")
        mi_Search_UserDefinedFunctions.Checked = Boolean.Parse(val)
        val = MyRegistry.ReadString("IncludeViews", "True")
        mi_Search_Views.Checked = Boolean.Parse(val)
        val = MyRegistry.ReadString("IncludeScripts", "True")
        mi_Search_Scripts.Checked = Boolean.Parse(val)
    End Sub

    ''' <summary>
    ''' Saves each assembly's rank as its one-based position in the detail list. It looks up each
    ''' row's key, stored in Tag, among all assemblies of _DatabasePK, and rows whose key is not
    ''' found are skipped.
    ''' </summary>
    Private Sub ResetAssemblyRanks()
        Using boAssembly As New DBEAssembliesBO()
            boAssembly.GetAll(_DatabasePK)
            For Each liDbeAssembly As ListViewItem In lstDetail.Items
                If boAssembly.SeekToPrimaryKey(liDbeAssembly.Tag) Then
                    ' The top row gets rank 1 and the row at index 3 gets rank 4.
                    boAssembly.as_Rank = liDbeAssembly.Index + 1
                End If
            Next liDbeAssembly
            boAssembly.Save()
        End Using
    End Sub

    ''' <summary>
    ''' Uses the same key names that ReadRegistry reads, so a renamed key must change in both
    ''' places.
    ''' </summary>
    Private Sub SaveRegistry()
        MyRegistry.WriteValue("ViewAutoGenSprocs", Me.cmdShowAutoGenProcedures.Checked.ToString)
        MyRegistry.WriteValue("ViewSearch", Me.cmdSearchArea.Checked.ToString)

        MyRegistry.WriteValue("SearchNameAndDescription", mi_Search_NameAndDescription.Checked.ToString)
        MyRegistry.WriteValue("SearchCodeBody", mi_Search_CodeAreas.Checked.ToString)
        MyRegistry.WriteValue("IncludeProcedures", mi_Search_StoredProcedures.Checked.ToString)
        MyRegistry.WriteValue("IncludeFunctions", mi_Search_UserDefinedFunctions.Checked.ToString)
        MyRegistry.WriteValue("IncludeViews", mi_Search_Views.Checked.ToString)
        MyRegistry.WriteValue("IncludeScripts", mi_Search_Scripts.Checked.ToString)
    End Sub

#End Region

    ''' <summary>
    ''' Searches the tree depth-first for the node whose item matches on type, primary key, category
    ''' flag, category (without regard to case) and parent key. It expands and selects the match and
    ''' loads its details.
    ''' </summary>
    Private Function SelectTreeItem(ByVal parentNodes As TreeNodeCollection, ByVal item As DBETVItem) As Boolean
        Dim tnItem As TreeNode
        Dim retval As Boolean

        ' LoadTreeView clears this flag before calling here, so returning early only affects calls
        ' made while the tree is still being rebuilt.
        If _IsLoadingTreeView Then
            Return False
        End If

        retval = False

        For Each tnItem In parentNodes
            If CType(tnItem.Tag, DBETVItem).Type = item.Type AndAlso CType(tnItem.Tag, DBETVItem).PrimaryKey = item.PrimaryKey AndAlso CType(tnItem.Tag, DBETVItem).IsCategoryNode = item.IsCategoryNode AndAlso CType(tnItem.Tag, DBETVItem).Category.Equals(item.Category, StringComparison.OrdinalIgnoreCase) AndAlso CType(tnItem.Tag, DBETVItem).ParentPK = item.ParentPK Then
                retval = True
                tnItem.ExpandAll()
                tvProfile.SelectedNode = tnItem
                Exit For
            End If

            ' A node's children are searched only when the node itself did not match, and the
            ' first match found anywhere ends the search.
            If Not retval AndAlso tnItem.Nodes.Count > 0 Then
                retval = SelectTreeItem(tnItem.Nodes, item)
                If retval Then
                    Exit For
                End If
            End If
        Next tnItem
        If retval Then
            ProcessTreeviewSelection(item)
        End If
        Return retval
    End Function

    ''' <summary>
    ''' Enables toolbar groups based on the current object type. The database group is on for every
    ''' type, and table commands are also available under index, relationship, trigger and
    ''' recycle-bin nodes.
    ''' </summary>
    Private Sub SetAvailableToolbarButtons()
        Dim hasDatabase As Boolean = True
        Dim hasTable As Boolean = False
        Dim hasFileGroup As Boolean = False
        Dim hasIndex As Boolean = False
        Dim hasRelationship As Boolean = False
        Dim hasHistory As Boolean = False
        Dim hasDeploymentItems As Boolean = False
        Dim hasView As Boolean = False
        Dim hasProcedure As Boolean = False
        Dim hasFunction As Boolean = False
        Dim hasAssembly As Boolean = False
        Dim hasScript As Boolean = False
        Dim hasTrigger As Boolean = False

        ' The separator before the detail menu's new items is hidden here each time.
        Me.cmi_Detail_NewSep.Visible = False

        Select Case Me._CurrentObjectType
            Case DBEObjectType.DBEDatabase
                hasDatabase = True
                hasTable = True
            Case DBEObjectType.DBETable
                hasDatabase = True
                hasTable = True
            Case DBEObjectType.DBERecycleBinTable
                hasDatabase = True
                hasTable = True
            Case DBEObjectType.DBEIndex, DBEObjectType.DBEViewIndex
                hasDatabase = True
                hasTable = True
                hasIndex = True
            Case DBEObjectType.DBERelationship
                hasDatabase = True
                hasTable = True
                hasRelationship = True
            Case DBEObjectType.DBEHistory
                hasDatabase = True
                hasHistory = True
            Case DBEObjectType.DBEFileGroup
                hasDatabase = True
                hasFileGroup = True
            Case DBEObjectType.DBEDeploymentItems
                hasDatabase = True
                hasDeploymentItems = True
            Case DBEObjectType.DBEFolders
                hasDatabase = True
                hasView = True
            Case DBEObjectType.DBEViewField
                hasDatabase = True
                hasView = True
            Case DBEObjectType.DBEStoredProcedure
                hasDatabase = True
                hasProcedure = True
            Case DBEObjectType.DBEAssembly
                hasDatabase = True
                hasAssembly = True
            Case DBEObjectType.DBEUserDefinedFunction
                hasDatabase = True
                hasFunction = True
            Case DBEObjectType.DBEScript
                hasDatabase = True
                hasScript = True
            Case DBEObjectType.DBETrigger
                hasDatabase = True
                hasTable = True
                hasTrigger = True
        End Select

        Me.tbr_SetDatabase(hasDatabase)
        Me.tbr_SetTable(hasTable)
        Me.tbr_SetIndex(hasIndex)
        Me.tbr_SetRelationship(hasRelationship)
        Me.tbr_SetHistory(hasHistory)
        Me.tbr_SetFileGroup(hasFileGroup)
        Me.tbr_SetDeploymentItems(hasDeploymentItems)
        Me.tbr_SetView(hasView)
        Me.tbr_SetProcedure(hasProcedure)
        Me.tbr_SetAssembly(hasAssembly)
        Me.tbr_SetFunction(hasFunction)
        Me.tbr_SetScript(hasScript)
        Me.tbr_SetTrigger(hasTrigger)

        ' The Ctrl-key flag is reset on each selection change so a modifier state is not carried
        ' over to the next node.
        _CtrlDown = False
    End Sub

End Class
