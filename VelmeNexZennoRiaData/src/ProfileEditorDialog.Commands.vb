' Routes the profile editor's buttons, context-menu items, keyboard and mouse events to the
' dialog's property-editing and delete routines, so this part of the class holds little logic of
' its own. Which routine runs is usually chosen from _CurrentObjectType, the kind of object listed
' in lstDetail, and from the selected lstDetail row, whose Tag is read as that record's primary
' key. Selecting a table or view row caches its key and name in fields that later edit and delete
' commands read, and selection changes, menu openings and requeries recompute which commands are
' available. Handlers that create a new item pass -1 where an edit passes a key. The constructor
' runs without showing the form: it loads the profile, packages it for install and ends the
' process with an exit code.
Imports VelmeNex.ZennoRia
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.Business.ProfileSearchType
Imports VelmeNex.ZennoRia.DBEngine
Imports VelmeNex.ZennoRia.DBEngine.SQL
Imports VelmeNex.ZennoRia.Tools
Imports VelmeNex.ZennoRia.UI
Imports VelmeNex.ZennoRia.UI.Windows.Forms
Imports System.Windows.Forms

Partial Public Class ProfileEditorDialog : Inherits StandardForm

#Region "Fields"

    ' Declarations
    Private _AllowSort As Boolean = True
    Private _CtrlDown As Boolean = False
    Private _CurrentDatabaseName As String = ""
    ''' <summary>
    ''' Starts as None; the double-click, Delete-key, selection, tree and history handlers below
    ''' branch on it.
    ''' </summary>
    Private _CurrentObjectType As DBEObjectType = DBEObjectType.None
    ''' <summary>
    ''' _CurrentTableName and _CurrentViewName are filled from column 1 of the selected lstDetail
    ''' row, and the view name is what the view delete commands pass to DeleteView.
    ''' </summary>
    Private _CurrentTableName As String = ""
    Private _CurrentViewName As String = ""
    Private _DatabasePK As Integer = 0
    Private _IsLoadingTreeView As Object = False
    ''' <summary>
    ''' Starts unsorted on column 0.
    ''' </summary>
    Private _ListViewSorter As New ListViewColumnSorter(SortOrder.None, 0)
    Private _ProfilePK As Integer = 0
    Private _ShowAutoGenProcedures As Boolean = True
    ''' <summary>
    ''' _TablePK and _ViewPK hold the key of the last table or view row selected in lstDetail; they
    ''' are not cleared when the selection empties, so commands that read them act on the last row
    ''' chosen.
    ''' </summary>
    Private _TablePK As Integer = 0
    Private _ViewPK As Integer = 0
    Private nTVSynchronizeMoveUp As Integer = 0
    ''' <summary>
    ''' One-shot request: when above zero, the next AfterRequery of lstDetail selects and scrolls to
    ''' the row whose Tag equals it, then resets it to 0.
    ''' </summary>
    Private _PkToReselectedAfterQuery As Int32 = 0
    Private _TreeViewDatabasePk As Integer = 0

#End Region

    ' Profile page

