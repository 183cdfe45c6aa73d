Option Explicit On
Option Strict On

Partial Class ProfileEditorDialog
    Inherits UI.Windows.Forms.StandardForm

    Friend WithEvents cmdDeleteScript As System.Windows.Forms.ToolStripButton
    Friend WithEvents sepScript As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmi_Profile_AddScript As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmi_Detail_NewScript As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmi_Detail_EditScript As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmi_Detail_DeleteScript As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MyRegistry As Win32.RegistryRepository
    Friend WithEvents cmi_Detail_ModifyTable_NoHistory As ToolStripMenuItem
    Friend WithEvents DBETriggers As Business.DBETriggersBO
    Friend WithEvents cmi_Profile_NewTrigger As ToolStripMenuItem
    Friend WithEvents cmi_Detail_NewTrigger As ToolStripMenuItem
    Friend WithEvents cmi_Detail_EditTrigger As ToolStripMenuItem
    Friend WithEvents cmi_Detail_DeleteTrigger As ToolStripMenuItem
    Friend WithEvents cmdTriggerAdd As ToolStripButton
    Friend WithEvents cmdTriggerDelete As ToolStripButton
    Friend WithEvents sepTrigger As ToolStripSeparator
    Friend WithEvents cmi_Detail_MoveAssemblyUp As ToolStripMenuItem
    Friend WithEvents cmi_Detail_MoveAssemblyDown As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents cmdClose As ToolStripButton
    Friend WithEvents pmMain As UI.Windows.Forms.PanelManager
    Friend WithEvents PageGeneral As UI.Windows.Forms.PanelManagerPage
    Friend WithEvents spToolsBottom As UI.Windows.Forms.ThemedSplitContainer
    Friend WithEvents pmTools As UI.Windows.Forms.PanelManager
    Friend WithEvents PageSearchArea As UI.Windows.Forms.PanelManagerPage
    Friend WithEvents tsSearch As UI.Windows.Forms.ThemedToolStrip
    Friend WithEvents txtSearchText As ToolStripTextBox
    Friend WithEvents cmdFind As ToolStripButton
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents cmdSearchArea As ToolStripButton
    Friend WithEvents ToolStripLabel1 As ToolStripLabel
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents cmdSearchOptions As ToolStripDropDownButton
    Friend WithEvents mi_Search_NameAndDescription As ToolStripMenuItem
    Friend WithEvents mi_Search_CodeAreas As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As ToolStripSeparator
    Friend WithEvents mi_Search_StoredProcedures As ToolStripMenuItem
    Friend WithEvents mi_Search_UserDefinedFunctions As ToolStripMenuItem
    Friend WithEvents mi_Search_Views As ToolStripMenuItem
    Friend WithEvents mi_Search_Scripts As ToolStripMenuItem
    Friend WithEvents lstSearchResults As UI.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ColumnHeader5 As ColumnHeader
    Friend WithEvents DatabaseProfileSearch As Business.DatabaseProfileSearchBO
    Friend WithEvents cmdSyncProceduresToFiles As ToolStripButton

    Public Sub New(ByVal ProfilePK As Integer)
        _AllowSort = True
        _CtrlDown = False
        _CurrentDatabaseName = ""
        _CurrentObjectType = DBEngine.SQL.DBEObjectType.None
        _CurrentTableName = ""
        _CurrentViewName = ""
        _DatabasePK = 0
        _IsLoadingTreeView = False
        _ListViewSorter = New UI.Windows.Forms.ListViewColumnSorter(SortOrder.None, 0)
        _ProfilePK = 0
        _ShowAutoGenProcedures = True
        _TablePK = 0
        _ViewPK = 0
        nTVSynchronizeMoveUp = 0
        _PkToReselectedAfterQuery = 0
        _TreeViewDatabasePk = 0
        _ProfilePK = ProfilePK
        InitializeComponent()
        spToolsBottom.Panel2Collapsed = True
        _DefaultHeaderTitle = grdHeader.Title
        DBEProfile.FillByPrimaryKey(_ProfilePK)
        SetFormHeader()
        tscMain.BottomToolStripPanelVisible = False
        ReadRegistry()
        LoadTreeView()
    End Sub
End Class
