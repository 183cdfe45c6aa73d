' Sets the visibility and enabled state of toolbar buttons and context-menu entries for whichever
' kind of object the detail list shows. Each tbr_Set method is driven by its EnableItems flag, by
' _CurrentObjectType and by how many rows of lstDetail are selected. Several of these methods
' write to the same items, such as cmi_Detail_CopyTableTo and cmi_Detail_NewSep, and none of them
' ever hides cmi_Detail_NewSep, so the final state depends on which methods the caller runs and in
' what order. The file also clears the history log after the user confirms, and it copies
' functions into a chosen database, renaming each copy on a name clash and saving all copies
' together at the end.
Imports System.Collections.Specialized
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.DBEngine.SQL
Imports VelmeNex.ZennoRia.Messaging

Partial Public Class ProfileEditorDialog
    Inherits VelmeNex.ZennoRia.UI.Windows.Forms.StandardForm

#Region "Private Variables"

#End Region

#Region "Toolbar Management"

    ''' <summary>
    ''' Visibility simply follows EnableItems, while the enabled state also depends on whether the
    ''' current object type is Udf or View and on whether a row is selected.
    ''' </summary>
    Private Sub tbr_SetView(ByVal EnableItems As Boolean)
        Dim RC As Boolean = lstDetail.SelectedItems.Count > 0
        Dim MC As Boolean = False

        cmi_Detail_EditView.Visible = EnableItems
        cmi_Detail_DeleteView.Visible = EnableItems
        cmi_Detail_NewView.Visible = EnableItems

        ' The shared copy entry is changed only for Udf or View, so for any other type it keeps
        ' whatever another tbr_Set method left on it.
        If _CurrentObjectType = DBEObjectType.Udf _
            OrElse _CurrentObjectType = DBEObjectType.View Then
            cmi_Detail_CopyTableTo.Visible = EnableItems
        End If

        sepView.Visible = EnableItems
        cmdNewView.Visible = EnableItems
        cmdDeleteView.Visible = EnableItems

        If EnableItems Then
            cmi_Detail_NewSep.Visible = True
        End If

        cmdNewView.Enabled = EnableItems
        ' For View, delete needs both EnableItems and at least one selected row; every other type
        ' gets False here, and Udf is then overridden by the next statement.
        cmdDeleteView.Enabled = IIf(_CurrentObjectType = DBEObjectType.View, IIf(EnableItems = False, False, RC), False)

        ' For Udf, delete follows EnableItems alone, whether or not a row is selected: with
        ' EnableItems True and nothing selected, Udf gives True while View gives False.
        cmdDeleteView.Enabled = IIf(_CurrentObjectType = DBEObjectType.Udf, EnableItems, cmdDeleteView.Enabled)

        ' MC can only become True for View with a selection, so for Udf the detail edit and delete
        ' entries stay disabled even when rows are selected.
        If _CurrentObjectType = DBEObjectType.View Then
            If lstDetail.SelectedItems.Count > 0 Then MC = True
        End If


        cmi_Detail_EditView.Enabled = MC
        cmi_Detail_DeleteView.Enabled = MC

        If _CurrentObjectType = DBEObjectType.Udf _
            OrElse _CurrentObjectType = DBEObjectType.View Then
            cmi_Detail_CopyTableTo.Enabled = MC
        End If

        cmi_Profile_NewView.Enabled = EnableItems
        ' Profile edit, delete and copy are enabled only for Udf; for View they are always False,
        ' whatever EnableItems is.
        cmi_Profile_EditView.Enabled = IIf(_CurrentObjectType = DBEObjectType.Udf, EnableItems, False)
        cmi_Profile_DeleteView.Enabled = cmi_Profile_EditView.Enabled

        If _CurrentObjectType = DBEObjectType.Udf _
            OrElse _CurrentObjectType = DBEObjectType.View Then
            cmi_Profile_CopyTableTo.Enabled = cmi_Profile_EditView.Enabled
        End If
    End Sub

    ''' <summary>
    ''' Works like the other per-type methods, except that the shared copy entry is set only when
    ''' the current type is UserDefinedFunction.
    ''' </summary>
    Private Sub tbr_SetFunction(ByVal EnableItems As Boolean)
        Dim RC As Boolean = lstDetail.SelectedItems.Count > 0

        cmi_Detail_NewFunction.Visible = EnableItems
        cmi_Detail_EditFunction.Visible = EnableItems
        cmi_Detail_DeleteFunction.Visible = EnableItems

        ' The shared copy entry is changed here only for functions.
        If _CurrentObjectType = DBEObjectType.UserDefinedFunction Then
            cmi_Detail_CopyTableTo.Visible = EnableItems
            ' IIf(EnableItems = False, False, RC) is the same as EnableItems AndAlso RC; the same
            ' pattern appears throughout this file.
            cmi_Detail_CopyTableTo.Enabled = IIf(EnableItems = False, False, RC)
        End If

        sepFunctions.Visible = EnableItems
        cmdNewFunction.Visible = EnableItems
        cmdDeleteFunction.Visible = EnableItems

        If EnableItems Then
            cmi_Detail_NewSep.Visible = True
        End If

        cmi_Detail_EditFunction.Enabled = IIf(EnableItems = False, False, RC)
        cmi_Detail_DeleteFunction.Enabled = IIf(EnableItems = False, False, RC)
        cmdNewFunction.Enabled = EnableItems
        cmdDeleteFunction.Enabled = IIf(EnableItems = False, False, RC)
        cmi_Profile_NewFunction.Enabled = EnableItems

    End Sub

    ''' <summary>
    ''' Set-default is disabled first and enabled again only when the first selected file group is
    ''' not already the database default.
    ''' </summary>
    Private Sub tbr_SetFileGroup(ByVal EnableItems As Boolean)
        Dim FC As Boolean = lstDetail.SelectedItems.Count > 0
        Dim DefaultFileGroupPK As Integer

        cmi_Detail_EditFileGroup.Visible = EnableItems
        cmi_Detail_DeleteFileGroup.Visible = EnableItems
        cmi_Detail_SetDefaultFileGroup.Visible = EnableItems
        cmi_Detail_NewFileGroup.Visible = EnableItems
        sepFileGroup.Visible = EnableItems
        cmdAddFileGroup.Visible = EnableItems
        cmdDeleteFileGroup.Visible = EnableItems

        If EnableItems Then
            cmi_Detail_NewSep.Visible = True
        End If

        cmdAddFileGroup.Enabled = EnableItems
        cmdDeleteFileGroup.Enabled = IIf(EnableItems = False, False, FC)
        cmi_Profile_AddFileGroup.Enabled = EnableItems
        cmi_Detail_EditFileGroup.Enabled = IIf(EnableItems = False, False, FC)
        cmi_Detail_DeleteFileGroup.Enabled = IIf(EnableItems = False, False, FC)
        cmi_Detail_SetDefaultFileGroup.Enabled = False

        If EnableItems Then
            If FC Then
                ' Queries the default file group for _DatabasePK on every refresh, but only when
                ' items are enabled and something is selected.
                DefaultFileGroupPK = DBEFileGroups.GetDefaultFileGroup(_DatabasePK)

                ' Only the first selected item's Tag, taken as a file group key, is compared: with
                ' a default of 3, a selected tag of 5 enables the entry and a tag of 3 leaves it
                ' disabled.
                If DefaultFileGroupPK <> CInt(lstDetail.SelectedItems(0).Tag) Then
                    cmi_Detail_SetDefaultFileGroup.Enabled = True
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Unlike the other sections, history never shows cmi_Detail_NewSep; clearing is enabled with
    ''' EnableItems even when nothing is selected.
    ''' </summary>
    Private Sub tbr_SetHistory(ByVal EnableItems As Boolean)
        Dim RC As Boolean = lstDetail.SelectedItems.Count > 0

        cmi_Detail_ClearHistory.Visible = EnableItems
        cmi_Detail_DeleteHistoryItems.Visible = EnableItems
        sepHistory.Visible = EnableItems
        cmdDeleteHistoryItem.Visible = EnableItems
        cmdClearHistory.Visible = EnableItems

        cmdClearHistory.Enabled = EnableItems
        cmdDeleteHistoryItem.Enabled = IIf(EnableItems = False, False, RC)
        cmi_Detail_ClearHistory.Enabled = EnableItems
        cmi_Detail_DeleteHistoryItems.Enabled = IIf(EnableItems = False, False, RC)
    End Sub

    ''' <summary>
    ''' The package wizard follows EnableItems alone, while deleting and editing a package also need
    ''' a selected row.
    ''' </summary>
    Private Sub tbr_SetDeploymentItems(ByVal EnableItems As Boolean)
        Dim RC As Boolean = lstDetail.SelectedItems.Count > 0

        cmi_Detail_EditDeploymentPackage.Visible = EnableItems
        cmi_Detail_DeleteDeploymentPackage.Visible = EnableItems
        cmi_Detail_NewDeploymentPackage.Visible = EnableItems
        sepDeployment.Visible = EnableItems
        cmdAddDeploymentPackage.Visible = EnableItems
        cmdDeleteDeploymentPackage.Visible = EnableItems

        cmdPackageWizard.Visible = EnableItems

        If EnableItems Then
            cmi_Detail_NewSep.Visible = True
        End If

        cmdPackageWizard.Enabled = EnableItems
        cmdAddDeploymentPackage.Enabled = EnableItems
        cmdDeleteDeploymentPackage.Enabled = IIf(EnableItems = False, False, RC)
        cmi_Profile_AddDeploymentPackage.Enabled = EnableItems
        cmi_Profile_DeploymentPackageWizard.Enabled = EnableItems
        cmi_Detail_EditDeploymentPackage.Enabled = IIf(EnableItems = False, False, RC)
        cmi_Detail_DeleteDeploymentPackage.Enabled = IIf(EnableItems = False, False, RC)

    End Sub

    ''' <summary>
    ''' New relationship needs only EnableItems; edit and delete also need a selection that passes
    ''' the image-key check below.
    ''' </summary>
    Private Sub tbr_SetRelationship(ByVal EnableItems As Boolean)
        Dim RC As Boolean = lstDetail.SelectedItems.Count > 0

        cmi_Detail_EditRelationship.Visible = EnableItems
        cmi_Detail_DeleteRelationship.Visible = EnableItems
        cmi_Detail_NewRelationship.Visible = EnableItems
        sepRelationship.Visible = EnableItems

        cmdNewRelationship.Visible = EnableItems
        cmdDeleteRelationship.Visible = EnableItems
        If EnableItems Then
            cmi_Detail_NewSep.Visible = True
        End If

        If RC Then
            ' A first selected item drawn with branch_gray.png (matched case-insensitively) counts
            ' as no selection, so edit and delete stay disabled for it.
            If lstDetail.SelectedItems(0).ImageKey.Equals("branch_gray.png", StringComparison.OrdinalIgnoreCase) Then RC = False
        End If
        cmdNewRelationship.Enabled = EnableItems
        cmdDeleteRelationship.Enabled = IIf(EnableItems = False, False, RC)
        cmi_Profile_NewRelationship.Enabled = EnableItems
        cmi_Detail_EditRelationship.Enabled = IIf(EnableItems = False, False, RC)
        cmi_Detail_DeleteRelationship.Enabled = IIf(EnableItems = False, False, RC)
    End Sub

    ''' <summary>
    ''' Add follows EnableItems; edit and delete also need at least one selected row.
    ''' </summary>
    Private Sub tbr_SetIndex(ByVal EnableItems As Boolean)
        Dim RC As Boolean = lstDetail.SelectedItems.Count > 0

        cmi_Detail_EditIndex.Visible = EnableItems
        cmi_Detail_DeleteIndex.Visible = EnableItems
        cmi_Detail_NewIndex.Visible = EnableItems
        sepIndex.Visible = EnableItems
        cmdAddIndex.Visible = EnableItems
        cmdDeleteIndex.Visible = EnableItems

        If EnableItems Then
            cmi_Detail_NewSep.Visible = True
        End If

        cmdAddIndex.Enabled = EnableItems
        cmdDeleteIndex.Enabled = IIf(EnableItems = False, False, RC)
        cmi_Profile_NewIndex.Enabled = EnableItems
        cmi_Detail_EditIndex.Enabled = IIf(EnableItems = False, False, RC)
        cmi_Detail_DeleteIndex.Enabled = IIf(EnableItems = False, False, RC)
    End Sub

    ''' <summary>
    ''' Add follows EnableItems; edit and delete also need at least one selected row.
    ''' </summary>
    Private Sub tbr_SetTrigger(ByVal EnableItems As Boolean)
        Dim RC As Boolean = lstDetail.SelectedItems.Count > 0

        cmi_Detail_EditTrigger.Visible = EnableItems
        cmi_Detail_DeleteTrigger.Visible = EnableItems
        cmi_Detail_NewTrigger.Visible = EnableItems
        sepTrigger.Visible = EnableItems
        cmdTriggerAdd.Visible = EnableItems
        cmdTriggerDelete.Visible = EnableItems

        If EnableItems Then
            cmi_Detail_NewSep.Visible = True
        End If

        cmdTriggerAdd.Enabled = EnableItems
        cmdTriggerDelete.Enabled = IIf(EnableItems = False, False, RC)
        cmi_Profile_NewTrigger.Enabled = EnableItems
        cmi_Detail_EditTrigger.Enabled = IIf(EnableItems = False, False, RC)
        cmi_Detail_DeleteTrigger.Enabled = IIf(EnableItems = False, False, RC)
    End Sub

    Private Sub tbr_SetTable(ByVal EnableItems As Boolean)
        Dim cmdModifyEnabled As Boolean = False
        ' MC means any rows are selected and MI means exactly one, because the Database and
        ' History cases below treat single-row and multi-row actions differently.
        Dim MC As Boolean = lstDetail.SelectedItems.Count > 0
        Dim MI As Boolean = lstDetail.SelectedItems.Count = 1

        cmdAddTable.Enabled = EnableItems
        ' Toolbar delete, modify and the profile table entries start out enabled only when the
        ' current type is Table, and only if EnableItems is set.
        cmdDeleteTable.Enabled = IIf(_CurrentObjectType = DBEObjectType.Table, EnableItems, False)
        cmdModifyTable.Enabled = cmdDeleteTable.Enabled

        sepTable.Visible = EnableItems
        cmdModifyTable.Visible = EnableItems
        cmdAddTable.Visible = EnableItems
        cmdDeleteTable.Visible = EnableItems

        cmi_Profile_AddTable.Enabled = EnableItems
        cmi_Profile_EditTable.Enabled = cmdDeleteTable.Enabled
        cmi_Profile_DeleteTable.Enabled = cmdDeleteTable.Enabled
        cmi_Profile_ModifyStructure.Enabled = cmdDeleteTable.Enabled
        cmi_Profile_CopyTableTo.Enabled = cmdDeleteTable.Enabled

        ' All detail table entries are hidden first; only the Database and History branch makes
        ' them visible again.
        cmi_Detail_NewTable.Visible = False
        cmi_Detail_DeleteTable.Visible = False
        cmi_Detail_TableProperties.Visible = False
        cmi_Detail_CopyTableTo.Visible = False
        If _CurrentObjectType = DBEObjectType.Table _
            OrElse _CurrentObjectType = DBEObjectType.Database _
            OrElse _CurrentObjectType = DBEObjectType.History Then
            Select Case _CurrentObjectType
                Case DBEObjectType.Table
                    ' _CtrlDown picks which of the two modify entries is enabled, so when the
                    ' table command is enabled exactly one of them is.
                    cmi_Detail_ModifyTable.Enabled = IIf(cmdDeleteTable.Enabled, Not _CtrlDown, False)
                    cmi_Detail_ModifyTable_NoHistory.Enabled = IIf(cmdDeleteTable.Enabled, _CtrlDown, False)

                    cmdModifyEnabled = True
                Case DBEObjectType.Database, DBEObjectType.History
                    ' Here the actions apply to the selected rows: modify and properties need
                    ' exactly one row, while context delete and copy accept several.
                    cmi_Detail_ModifyTable.Enabled = MI AndAlso Not _CtrlDown
                    cmi_Detail_ModifyTable_NoHistory.Enabled = MI AndAlso _CtrlDown
                    cmi_Detail_TableProperties.Enabled = MI
                    cmi_Detail_DeleteTable.Enabled = MC
                    cmi_Detail_DeleteTable.Visible = True
                    cmi_Detail_TableProperties.Visible = True
                    cmi_Detail_NewTable.Visible = True
                    cmi_Detail_NewSep.Visible = True
                    cmi_Detail_CopyTableTo.Enabled = MC
                    cmi_Detail_CopyTableTo.Visible = True
                    ' This overrides the value set earlier, but only for the toolbar, so with two
                    ' rows selected the context delete is enabled and the toolbar delete is not;
                    ' the profile entries keep the values computed before this point.
                    cmdDeleteTable.Enabled = MI
                    cmdModifyTable.Enabled = MI
                    cmdModifyEnabled = True
            End Select
        Else
            ' Only the normal modify entry is disabled here; the no-history entry keeps its
            ' enabled state but is hidden below because cmdModifyEnabled stays False.
            cmi_Detail_ModifyTable.Enabled = False
        End If

        ' Holding Ctrl swaps which modify entry is visible; for types other than Table, Database
        ' and History both are hidden.
        cmi_Detail_ModifyTable.Visible = IIf(cmdModifyEnabled = True, Not _CtrlDown, False)
        cmi_Detail_ModifyTable_NoHistory.Visible = IIf(cmdModifyEnabled = True, _CtrlDown, False)
    End Sub

    ''' <summary>
    ''' Adding follows EnableItems, while editing and deleting also require the current type to be
    ''' Database.
    ''' </summary>
    Private Sub tbr_SetDatabase(ByVal EnableItems As Boolean)

        cmdAddDatabase.Enabled = EnableItems
        cmdDeleteDatabase.Enabled = IIf(_CurrentObjectType = DBEObjectType.Database, EnableItems, False)
        cmdEditDatabase.Enabled = cmdDeleteDatabase.Enabled
        cmi_Profile_AddDatabase.Enabled = EnableItems
        cmi_Profile_EditDatabase.Enabled = cmdDeleteDatabase.Enabled
        cmi_Profile_DeleteDatabase.Enabled = cmdDeleteDatabase.Enabled


    End Sub

