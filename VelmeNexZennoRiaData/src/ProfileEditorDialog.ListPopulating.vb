' Fills and labels the detail list for whichever node is selected in the profile tree, and wires
' the dialog's buttons and context menus to their actions. lstDetail_ListPopulating runs first: it
' reads the selected node's DBETVItem, sets the query parameters from the form's key fields
' (_DatabasePK, _TablePK, _ViewPK, _ProfilePK), and records the node type in _CurrentObjectType.
' lstDetail_RowPopulating then uses that shared field to cast each row's business object and set
' its icon, display columns, colour and group, so it depends on that order. The copy and modify
' handlers also branch on _CurrentObjectType. Add handlers pass -1 to the Show* routines, edit
' handlers pass the selected row's Tag, and the tbr_Set* routines show or enable toolbar and
' context-menu items per object type.
Option Explicit On
Option Strict Off

Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.DBEngine.Parsing
Imports VelmeNex.ZennoRia.DBEngine.SQL
Imports VelmeNex.ZennoRia.Messaging
Imports VelmeNex.ZennoRia.Tools
Imports VelmeNex.ZennoRia.Strings
Imports VelmeNex.ZennoRia.UI.Windows.Forms
Imports System.IO
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports VelmeNex.ZennoRia.DBEngine.Deployment
Imports System.Data.SqlClient
Imports VelmeNex.ZennoRia.Security
Imports VelmeNex.ZennoRia.Configuration
Imports System.Collections.Generic
Imports System.Text.RegularExpressions.Regex