#Region "Class Initialization"

    ''' <summary>
    ''' Builds the form only as far as packaging needs: after loading the profile record it calls
    ''' PackageProfileForInstall(True) and terminates the whole process with exit code 0 on success
    ''' or -1 on failure, so the dialog is never shown and control never returns to the caller.
    ''' </summary>
    Public Sub New(ByVal ProfilePK As Int32, ByVal buildOnly As Boolean)

        _ProfilePK = ProfilePK

        ' Create goodies that are needed for the design surface.
        InitializeComponent()
        ' The profile record is loaded before packaging, the same load-then-use order
        ' cmdProfileSettings_Click follows.
        DBEProfile.FillByPrimaryKey(_ProfilePK)

        ' Package
        If PackageProfileForInstall(True) = True Then
            ' Environment.Exit ends the process, so nothing after this If, including the Return,
            ' runs.
            Environment.Exit(0)
        Else
            Environment.Exit(-1)
        End If

        Return

    End Sub

#End Region

    Private Sub txtSearchText_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSearchText.KeyUp
        ' KeyData includes modifier keys, so only a bare Enter matches; Shift+Enter or Ctrl+Enter
        ' do not start a search.
        If e.KeyData = Keys.Enter Then
            e.Handled = True
            ExecuteSearch()
        End If
    End Sub

    Private Sub cmdFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFind.Click
        ' Runs the same search as pressing Enter in txtSearchText.
        ExecuteSearch()
    End Sub

    Private Sub lstSearchResults_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lstSearchResults.DoubleClick
        ModifySelectedSearchItem()
    End Sub


    ''' <summary>
    ''' Runs for each search result row: column 1 text is replaced with the display value of the
    ''' result's search type, and the row icon is picked from that type; types not listed in the
    ''' Select Case get no image key set here.
    ''' </summary>
    Private Sub lstSearchResults_RowPopulating(ByVal e As RowPopulatingEventArgs) Handles lstSearchResults.RowPopulating
        ' DirectCast requires every row's business object to be a DatabaseProfileSearchBO; any
        ' other type raises InvalidCastException.
        With DirectCast(e.BusinessObject, DatabaseProfileSearchBO)
            e.Values(1).DisplayValue = Common.GetEnumDisplayValue(.search_Type)
            Select Case .search_Type
                Case ProfileSearchType.Scripts
                    e.ImageKey = "profile_scripts.png"
                Case ProfileSearchType.StoredProcedure
                    e.ImageKey = "scroll.png"
                Case ProfileSearchType.Table
                    e.ImageKey = "node.png"
                Case ProfileSearchType.Procedure
                    e.ImageKey = "table.png"
            End Select
        End With
    End Sub

    Private Sub cmdSyncProceduresToFiles_Click(sender As Object, e As EventArgs) Handles cmdSyncProceduresToFiles.Click
        SyncStoredProceduresToFiles()
    End Sub

    Private Sub lstSearchResults_ListPopulating(ByVal e As ListPopulatingEventArgs) Handles lstSearchResults.ListPopulating
        ' Sets the list's query inputs before it loads: parameter 0 is the current search object
        ' and parameter 1 requests BusinessCloneDataType.All, so the list must expose at least two
        ' parameters.
        e.Parameters(0).Value = DatabaseProfileSearch
        e.Parameters(1).Value = BusinessCloneDataType.All
    End Sub

    Private Sub cmdSearchArea_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSearchArea.CheckedChanged
        ' CheckedChanged fires on both checking and unchecking, and this switches to the search
        ' area either way.
        SetToolArea(ToolAreaType.SearchArea)
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub cmdAddScript_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddScript.Click
        ' Calling ShowScriptProperties with no argument is the new-script path; the edit handler
        ' passes the selected row's Tag instead.
        ShowScriptProperties()
    End Sub

    Private Sub cmdDeleteScript_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteScript.Click
        DeleteProfileScript()
    End Sub

    Private Sub cmi_Detail_NewScript_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Detail_NewScript.Click
        ShowScriptProperties()
    End Sub

    Private Sub cmi_Detail_EditScript_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Detail_EditScript.Click
        ' Edit handlers like this read SelectedItems(0), so they need at least one selected row in
        ' lstDetail; with none the indexer throws, and CInt requires the Tag to hold a numeric
        ' key.
        ShowScriptProperties(CInt(lstDetail.SelectedItems(0).Tag))
    End Sub

    Private Sub cmi_Detail_DeleteScript_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Detail_DeleteScript.Click
        DeleteProfileScript()
    End Sub

    Private Sub cmi_Profile_AddScript_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Profile_AddScript.Click
        ShowScriptProperties()
    End Sub

#Region "Assemblies"

    Private Sub cmi_Profile_NewAssembly_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Profile_NewAssembly.Click
        ' -1 asks for a new assembly instead of an existing key, the convention the other
        ' key-taking New handlers here also follow.
        ShowAssemblyProperties(-1)
    End Sub

    Private Sub cmi_Detail_NewAssembly_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Detail_NewAssembly.Click
        ShowAssemblyProperties(-1)
    End Sub

    Private Sub cmi_Detail_EditAssembly_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Detail_EditAssembly.Click
        ShowAssemblyProperties(CInt(lstDetail.SelectedItems(0).Tag))
    End Sub

    Private Sub cmi_Detail_DeleteAssembly_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Detail_DeleteAssembly.Click
        DeleteAssembly()
    End Sub

