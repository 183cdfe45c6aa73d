Partial Class ProfileEditorDialog
    Inherits VelmeNex.ZennoRia.UI.Windows.Forms.StandardForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ProfileEditorDialog))
        Dim ListViewPopulationSettings1 As VelmeNex.ZennoRia.UI.ListViewPopulationSettings = New VelmeNex.ZennoRia.UI.ListViewPopulationSettings
        Dim ListViewPopulationColumn1 As VelmeNex.ZennoRia.UI.ListViewPopulationColumn = New VelmeNex.ZennoRia.UI.ListViewPopulationColumn
        Dim ListViewPopulationColumn2 As VelmeNex.ZennoRia.UI.ListViewPopulationColumn = New VelmeNex.ZennoRia.UI.ListViewPopulationColumn
        Dim ListViewPopulationColumn3 As VelmeNex.ZennoRia.UI.ListViewPopulationColumn = New VelmeNex.ZennoRia.UI.ListViewPopulationColumn
        Dim ListViewPopulationColumn4 As VelmeNex.ZennoRia.UI.ListViewPopulationColumn = New VelmeNex.ZennoRia.UI.ListViewPopulationColumn
        Dim ListViewPopulationColumn5 As VelmeNex.ZennoRia.UI.ListViewPopulationColumn = New VelmeNex.ZennoRia.UI.ListViewPopulationColumn
        Me.grdHeader = New VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader(Me.components)
        Me.tscMain = New System.Windows.Forms.ToolStripContainer
        Me.pmMain = New VelmeNex.ZennoRia.UI.Windows.Forms.PanelManager
        Me.PageGeneral = New VelmeNex.ZennoRia.UI.Windows.Forms.PanelManagerPage
        Me.spToolsBottom = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedSplitContainer
        Me.splitProfile = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedSplitContainer
        Me.tvProfile = New System.Windows.Forms.TreeView
        Me.cmsProfile = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedContextMenuStrip(Me.components)
        Me.cmi_Profile_AddDatabase = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Profile_DeleteDatabase = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Profile_EditDatabase = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator
        Me.cmi_Profile_AddScript = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Profile_AddFileGroup = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Profile_NewAssembly = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Profile_NewProcedure = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Profile_NewFunction = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Profile_NewIndex = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Profile_NewRelationship = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Profile_NewTrigger = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Profile_AddDeploymentPackage = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Profile_DeploymentPackageWizard = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.cmi_Profile_AddTable = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Profile_ModifyStructure = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Profile_CopyTableTo = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Profile_DeleteTable = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Profile_EditTable = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.cmi_Profile_NewView = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Profile_EditView = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Profile_DeleteView = New System.Windows.Forms.ToolStripMenuItem
        Me.imgIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.lstDetail = New VelmeNex.ZennoRia.UI.Windows.Forms.ListView
        Me.colIcon = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.colTableName = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.colDesc = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.cmsListDetail = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedContextMenuStrip(Me.components)
        Me.cmi_Detail_NewAssembly = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Detail_NewProcedure = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Detail_NewRelationship = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Detail_NewView = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Detail_NewDeploymentPackage = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Detail_NewFileGroup = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Detail_NewTable = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Detail_NewIndex = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Detail_NewFunction = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Detail_NewScript = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Detail_NewTrigger = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Detail_NewSep = New System.Windows.Forms.ToolStripSeparator
        Me.cmi_Detail_EditScript = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Detail_DeleteScript = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Detail_EditTrigger = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Detail_DeleteTrigger = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Detail_ModifyTable = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Detail_ModifyTable_NoHistory = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Detail_CopyTableTo = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Detail_DeleteTable = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Detail_TableProperties = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Detail_SetDefaultFileGroup = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Detail_EditFileGroup = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Detail_DeleteFileGroup = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Detail_EditIndex = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Detail_DeleteIndex = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Detail_EditView = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Detail_DeleteView = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Detail_EditRelationship = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Detail_DeleteRelationship = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Detail_EditDeploymentPackage = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Detail_DeleteDeploymentPackage = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Detail_DeleteHistoryItems = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Detail_ClearHistory = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Detail_ShowAutoGenProcedures = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Detail_EditProcedure = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Detail_DeleteProcedure = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Detail_EditAssembly = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Detail_DeleteAssembly = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Detail_EditFunction = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Detail_DeleteFunction = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Detail_MoveAssemblyUp = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Detail_MoveAssemblyDown = New System.Windows.Forms.ToolStripMenuItem
        Me.StatusStrip1 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedStatusStrip
        Me.lblItemCount = New System.Windows.Forms.ToolStripStatusLabel
        Me.pmTools = New VelmeNex.ZennoRia.UI.Windows.Forms.PanelManager
        Me.PageSearchArea = New VelmeNex.ZennoRia.UI.Windows.Forms.PanelManagerPage
        Me.lstSearchResults = New VelmeNex.ZennoRia.UI.Windows.Forms.ListView
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.tsSearch = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedToolStrip
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel
        Me.txtSearchText = New System.Windows.Forms.ToolStripTextBox
        Me.cmdFind = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.cmdSearchOptions = New System.Windows.Forms.ToolStripDropDownButton
        Me.mi_Search_CodeAreas = New System.Windows.Forms.ToolStripMenuItem
        Me.mi_Search_NameAndDescription = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.mi_Search_Scripts = New System.Windows.Forms.ToolStripMenuItem
        Me.mi_Search_StoredProcedures = New System.Windows.Forms.ToolStripMenuItem
        Me.mi_Search_UserDefinedFunctions = New System.Windows.Forms.ToolStripMenuItem
        Me.mi_Search_Views = New System.Windows.Forms.ToolStripMenuItem
        Me.tsProfile = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedToolStrip
        Me.cmdPackageForInstall = New System.Windows.Forms.ToolStripButton
        Me.cmdDeployToServer = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.cmdSearchArea = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator
        Me.cmdAddDatabase = New System.Windows.Forms.ToolStripButton
        Me.cmdEditDatabase = New System.Windows.Forms.ToolStripButton
        Me.cmdDeleteDatabase = New System.Windows.Forms.ToolStripButton
        Me.sepTable = New System.Windows.Forms.ToolStripSeparator
        Me.cmdAddScript = New System.Windows.Forms.ToolStripButton
        Me.cmdDeleteScript = New System.Windows.Forms.ToolStripButton
        Me.sepScript = New System.Windows.Forms.ToolStripSeparator
        Me.cmdModifyTable = New System.Windows.Forms.ToolStripButton
        Me.cmdAddTable = New System.Windows.Forms.ToolStripButton
        Me.cmdDeleteTable = New System.Windows.Forms.ToolStripButton
        Me.sepFileGroup = New System.Windows.Forms.ToolStripSeparator
        Me.cmdAddFileGroup = New System.Windows.Forms.ToolStripButton
        Me.cmdDeleteFileGroup = New System.Windows.Forms.ToolStripButton
        Me.sepIndex = New System.Windows.Forms.ToolStripSeparator
        Me.cmdAddIndex = New System.Windows.Forms.ToolStripButton
        Me.cmdDeleteIndex = New System.Windows.Forms.ToolStripButton
        Me.sepProcedure = New System.Windows.Forms.ToolStripSeparator
        Me.cmdShowAutoGenProcedures = New System.Windows.Forms.ToolStripButton
        Me.cmdNewProcedure = New System.Windows.Forms.ToolStripButton
        Me.cmdDeleteProcedure = New System.Windows.Forms.ToolStripButton
        Me.sepRelationship = New System.Windows.Forms.ToolStripSeparator
        Me.cmdNewRelationship = New System.Windows.Forms.ToolStripButton
        Me.cmdDeleteRelationship = New System.Windows.Forms.ToolStripButton
        Me.sepTrigger = New System.Windows.Forms.ToolStripSeparator
        Me.cmdTriggerAdd = New System.Windows.Forms.ToolStripButton
        Me.cmdTriggerDelete = New System.Windows.Forms.ToolStripButton
        Me.sepDeployment = New System.Windows.Forms.ToolStripSeparator
        Me.cmdPackageWizard = New System.Windows.Forms.ToolStripButton
        Me.cmdAddDeploymentPackage = New System.Windows.Forms.ToolStripButton
        Me.cmdDeleteDeploymentPackage = New System.Windows.Forms.ToolStripButton
        Me.sepHistory = New System.Windows.Forms.ToolStripSeparator
        Me.cmdDeleteHistoryItem = New System.Windows.Forms.ToolStripButton
        Me.cmdClearHistory = New System.Windows.Forms.ToolStripButton
        Me.sepView = New System.Windows.Forms.ToolStripSeparator
        Me.cmdNewView = New System.Windows.Forms.ToolStripButton
        Me.cmdDeleteView = New System.Windows.Forms.ToolStripButton
        Me.sepAssembly = New System.Windows.Forms.ToolStripSeparator
        Me.cmdNewAssembly = New System.Windows.Forms.ToolStripButton
        Me.cmdDeleteAssembly = New System.Windows.Forms.ToolStripButton
        Me.sepFunctions = New System.Windows.Forms.ToolStripSeparator
        Me.cmdNewFunction = New System.Windows.Forms.ToolStripButton
        Me.cmdDeleteFunction = New System.Windows.Forms.ToolStripButton
        Me.HistorySep = New System.Windows.Forms.ToolStripSeparator
        Me.lblFilterText = New System.Windows.Forms.ToolStripLabel
        Me.cboHistoryObjectType = New System.Windows.Forms.ToolStripComboBox
        Me.cboHistoryFilterStatus = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.cmdProfileSettings = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.cmdClose = New System.Windows.Forms.ToolStripButton
        Me.DatabaseProfileSearch = New VelmeNex.ZennoRia.Business.DatabaseProfileSearchBO(Me.components)
        Me.DBEFunctions = New VelmeNex.ZennoRia.Business.DBEFunctionsBO(Me.components)
        Me.DBEDatabases = New VelmeNex.ZennoRia.Business.DBEDatabasesBO(Me.components)
        Me.DBEProfile = New VelmeNex.ZennoRia.Business.DBEProfileBO(Me.components)
        Me.DBEFields = New VelmeNex.ZennoRia.Business.DBEFieldsBO(Me.components)
        Me.DBETables = New VelmeNex.ZennoRia.Business.DBETablesBO(Me.components)
        Me.DBEHistory = New VelmeNex.ZennoRia.Business.DBEHistoryBO(Me.components)
        Me.DBEFileGroups = New VelmeNex.ZennoRia.Business.DBEFileGroupsBO(Me.components)
        Me.DBEIndexes = New VelmeNex.ZennoRia.Business.DBEIndexesBO(Me.components)
        Me.DBERelationships = New VelmeNex.ZennoRia.Business.DBERelationshipsBO(Me.components)
        Me.DBEDeploymentData = New VelmeNex.ZennoRia.Business.DBEDeploymentDataBO(Me.components)
        Me.MyWaitWindow = New VelmeNex.ZennoRia.Messaging.WaitWindow(Me.components)
        Me.DBEIndexFields = New VelmeNex.ZennoRia.Business.DBEIndexFieldsBO(Me.components)
        Me.DBEDataFiles = New VelmeNex.ZennoRia.Business.DBEDataFilesBO(Me.components)
        Me.DBEViews = New VelmeNex.ZennoRia.Business.DBEViewsBO(Me.components)
        Me.DBEViewIndexes = New VelmeNex.ZennoRia.Business.DBEViewIndexesBO(Me.components)
        Me.DBEViewIndexFields = New VelmeNex.ZennoRia.Business.DBEViewIndexFieldsBO(Me.components)
        Me.DBEProcedures = New VelmeNex.ZennoRia.Business.DBEProceduresBO(Me.components)
        Me.DBEAssemblies = New VelmeNex.ZennoRia.Business.DBEAssembliesBO(Me.components)
        Me.DBEScripts = New VelmeNex.ZennoRia.Business.DBEScriptsBO(Me.components)
        Me.MyRegistry = New VelmeNex.ZennoRia.Win32.RegistryRepository(Me.components)
        Me.DBETriggers = New VelmeNex.ZennoRia.Business.DBETriggersBO(Me.components)
        Me.cmdSyncProceduresToFiles = New System.Windows.Forms.ToolStripButton
        Me.tscMain.ContentPanel.SuspendLayout()
        Me.tscMain.TopToolStripPanel.SuspendLayout()
        Me.tscMain.SuspendLayout()
        CType(Me.pmMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pmMain.SuspendLayout()
        Me.PageGeneral.SuspendLayout()
        Me.spToolsBottom.Panel1.SuspendLayout()
        Me.spToolsBottom.Panel2.SuspendLayout()
        Me.spToolsBottom.SuspendLayout()
        Me.splitProfile.Panel1.SuspendLayout()
        Me.splitProfile.Panel2.SuspendLayout()
        Me.splitProfile.SuspendLayout()
        Me.cmsProfile.SuspendLayout()
        Me.cmsListDetail.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.pmTools, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pmTools.SuspendLayout()
        Me.PageSearchArea.SuspendLayout()
        Me.tsSearch.SuspendLayout()
        Me.tsProfile.SuspendLayout()
        Me.SuspendLayout()
        '
        'grdHeader
        '
        Me.grdHeader.DetailText = ""
        Me.grdHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.grdHeader.HeaderImage = CType(resources.GetObject("grdHeader.HeaderImage"), System.Drawing.Image)
        Me.grdHeader.HeaderImageLocation = VelmeNex.ZennoRia.UI.Windows.Forms.HeaderImagePosition.Right
        Me.grdHeader.ImageLeft = 5
        Me.grdHeader.ImageTop = 3
        Me.grdHeader.Location = New System.Drawing.Point(0, 0)
        Me.grdHeader.Name = "grdHeader"
        Me.grdHeader.ParentContainer = Me
        Me.grdHeader.PropertyToLocalize = "Title"
        Me.grdHeader.Size = New System.Drawing.Size(844, 38)
        Me.grdHeader.TabIndex = 0
        Me.grdHeader.TabStop = False
        Me.grdHeader.Title = "Database Profile Editor"
        Me.grdHeader.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdHeader.TitleReflection = True
        Me.grdHeader.TitleXOffset = 2
        Me.grdHeader.TitleYOffset = 4
        Me.grdHeader.UseAlternateThemeColors = True
        '
        'tscMain
        '
        Me.tscMain.ContentPanel.Controls.Add(Me.pmMain)
        Me.tscMain.ContentPanel.Size = New System.Drawing.Size(844, 557)
        Me.tscMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tscMain.Location = New System.Drawing.Point(0, 38)
        Me.tscMain.Name = "tscMain"
        Me.tscMain.Size = New System.Drawing.Size(844, 584)
        Me.tscMain.TabIndex = 1
        Me.tscMain.Text = "ToolStripContainer1"
        '
        'tscMain.TopToolStripPanel
        '
        Me.tscMain.TopToolStripPanel.Controls.Add(Me.tsProfile)
        '
        'pmMain
        '
        Me.pmMain.Controls.Add(Me.PageGeneral)
        Me.pmMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pmMain.Location = New System.Drawing.Point(0, 0)
        Me.pmMain.Name = "pmMain"
        Me.pmMain.PageCollection.AddRange(New VelmeNex.ZennoRia.UI.Windows.Forms.PanelManagerPage() {Me.PageGeneral})
        Me.pmMain.ParentContainer = Me
        Me.pmMain.ShowPageNumbersInDesigner = True
        Me.pmMain.Size = New System.Drawing.Size(844, 557)
        Me.pmMain.TabIndex = 1
        '
        'PageGeneral
        '
        Me.PageGeneral.Controls.Add(Me.spToolsBottom)
        Me.PageGeneral.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PageGeneral.Location = New System.Drawing.Point(0, 0)
        Me.PageGeneral.Name = "PageGeneral"
        Me.PageGeneral.PageDescription = "General Entry"
        Me.PageGeneral.RenderAsSolidBackground = True
        Me.PageGeneral.Size = New System.Drawing.Size(844, 557)
        Me.PageGeneral.TabIndex = 0
        '
        'spToolsBottom
        '
        Me.spToolsBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spToolsBottom.DrawFlat = True
        Me.spToolsBottom.Location = New System.Drawing.Point(0, 0)
        Me.spToolsBottom.Name = "spToolsBottom"
        Me.spToolsBottom.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'spToolsBottom.Panel1
        '
        Me.spToolsBottom.Panel1.Controls.Add(Me.splitProfile)
        '
        'spToolsBottom.Panel2
        '
        Me.spToolsBottom.Panel2.Controls.Add(Me.pmTools)
        Me.spToolsBottom.Size = New System.Drawing.Size(844, 557)
        Me.spToolsBottom.SplitterDistance = 350
        Me.spToolsBottom.TabIndex = 1
        Me.spToolsBottom.TickMarks = False
        '
        'splitProfile
        '
        Me.splitProfile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitProfile.DrawFlat = True
        Me.splitProfile.Location = New System.Drawing.Point(0, 0)
        Me.splitProfile.Name = "splitProfile"
        '
        'splitProfile.Panel1
        '
        Me.splitProfile.Panel1.Controls.Add(Me.tvProfile)
        '
        'splitProfile.Panel2
        '
        Me.splitProfile.Panel2.Controls.Add(Me.lstDetail)
        Me.splitProfile.Panel2.Controls.Add(Me.StatusStrip1)
        Me.splitProfile.Size = New System.Drawing.Size(844, 350)
        Me.splitProfile.SplitterDistance = 280
        Me.splitProfile.TabIndex = 0
        Me.splitProfile.Text = "SplitContainer1"
        Me.splitProfile.TickMarks = False
        '
        'tvProfile
        '
        Me.tvProfile.ContextMenuStrip = Me.cmsProfile
        Me.tvProfile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvProfile.FullRowSelect = True
        Me.tvProfile.HideSelection = False
        Me.tvProfile.ImageIndex = 0
        Me.tvProfile.ImageList = Me.imgIcons
        Me.tvProfile.Location = New System.Drawing.Point(0, 0)
        Me.tvProfile.Name = "tvProfile"
        Me.tvProfile.SelectedImageIndex = 0
        Me.tvProfile.Size = New System.Drawing.Size(280, 350)
        Me.tvProfile.TabIndex = 0
        '
        'cmsProfile
        '
        Me.cmsProfile.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmi_Profile_AddDatabase, Me.cmi_Profile_DeleteDatabase, Me.cmi_Profile_EditDatabase, Me.ToolStripSeparator13, Me.cmi_Profile_AddScript, Me.cmi_Profile_AddFileGroup, Me.cmi_Profile_NewAssembly, Me.cmi_Profile_NewProcedure, Me.cmi_Profile_NewFunction, Me.cmi_Profile_NewIndex, Me.cmi_Profile_NewRelationship, Me.cmi_Profile_NewTrigger, Me.cmi_Profile_AddDeploymentPackage, Me.cmi_Profile_DeploymentPackageWizard, Me.ToolStripSeparator4, Me.cmi_Profile_AddTable, Me.cmi_Profile_ModifyStructure, Me.cmi_Profile_CopyTableTo, Me.cmi_Profile_DeleteTable, Me.cmi_Profile_EditTable, Me.ToolStripSeparator7, Me.cmi_Profile_NewView, Me.cmi_Profile_EditView, Me.cmi_Profile_DeleteView})
        Me.cmsProfile.Name = "cmsProfile"
        Me.cmsProfile.Size = New System.Drawing.Size(226, 484)
        '
        'cmi_Profile_AddDatabase
        '
        Me.cmi_Profile_AddDatabase.Image = CType(resources.GetObject("cmi_Profile_AddDatabase.Image"), System.Drawing.Image)
        Me.cmi_Profile_AddDatabase.Name = "cmi_Profile_AddDatabase"
        Me.cmi_Profile_AddDatabase.Size = New System.Drawing.Size(225, 22)
        Me.cmi_Profile_AddDatabase.Text = "New &Database..."
        '
        'cmi_Profile_DeleteDatabase
        '
        Me.cmi_Profile_DeleteDatabase.Image = CType(resources.GetObject("cmi_Profile_DeleteDatabase.Image"), System.Drawing.Image)
        Me.cmi_Profile_DeleteDatabase.Name = "cmi_Profile_DeleteDatabase"
        Me.cmi_Profile_DeleteDatabase.Size = New System.Drawing.Size(225, 22)
        Me.cmi_Profile_DeleteDatabase.Text = "&Delete Database"
        '
        'cmi_Profile_EditDatabase
        '
        Me.cmi_Profile_EditDatabase.Image = CType(resources.GetObject("cmi_Profile_EditDatabase.Image"), System.Drawing.Image)
        Me.cmi_Profile_EditDatabase.Name = "cmi_Profile_EditDatabase"
        Me.cmi_Profile_EditDatabase.Size = New System.Drawing.Size(225, 22)
        Me.cmi_Profile_EditDatabase.Text = "Database &Properties..."
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(222, 6)
        '
        'cmi_Profile_AddScript
        '
        Me.cmi_Profile_AddScript.Image = CType(resources.GetObject("cmi_Profile_AddScript.Image"), System.Drawing.Image)
        Me.cmi_Profile_AddScript.Name = "cmi_Profile_AddScript"
        Me.cmi_Profile_AddScript.Size = New System.Drawing.Size(225, 22)
        Me.cmi_Profile_AddScript.Text = "New Script"
        '
        'cmi_Profile_AddFileGroup
        '
        Me.cmi_Profile_AddFileGroup.Image = CType(resources.GetObject("cmi_Profile_AddFileGroup.Image"), System.Drawing.Image)
        Me.cmi_Profile_AddFileGroup.Name = "cmi_Profile_AddFileGroup"
        Me.cmi_Profile_AddFileGroup.Size = New System.Drawing.Size(225, 22)
        Me.cmi_Profile_AddFileGroup.Text = "New File &Group..."
        '
        'cmi_Profile_NewAssembly
        '
        Me.cmi_Profile_NewAssembly.Image = CType(resources.GetObject("cmi_Profile_NewAssembly.Image"), System.Drawing.Image)
        Me.cmi_Profile_NewAssembly.Name = "cmi_Profile_NewAssembly"
        Me.cmi_Profile_NewAssembly.Size = New System.Drawing.Size(225, 22)
        Me.cmi_Profile_NewAssembly.Text = "New &Assembly..."
        '
        'cmi_Profile_NewProcedure
        '
        Me.cmi_Profile_NewProcedure.Image = CType(resources.GetObject("cmi_Profile_NewProcedure.Image"), System.Drawing.Image)
        Me.cmi_Profile_NewProcedure.Name = "cmi_Profile_NewProcedure"
        Me.cmi_Profile_NewProcedure.Size = New System.Drawing.Size(225, 22)
        Me.cmi_Profile_NewProcedure.Text = "New Stored Pro&cedure..."
        '
        'cmi_Profile_NewFunction
        '
        Me.cmi_Profile_NewFunction.Image = CType(resources.GetObject("cmi_Profile_NewFunction.Image"), System.Drawing.Image)
        Me.cmi_Profile_NewFunction.Name = "cmi_Profile_NewFunction"
        Me.cmi_Profile_NewFunction.Size = New System.Drawing.Size(225, 22)
        Me.cmi_Profile_NewFunction.Text = "New Function..."
        '
        'cmi_Profile_NewIndex
        '
        Me.cmi_Profile_NewIndex.Image = CType(resources.GetObject("cmi_Profile_NewIndex.Image"), System.Drawing.Image)
        Me.cmi_Profile_NewIndex.Name = "cmi_Profile_NewIndex"
        Me.cmi_Profile_NewIndex.Size = New System.Drawing.Size(225, 22)
        Me.cmi_Profile_NewIndex.Text = "New &Index..."
        '
        'cmi_Profile_NewRelationship
        '
        Me.cmi_Profile_NewRelationship.Image = CType(resources.GetObject("cmi_Profile_NewRelationship.Image"), System.Drawing.Image)
        Me.cmi_Profile_NewRelationship.Name = "cmi_Profile_NewRelationship"
        Me.cmi_Profile_NewRelationship.Size = New System.Drawing.Size(225, 22)
        Me.cmi_Profile_NewRelationship.Text = "New &Relationship"
        '
        'cmi_Profile_NewTrigger
        '
        Me.cmi_Profile_NewTrigger.Image = CType(resources.GetObject("cmi_Profile_NewTrigger.Image"), System.Drawing.Image)
        Me.cmi_Profile_NewTrigger.Name = "cmi_Profile_NewTrigger"
        Me.cmi_Profile_NewTrigger.Size = New System.Drawing.Size(225, 22)
        Me.cmi_Profile_NewTrigger.Text = "New Trigger"
        '
        'cmi_Profile_AddDeploymentPackage
        '
        Me.cmi_Profile_AddDeploymentPackage.Image = CType(resources.GetObject("cmi_Profile_AddDeploymentPackage.Image"), System.Drawing.Image)
        Me.cmi_Profile_AddDeploymentPackage.Name = "cmi_Profile_AddDeploymentPackage"
        Me.cmi_Profile_AddDeploymentPackage.Size = New System.Drawing.Size(225, 22)
        Me.cmi_Profile_AddDeploymentPackage.Text = "New Deplo&yment Package"
        '
        'cmi_Profile_DeploymentPackageWizard
        '
        Me.cmi_Profile_DeploymentPackageWizard.Image = CType(resources.GetObject("cmi_Profile_DeploymentPackageWizard.Image"), System.Drawing.Image)
        Me.cmi_Profile_DeploymentPackageWizard.Name = "cmi_Profile_DeploymentPackageWizard"
        Me.cmi_Profile_DeploymentPackageWizard.Size = New System.Drawing.Size(225, 22)
        Me.cmi_Profile_DeploymentPackageWizard.Text = "Deployment Package Wi&zard"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(222, 6)
        '
        'cmi_Profile_AddTable
        '
        Me.cmi_Profile_AddTable.Image = CType(resources.GetObject("cmi_Profile_AddTable.Image"), System.Drawing.Image)
        Me.cmi_Profile_AddTable.Name = "cmi_Profile_AddTable"
        Me.cmi_Profile_AddTable.Size = New System.Drawing.Size(225, 22)
        Me.cmi_Profile_AddTable.Text = "New &Table..."
        '
        'cmi_Profile_ModifyStructure
        '
        Me.cmi_Profile_ModifyStructure.Image = CType(resources.GetObject("cmi_Profile_ModifyStructure.Image"), System.Drawing.Image)
        Me.cmi_Profile_ModifyStructure.Name = "cmi_Profile_ModifyStructure"
        Me.cmi_Profile_ModifyStructure.Size = New System.Drawing.Size(225, 22)
        Me.cmi_Profile_ModifyStructure.Text = "&Modify Structure..."
        '
        'cmi_Profile_CopyTableTo
        '
        Me.cmi_Profile_CopyTableTo.Image = CType(resources.GetObject("cmi_Profile_CopyTableTo.Image"), System.Drawing.Image)
        Me.cmi_Profile_CopyTableTo.Name = "cmi_Profile_CopyTableTo"
        Me.cmi_Profile_CopyTableTo.Size = New System.Drawing.Size(225, 22)
        Me.cmi_Profile_CopyTableTo.Text = "Copy to..."
        '
        'cmi_Profile_DeleteTable
        '
        Me.cmi_Profile_DeleteTable.Image = CType(resources.GetObject("cmi_Profile_DeleteTable.Image"), System.Drawing.Image)
        Me.cmi_Profile_DeleteTable.Name = "cmi_Profile_DeleteTable"
        Me.cmi_Profile_DeleteTable.Size = New System.Drawing.Size(225, 22)
        Me.cmi_Profile_DeleteTable.Text = "Delete Ta&ble"
        '
        'cmi_Profile_EditTable
        '
        Me.cmi_Profile_EditTable.Image = CType(resources.GetObject("cmi_Profile_EditTable.Image"), System.Drawing.Image)
        Me.cmi_Profile_EditTable.Name = "cmi_Profile_EditTable"
        Me.cmi_Profile_EditTable.Size = New System.Drawing.Size(225, 22)
        Me.cmi_Profile_EditTable.Text = "T&able Properties..."
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(222, 6)
        '
        'cmi_Profile_NewView
        '
        Me.cmi_Profile_NewView.Image = CType(resources.GetObject("cmi_Profile_NewView.Image"), System.Drawing.Image)
        Me.cmi_Profile_NewView.Name = "cmi_Profile_NewView"
        Me.cmi_Profile_NewView.Size = New System.Drawing.Size(225, 22)
        Me.cmi_Profile_NewView.Text = "New &View..."
        '
        'cmi_Profile_EditView
        '
        Me.cmi_Profile_EditView.Image = CType(resources.GetObject("cmi_Profile_EditView.Image"), System.Drawing.Image)
        Me.cmi_Profile_EditView.Name = "cmi_Profile_EditView"
        Me.cmi_Profile_EditView.Size = New System.Drawing.Size(225, 22)
        Me.cmi_Profile_EditView.Text = "Edit Vie&w..."
        '
        'cmi_Profile_DeleteView
        '
        Me.cmi_Profile_DeleteView.Image = CType(resources.GetObject("cmi_Profile_DeleteView.Image"), System.Drawing.Image)
        Me.cmi_Profile_DeleteView.Name = "cmi_Profile_DeleteView"
        Me.cmi_Profile_DeleteView.Size = New System.Drawing.Size(225, 22)
        Me.cmi_Profile_DeleteView.Text = "Delete View"
        '
        'imgIcons
        '
        Me.imgIcons.ImageStream = CType(resources.GetObject("imgIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.imgIcons.Images.SetKeyName(0, "component.png")
        Me.imgIcons.Images.SetKeyName(1, "data.png")
        Me.imgIcons.Images.SetKeyName(2, "table_sql.png")
        Me.imgIcons.Images.SetKeyName(3, "index.png")
        Me.imgIcons.Images.SetKeyName(4, "branch.png")
        Me.imgIcons.Images.SetKeyName(5, "server.png")
        Me.imgIcons.Images.SetKeyName(6, "history2.png")
        Me.imgIcons.Images.SetKeyName(7, "books.png")
        Me.imgIcons.Images.SetKeyName(8, "cubes_green.png")
        Me.imgIcons.Images.SetKeyName(9, "element.png")
        Me.imgIcons.Images.SetKeyName(10, "key1.png")
        Me.imgIcons.Images.SetKeyName(11, "data_delete.png")
        Me.imgIcons.Images.SetKeyName(12, "index_delete.png")
        Me.imgIcons.Images.SetKeyName(13, "table_sql_delete.png")
        Me.imgIcons.Images.SetKeyName(14, "element_delete.png")
        Me.imgIcons.Images.SetKeyName(15, "book_blue.png")
        Me.imgIcons.Images.SetKeyName(16, "book_blue_default.png")
        Me.imgIcons.Images.SetKeyName(17, "cube_green.png")
        Me.imgIcons.Images.SetKeyName(18, "history.png")
        Me.imgIcons.Images.SetKeyName(19, "branch_gray.png")
        Me.imgIcons.Images.SetKeyName(20, "tables_16.png")
        Me.imgIcons.Images.SetKeyName(21, "tables.png")
        Me.imgIcons.Images.SetKeyName(22, "table.png")
        Me.imgIcons.Images.SetKeyName(23, "gears.png")
        Me.imgIcons.Images.SetKeyName(24, "gear.png")
        Me.imgIcons.Images.SetKeyName(25, "gear16_faded.png")
        Me.imgIcons.Images.SetKeyName(26, "scroll.png")
        Me.imgIcons.Images.SetKeyName(27, "scroll_information.png")
        Me.imgIcons.Images.SetKeyName(28, "scroll_ok.png")
        Me.imgIcons.Images.SetKeyName(29, "gear_error.png")
        Me.imgIcons.Images.SetKeyName(30, "table_sql_move.png")
        Me.imgIcons.Images.SetKeyName(31, "node.png")
        Me.imgIcons.Images.SetKeyName(32, "profile_scripts.png")
        Me.imgIcons.Images.SetKeyName(33, "trigger")
        Me.imgIcons.Images.SetKeyName(34, "AllSprocs")
        '
        'lstDetail
        '
        Me.lstDetail.CausesValidation = False
        Me.lstDetail.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colIcon, Me.colTableName, Me.colDesc})
        Me.lstDetail.ContextMenuStrip = Me.cmsListDetail
        Me.lstDetail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstDetail.FullRowSelect = True
        Me.lstDetail.HideSelection = False
        Me.lstDetail.Location = New System.Drawing.Point(0, 0)
        Me.lstDetail.MultiSelect = False
        Me.lstDetail.Name = "lstDetail"
        Me.lstDetail.ParentContainer = Me
        Me.lstDetail.Size = New System.Drawing.Size(560, 328)
        Me.lstDetail.SmallImageList = Me.imgIcons
        Me.lstDetail.TabIndex = 0
        Me.lstDetail.UseCompatibleStateImageBehavior = False
        Me.lstDetail.View = System.Windows.Forms.View.Details
        '
        'colIcon
        '
        Me.colIcon.Name = "colIcon"
        Me.colIcon.Text = ""
        Me.colIcon.Width = 24
        '
        'colTableName
        '
        Me.colTableName.Name = "colTableName"
        Me.colTableName.Text = "Table Name"
        Me.colTableName.Width = 150
        '
        'colDesc
        '
        Me.colDesc.Name = "colDesc"
        Me.colDesc.Text = "Description"
        Me.colDesc.Width = 350
        '
        'cmsListDetail
        '
        Me.cmsListDetail.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmi_Detail_NewAssembly, Me.cmi_Detail_NewProcedure, Me.cmi_Detail_NewRelationship, Me.cmi_Detail_NewView, Me.cmi_Detail_NewDeploymentPackage, Me.cmi_Detail_NewFileGroup, Me.cmi_Detail_NewTable, Me.cmi_Detail_NewIndex, Me.cmi_Detail_NewFunction, Me.cmi_Detail_NewScript, Me.cmi_Detail_NewTrigger, Me.cmi_Detail_NewSep, Me.cmi_Detail_EditScript, Me.cmi_Detail_DeleteScript, Me.cmi_Detail_EditTrigger, Me.cmi_Detail_DeleteTrigger, Me.cmi_Detail_ModifyTable, Me.cmi_Detail_ModifyTable_NoHistory, Me.cmi_Detail_CopyTableTo, Me.cmi_Detail_DeleteTable, Me.cmi_Detail_TableProperties, Me.cmi_Detail_SetDefaultFileGroup, Me.cmi_Detail_EditFileGroup, Me.cmi_Detail_DeleteFileGroup, Me.cmi_Detail_EditIndex, Me.cmi_Detail_DeleteIndex, Me.cmi_Detail_EditView, Me.cmi_Detail_DeleteView, Me.cmi_Detail_EditRelationship, Me.cmi_Detail_DeleteRelationship, Me.cmi_Detail_EditDeploymentPackage, Me.cmi_Detail_DeleteDeploymentPackage, Me.cmi_Detail_DeleteHistoryItems, Me.cmi_Detail_ClearHistory, Me.cmi_Detail_ShowAutoGenProcedures, Me.cmi_Detail_EditProcedure, Me.cmi_Detail_DeleteProcedure, Me.cmi_Detail_EditAssembly, Me.cmi_Detail_DeleteAssembly, Me.cmi_Detail_EditFunction, Me.cmi_Detail_DeleteFunction, Me.cmi_Detail_MoveAssemblyUp, Me.cmi_Detail_MoveAssemblyDown})
        Me.cmsListDetail.Name = "cmsListDetail"
        Me.cmsListDetail.Size = New System.Drawing.Size(279, 934)
        '
        'cmi_Detail_NewAssembly
        '
        Me.cmi_Detail_NewAssembly.Image = CType(resources.GetObject("cmi_Detail_NewAssembly.Image"), System.Drawing.Image)
        Me.cmi_Detail_NewAssembly.Name = "cmi_Detail_NewAssembly"
        Me.cmi_Detail_NewAssembly.Size = New System.Drawing.Size(278, 22)
        Me.cmi_Detail_NewAssembly.Text = "&New Assembly..."
        '
        'cmi_Detail_NewProcedure
        '
        Me.cmi_Detail_NewProcedure.Image = CType(resources.GetObject("cmi_Detail_NewProcedure.Image"), System.Drawing.Image)
        Me.cmi_Detail_NewProcedure.Name = "cmi_Detail_NewProcedure"
        Me.cmi_Detail_NewProcedure.Size = New System.Drawing.Size(278, 22)
        Me.cmi_Detail_NewProcedure.Text = "&New Stored Procedure..."
        '
        'cmi_Detail_NewRelationship
        '
        Me.cmi_Detail_NewRelationship.Image = CType(resources.GetObject("cmi_Detail_NewRelationship.Image"), System.Drawing.Image)
        Me.cmi_Detail_NewRelationship.Name = "cmi_Detail_NewRelationship"
        Me.cmi_Detail_NewRelationship.Size = New System.Drawing.Size(278, 22)
        Me.cmi_Detail_NewRelationship.Text = "&New Relationship..."
        '
        'cmi_Detail_NewView
        '
        Me.cmi_Detail_NewView.Image = CType(resources.GetObject("cmi_Detail_NewView.Image"), System.Drawing.Image)
        Me.cmi_Detail_NewView.Name = "cmi_Detail_NewView"
        Me.cmi_Detail_NewView.Size = New System.Drawing.Size(278, 22)
        Me.cmi_Detail_NewView.Text = "&New View..."
        '
        'cmi_Detail_NewDeploymentPackage
        '
        Me.cmi_Detail_NewDeploymentPackage.Image = CType(resources.GetObject("cmi_Detail_NewDeploymentPackage.Image"), System.Drawing.Image)
        Me.cmi_Detail_NewDeploymentPackage.Name = "cmi_Detail_NewDeploymentPackage"
        Me.cmi_Detail_NewDeploymentPackage.Size = New System.Drawing.Size(278, 22)
        Me.cmi_Detail_NewDeploymentPackage.Text = "&New Deployment Package..."
        '
        'cmi_Detail_NewFileGroup
        '
        Me.cmi_Detail_NewFileGroup.Image = CType(resources.GetObject("cmi_Detail_NewFileGroup.Image"), System.Drawing.Image)
        Me.cmi_Detail_NewFileGroup.Name = "cmi_Detail_NewFileGroup"
        Me.cmi_Detail_NewFileGroup.Size = New System.Drawing.Size(278, 22)
        Me.cmi_Detail_NewFileGroup.Text = "&New File Group..."
        '
        'cmi_Detail_NewTable
        '
        Me.cmi_Detail_NewTable.Image = CType(resources.GetObject("cmi_Detail_NewTable.Image"), System.Drawing.Image)
        Me.cmi_Detail_NewTable.Name = "cmi_Detail_NewTable"
        Me.cmi_Detail_NewTable.Size = New System.Drawing.Size(278, 22)
        Me.cmi_Detail_NewTable.Text = "&New Table..."
        '
        'cmi_Detail_NewIndex
        '
        Me.cmi_Detail_NewIndex.Image = CType(resources.GetObject("cmi_Detail_NewIndex.Image"), System.Drawing.Image)
        Me.cmi_Detail_NewIndex.Name = "cmi_Detail_NewIndex"
        Me.cmi_Detail_NewIndex.Size = New System.Drawing.Size(278, 22)
        Me.cmi_Detail_NewIndex.Text = "&New Index..."
        '
        'cmi_Detail_NewFunction
        '
        Me.cmi_Detail_NewFunction.Image = CType(resources.GetObject("cmi_Detail_NewFunction.Image"), System.Drawing.Image)
        Me.cmi_Detail_NewFunction.Name = "cmi_Detail_NewFunction"
        Me.cmi_Detail_NewFunction.Size = New System.Drawing.Size(278, 22)
        Me.cmi_Detail_NewFunction.Text = "&New Function..."
        '
        'cmi_Detail_NewScript
        '
        Me.cmi_Detail_NewScript.Image = CType(resources.GetObject("cmi_Detail_NewScript.Image"), System.Drawing.Image)
        Me.cmi_Detail_NewScript.Name = "cmi_Detail_NewScript"
        Me.cmi_Detail_NewScript.Size = New System.Drawing.Size(278, 22)
        Me.cmi_Detail_NewScript.Text = "New Script"
        '
        'cmi_Detail_NewTrigger
        '
        Me.cmi_Detail_NewTrigger.Image = CType(resources.GetObject("cmi_Detail_NewTrigger.Image"), System.Drawing.Image)
        Me.cmi_Detail_NewTrigger.Name = "cmi_Detail_NewTrigger"
        Me.cmi_Detail_NewTrigger.Size = New System.Drawing.Size(278, 22)
        Me.cmi_Detail_NewTrigger.Text = "New Trigger"
        '
        'cmi_Detail_NewSep
        '
        Me.cmi_Detail_NewSep.Name = "cmi_Detail_NewSep"
        Me.cmi_Detail_NewSep.Size = New System.Drawing.Size(275, 6)
        '
        'cmi_Detail_EditScript
        '
        Me.cmi_Detail_EditScript.Image = CType(resources.GetObject("cmi_Detail_EditScript.Image"), System.Drawing.Image)
        Me.cmi_Detail_EditScript.Name = "cmi_Detail_EditScript"
        Me.cmi_Detail_EditScript.Size = New System.Drawing.Size(278, 22)
        Me.cmi_Detail_EditScript.Text = "Edit Script"
        '
        'cmi_Detail_DeleteScript
        '
        Me.cmi_Detail_DeleteScript.Image = CType(resources.GetObject("cmi_Detail_DeleteScript.Image"), System.Drawing.Image)
        Me.cmi_Detail_DeleteScript.Name = "cmi_Detail_DeleteScript"
        Me.cmi_Detail_DeleteScript.Size = New System.Drawing.Size(278, 22)
        Me.cmi_Detail_DeleteScript.Text = "Delete Script"
        '
        'cmi_Detail_EditTrigger
        '
        Me.cmi_Detail_EditTrigger.Image = CType(resources.GetObject("cmi_Detail_EditTrigger.Image"), System.Drawing.Image)
        Me.cmi_Detail_EditTrigger.Name = "cmi_Detail_EditTrigger"
        Me.cmi_Detail_EditTrigger.Size = New System.Drawing.Size(278, 22)
        Me.cmi_Detail_EditTrigger.Text = "Edit Trigger"
        '
        'cmi_Detail_DeleteTrigger
        '
        Me.cmi_Detail_DeleteTrigger.Image = CType(resources.GetObject("cmi_Detail_DeleteTrigger.Image"), System.Drawing.Image)
        Me.cmi_Detail_DeleteTrigger.Name = "cmi_Detail_DeleteTrigger"
        Me.cmi_Detail_DeleteTrigger.Size = New System.Drawing.Size(278, 22)
        Me.cmi_Detail_DeleteTrigger.Text = "Delete Trigger"
        '
        'cmi_Detail_ModifyTable
        '
        Me.cmi_Detail_ModifyTable.Image = CType(resources.GetObject("cmi_Detail_ModifyTable.Image"), System.Drawing.Image)
        Me.cmi_Detail_ModifyTable.Name = "cmi_Detail_ModifyTable"
        Me.cmi_Detail_ModifyTable.Size = New System.Drawing.Size(278, 22)
        Me.cmi_Detail_ModifyTable.Text = "Modify &Structure..."
        '
        'cmi_Detail_ModifyTable_NoHistory
        '
        Me.cmi_Detail_ModifyTable_NoHistory.Image = CType(resources.GetObject("cmi_Detail_ModifyTable_NoHistory.Image"), System.Drawing.Image)
        Me.cmi_Detail_ModifyTable_NoHistory.Name = "cmi_Detail_ModifyTable_NoHistory"
        Me.cmi_Detail_ModifyTable_NoHistory.Size = New System.Drawing.Size(278, 22)
        Me.cmi_Detail_ModifyTable_NoHistory.Text = "Modify Structure (No Object History)..."
        '
        'cmi_Detail_CopyTableTo
        '
        Me.cmi_Detail_CopyTableTo.Image = CType(resources.GetObject("cmi_Detail_CopyTableTo.Image"), System.Drawing.Image)
        Me.cmi_Detail_CopyTableTo.Name = "cmi_Detail_CopyTableTo"
        Me.cmi_Detail_CopyTableTo.Size = New System.Drawing.Size(278, 22)
        Me.cmi_Detail_CopyTableTo.Text = "Copy to..."
        '
        'cmi_Detail_DeleteTable
        '
        Me.cmi_Detail_DeleteTable.Image = CType(resources.GetObject("cmi_Detail_DeleteTable.Image"), System.Drawing.Image)
        Me.cmi_Detail_DeleteTable.Name = "cmi_Detail_DeleteTable"
        Me.cmi_Detail_DeleteTable.Size = New System.Drawing.Size(278, 22)
        Me.cmi_Detail_DeleteTable.Text = "&Delete Selected Tables"
        '
        'cmi_Detail_TableProperties
        '
        Me.cmi_Detail_TableProperties.Image = CType(resources.GetObject("cmi_Detail_TableProperties.Image"), System.Drawing.Image)
        Me.cmi_Detail_TableProperties.Name = "cmi_Detail_TableProperties"
        Me.cmi_Detail_TableProperties.Size = New System.Drawing.Size(278, 22)
        Me.cmi_Detail_TableProperties.Text = "Table &Properties..."
        '
        'cmi_Detail_SetDefaultFileGroup
        '
        Me.cmi_Detail_SetDefaultFileGroup.Image = CType(resources.GetObject("cmi_Detail_SetDefaultFileGroup.Image"), System.Drawing.Image)
        Me.cmi_Detail_SetDefaultFileGroup.Name = "cmi_Detail_SetDefaultFileGroup"
        Me.cmi_Detail_SetDefaultFileGroup.Size = New System.Drawing.Size(278, 22)
        Me.cmi_Detail_SetDefaultFileGroup.Text = "&Set as Default File Group"
        '
        'cmi_Detail_EditFileGroup
        '
        Me.cmi_Detail_EditFileGroup.Image = CType(resources.GetObject("cmi_Detail_EditFileGroup.Image"), System.Drawing.Image)
        Me.cmi_Detail_EditFileGroup.Name = "cmi_Detail_EditFileGroup"
        Me.cmi_Detail_EditFileGroup.Size = New System.Drawing.Size(278, 22)
        Me.cmi_Detail_EditFileGroup.Text = "Edit File &Group..."
        '
        'cmi_Detail_DeleteFileGroup
        '
        Me.cmi_Detail_DeleteFileGroup.Image = CType(resources.GetObject("cmi_Detail_DeleteFileGroup.Image"), System.Drawing.Image)
        Me.cmi_Detail_DeleteFileGroup.Name = "cmi_Detail_DeleteFileGroup"
        Me.cmi_Detail_DeleteFileGroup.Size = New System.Drawing.Size(278, 22)
        Me.cmi_Detail_DeleteFileGroup.Text = "Delete File Grou&p"
        '
        'cmi_Detail_EditIndex
        '
        Me.cmi_Detail_EditIndex.Image = CType(resources.GetObject("cmi_Detail_EditIndex.Image"), System.Drawing.Image)
        Me.cmi_Detail_EditIndex.Name = "cmi_Detail_EditIndex"
        Me.cmi_Detail_EditIndex.Size = New System.Drawing.Size(278, 22)
        Me.cmi_Detail_EditIndex.Text = "Edit &Index..."
        '
        'cmi_Detail_DeleteIndex
        '
        Me.cmi_Detail_DeleteIndex.Image = CType(resources.GetObject("cmi_Detail_DeleteIndex.Image"), System.Drawing.Image)
        Me.cmi_Detail_DeleteIndex.Name = "cmi_Detail_DeleteIndex"
        Me.cmi_Detail_DeleteIndex.Size = New System.Drawing.Size(278, 22)
        Me.cmi_Detail_DeleteIndex.Text = "&Delete Index"
        '
        'cmi_Detail_EditView
        '
        Me.cmi_Detail_EditView.Image = CType(resources.GetObject("cmi_Detail_EditView.Image"), System.Drawing.Image)
        Me.cmi_Detail_EditView.Name = "cmi_Detail_EditView"
        Me.cmi_Detail_EditView.Size = New System.Drawing.Size(278, 22)
        Me.cmi_Detail_EditView.Text = "Edit &View..."
        '
        'cmi_Detail_DeleteView
        '
        Me.cmi_Detail_DeleteView.Image = CType(resources.GetObject("cmi_Detail_DeleteView.Image"), System.Drawing.Image)
        Me.cmi_Detail_DeleteView.Name = "cmi_Detail_DeleteView"
        Me.cmi_Detail_DeleteView.Size = New System.Drawing.Size(278, 22)
        Me.cmi_Detail_DeleteView.Text = "Delete Vie&w"
        '
        'cmi_Detail_EditRelationship
        '
        Me.cmi_Detail_EditRelationship.Image = CType(resources.GetObject("cmi_Detail_EditRelationship.Image"), System.Drawing.Image)
        Me.cmi_Detail_EditRelationship.Name = "cmi_Detail_EditRelationship"
        Me.cmi_Detail_EditRelationship.Size = New System.Drawing.Size(278, 22)
        Me.cmi_Detail_EditRelationship.Text = "Edit &Relationship..."
        '
        'cmi_Detail_DeleteRelationship
        '
        Me.cmi_Detail_DeleteRelationship.Image = CType(resources.GetObject("cmi_Detail_DeleteRelationship.Image"), System.Drawing.Image)
        Me.cmi_Detail_DeleteRelationship.Name = "cmi_Detail_DeleteRelationship"
        Me.cmi_Detail_DeleteRelationship.Size = New System.Drawing.Size(278, 22)
        Me.cmi_Detail_DeleteRelationship.Text = "D&elete Relationship"
        '
        'cmi_Detail_EditDeploymentPackage
        '
        Me.cmi_Detail_EditDeploymentPackage.Image = CType(resources.GetObject("cmi_Detail_EditDeploymentPackage.Image"), System.Drawing.Image)
        Me.cmi_Detail_EditDeploymentPackage.Name = "cmi_Detail_EditDeploymentPackage"
        Me.cmi_Detail_EditDeploymentPackage.Size = New System.Drawing.Size(278, 22)
        Me.cmi_Detail_EditDeploymentPackage.Text = "Edit Deplo&yment Package..."
        '
        'cmi_Detail_DeleteDeploymentPackage
        '
        Me.cmi_Detail_DeleteDeploymentPackage.Image = CType(resources.GetObject("cmi_Detail_DeleteDeploymentPackage.Image"), System.Drawing.Image)
        Me.cmi_Detail_DeleteDeploymentPackage.Name = "cmi_Detail_DeleteDeploymentPackage"
        Me.cmi_Detail_DeleteDeploymentPackage.Size = New System.Drawing.Size(278, 22)
        Me.cmi_Detail_DeleteDeploymentPackage.Text = "Dele&te Deployment Package"
        '
        'cmi_Detail_DeleteHistoryItems
        '
        Me.cmi_Detail_DeleteHistoryItems.Image = CType(resources.GetObject("cmi_Detail_DeleteHistoryItems.Image"), System.Drawing.Image)
        Me.cmi_Detail_DeleteHistoryItems.Name = "cmi_Detail_DeleteHistoryItems"
        Me.cmi_Detail_DeleteHistoryItems.Size = New System.Drawing.Size(278, 22)
        Me.cmi_Detail_DeleteHistoryItems.Text = "Delete Selected &History Items"
        '
        'cmi_Detail_ClearHistory
        '
        Me.cmi_Detail_ClearHistory.Image = CType(resources.GetObject("cmi_Detail_ClearHistory.Image"), System.Drawing.Image)
        Me.cmi_Detail_ClearHistory.Name = "cmi_Detail_ClearHistory"
        Me.cmi_Detail_ClearHistory.Size = New System.Drawing.Size(278, 22)
        Me.cmi_Detail_ClearHistory.Text = "&Clear History"
        '
        'cmi_Detail_ShowAutoGenProcedures
        '
        Me.cmi_Detail_ShowAutoGenProcedures.CheckOnClick = True
        Me.cmi_Detail_ShowAutoGenProcedures.Image = CType(resources.GetObject("cmi_Detail_ShowAutoGenProcedures.Image"), System.Drawing.Image)
        Me.cmi_Detail_ShowAutoGenProcedures.Name = "cmi_Detail_ShowAutoGenProcedures"
        Me.cmi_Detail_ShowAutoGenProcedures.Size = New System.Drawing.Size(278, 22)
        Me.cmi_Detail_ShowAutoGenProcedures.Text = "Show Auto-Generated Procedures"
        '
        'cmi_Detail_EditProcedure
        '
        Me.cmi_Detail_EditProcedure.Image = CType(resources.GetObject("cmi_Detail_EditProcedure.Image"), System.Drawing.Image)
        Me.cmi_Detail_EditProcedure.Name = "cmi_Detail_EditProcedure"
        Me.cmi_Detail_EditProcedure.Size = New System.Drawing.Size(278, 22)
        Me.cmi_Detail_EditProcedure.Text = "&Edit Procedure..."
        '
        'cmi_Detail_DeleteProcedure
        '
        Me.cmi_Detail_DeleteProcedure.Image = CType(resources.GetObject("cmi_Detail_DeleteProcedure.Image"), System.Drawing.Image)
        Me.cmi_Detail_DeleteProcedure.Name = "cmi_Detail_DeleteProcedure"
        Me.cmi_Detail_DeleteProcedure.Size = New System.Drawing.Size(278, 22)
        Me.cmi_Detail_DeleteProcedure.Text = "Delete &Procedure"
        '
        'cmi_Detail_EditAssembly
        '
        Me.cmi_Detail_EditAssembly.Image = CType(resources.GetObject("cmi_Detail_EditAssembly.Image"), System.Drawing.Image)
        Me.cmi_Detail_EditAssembly.Name = "cmi_Detail_EditAssembly"
        Me.cmi_Detail_EditAssembly.Size = New System.Drawing.Size(278, 22)
        Me.cmi_Detail_EditAssembly.Text = "&Edit Assembly..."
        '
        'cmi_Detail_DeleteAssembly
        '
        Me.cmi_Detail_DeleteAssembly.Image = CType(resources.GetObject("cmi_Detail_DeleteAssembly.Image"), System.Drawing.Image)
        Me.cmi_Detail_DeleteAssembly.Name = "cmi_Detail_DeleteAssembly"
        Me.cmi_Detail_DeleteAssembly.Size = New System.Drawing.Size(278, 22)
        Me.cmi_Detail_DeleteAssembly.Text = "&Delete Assembly"
        '
        'cmi_Detail_EditFunction
        '
        Me.cmi_Detail_EditFunction.Image = CType(resources.GetObject("cmi_Detail_EditFunction.Image"), System.Drawing.Image)
        Me.cmi_Detail_EditFunction.Name = "cmi_Detail_EditFunction"
        Me.cmi_Detail_EditFunction.Size = New System.Drawing.Size(278, 22)
        Me.cmi_Detail_EditFunction.Text = "&Edit Function..."
        '
        'cmi_Detail_DeleteFunction
        '
        Me.cmi_Detail_DeleteFunction.Image = CType(resources.GetObject("cmi_Detail_DeleteFunction.Image"), System.Drawing.Image)
        Me.cmi_Detail_DeleteFunction.Name = "cmi_Detail_DeleteFunction"
        Me.cmi_Detail_DeleteFunction.Size = New System.Drawing.Size(278, 22)
        Me.cmi_Detail_DeleteFunction.Text = "Delete Function"
        '
        'cmi_Detail_MoveAssemblyUp
        '
        Me.cmi_Detail_MoveAssemblyUp.Image = CType(resources.GetObject("cmi_Detail_MoveAssemblyUp.Image"), System.Drawing.Image)
        Me.cmi_Detail_MoveAssemblyUp.Name = "cmi_Detail_MoveAssemblyUp"
        Me.cmi_Detail_MoveAssemblyUp.Size = New System.Drawing.Size(278, 22)
        Me.cmi_Detail_MoveAssemblyUp.Text = "Move Assembly Up"
        '
        'cmi_Detail_MoveAssemblyDown
        '
        Me.cmi_Detail_MoveAssemblyDown.Image = CType(resources.GetObject("cmi_Detail_MoveAssemblyDown.Image"), System.Drawing.Image)
        Me.cmi_Detail_MoveAssemblyDown.Name = "cmi_Detail_MoveAssemblyDown"
        Me.cmi_Detail_MoveAssemblyDown.Size = New System.Drawing.Size(278, 22)
        Me.cmi_Detail_MoveAssemblyDown.Text = "Move Assembly Down"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.AllowMerge = False
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblItemCount})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 328)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(560, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'lblItemCount
        '
        Me.lblItemCount.Name = "lblItemCount"
        Me.lblItemCount.Size = New System.Drawing.Size(48, 17)
        Me.lblItemCount.Text = "Items: 0"
        '
        'pmTools
        '
        Me.pmTools.Controls.Add(Me.PageSearchArea)
        Me.pmTools.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pmTools.Location = New System.Drawing.Point(0, 0)
        Me.pmTools.Name = "pmTools"
        Me.pmTools.PageCollection.AddRange(New VelmeNex.ZennoRia.UI.Windows.Forms.PanelManagerPage() {Me.PageSearchArea})
        Me.pmTools.ParentContainer = Me
        Me.pmTools.ShowPageNumbersInDesigner = True
        Me.pmTools.Size = New System.Drawing.Size(844, 203)
        Me.pmTools.TabIndex = 0
        '
        'PageSearchArea
        '
        Me.PageSearchArea.Controls.Add(Me.lstSearchResults)
        Me.PageSearchArea.Controls.Add(Me.tsSearch)
        Me.PageSearchArea.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PageSearchArea.Location = New System.Drawing.Point(0, 0)
        Me.PageSearchArea.Name = "PageSearchArea"
        Me.PageSearchArea.PageDescription = "Search Area"
        Me.PageSearchArea.RenderAsSolidBackground = True
        Me.PageSearchArea.Size = New System.Drawing.Size(844, 203)
        Me.PageSearchArea.TabIndex = 0
        '
        'lstSearchResults
        '
        Me.lstSearchResults.CausesValidation = False
        Me.lstSearchResults.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5})
        Me.lstSearchResults.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstSearchResults.FullRowSelect = True
        Me.lstSearchResults.HideSelection = False
        Me.lstSearchResults.Location = New System.Drawing.Point(0, 25)
        Me.lstSearchResults.MultiSelect = False
        Me.lstSearchResults.Name = "lstSearchResults"
        Me.lstSearchResults.ParentContainer = Me
        Me.lstSearchResults.PopulateOnFormLoad = VelmeNex.ZennoRia.UI.PopulateOnLoadOptions.None
        ListViewPopulationSettings1.BusinessObjectType = "VelmeNex.ZennoRia.Business.DatabaseProfileSearchBO"
        ListViewPopulationSettings1.DisplayFieldNames.AddRange(New String() {"search_Database", "search_Schema", "search_Name"})
        ListViewPopulationSettings1.DropDownFormatString = ""
        ListViewPopulationColumn1.FormatString = ""
        ListViewPopulationColumn1.PopulationType = VelmeNex.ZennoRia.UI.ListViewColumnPopulationType.FormattedString
        ListViewPopulationColumn2.FormatString = "N/A"
        ListViewPopulationColumn2.PopulationType = VelmeNex.ZennoRia.UI.ListViewColumnPopulationType.PopulatedThroughEvent
        ListViewPopulationColumn3.FormatString = "{0}"
        ListViewPopulationColumn3.PopulationType = VelmeNex.ZennoRia.UI.ListViewColumnPopulationType.FormattedString
        ListViewPopulationColumn4.FormatString = "{1}"
        ListViewPopulationColumn4.PopulationType = VelmeNex.ZennoRia.UI.ListViewColumnPopulationType.FormattedString
        ListViewPopulationColumn5.FormatString = "{2}"
        ListViewPopulationColumn5.PopulationType = VelmeNex.ZennoRia.UI.ListViewColumnPopulationType.FormattedString
        ListViewPopulationSettings1.FormatColumns.AddRange(New VelmeNex.ZennoRia.UI.ListViewPopulationColumn() {ListViewPopulationColumn1, ListViewPopulationColumn2, ListViewPopulationColumn3, ListViewPopulationColumn4, ListViewPopulationColumn5})
        ListViewPopulationSettings1.FormatString = "{0}"
        ListViewPopulationSettings1.MethodToExecute = "CopyDataFrom;VelmeNex.ZennoRia.Business.BusinessLayerBase,VelmeNex.ZennoRia.Bu" & _
            "siness.BusinessCloneDataType"
        ListViewPopulationSettings1.ValueMember = "search_PrimaryKey"
        Me.lstSearchResults.PopulationDataSourceSettings = ListViewPopulationSettings1
        Me.lstSearchResults.Size = New System.Drawing.Size(844, 178)
        Me.lstSearchResults.SmallImageList = Me.imgIcons
        Me.lstSearchResults.TabIndex = 1
        Me.lstSearchResults.UseCompatibleStateImageBehavior = False
        Me.lstSearchResults.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 24
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Item Type"
        Me.ColumnHeader2.Width = 150
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Database"
        Me.ColumnHeader3.Width = 200
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Schema"
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Name"
        Me.ColumnHeader5.Width = 375
        '
        'tsSearch
        '
        Me.tsSearch.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsSearch.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.txtSearchText, Me.cmdFind, Me.ToolStripSeparator5, Me.cmdSearchOptions})
        Me.tsSearch.Location = New System.Drawing.Point(0, 0)
        Me.tsSearch.Name = "tsSearch"
        Me.tsSearch.Padding = New System.Windows.Forms.Padding(5, 0, 1, 0)
        Me.tsSearch.Size = New System.Drawing.Size(844, 25)
        Me.tsSearch.TabIndex = 0
        Me.tsSearch.Text = "ThemedToolStrip1"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(33, 22)
        Me.ToolStripLabel1.Text = "Find:"
        '
        'txtSearchText
        '
        Me.txtSearchText.Name = "txtSearchText"
        Me.txtSearchText.Size = New System.Drawing.Size(200, 25)
        '
        'cmdFind
        '
        Me.cmdFind.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdFind.Image = CType(resources.GetObject("cmdFind.Image"), System.Drawing.Image)
        Me.cmdFind.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdFind.Name = "cmdFind"
        Me.cmdFind.Size = New System.Drawing.Size(23, 22)
        Me.cmdFind.Text = "Find"
        Me.cmdFind.ToolTipText = "Executes the query to find the specified text"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'cmdSearchOptions
        '
        Me.cmdSearchOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mi_Search_CodeAreas, Me.mi_Search_NameAndDescription, Me.ToolStripMenuItem1, Me.mi_Search_Scripts, Me.mi_Search_StoredProcedures, Me.mi_Search_UserDefinedFunctions, Me.mi_Search_Views})
        Me.cmdSearchOptions.Image = CType(resources.GetObject("cmdSearchOptions.Image"), System.Drawing.Image)
        Me.cmdSearchOptions.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdSearchOptions.Name = "cmdSearchOptions"
        Me.cmdSearchOptions.Size = New System.Drawing.Size(116, 22)
        Me.cmdSearchOptions.Text = "Search Options"
        '
        'mi_Search_CodeAreas
        '
        Me.mi_Search_CodeAreas.Checked = True
        Me.mi_Search_CodeAreas.CheckOnClick = True
        Me.mi_Search_CodeAreas.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mi_Search_CodeAreas.Name = "mi_Search_CodeAreas"
        Me.mi_Search_CodeAreas.Size = New System.Drawing.Size(267, 22)
        Me.mi_Search_CodeAreas.Text = "Search within Code Areas"
        '
        'mi_Search_NameAndDescription
        '
        Me.mi_Search_NameAndDescription.Checked = True
        Me.mi_Search_NameAndDescription.CheckOnClick = True
        Me.mi_Search_NameAndDescription.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mi_Search_NameAndDescription.Name = "mi_Search_NameAndDescription"
        Me.mi_Search_NameAndDescription.Size = New System.Drawing.Size(267, 22)
        Me.mi_Search_NameAndDescription.Text = "Search within Name and Description"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(264, 6)
        '
        'mi_Search_Scripts
        '
        Me.mi_Search_Scripts.Checked = True
        Me.mi_Search_Scripts.CheckOnClick = True
        Me.mi_Search_Scripts.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mi_Search_Scripts.Name = "mi_Search_Scripts"
        Me.mi_Search_Scripts.Size = New System.Drawing.Size(267, 22)
        Me.mi_Search_Scripts.Text = "Include Pre/Post Deployment Scripts"
        '
        'mi_Search_StoredProcedures
        '
        Me.mi_Search_StoredProcedures.Checked = True
        Me.mi_Search_StoredProcedures.CheckOnClick = True
        Me.mi_Search_StoredProcedures.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mi_Search_StoredProcedures.Name = "mi_Search_StoredProcedures"
        Me.mi_Search_StoredProcedures.Size = New System.Drawing.Size(267, 22)
        Me.mi_Search_StoredProcedures.Text = "Include Stored Procedures"
        '
        'mi_Search_UserDefinedFunctions
        '
        Me.mi_Search_UserDefinedFunctions.Checked = True
        Me.mi_Search_UserDefinedFunctions.CheckOnClick = True
        Me.mi_Search_UserDefinedFunctions.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mi_Search_UserDefinedFunctions.Name = "mi_Search_UserDefinedFunctions"
        Me.mi_Search_UserDefinedFunctions.Size = New System.Drawing.Size(267, 22)
        Me.mi_Search_UserDefinedFunctions.Text = "Include User-Defined Functions"
        '
        'mi_Search_Views
        '
        Me.mi_Search_Views.Checked = True
        Me.mi_Search_Views.CheckOnClick = True
        Me.mi_Search_Views.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mi_Search_Views.Name = "mi_Search_Views"
        Me.mi_Search_Views.Size = New System.Drawing.Size(267, 22)
        Me.mi_Search_Views.Text = "Include Views"
        '
        'tsProfile
        '
        Me.tsProfile.AllowMerge = False
        Me.tsProfile.Dock = System.Windows.Forms.DockStyle.None
        Me.tsProfile.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsProfile.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmdPackageForInstall, Me.cmdDeployToServer, Me.ToolStripSeparator3, Me.cmdSearchArea, Me.ToolStripSeparator19, Me.cmdAddDatabase, Me.cmdEditDatabase, Me.cmdDeleteDatabase, Me.sepTable, Me.cmdAddScript, Me.cmdDeleteScript, Me.sepScript, Me.cmdModifyTable, Me.cmdAddTable, Me.cmdDeleteTable, Me.sepFileGroup, Me.cmdAddFileGroup, Me.cmdDeleteFileGroup, Me.sepIndex, Me.cmdAddIndex, Me.cmdDeleteIndex, Me.sepProcedure, Me.cmdShowAutoGenProcedures, Me.cmdNewProcedure, Me.cmdDeleteProcedure, Me.cmdSyncProceduresToFiles, Me.sepRelationship, Me.cmdNewRelationship, Me.cmdDeleteRelationship, Me.sepTrigger, Me.cmdTriggerAdd, Me.cmdTriggerDelete, Me.sepDeployment, Me.cmdPackageWizard, Me.cmdAddDeploymentPackage, Me.cmdDeleteDeploymentPackage, Me.sepHistory, Me.cmdDeleteHistoryItem, Me.cmdClearHistory, Me.sepView, Me.cmdNewView, Me.cmdDeleteView, Me.sepAssembly, Me.cmdNewAssembly, Me.cmdDeleteAssembly, Me.sepFunctions, Me.cmdNewFunction, Me.cmdDeleteFunction, Me.HistorySep, Me.lblFilterText, Me.cboHistoryObjectType, Me.cboHistoryFilterStatus, Me.ToolStripSeparator1, Me.cmdProfileSettings, Me.ToolStripSeparator2, Me.cmdClose})
        Me.tsProfile.Location = New System.Drawing.Point(0, 0)
        Me.tsProfile.Name = "tsProfile"
        Me.tsProfile.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.tsProfile.Size = New System.Drawing.Size(844, 27)
        Me.tsProfile.Stretch = True
        Me.tsProfile.TabIndex = 0
        Me.tsProfile.Text = "ToolStrip1"
        '
        'cmdPackageForInstall
        '
        Me.cmdPackageForInstall.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdPackageForInstall.Image = CType(resources.GetObject("cmdPackageForInstall.Image"), System.Drawing.Image)
        Me.cmdPackageForInstall.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdPackageForInstall.Name = "cmdPackageForInstall"
        Me.cmdPackageForInstall.Size = New System.Drawing.Size(23, 24)
        Me.cmdPackageForInstall.Text = "Package"
        Me.cmdPackageForInstall.ToolTipText = "Create Package for Install"
        '
        'cmdDeployToServer
        '
        Me.cmdDeployToServer.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdDeployToServer.Image = CType(resources.GetObject("cmdDeployToServer.Image"), System.Drawing.Image)
        Me.cmdDeployToServer.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdDeployToServer.Name = "cmdDeployToServer"
        Me.cmdDeployToServer.Size = New System.Drawing.Size(23, 24)
        Me.cmdDeployToServer.Text = "Deploy to Server"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 27)
        '
        'cmdSearchArea
        '
        Me.cmdSearchArea.CheckOnClick = True
        Me.cmdSearchArea.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdSearchArea.Image = CType(resources.GetObject("cmdSearchArea.Image"), System.Drawing.Image)
        Me.cmdSearchArea.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdSearchArea.Name = "cmdSearchArea"
        Me.cmdSearchArea.Size = New System.Drawing.Size(23, 24)
        Me.cmdSearchArea.Text = "Search"
        Me.cmdSearchArea.ToolTipText = "Toggles the search panel and allows queries to be performed to find data elements" & _
            ""
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(6, 27)
        '
        'cmdAddDatabase
        '
        Me.cmdAddDatabase.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdAddDatabase.Image = CType(resources.GetObject("cmdAddDatabase.Image"), System.Drawing.Image)
        Me.cmdAddDatabase.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdAddDatabase.Name = "cmdAddDatabase"
        Me.cmdAddDatabase.Size = New System.Drawing.Size(23, 24)
        Me.cmdAddDatabase.Text = "Add Database"
        Me.cmdAddDatabase.ToolTipText = "Create a New Database"
        '
        'cmdEditDatabase
        '
        Me.cmdEditDatabase.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdEditDatabase.Enabled = False
        Me.cmdEditDatabase.Image = CType(resources.GetObject("cmdEditDatabase.Image"), System.Drawing.Image)
        Me.cmdEditDatabase.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdEditDatabase.Name = "cmdEditDatabase"
        Me.cmdEditDatabase.Size = New System.Drawing.Size(23, 24)
        Me.cmdEditDatabase.Text = "Edit"
        Me.cmdEditDatabase.ToolTipText = "Edit Selected Database"
        '
        'cmdDeleteDatabase
        '
        Me.cmdDeleteDatabase.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdDeleteDatabase.Enabled = False
        Me.cmdDeleteDatabase.Image = CType(resources.GetObject("cmdDeleteDatabase.Image"), System.Drawing.Image)
        Me.cmdDeleteDatabase.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdDeleteDatabase.Name = "cmdDeleteDatabase"
        Me.cmdDeleteDatabase.Size = New System.Drawing.Size(23, 24)
        Me.cmdDeleteDatabase.Text = "Delete"
        Me.cmdDeleteDatabase.ToolTipText = "Delete Selected Database"
        '
        'sepTable
        '
        Me.sepTable.Name = "sepTable"
        Me.sepTable.Size = New System.Drawing.Size(6, 27)
        '
        'cmdAddScript
        '
        Me.cmdAddScript.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdAddScript.Image = CType(resources.GetObject("cmdAddScript.Image"), System.Drawing.Image)
        Me.cmdAddScript.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdAddScript.Name = "cmdAddScript"
        Me.cmdAddScript.Size = New System.Drawing.Size(23, 24)
        Me.cmdAddScript.Text = "Add Script"
        '
        'cmdDeleteScript
        '
        Me.cmdDeleteScript.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdDeleteScript.Image = CType(resources.GetObject("cmdDeleteScript.Image"), System.Drawing.Image)
        Me.cmdDeleteScript.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdDeleteScript.Name = "cmdDeleteScript"
        Me.cmdDeleteScript.Size = New System.Drawing.Size(23, 24)
        Me.cmdDeleteScript.Text = "Delete Script"
        '
        'sepScript
        '
        Me.sepScript.Name = "sepScript"
        Me.sepScript.Size = New System.Drawing.Size(6, 27)
        '
        'cmdModifyTable
        '
        Me.cmdModifyTable.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdModifyTable.Image = CType(resources.GetObject("cmdModifyTable.Image"), System.Drawing.Image)
        Me.cmdModifyTable.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdModifyTable.Name = "cmdModifyTable"
        Me.cmdModifyTable.Size = New System.Drawing.Size(23, 24)
        Me.cmdModifyTable.Text = "Modify Structure"
        Me.cmdModifyTable.ToolTipText = "Modify Table Structure"
        '
        'cmdAddTable
        '
        Me.cmdAddTable.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdAddTable.Image = CType(resources.GetObject("cmdAddTable.Image"), System.Drawing.Image)
        Me.cmdAddTable.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdAddTable.Name = "cmdAddTable"
        Me.cmdAddTable.Size = New System.Drawing.Size(23, 24)
        Me.cmdAddTable.Text = "Add Table"
        Me.cmdAddTable.ToolTipText = "Create a New Table"
        '
        'cmdDeleteTable
        '
        Me.cmdDeleteTable.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdDeleteTable.Enabled = False
        Me.cmdDeleteTable.Image = CType(resources.GetObject("cmdDeleteTable.Image"), System.Drawing.Image)
        Me.cmdDeleteTable.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdDeleteTable.Name = "cmdDeleteTable"
        Me.cmdDeleteTable.Size = New System.Drawing.Size(23, 24)
        Me.cmdDeleteTable.Text = "Delete Table"
        Me.cmdDeleteTable.ToolTipText = "Delete Selected Table"
        '
        'sepFileGroup
        '
        Me.sepFileGroup.Name = "sepFileGroup"
        Me.sepFileGroup.Size = New System.Drawing.Size(6, 27)
        '
        'cmdAddFileGroup
        '
        Me.cmdAddFileGroup.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdAddFileGroup.Image = CType(resources.GetObject("cmdAddFileGroup.Image"), System.Drawing.Image)
        Me.cmdAddFileGroup.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdAddFileGroup.Name = "cmdAddFileGroup"
        Me.cmdAddFileGroup.Size = New System.Drawing.Size(23, 24)
        Me.cmdAddFileGroup.Text = "ToolStripButton1"
        Me.cmdAddFileGroup.ToolTipText = "Create a New File Group"
        '
        'cmdDeleteFileGroup
        '
        Me.cmdDeleteFileGroup.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdDeleteFileGroup.Image = CType(resources.GetObject("cmdDeleteFileGroup.Image"), System.Drawing.Image)
        Me.cmdDeleteFileGroup.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdDeleteFileGroup.Name = "cmdDeleteFileGroup"
        Me.cmdDeleteFileGroup.Size = New System.Drawing.Size(23, 24)
        Me.cmdDeleteFileGroup.Text = "ToolStripButton1"
        Me.cmdDeleteFileGroup.ToolTipText = "Delete Selected File Group"
        '
        'sepIndex
        '
        Me.sepIndex.Name = "sepIndex"
        Me.sepIndex.Size = New System.Drawing.Size(6, 27)
        '
        'cmdAddIndex
        '
        Me.cmdAddIndex.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdAddIndex.Image = CType(resources.GetObject("cmdAddIndex.Image"), System.Drawing.Image)
        Me.cmdAddIndex.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdAddIndex.Name = "cmdAddIndex"
        Me.cmdAddIndex.Size = New System.Drawing.Size(23, 24)
        Me.cmdAddIndex.Text = "New Index"
        Me.cmdAddIndex.ToolTipText = "Create a New Index"
        '
        'cmdDeleteIndex
        '
        Me.cmdDeleteIndex.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdDeleteIndex.Image = CType(resources.GetObject("cmdDeleteIndex.Image"), System.Drawing.Image)
        Me.cmdDeleteIndex.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdDeleteIndex.Name = "cmdDeleteIndex"
        Me.cmdDeleteIndex.Size = New System.Drawing.Size(23, 24)
        Me.cmdDeleteIndex.Text = "Delete Index"
        Me.cmdDeleteIndex.ToolTipText = "Delete Selected Index"
        '
        'sepProcedure
        '
        Me.sepProcedure.Name = "sepProcedure"
        Me.sepProcedure.Size = New System.Drawing.Size(6, 27)
        '
        'cmdShowAutoGenProcedures
        '
        Me.cmdShowAutoGenProcedures.CheckOnClick = True
        Me.cmdShowAutoGenProcedures.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdShowAutoGenProcedures.Image = CType(resources.GetObject("cmdShowAutoGenProcedures.Image"), System.Drawing.Image)
        Me.cmdShowAutoGenProcedures.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdShowAutoGenProcedures.Name = "cmdShowAutoGenProcedures"
        Me.cmdShowAutoGenProcedures.Size = New System.Drawing.Size(23, 24)
        Me.cmdShowAutoGenProcedures.Text = "Show Auto-Generated"
        Me.cmdShowAutoGenProcedures.ToolTipText = "Show the automatically-generated stored procedures"
        '
        'cmdNewProcedure
        '
        Me.cmdNewProcedure.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdNewProcedure.Image = CType(resources.GetObject("cmdNewProcedure.Image"), System.Drawing.Image)
        Me.cmdNewProcedure.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdNewProcedure.Name = "cmdNewProcedure"
        Me.cmdNewProcedure.Size = New System.Drawing.Size(23, 24)
        Me.cmdNewProcedure.Text = "New Procedure"
        Me.cmdNewProcedure.ToolTipText = "Create a new Stored Procedure"
        '
        'cmdDeleteProcedure
        '
        Me.cmdDeleteProcedure.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdDeleteProcedure.Image = CType(resources.GetObject("cmdDeleteProcedure.Image"), System.Drawing.Image)
        Me.cmdDeleteProcedure.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdDeleteProcedure.Name = "cmdDeleteProcedure"
        Me.cmdDeleteProcedure.Size = New System.Drawing.Size(23, 24)
        Me.cmdDeleteProcedure.Text = "Delete Procedure"
        Me.cmdDeleteProcedure.ToolTipText = "Delete the selected Stored Procedure"
        '
        'sepRelationship
        '
        Me.sepRelationship.Name = "sepRelationship"
        Me.sepRelationship.Size = New System.Drawing.Size(6, 27)
        '
        'cmdNewRelationship
        '
        Me.cmdNewRelationship.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdNewRelationship.Image = CType(resources.GetObject("cmdNewRelationship.Image"), System.Drawing.Image)
        Me.cmdNewRelationship.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdNewRelationship.Name = "cmdNewRelationship"
        Me.cmdNewRelationship.Size = New System.Drawing.Size(23, 24)
        Me.cmdNewRelationship.Text = "New Relationship"
        Me.cmdNewRelationship.ToolTipText = "Create a New Relationship"
        '
        'cmdDeleteRelationship
        '
        Me.cmdDeleteRelationship.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdDeleteRelationship.Image = CType(resources.GetObject("cmdDeleteRelationship.Image"), System.Drawing.Image)
        Me.cmdDeleteRelationship.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdDeleteRelationship.Name = "cmdDeleteRelationship"
        Me.cmdDeleteRelationship.Size = New System.Drawing.Size(23, 24)
        Me.cmdDeleteRelationship.Text = "Delete Relationship"
        Me.cmdDeleteRelationship.ToolTipText = "Delete Selected Relationship"
        '
        'sepTrigger
        '
        Me.sepTrigger.Name = "sepTrigger"
        Me.sepTrigger.Size = New System.Drawing.Size(6, 27)
        '
        'cmdTriggerAdd
        '
        Me.cmdTriggerAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdTriggerAdd.Image = CType(resources.GetObject("cmdTriggerAdd.Image"), System.Drawing.Image)
        Me.cmdTriggerAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdTriggerAdd.Name = "cmdTriggerAdd"
        Me.cmdTriggerAdd.Size = New System.Drawing.Size(23, 24)
        Me.cmdTriggerAdd.ToolTipText = "Add a new trigger"
        '
        'cmdTriggerDelete
        '
        Me.cmdTriggerDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdTriggerDelete.Image = CType(resources.GetObject("cmdTriggerDelete.Image"), System.Drawing.Image)
        Me.cmdTriggerDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdTriggerDelete.Name = "cmdTriggerDelete"
        Me.cmdTriggerDelete.Size = New System.Drawing.Size(23, 24)
        Me.cmdTriggerDelete.ToolTipText = "Delete the selected trigger"
        '
        'sepDeployment
        '
        Me.sepDeployment.Name = "sepDeployment"
        Me.sepDeployment.Size = New System.Drawing.Size(6, 27)
        '
        'cmdPackageWizard
        '
        Me.cmdPackageWizard.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdPackageWizard.Image = CType(resources.GetObject("cmdPackageWizard.Image"), System.Drawing.Image)
        Me.cmdPackageWizard.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdPackageWizard.Name = "cmdPackageWizard"
        Me.cmdPackageWizard.Size = New System.Drawing.Size(23, 24)
        Me.cmdPackageWizard.Text = "Deployment Package Wizard"
        Me.cmdPackageWizard.ToolTipText = "Create new packages using the Deployment Package Wizard"
        '
        'cmdAddDeploymentPackage
        '
        Me.cmdAddDeploymentPackage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdAddDeploymentPackage.Image = CType(resources.GetObject("cmdAddDeploymentPackage.Image"), System.Drawing.Image)
        Me.cmdAddDeploymentPackage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdAddDeploymentPackage.Name = "cmdAddDeploymentPackage"
        Me.cmdAddDeploymentPackage.Size = New System.Drawing.Size(23, 24)
        Me.cmdAddDeploymentPackage.Text = "ToolStripButton1"
        Me.cmdAddDeploymentPackage.ToolTipText = "Create a New Deployment Package"
        '
        'cmdDeleteDeploymentPackage
        '
        Me.cmdDeleteDeploymentPackage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdDeleteDeploymentPackage.Image = CType(resources.GetObject("cmdDeleteDeploymentPackage.Image"), System.Drawing.Image)
        Me.cmdDeleteDeploymentPackage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdDeleteDeploymentPackage.Name = "cmdDeleteDeploymentPackage"
        Me.cmdDeleteDeploymentPackage.Size = New System.Drawing.Size(23, 24)
        Me.cmdDeleteDeploymentPackage.Text = "ToolStripButton1"
        Me.cmdDeleteDeploymentPackage.ToolTipText = "Delete Selected Deployment Package"
        '
        'sepHistory
        '
        Me.sepHistory.Name = "sepHistory"
        Me.sepHistory.Size = New System.Drawing.Size(6, 27)
        '
        'cmdDeleteHistoryItem
        '
        Me.cmdDeleteHistoryItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdDeleteHistoryItem.Image = CType(resources.GetObject("cmdDeleteHistoryItem.Image"), System.Drawing.Image)
        Me.cmdDeleteHistoryItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdDeleteHistoryItem.Name = "cmdDeleteHistoryItem"
        Me.cmdDeleteHistoryItem.Size = New System.Drawing.Size(23, 24)
        Me.cmdDeleteHistoryItem.Text = "ToolStripButton1"
        Me.cmdDeleteHistoryItem.ToolTipText = "Delete Selected History Items"
        '
        'cmdClearHistory
        '
        Me.cmdClearHistory.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdClearHistory.Image = CType(resources.GetObject("cmdClearHistory.Image"), System.Drawing.Image)
        Me.cmdClearHistory.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdClearHistory.Name = "cmdClearHistory"
        Me.cmdClearHistory.Size = New System.Drawing.Size(23, 24)
        Me.cmdClearHistory.Text = "ToolStripButton1"
        Me.cmdClearHistory.ToolTipText = "Clear History Log"
        '
        'sepView
        '
        Me.sepView.Name = "sepView"
        Me.sepView.Size = New System.Drawing.Size(6, 27)
        '
        'cmdNewView
        '
        Me.cmdNewView.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdNewView.Image = CType(resources.GetObject("cmdNewView.Image"), System.Drawing.Image)
        Me.cmdNewView.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdNewView.Name = "cmdNewView"
        Me.cmdNewView.Size = New System.Drawing.Size(23, 24)
        Me.cmdNewView.Text = "New View"
        Me.cmdNewView.ToolTipText = "Create a New View"
        '
        'cmdDeleteView
        '
        Me.cmdDeleteView.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdDeleteView.Image = CType(resources.GetObject("cmdDeleteView.Image"), System.Drawing.Image)
        Me.cmdDeleteView.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdDeleteView.Name = "cmdDeleteView"
        Me.cmdDeleteView.Size = New System.Drawing.Size(23, 24)
        Me.cmdDeleteView.Text = "Delete View"
        Me.cmdDeleteView.ToolTipText = "Delete selected view"
        '
        'sepAssembly
        '
        Me.sepAssembly.Name = "sepAssembly"
        Me.sepAssembly.Size = New System.Drawing.Size(6, 27)
        '
        'cmdNewAssembly
        '
        Me.cmdNewAssembly.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdNewAssembly.Image = CType(resources.GetObject("cmdNewAssembly.Image"), System.Drawing.Image)
        Me.cmdNewAssembly.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdNewAssembly.Name = "cmdNewAssembly"
        Me.cmdNewAssembly.Size = New System.Drawing.Size(23, 24)
        Me.cmdNewAssembly.Text = "New Assembly"
        Me.cmdNewAssembly.ToolTipText = "Add a new assembly to the profile"
        '
        'cmdDeleteAssembly
        '
        Me.cmdDeleteAssembly.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdDeleteAssembly.Image = CType(resources.GetObject("cmdDeleteAssembly.Image"), System.Drawing.Image)
        Me.cmdDeleteAssembly.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdDeleteAssembly.Name = "cmdDeleteAssembly"
        Me.cmdDeleteAssembly.Size = New System.Drawing.Size(23, 24)
        Me.cmdDeleteAssembly.Text = "Delete Assembly"
        Me.cmdDeleteAssembly.ToolTipText = "Remove the selected assembly from the profile"
        '
        'sepFunctions
        '
        Me.sepFunctions.Name = "sepFunctions"
        Me.sepFunctions.Size = New System.Drawing.Size(6, 27)
        '
        'cmdNewFunction
        '
        Me.cmdNewFunction.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdNewFunction.Image = CType(resources.GetObject("cmdNewFunction.Image"), System.Drawing.Image)
        Me.cmdNewFunction.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdNewFunction.Name = "cmdNewFunction"
        Me.cmdNewFunction.Size = New System.Drawing.Size(23, 20)
        Me.cmdNewFunction.Text = "New Function"
        Me.cmdNewFunction.ToolTipText = "Create a new user-defined function"
        '
        'cmdDeleteFunction
        '
        Me.cmdDeleteFunction.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdDeleteFunction.Image = CType(resources.GetObject("cmdDeleteFunction.Image"), System.Drawing.Image)
        Me.cmdDeleteFunction.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdDeleteFunction.Name = "cmdDeleteFunction"
        Me.cmdDeleteFunction.Size = New System.Drawing.Size(23, 20)
        Me.cmdDeleteFunction.Text = "Delete Function"
        Me.cmdDeleteFunction.ToolTipText = "Delete the selected user-defined function"
        '
        'HistorySep
        '
        Me.HistorySep.Name = "HistorySep"
        Me.HistorySep.Size = New System.Drawing.Size(6, 27)
        '
        'lblFilterText
        '
        Me.lblFilterText.Name = "lblFilterText"
        Me.lblFilterText.Size = New System.Drawing.Size(36, 15)
        Me.lblFilterText.Text = "Filter:"
        '
        'cboHistoryObjectType
        '
        Me.cboHistoryObjectType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHistoryObjectType.Name = "cboHistoryObjectType"
        Me.cboHistoryObjectType.Size = New System.Drawing.Size(121, 23)
        '
        'cboHistoryFilterStatus
        '
        Me.cboHistoryFilterStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHistoryFilterStatus.Name = "cboHistoryFilterStatus"
        Me.cboHistoryFilterStatus.Size = New System.Drawing.Size(121, 23)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 27)
        '
        'cmdProfileSettings
        '
        Me.cmdProfileSettings.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdProfileSettings.Image = CType(resources.GetObject("cmdProfileSettings.Image"), System.Drawing.Image)
        Me.cmdProfileSettings.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdProfileSettings.Name = "cmdProfileSettings"
        Me.cmdProfileSettings.Size = New System.Drawing.Size(23, 20)
        Me.cmdProfileSettings.Text = "Profile"
        Me.cmdProfileSettings.ToolTipText = "Profile Properties"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 27)
        '
        'cmdClose
        '
        Me.cmdClose.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdClose.Image = CType(resources.GetObject("cmdClose.Image"), System.Drawing.Image)
        Me.cmdClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(23, 20)
        Me.cmdClose.Text = "ToolStripButton1"
        Me.cmdClose.ToolTipText = "Close the profile"
        '
        'DatabaseProfileSearch
        '
        Me.DatabaseProfileSearch.ParentContainer = Me
        Me.DatabaseProfileSearch.SynchronizingObject = Me
        '
        'DBEFunctions
        '
        Me.DBEFunctions.ParentBusinessObject = Me.DBEDatabases
        Me.DBEFunctions.ParentContainer = Me
        Me.DBEFunctions.SynchronizingObject = Me
        Me.DBEFunctions.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.None
        '
        'DBEDatabases
        '
        Me.DBEDatabases.ParentContainer = Me
        Me.DBEDatabases.SynchronizingObject = Me
        Me.DBEDatabases.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.None
        '
        'DBEProfile
        '
        Me.DBEProfile.ParentContainer = Me
        Me.DBEProfile.SynchronizingObject = Me
        Me.DBEProfile.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.None
        '
        'DBEFields
        '
        Me.DBEFields.ParentContainer = Me
        Me.DBEFields.ParentProfile = Nothing
        Me.DBEFields.SynchronizingObject = Me
        Me.DBEFields.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.None
        '
        'DBETables
        '
        Me.DBETables.ParentContainer = Me
        Me.DBETables.SynchronizingObject = Me
        Me.DBETables.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.None
        '
        'DBEHistory
        '
        Me.DBEHistory.ParentContainer = Me
        Me.DBEHistory.SynchronizingObject = Me
        Me.DBEHistory.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.None
        '
        'DBEFileGroups
        '
        Me.DBEFileGroups.ParentContainer = Me
        Me.DBEFileGroups.SynchronizingObject = Me
        Me.DBEFileGroups.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.None
        '
        'DBEIndexes
        '
        Me.DBEIndexes.ParentContainer = Me
        Me.DBEIndexes.SynchronizingObject = Me
        Me.DBEIndexes.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.None
        '
        'DBERelationships
        '
        Me.DBERelationships.ParentContainer = Me
        Me.DBERelationships.SynchronizingObject = Me
        Me.DBERelationships.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.None
        '
        'DBEDeploymentData
        '
        Me.DBEDeploymentData.ParentContainer = Me
        Me.DBEDeploymentData.SynchronizingObject = Me
        Me.DBEDeploymentData.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.None
        '
        'MyWaitWindow
        '
        Me.MyWaitWindow.AutoSizeForm = True
        Me.MyWaitWindow.DisplayTitle = True
        Me.MyWaitWindow.Message = ""
        Me.MyWaitWindow.MessageFont = New System.Drawing.Font("Arial", 9.0!)
        Me.MyWaitWindow.ShowInScreen = False
        Me.MyWaitWindow.SynchronizingObject = Me
        Me.MyWaitWindow.Title = ""
        Me.MyWaitWindow.TitleFont = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.MyWaitWindow.WaitWindowLocation = VelmeNex.ZennoRia.Messaging.MessagingCardinalPosition.Center
        '
        'DBEIndexFields
        '
        Me.DBEIndexFields.ParentContainer = Me
        Me.DBEIndexFields.SynchronizingObject = Me
        Me.DBEIndexFields.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.None
        '
        'DBEDataFiles
        '
        Me.DBEDataFiles.ParentContainer = Me
        Me.DBEDataFiles.SynchronizingObject = Me
        Me.DBEDataFiles.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.None
        '
        'DBEViews
        '
        Me.DBEViews.ParentContainer = Me
        Me.DBEViews.SynchronizingObject = Me
        Me.DBEViews.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.None
        '
        'DBEViewIndexes
        '
        Me.DBEViewIndexes.ParentBusinessObject = Me.DBEViews
        Me.DBEViewIndexes.ParentContainer = Me
        Me.DBEViewIndexes.SynchronizingObject = Me
        Me.DBEViewIndexes.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.None
        '
        'DBEViewIndexFields
        '
        Me.DBEViewIndexFields.ParentBusinessObject = Me.DBEViewIndexes
        Me.DBEViewIndexFields.ParentContainer = Me
        Me.DBEViewIndexFields.SynchronizingObject = Me
        Me.DBEViewIndexFields.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.None
        '
        'DBEProcedures
        '
        Me.DBEProcedures.ParentContainer = Me
        Me.DBEProcedures.SynchronizingObject = Me
        Me.DBEProcedures.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.None
        '
        'DBEAssemblies
        '
        Me.DBEAssemblies.ParentContainer = Me
        Me.DBEAssemblies.SynchronizingObject = Me
        Me.DBEAssemblies.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.None
        '
        'DBEScripts
        '
        Me.DBEScripts.DeleteUsingStoredProcedure = True
        Me.DBEScripts.InsertUsingStoredProcedure = True
        Me.DBEScripts.ParentContainer = Me
        Me.DBEScripts.RowVersionOrTimestampColumn = "sc_Version"
        Me.DBEScripts.SynchronizingObject = Me
        Me.DBEScripts.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.DirtyOnlyConcurrency
        Me.DBEScripts.UpdateUsingStoredProcedure = True
        '
        'MyRegistry
        '
        Me.MyRegistry.RegistryKey = "HKEY_CURRENT_USER\Software\VelmeNex\MetaData"
        '
        'DBETriggers
        '
        Me.DBETriggers.DeleteUsingStoredProcedure = True
        Me.DBETriggers.InsertUsingStoredProcedure = True
        Me.DBETriggers.ParentBusinessObject = Me.DBETables
        Me.DBETriggers.ParentContainer = Me
        Me.DBETriggers.RowVersionOrTimestampColumn = "tr_Version"
        Me.DBETriggers.SynchronizingObject = Me
        Me.DBETriggers.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.DirtyOnlyConcurrency
        Me.DBETriggers.UpdateUsingStoredProcedure = True
        '
        'cmdSyncProceduresToFiles
        '
        Me.cmdSyncProceduresToFiles.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdSyncProceduresToFiles.Image = CType(resources.GetObject("cmdSyncProceduresToFiles.Image"), System.Drawing.Image)
        Me.cmdSyncProceduresToFiles.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdSyncProceduresToFiles.Name = "cmdSyncProceduresToFiles"
        Me.cmdSyncProceduresToFiles.Size = New System.Drawing.Size(23, 24)
        Me.cmdSyncProceduresToFiles.ToolTipText = "Synchronize Procedures to Files"
        '
        'ProfileEditorDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoShowDeleteConfirmation = False
        Me.AutoShowSaveChangesMessage = False
        Me.ClientSize = New System.Drawing.Size(844, 622)
        Me.ControlBox = False
        Me.Controls.Add(Me.tscMain)
        Me.Controls.Add(Me.grdHeader)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ProfileEditorDialog"
        Me.PrimaryBusinessObject = Me.DBEProfile
        Me.Text = "Current Profile Name..."
        Me.tscMain.ContentPanel.ResumeLayout(False)
        Me.tscMain.TopToolStripPanel.ResumeLayout(False)
        Me.tscMain.TopToolStripPanel.PerformLayout()
        Me.tscMain.ResumeLayout(False)
        Me.tscMain.PerformLayout()
        CType(Me.pmMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pmMain.ResumeLayout(False)
        Me.PageGeneral.ResumeLayout(False)
        Me.spToolsBottom.Panel1.ResumeLayout(False)
        Me.spToolsBottom.Panel2.ResumeLayout(False)
        Me.spToolsBottom.ResumeLayout(False)
        Me.splitProfile.Panel1.ResumeLayout(False)
        Me.splitProfile.Panel2.ResumeLayout(False)
        Me.splitProfile.Panel2.PerformLayout()
        Me.splitProfile.ResumeLayout(False)
        Me.cmsProfile.ResumeLayout(False)
        Me.cmsListDetail.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.pmTools, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pmTools.ResumeLayout(False)
        Me.PageSearchArea.ResumeLayout(False)
        Me.PageSearchArea.PerformLayout()
        Me.tsSearch.ResumeLayout(False)
        Me.tsSearch.PerformLayout()
        Me.tsProfile.ResumeLayout(False)
        Me.tsProfile.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