Partial Public Class ProfileEditorDialog
    Inherits StandardForm

    'data loaded events
    Private Sub lstDetail_RowPopulating(ByVal e As VelmeNex.ZennoRia.UI.Windows.Forms.RowPopulatingEventArgs) Handles lstDetail.RowPopulating
        ' Branches on the type recorded by lstDetail_ListPopulating, not on the row itself, so
        ' each cast below must match the business object type that query returned, or CType throws
        ' InvalidCastException. When the type is InvalidType no case matches, and rows keep their
        ' default image and values.
        Select Case _CurrentObjectType
            Case DBEObjectType.DBEDatabase
                ' Database and Tables-folder lists both hold DBETablesBO rows, so both cases swap
                ' the stored filegroup key in column 2 for its name.
                e.ImageKey = "table_sql.png"
                With CType(e.BusinessObject, DBETablesBO)
                    e.Values(2).DisplayValue = DBEFileGroups.GetFileGroupName(.tbl_filegroup)
                End With
            Case DBEObjectType.StaticTable
                e.ImageKey = "table_sql.png"
                With CType(e.BusinessObject, DBETablesBO)
                    e.Values(2).DisplayValue = DBEFileGroups.GetFileGroupName(.tbl_filegroup)
                End With
            Case DBEObjectType.DBEField
                With CType(e.BusinessObject, DBEFieldsBO)
                    If .fld_primarykey Then
                        e.ImageKey = "key1.png"
                    Else
                        e.ImageKey = "element.png"
                    End If
                    ' The stored type number is cast to SqlDbType so the column shows the enum
                    ' member name instead of the raw integer.
                    e.Values(3).DisplayValue = CType(.fld_type, SqlDbType).ToString
                    ' A size of -1 is shown as "MAX". Any other size uses the "n0" format, which
                    ' adds group separators and no decimals, so 8000 becomes "8,000" under an
                    ' English culture.
                    If .fld_size = -1 Then
                        e.Values(4).DisplayValue = "MAX"
                    Else
                        e.Values(4).DisplayValue = .fld_size.ToString("n0")
                    End If
                End With

            Case DBEObjectType.DBEIndex
                With CType(e.BusinessObject, DBEIndexesBO)
                    ' Both the label and the icon come from casting idx_type to SQLIndexType, and
                    ' only the PrimaryKey member gets the key icon.
                    e.Values(2).DisplayValue = CType(.idx_type, SQLIndexType).ToString
                    If CType(.idx_type, SQLIndexType) = SQLIndexType.PrimaryKey Then
                        e.ImageKey = "key1.png"
                    Else
                        e.ImageKey = "index.png"
                    End If

                End With
            Case DBEObjectType.DBERelationship
                Dim PKTable As String = ""
                With CType(e.BusinessObject, DBERelationshipsBO)
                    ' Rows whose primary-key table is the table selected in the tree get the
                    ' normal branch icon. Every other row is drawn with a gray icon and gray text.
                    If .rl_PrimaryKeyTable = _TablePK Then
                        e.ImageKey = "branch.png"
                    Else
                        e.ImageKey = "branch_gray.png"
                        e.RowForeColor = Color.DarkGray
                    End If
                    ' The primary-key table name is looked up once and reused for column 2, as
                    ' "Table.Field", and for column 4 alone. A relationship from Customer.Id to
                    ' Order.CustomerId shows "Customer.Id", "Order.CustomerId" and "Customer".
                    PKTable = DBETables.GetTableName(.rl_PrimaryKeyTable)

                    e.Values(2).DisplayValue = PKTable & "." & DBEFields.GetFieldName(.rl_PrimaryKeyField)
                    e.Values(3).DisplayValue = DBETables.GetTableName(.rl_ForeignKeyTable) & "." & DBEFields.GetFieldName(.rl_ForeignKeyField)
                    e.Values(4).DisplayValue = PKTable
                End With

            Case DBEObjectType.DBEHistory
                ' Each history row calls Load_HistoryItemDetail once to resolve its object type,
                ' current name, owner and image key.
                Dim HistoryInfo As DBEHistoryDetail = Load_HistoryItemDetail(CType(e.BusinessObject, DBEHistoryBO))
                e.Values(1).DisplayValue = HistoryInfo.ObjectType.ToString
                ' Only Deleted and Renamed get words. Any other history type shows its numeric
                ' enum value, because it is cast to Integer before being assigned.
                If HistoryInfo.HistoryType = DBEHistoryType.Deleted Then
                    e.Values(2).DisplayValue = "Deleted"
                ElseIf HistoryInfo.HistoryType = DBEHistoryType.Renamed Then
                    e.Values(2).DisplayValue = "Renamed"
                Else
                    e.Values(2).DisplayValue = CType(HistoryInfo.HistoryType, Integer)
                End If
                e.Values(4).DisplayValue = HistoryInfo.CurrentName
                e.Values(5).DisplayValue = HistoryInfo.OwnerName
                e.ImageKey = HistoryInfo.ImageKey
            Case DBEObjectType.DBEFileGroup
                With CType(e.BusinessObject, DBEFileGroupsBO)
                    ' Both IIf branches are constant strings, so evaluating both does no harm. The
                    ' default filegroup also gets its own icon below.
                    e.Values(2).DisplayValue = IIf(.fg_default = True, "Yes", "No")
                    e.Values(3).DisplayValue = IIf(.fg_readonly = True, "Yes", "No")
                    If .fg_default Then
                        e.ImageKey = "book_blue_default.png"
                    Else
                        e.ImageKey = "book_blue.png"
                    End If
                End With
            Case DBEObjectType.DBEDeploymentData
                With CType(e.BusinessObject, DBEDeploymentDataBO)
                    ' Only the StaticData type is labelled "Static XML". Every other dd_type value
                    ' falls through to "SQL Server".
                    If .dd_type = DBEDeploymentType.StaticData Then
                        e.Values(2).DisplayValue = "Static XML"
                    Else
                        e.Values(2).DisplayValue = "SQL Server"
                    End If
                    e.ImageKey = "cube_green.png"
                End With
            Case DBEObjectType.DBEView
                e.ImageKey = "table.png"
            Case DBEObjectType.DBEViewField
                e.ImageKey = "element.png"
            Case DBEObjectType.DBEViewIndex
                With CType(e.BusinessObject, DBEViewIndexesBO)
                    ' The combined test must come before the single-flag tests, or a unique
                    ' clustered index would stop at "Unique". Only indexes that are both unique
                    ' and clustered get the key icon.
                    If .vidx_clustered And .vidx_unique Then
                        e.Values(2).DisplayValue = "Unique/Clustered"
                    ElseIf .vidx_unique Then
                        e.Values(2).DisplayValue = "Unique"
                    ElseIf .vidx_clustered Then
                        e.Values(2).DisplayValue = "Clustered"
                    Else
                        e.Values(2).DisplayValue = "Non-Clustered"
                    End If
                    If .vidx_clustered And .vidx_unique Then
                        e.ImageKey = "key1.png"
                    Else
                        e.ImageKey = "index.png"
                    End If
                End With
            Case DBEObjectType.DBEProcedure
                With CType(e.BusinessObject, DBEProceduresBO)
                    e.UseGroup = True
                    If CBool(.Item("sp_autogenerated")) Then
                        e.ImageKey = "scroll_information.png"
                        e.RowForeColor = Color.DarkGray
                    Else
                        e.ImageKey = "scroll_ok.png"
                    End If
                    If .sp_Category.Length = 0 Then
                        e.GroupHeaderText = "Default"
                    Else
                        e.GroupHeaderText = .sp_Category
                    End If
                End With
            Case DBEObjectType.DBEAssembly
                Dim AssemblyFileMissing As Boolean = False

                With CType(e.BusinessObject, DBEAssembliesBO)
                    ' The stored assembly path is split into the file name without extension for
                    ' column 1 and the directory for column 3.
                    e.Values(1).DisplayValue = Path.GetFileNameWithoutExtension(.as_assemblypath)
                    e.Values(3).DisplayValue = Path.GetDirectoryName(.as_assemblypath)
                    ' The file's existence is checked before reading its version because
                    ' FileVersionInfo.GetVersionInfo throws FileNotFoundException for a missing
                    ' file. A missing file shows the error icon and "Unknown" as its version.
                    If Not File.Exists(.as_assemblypath) Then
                        AssemblyFileMissing = True
                    End If

                    If AssemblyFileMissing = False Then
                        e.ImageKey = "gear.png"
                        e.Values(2).DisplayValue = System.Diagnostics.FileVersionInfo.GetVersionInfo(.as_assemblypath).FileVersion
                    Else
                        e.ImageKey = "gear_error.png"
                        e.Values(2).DisplayValue = "Unknown"
                    End If
                End With
            Case DBEObjectType.DBEFunction
                e.ImageKey = "node.png"
            Case DBEObjectType.DBEScript
                e.UseGroup = True
                ' Script rows are grouped under the display text of their sc_Type enum value.
                e.GroupHeaderText = GetEnumDisplayValue(CType(e.BusinessObject, DBEScriptsBO).sc_Type)
                e.ImageKey = "profile_scripts.png"
            Case DBEObjectType.DBETrigger
                e.ImageKey = "trigger"
        End Select
    End Sub

    Private Sub lstDetail_ListPopulating(ByVal e As VelmeNex.ZennoRia.UI.ListPopulatingEventArgs) Handles lstDetail.ListPopulating
        ' Requires a selected tree node whose Tag is a DBETVItem, since its Type decides the query
        ' parameters and the row formatting.
        Dim tviSelected As DBETVItem = CType(tvProfile.SelectedNode.Tag, DBETVItem)
        ' Groups from an earlier procedure or script list are cleared so they don't carry into the
        ' new list. The type is reset so that an unhandled node type leaves RowPopulating and the
        ' copy handlers with no matching case.
        lstDetail.Groups.Clear()
        _CurrentObjectType = DBEObjectType.InvalidType
        ' Parameter 0 always receives the key of the scope being listed. Database-level lists use
        ' _DatabasePK, table-level lists use _TablePK, view-level lists use _ViewPK and
        ' profile-level lists use _ProfilePK.
        Select Case tviSelected.Type
            Case DBEObjectType.DBEDatabase
                'shared
                e.Parameters(0).Value = _DatabasePK
                _CurrentObjectType = DBEObjectType.DBEDatabase
            Case DBEObjectType.StaticTable
                'shared
                e.Parameters(0).Value = _DatabasePK
                _CurrentObjectType = DBEObjectType.StaticTable
            Case DBEObjectType.DBEField
                e.Parameters(0).Value = _TablePK
                _CurrentObjectType = DBEObjectType.DBEField
            Case DBEObjectType.DBEIndex
                e.Parameters(0).Value = _TablePK
                _CurrentObjectType = DBEObjectType.DBEIndex
            Case DBEObjectType.DBERelationship
                e.Parameters(0).Value = _TablePK
                _CurrentObjectType = DBEObjectType.DBERelationship
            Case DBEObjectType.DBEHistory
                e.Parameters(0).Value = _ProfilePK
                ' History also takes a second parameter, the filter returned by
                ' Load_HistoryFilter.
                e.Parameters(1).Value = Load_HistoryFilter()
                _CurrentObjectType = DBEObjectType.DBEHistory
            Case DBEObjectType.DBEFileGroup
                'shared
                e.Parameters(0).Value = _DatabasePK
                _CurrentObjectType = DBEObjectType.DBEFileGroup
            Case DBEObjectType.DBEDeploymentData
                e.Parameters(0).Value = _ProfilePK
                _CurrentObjectType = DBEObjectType.DBEDeploymentData
            Case DBEObjectType.DBEView
                'shared
                e.Parameters(0).Value = _DatabasePK
                _CurrentObjectType = DBEObjectType.DBEView
            Case DBEObjectType.DBEViewField
                e.Parameters(0).Value = _ViewPK
                _CurrentObjectType = DBEObjectType.DBEViewField
            Case DBEObjectType.DBEViewIndex
                e.Parameters(0).Value = _ViewPK
                _CurrentObjectType = DBEObjectType.DBEViewIndex
            Case DBEObjectType.DBEProcedure
                'shared
                e.Parameters(0).Value = _DatabasePK
                e.Parameters(1).Value = _ShowAutoGenProcedures
                ' Only category nodes set parameters 2 and 3, a True flag and the category name.
                ' Other procedure nodes leave both unassigned here.
                If tviSelected.IsCategoryNode Then
                    e.Parameters(2).Value = True
                    e.Parameters(3).Value = tviSelected.Category
                End If

                _CurrentObjectType = DBEObjectType.DBEProcedure
            Case DBEObjectType.DBEAssembly
                'shared
                e.Parameters(0).Value = _DatabasePK
                _CurrentObjectType = DBEObjectType.DBEAssembly
            Case DBEObjectType.DBEFunction
                'shared
                e.Parameters(0).Value = _DatabasePK
                _CurrentObjectType = DBEObjectType.DBEFunction
            Case DBEObjectType.DBEScript
                e.Parameters(0).Value = _ProfilePK
                _CurrentObjectType = DBEObjectType.DBEScript
            Case DBEObjectType.DBETrigger
                e.Parameters(0).Value = _TablePK
                _CurrentObjectType = DBEObjectType.DBETrigger
        End Select
    End Sub


    'treeview events
    Private Sub tvProfile_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvProfile.AfterSelect
        ' With Option Strict Off, the node's Tag is converted to DBETVItem implicitly, and a Tag
        ' of another type would throw here.
        Dim dbe_tvi As DBETVItem = e.Node.Tag
        ProcessTreeviewSelection(dbe_tvi)
    End Sub

    'treeview context menu events
    Private Sub cmdDeployToServer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeployToServer.Click
        ' The package path is AddBS applied to the package location, followed by the package name.
        ' The deploy dialog is built before the prompt, so it opens whether or not the user
        ' chooses to repackage first.
        Dim dte_Package As New MDDeployMain(AddBS(DBEProfile.dbe_packagelocation) & DBEProfile.dbe_packagename, DBEProfile.dbe_packagepassword)

        If MessageForm.ShowMessageByKey("DMTPackageDataBeforeDeploy") = MessageFunctionType.Yes Then
            ' Repackaging with False runs only on a Yes answer, before the deploy dialog is shown.
            PackageProfileForInstall(False)
        End If
        dte_Package.ShowDialog()
        ' The modal dialog is closed and disposed once ShowDialog returns.
        dte_Package.Close()
        dte_Package.Dispose()
    End Sub

    Private Sub cmi_Detail_CopyTableTo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Detail_CopyTableTo.Click
        ' The detail-menu copy always passes 0. The profile-menu copy below passes the current
        ' table or view key instead.
        Select Case _CurrentObjectType
            ' Table copy covers the table lists of a database and of its Tables folder.
            Case DBEObjectType.DBEField, DBEObjectType.StaticTable, DBEObjectType.DBEDatabase 'copy schema only
                ' Database, Tables-folder and field lists all lead to a table copy.
                CopyTableTo(0)
            Case DBEObjectType.DBEView, DBEObjectType.DBEViewField  'copy schema only
                CopyViewTo(0)
            Case DBEObjectType.DBEFunction
                CopyFunctionTo(0)
        End Select
    End Sub
    Private Sub cmi_Profile_CopyTableTo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Profile_CopyTableTo.Click

        ' Unlike the detail-menu copy, this has no case for DBEDatabase or DBEFunction, so the
        ' command does nothing in those lists.
        Select Case _CurrentObjectType
            Case DBEObjectType.DBEField, DBEObjectType.StaticTable 'copy schema only
                CopyTableTo(_TablePK)
            Case DBEObjectType.DBEView, DBEObjectType.DBEViewField  'copy schema only
                CopyViewTo(_ViewPK)
        End Select
    End Sub

    Private Sub ProfileEditorDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The dialog always opens in the normal window state, whatever state it was given.
        Me.WindowState = FormWindowState.Normal
    End Sub

    Private Sub mi_Profile_AddSecurityTables_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ImportSecurityTables()
    End Sub

    Private Sub cmi_Profile_DeploymentPackageWizard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Profile_DeploymentPackageWizard.Click
        ShowDeploymentPackageWizard()
    End Sub

    Private Sub cmdPackageWizard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPackageWizard.Click
        ShowDeploymentPackageWizard()
    End Sub

    Private Sub cmdTriggerAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTriggerAdd.Click
        ' Passing -1 opens the trigger properties with no existing trigger selected.
        ShowTriggerProperties(-1)
    End Sub
    Private Sub cmdTriggerDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTriggerDelete.Click
        DeleteSelectedItem()
    End Sub

    Private Sub cmi_Detail_MoveAssemblyDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Detail_MoveAssemblyDown.Click
        ' Moves the selected assembly one position down. tbr_SetAssembly disables this item when
        ' the last row is selected.
        MoveSelectedAssembly(1)
    End Sub

    Private Sub cmi_Detail_MoveAssemblyUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Detail_MoveAssemblyUp.Click
        ' Moves the selected assembly one position up. tbr_SetAssembly disables this item when the
        ' first row is selected.
        MoveSelectedAssembly(-1)
    End Sub

    Private Sub cmdDeleteHistoryItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteHistoryItem.Click
        DeleteSelectedItem()
    End Sub

    Private Sub cmdClearHistory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClearHistory.Click
        ClearHistoryLog()
    End Sub

    Private Sub cmi_Detail_ClearHistory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Detail_ClearHistory.Click
        ClearHistoryLog()
    End Sub

    Private Sub cmi_Detail_DeleteHistoryItems_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Detail_DeleteHistoryItems.Click
        DeleteSelectedItem()
    End Sub

    Private Sub mi_Profile_AddDeploymentPackage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ShowDeploymentPackageProperties(-1)
    End Sub

    Private Sub cmi_Profile_AddDeploymentPackage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Profile_AddDeploymentPackage.Click
        ShowDeploymentPackageProperties(-1)
    End Sub

    Private Sub cmi_Detail_EditDeploymentPackage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Detail_EditDeploymentPackage.Click
        ' Reads SelectedItems(0), so a row must be selected; its Tag is converted to the package
        ' key.
        ShowDeploymentPackageProperties(CType(lstDetail.SelectedItems(0).Tag, Integer))
    End Sub

    Private Sub cmi_Detail_DeleteDeploymentPackage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Detail_DeleteDeploymentPackage.Click
        DeleteSelectedItem()
    End Sub
    Private Sub cmdDeleteDeploymentPackage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteDeploymentPackage.Click
        DeleteSelectedItem()
    End Sub

    Private Sub cmdAddDeploymentPackage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddDeploymentPackage.Click
        ShowDeploymentPackageProperties(-1)
    End Sub

    Private Sub cmi_Detail_SetDefaultFileGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Detail_SetDefaultFileGroup.Click
        ' The list is requeried only when SetDefaultFileGroup returns True, so the Default column
        ' and icon refresh only on success.
        If DBEFileGroups.SetDefaultFileGroup(_DatabasePK, lstDetail.SelectedItems(0).Tag) Then
            lstDetail.Requery()
        End If
    End Sub

    Private Sub mi_Profile_AddFileGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ShowFileGroupProperties(-1)
    End Sub

    Private Sub cmi_Profile_AddFileGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Profile_AddFileGroup.Click
        ShowFileGroupProperties(-1)
    End Sub

    Private Sub cmi_Detail_DeleteFileGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Detail_DeleteFileGroup.Click
        DeleteSelectedItem()
    End Sub

    Private Sub cmi_Detail_EditFileGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Detail_EditFileGroup.Click
        ' The selected row's Tag serves as the filegroup key, so a row must be selected.
        ShowFileGroupProperties(lstDetail.SelectedItems(0).Tag)
    End Sub
    Private Sub cmdAddFileGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddFileGroup.Click
        ShowFileGroupProperties(-1)
    End Sub

    Private Sub mi_Profile_AddRelationship_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ShowRelationshipProperties(-1)
    End Sub

    Private Sub cmi_Profile_NewRelationship_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Profile_NewRelationship.Click
        ShowRelationshipProperties(-1)
    End Sub

    Private Sub cmdDeleteRelationship_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteRelationship.Click
        DeleteSelectedItem()
    End Sub

    Private Sub cmi_Detail_DeleteRelationship_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Detail_DeleteRelationship.Click
        DeleteSelectedItem()
    End Sub

    Private Sub cmi_Detail_EditRelationship_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Detail_EditRelationship.Click
        ' The selected row's Tag serves as the relationship key, so a row must be selected.
        ShowRelationshipProperties(lstDetail.SelectedItems(0).Tag)
    End Sub

    Private Sub cmdNewRelationship_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewRelationship.Click
        ShowRelationshipProperties(-1)
    End Sub

    Private Sub cmi_Detail_ModifyTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Detail_ModifyTable.Click
        ' Defaults of 0 for the table and -1 for the field stay in place for any object type not
        ' handled below.
        Dim int_TableValue As Integer = 0
        Dim int_FieldValue As Integer = -1

        ' From the field list, the table is the one shown and the field is the selected row, or -1
        ' when nothing is selected.
        If _CurrentObjectType = DBEObjectType.DBEField Then
            'modifying from field list, get both table and field values
            int_TableValue = _TablePK
            If lstDetail.SelectedItems.Count > 0 Then
                int_FieldValue = lstDetail.SelectedItems(0).Tag
            End If
        ElseIf _CurrentObjectType = DBEObjectType.DBEDatabase OrElse _CurrentObjectType = DBEObjectType.StaticTable Then
            ' From a table list, the selected row's Tag is the table key. Unlike the field branch,
            ' this one does not check for a selection first.
            int_TableValue = lstDetail.SelectedItems(0).Tag
        End If
        ShowTableStructureDialog(int_TableValue, int_FieldValue)
    End Sub

    Private Sub cmi_Profile_NewIndex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Profile_NewIndex.Click
        ShowIndexProperties(-1)
    End Sub

    Private Sub cmdDeleteIndex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteIndex.Click
        DeleteSelectedItem()
    End Sub

    Private Sub mi_Profile_AddIndex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ShowIndexProperties(-1)
    End Sub
    Private Sub cmi_Detail_DeleteIndex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Detail_DeleteIndex.Click
        DeleteSelectedItem()
    End Sub

    Private Sub cmi_Detail_EditIndex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Detail_EditIndex.Click
        ' The selected row's Tag serves as the index key, so a row must be selected.
        ShowIndexProperties(lstDetail.SelectedItems(0).Tag)
    End Sub

    Private Sub cmi_Profile_ModifyStructure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Profile_ModifyStructure.Click
        ' Opens the structure dialog for the current table with -1 as the field key.
        ShowTableStructureDialog(_TablePK, -1)
    End Sub


    Private Sub tbr_SetAssembly(ByVal EnableItems As Boolean)
        ' Only the first selected index is used for the position checks. AndAlso skips
        ' SelectedIndices(0) when nothing is selected, where indexing would throw.
        Dim selectionItems As Boolean = (lstDetail.SelectedItems.Count > 0)
        Dim isFirstAssembly As Boolean = selectionItems AndAlso lstDetail.SelectedIndices(0) = 0
        ' For example, with three assemblies and index 2 selected, isLastAssembly is True, so Move
        ' Down is disabled and Move Up stays enabled.
        Dim isLastAssembly As Boolean = selectionItems AndAlso lstDetail.SelectedIndices(0) = lstDetail.Items.Count - 1

        cmi_Detail_NewAssembly.Visible = EnableItems
        cmi_Detail_EditAssembly.Visible = EnableItems
        cmi_Detail_DeleteAssembly.Visible = EnableItems
        cmi_Detail_MoveAssemblyDown.Visible = EnableItems
        cmi_Detail_MoveAssemblyUp.Visible = EnableItems
        sepAssembly.Visible = EnableItems
        cmdNewAssembly.Visible = EnableItems
        cmdDeleteAssembly.Visible = EnableItems

        ' The shared separator is only ever made visible by these routines, never hidden by them.
        If EnableItems Then cmi_Detail_NewSep.Visible = True
        ' If(Not EnableItems, False, selectionItems) gives the same result as EnableItems AndAlso
        ' selectionItems: edit and delete need both an assembly list and a selected row.
        cmi_Detail_EditAssembly.Enabled = If(Not EnableItems, False, selectionItems)
        cmi_Detail_DeleteAssembly.Enabled = If(Not EnableItems, False, selectionItems)
        cmi_Detail_MoveAssemblyDown.Enabled = EnableItems AndAlso selectionItems AndAlso Not isLastAssembly
        cmi_Detail_MoveAssemblyUp.Enabled = EnableItems AndAlso selectionItems AndAlso Not isFirstAssembly


        ' New needs no selection, so it follows EnableItems alone.
        cmdNewAssembly.Enabled = EnableItems
        cmdDeleteAssembly.Enabled = If(Not EnableItems, False, selectionItems)
        cmi_Profile_NewAssembly.Enabled = EnableItems
    End Sub
    Private Sub tbr_SetProcedure(ByVal EnableItems As Boolean)
        Dim selectionItems As Boolean = (lstDetail.SelectedItems.Count > 0)

        cmi_Detail_NewProcedure.Visible = EnableItems
        cmi_Detail_EditProcedure.Visible = EnableItems
        cmi_Detail_DeleteProcedure.Visible = EnableItems

        cmi_Detail_ShowAutoGenProcedures.Visible = EnableItems
        ' Both toggles mirror _ShowAutoGenProcedures, the flag lstDetail_ListPopulating passes as
        ' parameter 1.
        cmi_Detail_ShowAutoGenProcedures.Checked = _ShowAutoGenProcedures

        sepProcedure.Visible = EnableItems
        cmdNewProcedure.Visible = EnableItems
        cmdDeleteProcedure.Visible = EnableItems
        cmdShowAutoGenProcedures.Visible = EnableItems
        cmdShowAutoGenProcedures.Checked = _ShowAutoGenProcedures

        ' Shown only when IsVelmeNexDeveloper returns True, on top of EnableItems.
        cmdSyncProceduresToFiles.Visible = EnableItems AndAlso IsVelmeNexDeveloper()

        If EnableItems Then cmi_Detail_NewSep.Visible = True
        ' Edit and delete are enabled only when procedure items are on and a row is selected.
        cmi_Detail_EditProcedure.Enabled = If(Not EnableItems, False, selectionItems)
        cmi_Detail_DeleteProcedure.Enabled = If(Not EnableItems, False, selectionItems)

        cmdNewProcedure.Enabled = EnableItems
        cmdDeleteProcedure.Enabled = If(Not EnableItems, False, selectionItems)
        cmi_Profile_NewProcedure.Enabled = EnableItems
    End Sub
    ''' <summary>
    ''' Applies the same pattern to scripts: visibility follows EnableItems, while edit and delete
    ''' also need a selected row.
    ''' </summary>
    Private Sub tbr_SetScript(ByVal EnableItems As Boolean)
        Dim selectionItems As Boolean = (lstDetail.SelectedItems.Count > 0)

        cmi_Detail_NewScript.Visible = EnableItems
        cmi_Detail_EditScript.Visible = EnableItems
        cmi_Detail_DeleteScript.Visible = EnableItems

        sepScript.Visible = EnableItems
        cmdAddScript.Visible = EnableItems
        cmdDeleteScript.Visible = EnableItems

        If EnableItems Then cmi_Detail_NewSep.Visible = True
        cmi_Detail_EditScript.Enabled = If(Not EnableItems, False, selectionItems)
        cmi_Detail_DeleteScript.Enabled = If(Not EnableItems, False, selectionItems)


        ' Add stays enabled without a selection, both on the toolbar and in the profile menu.
        cmdAddScript.Enabled = EnableItems
        cmdDeleteScript.Enabled = If(Not EnableItems, False, selectionItems)
        cmi_Profile_AddScript.Enabled = EnableItems
    End Sub


End Class