#End Region

#Region "Procedures"

    Private Sub cmi_Detail_ShowAutoGenProcedures_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Detail_ShowAutoGenProcedures.Click
        ' Passes the menu item's current Checked state as the show flag for generated procedures.
        SetProceduresAutoGenDisplay(cmi_Detail_ShowAutoGenProcedures.Checked)
    End Sub

    Private Sub cmi_Profile_NewProcedure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Profile_NewProcedure.Click
        ShowProcedureProperties(-1)
    End Sub

    Private Sub cmi_Detail_NewProcedure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Detail_NewProcedure.Click
        ShowProcedureProperties(-1)
    End Sub

    Private Sub cmi_Detail_EditProcedure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Detail_EditProcedure.Click
        ' Edits the selected procedure by its Tag key; needs a selected row like the other Edit
        ' handlers.
        ShowProcedureProperties(CInt(lstDetail.SelectedItems(0).Tag))
    End Sub

    Private Sub cmi_Detail_DeleteProcedure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Detail_DeleteProcedure.Click
        DeleteSelectedItem()
    End Sub

#End Region

#Region "Table"

    Private Sub cmi_Detail_NewTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Detail_NewTable.Click
        ShowTableProperties(-1)
    End Sub

    Private Sub cmi_Detail_NewIndex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Detail_NewIndex.Click
        ShowIndexProperties(-1)
    End Sub

    Private Sub cmi_Detail_DeleteTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Detail_DeleteTable.Click
        DeleteSelectedTables()
    End Sub

    Private Sub cmi_Detail_TableProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Detail_TableProperties.Click
        ShowTableProperties(CInt(lstDetail.SelectedItems(0).Tag))
    End Sub

#End Region

#Region "Deployment Data"

    Private Sub cmi_Detail_NewFileGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Detail_NewFileGroup.Click
        ShowFileGroupProperties(-1)
    End Sub

    Private Sub cmi_Detail_NewView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Detail_NewView.Click
        ShowViewProperties(-1)
    End Sub

    Private Sub cmi_Detail_NewDeploymentPackage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Detail_NewDeploymentPackage.Click
        ShowDeploymentPackageProperties(-1)
    End Sub

    Private Sub cmi_Detail_NewRelationship_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Detail_NewRelationship.Click
        ShowRelationshipProperties(-1)
    End Sub

#End Region

#Region "View"

    Private Sub cmi_Profile_NewView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Profile_NewView.Click
        ShowViewProperties(-1)
    End Sub

    Private Sub cmi_Profile_EditView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Profile_EditView.Click
        ' Uses the view cached by lstDetail_SelectedIndexChanged rather than reading the list, so
        ' it acts on the last View row selected.
        ShowViewProperties(_ViewPK)
    End Sub

    Private Sub cmi_Profile_DeleteView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Profile_DeleteView.Click
        ' Name and key both come from the cached fields set when a View row was selected.
        DeleteView(_CurrentViewName, _ViewPK)
    End Sub

#End Region

#Region "Table"

    Private Sub cmi_Profile_DeleteTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Profile_DeleteTable.Click
        DeleteSelectedItem()
    End Sub


#End Region

#Region "Table"

    Private Sub cmi_Profile_EditTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Profile_EditTable.Click
        ' Edits the table last selected in a table list, through the cached _TablePK.
        ShowTableProperties(_TablePK)
    End Sub

    Private Sub mi_Profile_AddTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ShowTableProperties(-1)
    End Sub

    Private Sub cmi_Profile_AddTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Profile_AddTable.Click
        ShowTableProperties(-1)
    End Sub

#End Region