#End Region

    ''' <summary>
    ''' Every history entry for _ProfilePK is deleted only when the user answers Yes, and the list
    ''' is then reloaded; any other answer changes nothing.
    ''' </summary>
    Private Sub ClearHistoryLog()

        If MessageForm.ShowMessageByKey("DMTDeleteAllHistory", DBEProfile.dbe_title) = MessageFunctionType.Yes Then
            DBEHistory.DeleteAll(_ProfilePK)
            lstDetail.Requery()
        End If

    End Sub

    ''' <summary>
    ''' Copies by column name every column of the source row's table that is not in SkipFields; the
    ''' destination must have each of those columns, or the DataRow indexer throws. With no skip
    ''' names, every column is copied.
    ''' </summary>
    Private Sub CopyDataRow(ByVal SourceRow As DataRow, ByVal DestRow As DataRow, ByVal ParamArray SkipFields() As String)
        Dim Fields As StringCollection = New StringCollection
        Fields.AddRange(SkipFields)
        For Each col As DataColumn In SourceRow.Table.Columns
            ' StringCollection.Contains compares exactly, so a skip name must match the column
            ' name's case.
            If Not Fields.Contains(col.ColumnName) Then
                DestRow(col.ColumnName) = SourceRow(col.ColumnName)
            End If
        Next
    End Sub

    Private Sub CopyFunctionsToDatabase(ByVal functions() As Integer, ByVal CopyToProfilePK As Integer, ByVal CopyToDatabasePK As Integer)
        Dim TargetProfile As New DBEProfileBO
        Dim FunctionPK As Integer
        Dim ProfileDatabases As New DBEDatabasesBO
        Dim udfFunctions As New DBEFunctionsBO
        Dim strUdfName As String = ""
        Dim Count As Integer = 0
        Dim NameCount As Integer = 0
        MyWaitWindow.ShowWaitWindow("Copying functions...", "Generating script, please wait...")
        ' Loads the target database and makes it the parent of udfFunctions, so each new row is
        ' created under that database.
        TargetProfile.FillByPrimaryKey(CopyToProfilePK)
        ProfileDatabases.FillByPrimaryKey(CopyToDatabasePK)
        udfFunctions.ParentBusinessObject = ProfileDatabases
        For Each FunctionPK In functions
            NameCount += 1
            DBEFunctions.FillByPrimaryKey(FunctionPK)
            MyWaitWindow.Message = "Copying " & NameCount.ToString() & " of " & functions.Length.ToString() & ", please wait..."
            ' The suffix counter starts again for each function, so every name is tried first
            ' without a suffix.
            Count = 0
            ' Looks for a free name by adding a suffix: if "fn" and "fn_1" already exist in the
            ' target database, the copy is named "fn_2".
            Do While True
                If Count = 0 Then
                    strUdfName = DBEFunctions.udf_Name
                Else
                    strUdfName = DBEFunctions.udf_Name & "_" & Count.ToString()
                End If
                If udfFunctions.GetFunctionNameCount(CopyToDatabasePK, strUdfName) = 0 Then
                    Exit Do
                End If
                Count += 1
            Loop
            udfFunctions.NewRow()
            ' The primary key is skipped so the new row does not take the source function's key;
            ' name, database and creation time are overwritten right after.
            CopyDataRow(DBEFunctions.CurrentRow, udfFunctions.CurrentRow, "udf_pk")

            udfFunctions.udf_Name = strUdfName
            udfFunctions.udf_db_pk = CopyToDatabasePK
            udfFunctions.udf_CreatedAt = DateTime.Now
        Next

        MyWaitWindow.Title = "Saving..."
        MyWaitWindow.Message = "Saving changes, please wait..."

        ' All copied rows are saved in a single call after the loop, so nothing reaches the
        ' database until every function has been prepared.
        udfFunctions.Save()
        MyWaitWindow.HideWaitWindow()
    End Sub

    ''' <summary>
    ''' A functionPKToCopy of 0 means "copy every selected list item", reading each item's Tag as a
    ''' function key; any other value copies just that one function.
    ''' </summary>
    Private Sub CopyFunctionTo(Optional ByVal functionPKToCopy As Integer = 0)
        Dim dlg As New SelectDatabaseFromProfileDialog(_ProfilePK, True)
        Dim selection As New List(Of Integer)
        If dlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then 'make sure the user selects database
            If functionPKToCopy = 0 Then
                For Each item As System.Windows.Forms.ListViewItem In lstDetail.SelectedItems
                    selection.Add(CInt(item.Tag))
                Next
                CopyFunctionsToDatabase(selection.ToArray, dlg.ProfilePK, dlg.DatabasePK)
            Else
                CopyFunctionsToDatabase(New Integer() {functionPKToCopy}, dlg.ProfilePK, dlg.DatabasePK)
            End If
            ' The tree is reloaded only when the target database belongs to the profile open in
            ' this dialog.
            If _ProfilePK = dlg.ProfilePK Then LoadTreeView()
        End If
        ' The selection dialog is closed and disposed whether or not the user confirmed.
        dlg.Close()
        dlg.Dispose()
    End Sub

End Class