#Region "Database"

    Private Sub cmi_Profile_DeleteDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Profile_DeleteDatabase.Click
        DeleteSelectedItem()
    End Sub

    Private Sub cmi_Profile_EditDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Profile_EditDatabase.Click
        ShowDatabaseProperties(_DatabasePK)
    End Sub

    Private Sub mi_Profile_AddDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ShowDatabaseProperties(-1)
    End Sub

    Private Sub cmi_Profile_AddDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Profile_AddDatabase.Click
        ShowDatabaseProperties(-1)
    End Sub

    Private Sub mi_Profile_ImportDatabase_Click(sender As System.Object, e As EventArgs)

        ImportDatabase()

    End Sub

    Private Sub mi_Profile_Localization_Click(sender As System.Object, e As EventArgs)

        ImportMessagingTables()

    End Sub

#End Region 'Database

    Private Sub cmi_Detail_DeleteView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Detail_DeleteView.Click
        ' Column 1 of the row holds the view name and Tag its key; both come from the selected row
        ' itself, not from the cached _ViewPK.
        DeleteView(lstDetail.SelectedItems.Item(0).SubItems(1).Text, CInt(lstDetail.SelectedItems.Item(0).Tag))
    End Sub

    Private Sub cmdNewAssembly_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewAssembly.Click
        ShowAssemblyProperties(-1)
    End Sub

    Private Sub cmdDeleteAssembly_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteAssembly.Click
        DeleteAssembly()
    End Sub

    Private Sub cmdPackageForInstall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPackageForInstall.Click
        ' Passes False, in contrast with the True the constructor passes before ending the
        ' process; the returned Boolean is ignored here.
        PackageProfileForInstall(False)
    End Sub

    Private Sub cmdDeleteFileGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteFileGroup.Click
        DeleteSelectedItem()
    End Sub

    Private Sub cmdModifyTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModifyTable.Click
        ' -1 as the second argument opens the structure dialog with no field key, unlike a
        ' double-click on a TableField row, which passes the field's key.
        ShowTableStructureDialog(_TablePK, -1)
    End Sub

    Private Sub cmdDeleteTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteTable.Click
        ' The same DeleteTable(False, False) call the Delete key makes in table lists.
        DeleteTable(False, False)
    End Sub

    Private Sub cmdAddTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddTable.Click
        ShowTableProperties(-1)
    End Sub

    Private Sub cmdDeleteDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteDatabase.Click
        DeleteSelectedItem()
    End Sub

    Private Sub cmdEditDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditDatabase.Click
        ShowDatabaseProperties(_DatabasePK)
    End Sub

    Private Sub cmdProfileSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProfileSettings.Click
        ' Order matters: the profile is reloaded after the settings dialog so that SetFormHeader
        ' reads the edited values rather than the ones loaded earlier.
        DatabaseMain.ShowProfilePropertiesDialog(_ProfilePK)
        DBEProfile.FillByPrimaryKey(_ProfilePK)
        SetFormHeader()
    End Sub

    Private Sub cmdAddDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddDatabase.Click
        ShowDatabaseProperties(-1)
    End Sub

    Private Sub cmdAddIndex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddIndex.Click
        ShowIndexProperties(-1)
    End Sub

    Private Sub cmdNewProcedure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewProcedure.Click
        ShowProcedureProperties(-1)
    End Sub

    Private Sub cmdDeleteProcedure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteProcedure.Click
        DeleteStoredProcedure()
    End Sub

    Private Sub cmdShowAutoGenProcedures_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShowAutoGenProcedures.Click
        SetProceduresAutoGenDisplay(cmdShowAutoGenProcedures.Checked)
    End Sub

#Region "Trigger"

    Private Sub cmi_Detail_DeleteTrigger_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Detail_DeleteTrigger.Click
        ' Passes the trigger name from column 1 and its key from Tag; requires a selected row.
        DeleteTrigger(lstDetail.SelectedItems.Item(0).SubItems(1).Text, CInt(lstDetail.SelectedItems.Item(0).Tag))
    End Sub

    Private Sub cmi_Detail_EditTrigger_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Detail_EditTrigger.Click
        ShowTriggerProperties(CInt(lstDetail.SelectedItems.Item(0).Tag))
    End Sub

    Private Sub cmi_Detail_NewTrigger_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Detail_NewTrigger.Click
        ShowTriggerProperties(-1)
    End Sub

    Private Sub cmi_Profile_NewTrigger_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Profile_NewTrigger.Click
        ShowTriggerProperties(-1)
    End Sub

#End Region

    Private Sub cmsListDetail_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmsListDetail.Opening
        ' Recomputes available commands from the current state just before the menu shows; the
        ' opening is never cancelled.
        Me.SetAvailableToolbarButtons()
    End Sub

#Region "Table"

    Private Sub cmi_Detail_ModifyTable_NoHistory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Detail_ModifyTable_NoHistory.Click
        ' Defaults of object key 0 and record key -1 are what ShowTableStructureDialog receives
        ' when the current type is neither a field list nor a table list.
        Dim nObjectPk As Integer = 0
        Dim nRecordPk As Integer = -1
        ' In a field list the table is the cached one and the selected field becomes the record:
        ' with _TablePK 12 and a selected field tagged 7 the call is ShowTableStructureDialog(12,
        ' 7), and with no field selected it is (12, -1).
        If (Me._CurrentObjectType = DBEObjectType.TableField) Then
            nObjectPk = Me._TablePK
            If Me.lstDetail.SelectedItems.Count > 0 Then
                nRecordPk = CInt(Me.lstDetail.SelectedItems(0).Tag)
            End If
        ElseIf (Me._CurrentObjectType = DBEObjectType.Database) OrElse (Me._CurrentObjectType = DBEObjectType.TemporaryTable) Then
            ' In a table list the selected row itself is the table, so its Tag becomes the object
            ' key and no field is chosen; this branch needs a selected row.
            nObjectPk = CInt(Me.lstDetail.SelectedItems(0).Tag)
        End If
        ' The shared flag is raised only around the dialog so edits made in it skip history
        ' records, and it is lowered again right afterwards so later edits record history.
        DBEHistoryBO.IgnoreHistoryRecordCreation = True
        ShowTableStructureDialog(nObjectPk, nRecordPk)
        DBEHistoryBO.IgnoreHistoryRecordCreation = False
    End Sub

#End Region


#Region "Function"

    Private Sub cmdNewFunction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewFunction.Click
        ShowFunctionProperties(-1)
    End Sub

    Private Sub cmdDeleteFunction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteFunction.Click
        DeleteUserDefinedFunction()
    End Sub

    Private Sub cmi_Detail_DeleteFunction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Detail_DeleteFunction.Click
        DeleteUserDefinedFunction()
    End Sub

    Private Sub cmi_Detail_EditFunction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Detail_EditFunction.Click
        ShowFunctionProperties(CInt(lstDetail.SelectedItems.Item(0).Tag))
    End Sub


    Private Sub cmi_Detail_NewFunction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Detail_NewFunction.Click
        ShowFunctionProperties(-1)
    End Sub
    Private Sub cmi_Profile_NewFunction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Profile_NewFunction.Click
        ShowFunctionProperties(-1)
    End Sub

#End Region

    Private Sub lstDetail_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstDetail.DoubleClick
        ' Nothing happens without a selection; otherwise the current object type picks which
        ' editor opens.
        Dim bSelected As Boolean = lstDetail.SelectedItems.Count > 0
        If bSelected Then
            Select Case _CurrentObjectType
                Case DBEObjectType.Database, DBEObjectType.TemporaryTable
                    ' Uses _TablePK, which lstDetail_SelectedIndexChanged set from this same row
                    ' when it was selected.
                    ShowTableStructureDialog(_TablePK, -1)
                Case DBEObjectType.DeploymentPackage
                    ShowDeploymentPackageProperties(CInt(lstDetail.SelectedItems(0).Tag))
                Case DBEObjectType.FileGroup
                    ShowFileGroupProperties(CInt(lstDetail.SelectedItems(0).Tag))
                Case DBEObjectType.Index
                    ShowIndexProperties(CInt(lstDetail.SelectedItems(0).Tag))
                Case DBEObjectType.Relationship
                    ' Rows drawn with the gray branch icon open no dialog; the icon name is
                    ' compared without regard to case.
                    If lstDetail.SelectedItems(0).ImageKey.Equals("branch_gray.png", StringComparison.OrdinalIgnoreCase) Then
                        Return
                    Else
                        ShowRelationshipProperties(CInt(lstDetail.SelectedItems(0).Tag))
                    End If
                Case DBEObjectType.TableField
                    ShowTableStructureDialog(_TablePK, CInt(lstDetail.SelectedItems(0).Tag))
                Case DBEObjectType.ViewColumn
                    ' A view column row opens its parent view, the one cached in _ViewPK, rather
                    ' than the column itself.
                    ShowViewProperties(_ViewPK)
                Case DBEObjectType.View
                    ShowViewProperties(CInt(lstDetail.SelectedItems(0).Tag))
                Case DBEObjectType.Procedure
                    ShowProcedureProperties(CInt(lstDetail.SelectedItems(0).Tag))
                Case DBEObjectType.ProcedureParameter
                    ' Procedure parameter rows open the index properties dialog with the
                    ' parameter's key.
                    ShowIndexProperties(CInt(lstDetail.SelectedItems(0).Tag))
                Case DBEObjectType.Assembly
                    ShowAssemblyProperties(CInt(lstDetail.SelectedItems(0).Tag))
                Case DBEObjectType.UserDefinedFunction
                    ShowFunctionProperties(CInt(lstDetail.SelectedItems(0).Tag))
                Case DBEObjectType.ProfileScript
                    ShowScriptProperties(CInt(lstDetail.SelectedItems(0).Tag))
                Case DBEObjectType.Trigger
                    ShowTriggerProperties(CInt(lstDetail.SelectedItems(0).Tag))
            End Select
        End If
    End Sub

    Private Sub lstDetail_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstDetail.KeyUp
        ' Each case checks bSelected itself because Delete can be pressed with nothing selected;
        ' types not listed, such as triggers, scripts and table fields, ignore the key here.
        Dim bSelected As Boolean = lstDetail.SelectedItems.Count > 0
        If e.KeyCode = Keys.Delete Then
            Select Case _CurrentObjectType
                Case DBEObjectType.Database, DBEObjectType.TemporaryTable
                    If bSelected Then DeleteTable(False, False)
                Case DBEObjectType.View
                    ' Uses the cached view name and key, which SelectedIndexChanged keeps in step
                    ' with the selected View row.
                    If bSelected Then DeleteView(_CurrentViewName, _ViewPK)
                Case DBEObjectType.FileGroup
                    If bSelected Then DeleteFileGroup()
                Case DBEObjectType.Index
                    ' Index deletion takes the name from column 1 and the key from Tag; procedure
                    ' parameters below use the same DeleteIndex call.
                    If bSelected Then DeleteIndex(lstDetail.SelectedItems.Item(0).SubItems(1).Text, CInt(lstDetail.SelectedItems.Item(0).Tag))
                Case DBEObjectType.Relationship
                    If bSelected Then DeleteRelationship(lstDetail.SelectedItems.Item(0).SubItems(1).Text, CInt(lstDetail.SelectedItems.Item(0).Tag))
                Case DBEObjectType.HistoryFilter
                    If bSelected Then DeleteHistory()
                Case DBEObjectType.DeploymentPackage
                    If bSelected Then DeleteDeploymentData()
                Case DBEObjectType.Procedure
                    If bSelected Then DeleteStoredProcedure()
                Case DBEObjectType.ProcedureParameter
                    If bSelected Then DeleteIndex(lstDetail.SelectedItems.Item(0).SubItems(1).Text, CInt(lstDetail.SelectedItems.Item(0).Tag))
                Case DBEObjectType.Assembly
                    If bSelected Then DeleteAssembly()
                Case DBEObjectType.UserDefinedFunction
                    If bSelected Then DeleteUserDefinedFunction()
            End Select
        End If
    End Sub

    Private Sub cmdDeleteView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteView.Click
        DeleteView(_CurrentViewName, _ViewPK)
    End Sub

    Private Sub cmi_Detail_EditView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Detail_EditView.Click
        ShowViewProperties(CInt(lstDetail.SelectedItems(0).Tag))
    End Sub

    Private Sub cmdNewView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewView.Click
        ShowViewProperties(-1)
    End Sub

    Private Sub lstDetail_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lstDetail.ColumnClick
        ' The sorter is given the clicked column with SortOrder.None and reapplied, so the list is
        ' sorted again on every header click.
        _ListSorter.SetSort(SortOrder.None, e.Column)
        lstDetail.ListViewItemSorter = _ListSorter
        lstDetail.Sort()
    End Sub

    Private Sub lstDetail_AfterRequery() Handles lstDetail.AfterRequery
        SetAvailableToolbarButtons()
        ' A new sorter after each requery resets the sort state to column 0 with SortOrder.None,
        ' dropping any column chosen before.
        _ListSorter = New ListViewColumnSorter(SortOrder.None, 0)
        lstDetail.ListViewItemSorter = _ListSorter
        ' n0 formats with group separators and no decimals, e.g. 1234 rows show as Items: 1,234
        ' under an English culture.
        lblItemCount.Text = "Items: " & lstDetail.Items.Count.ToString("n0")
        ' Keys of zero or less mean nothing to reselect; the first row whose Tag matches is
        ' selected and scrolled into view, and the loop stops there.
        If _PkToReselectedAfterQuery > 0 Then
            For Each lvi As System.Windows.Forms.ListViewItem In lstDetail.Items
                If CInt(lvi.Tag) = _PkToReselectedAfterQuery Then
                    lvi.Selected = True
                    lstDetail.EnsureVisible(lstDetail.Items.IndexOf(lvi))
                    Exit For
                End If
            Next
        End If
        ' Cleared whether or not a row matched, so a reselect request applies to one requery only.
        _PkToReselectedAfterQuery = 0
    End Sub

    Private Sub lstDetail_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstDetail.SelectedIndexChanged
        Dim bSelected As Boolean = lstDetail.SelectedItems.Count > 0
        ' Only table and view lists cache their selection; for other types, and when the selection
        ' empties, the cached fields keep their previous values.
        Select Case _CurrentObjectType
            Case DBEObjectType.Database, DBEObjectType.TemporaryTable
                If bSelected Then
                    _TablePK = CInt(lstDetail.SelectedItems(0).Tag)
                    ' Column 1 is read as the object name, so table and view rows need at least
                    ' two columns.
                    _CurrentTableName = lstDetail.SelectedItems(0).SubItems.Item(1).Text
                End If
            Case DBEObjectType.View
                If bSelected Then
                    _ViewPK = CInt(lstDetail.SelectedItems(0).Tag)
                    _CurrentViewName = lstDetail.SelectedItems(0).SubItems.Item(1).Text
                End If

        End Select
        ' Runs for every object type, including when the selection becomes empty.
        SetAvailableToolbarButtons()
    End Sub

    Private Sub tvProfile_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tvProfile.KeyUp
        If e.KeyCode = Keys.Delete Then
            ' Delete in the tree applies only when a database, a table's fields or a view's
            ' columns are current, and focus is put back on the tree after the delete.
            Select Case _CurrentObjectType
                Case DBEObjectType.Database, DBEObjectType.TableField, DBEObjectType.ViewColumn
                    DeleteSelectedItem()
                    tvProfile.Focus()
            End Select
        End If
    End Sub

    Private Sub tvProfile_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvProfile.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            ' Right-click makes the node under the pointer the selected one; over empty space
            ' GetNodeAt returns Nothing, which clears the selection.
            tvProfile.SelectedNode = tvProfile.GetNodeAt(e.X, e.Y)
        End If
    End Sub

    Private Sub cboHistoryObjectType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboHistoryObjectType.SelectedIndexChanged
        ' SelectedIndex is -1 when the combo is cleared, which skips the reload; history is
        ' reloaded only while the history filter is the current object type.
        If cboHistoryObjectType.SelectedIndex >= 0 Then
            If _CurrentObjectType = DBEObjectType.HistoryFilter Then
                Load_HistoryDetails()
            End If
        End If
    End Sub

    Private Sub cboHistoryFilterStatus_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboHistoryFilterStatus.SelectedIndexChanged
        ' Same guard as the object type combo, so a change in either filter reloads history only
        ' while the history filter is current.
        If cboHistoryFilterStatus.SelectedIndex >= 0 Then
            If _CurrentObjectType = DBEObjectType.HistoryFilter Then
                Load_HistoryDetails()
            End If
        End If
    End Sub

End Class
