Partial Class ImportDatabaseWizard
    Inherits VelmeNex.ZennoRia.UI.Windows.Forms.StandardForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ImportDatabaseWizard))
        Me.DBEFunctions = New VelmeNex.ZennoRia.Business.DBEFunctionsBO(Me.components)
        Me.DBEDatabases = New VelmeNex.ZennoRia.Business.DBEDatabasesBO(Me.components)
        Me.grpDatabaseType = New VelmeNex.ZennoRia.UI.Windows.Forms.GroupBox
        Me.cboDatabaseTypes = New VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
        Me.grpSQLServer = New VelmeNex.ZennoRia.UI.Windows.Forms.GroupBox
        Me.cboServers = New VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
        Me.pnlSQLServer = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel
        Me.M4GroupBox2 = New VelmeNex.ZennoRia.UI.Windows.Forms.GroupBox
        Me.chkFunctions = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
        Me.chkIndexes = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
        Me.chkViews = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
        Me.chkStoredProcedures = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
        Me.GroupBox5 = New VelmeNex.ZennoRia.UI.Windows.Forms.GroupBox
        Me.txtSQLPassword = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
        Me.lblSQLPassword = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.txtSQLUserName = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
        Me.lblSQLUsername = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.chkWindowsIntegrated = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
        Me.DBEHistory = New VelmeNex.ZennoRia.Business.DBEHistoryBO(Me.components)
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.cmdNext = New System.Windows.Forms.Button
        Me.DBETriggers = New VelmeNex.ZennoRia.Business.DBETriggersBO(Me.components)
        Me.DBETables = New VelmeNex.ZennoRia.Business.DBETablesBO(Me.components)
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdBack = New System.Windows.Forms.Button
        Me.ThreadLoadSQLServers = New System.ComponentModel.BackgroundWorker
        Me.pnlStep1 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel
        Me.pnlPackage = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel
        Me.GroupBox6 = New VelmeNex.ZennoRia.UI.Windows.Forms.GroupBox
        Me.chkPackageIncludeHistory = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
        Me.GroupBox4 = New VelmeNex.ZennoRia.UI.Windows.Forms.GroupBox
        Me.Button1 = New VelmeNex.ZennoRia.UI.Windows.Forms.Button
        Me.txtPackageFile = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
        Me.Label2 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.Label1 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.txtPackagePassword = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
        Me.pnlVFP = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chkFirstColumn = New System.Windows.Forms.CheckBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.chkTextToVarChar = New System.Windows.Forms.CheckBox
        Me.chkCharToVarChar = New System.Windows.Forms.CheckBox
        Me.M4GroupBox3 = New VelmeNex.ZennoRia.UI.Windows.Forms.GroupBox
        Me.cmdBrowseVFP = New System.Windows.Forms.Button
        Me.txtVFPDatabase = New System.Windows.Forms.TextBox
        Me.pnlAccessDatabase = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel
        Me.M4GroupBox4 = New VelmeNex.ZennoRia.UI.Windows.Forms.GroupBox
        Me.cmdBrowseAccess = New System.Windows.Forms.Button
        Me.txtAccessDatabase = New System.Windows.Forms.TextBox
        Me.pnlStep2 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel
        Me.M4GroupBox1 = New VelmeNex.ZennoRia.UI.Windows.Forms.GroupBox
        Me.cboDatabases = New System.Windows.Forms.ComboBox
        Me.grpTables = New VelmeNex.ZennoRia.UI.Windows.Forms.GroupBox
        Me.cmdSelectNone = New System.Windows.Forms.Button
        Me.cmdSelectAll = New System.Windows.Forms.Button
        Me.lvTables = New VelmeNex.ZennoRia.UI.Windows.Forms.ListView
        Me.colTableName = New System.Windows.Forms.ColumnHeader
        Me.colDatabase = New System.Windows.Forms.ColumnHeader
        Me.fAccess = New System.Windows.Forms.OpenFileDialog
        Me.fVFP = New System.Windows.Forms.OpenFileDialog
        Me.pnlStep3 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel
        Me.grpFieldProgress = New VelmeNex.ZennoRia.UI.Windows.Forms.GroupBox
        Me.lblFieldMsg = New System.Windows.Forms.Label
        Me.prgFields = New System.Windows.Forms.ProgressBar
        Me.M4GroupBox9 = New VelmeNex.ZennoRia.UI.Windows.Forms.GroupBox
        Me.lblProgress = New System.Windows.Forms.Label
        Me.prgConvert = New System.Windows.Forms.ProgressBar
        Me.bwConvert = New System.ComponentModel.BackgroundWorker
        Me.MyWaitWindow = New VelmeNex.ZennoRia.Messaging.WaitWindow(Me.components)
        Me.grdHeader = New VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader(Me.components)
        Me.DBEFields = New VelmeNex.ZennoRia.Business.DBEFieldsBO(Me.components)
        Me.DBEIndexes = New VelmeNex.ZennoRia.Business.DBEIndexesBO(Me.components)
        Me.DBEIndexFields = New VelmeNex.ZennoRia.Business.DBEIndexFieldsBO(Me.components)
        Me.DBEFileGroups = New VelmeNex.ZennoRia.Business.DBEFileGroupsBO(Me.components)
        Me.fPackage = New System.Windows.Forms.OpenFileDialog
        Me.DBEDatafiles = New VelmeNex.ZennoRia.Business.DBEDataFilesBO(Me.components)
        Me.DBEViews = New VelmeNex.ZennoRia.Business.DBEViewsBO(Me.components)
        Me.DBERelationships = New VelmeNex.ZennoRia.Business.DBERelationshipsBO(Me.components)
        Me.tmAutoStart = New System.Windows.Forms.Timer(Me.components)
        Me.DBEViewIndexes = New VelmeNex.ZennoRia.Business.DBEViewIndexesBO(Me.components)
        Me.DBEViewIndexFields = New VelmeNex.ZennoRia.Business.DBEViewIndexFieldsBO(Me.components)
        Me.DBEAssemblies = New VelmeNex.ZennoRia.Business.DBEAssembliesBO(Me.components)
        Me.DBEProcedures = New VelmeNex.ZennoRia.Business.DBEProceduresBO(Me.components)
        Me.DBEDeploymentData = New VelmeNex.ZennoRia.Business.DBEDeploymentDataBO(Me.components)
        Me.DBEScripts = New VelmeNex.ZennoRia.Business.DBEScriptsBO(Me.components)
        Me.ThemedPanel1 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel
        Me.chkUniqueIndexAsPrimary = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
        Me.grpDatabaseType.SuspendLayout()
        Me.grpSQLServer.SuspendLayout()
        Me.pnlSQLServer.SuspendLayout()
        Me.M4GroupBox2.SuspendLayout()
        Me.pnlStep1.SuspendLayout()
        Me.pnlPackage.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.pnlVFP.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.M4GroupBox3.SuspendLayout()
        Me.pnlAccessDatabase.SuspendLayout()
        Me.M4GroupBox4.SuspendLayout()
        Me.pnlStep2.SuspendLayout()
        Me.M4GroupBox1.SuspendLayout()
        Me.grpTables.SuspendLayout()
        Me.pnlStep3.SuspendLayout()
        Me.grpFieldProgress.SuspendLayout()
        Me.M4GroupBox9.SuspendLayout()
        Me.ThemedPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DBEFunctions
        '
        Me.DBEFunctions.ParentBusinessObject = Me.DBEDatabases
        Me.DBEFunctions.ParentContainer = Me
        Me.DBEFunctions.SynchronizingObject = Me
        Me.DBEFunctions.UpdateConcurrencyType = CType(0, ConcurrencyTypeOptions)
        '
        'DBEDatabases
        '
        Me.DBEDatabases.ParentContainer = Me
        Me.DBEDatabases.SkipRulesCheck = True
        Me.DBEDatabases.SynchronizingObject = Me
        Me.DBEDatabases.UpdateConcurrencyType = CType(0, ConcurrencyTypeOptions)
        '
        'grpDatabaseType
        '
        Me.grpDatabaseType.BackColor = System.Drawing.Color.Transparent
        Me.grpDatabaseType.Controls.Add(Me.cboDatabaseTypes)
        Me.grpDatabaseType.IgnoreManageReadOnlyState = True
        Me.grpDatabaseType.Location = New System.Drawing.Point(6, 3)
        Me.grpDatabaseType.Name = "grpDatabaseType"
        Me.grpDatabaseType.ParentContainer = Me
        Me.grpDatabaseType.Size = New System.Drawing.Size(537, 64)
        Me.grpDatabaseType.TabIndex = 2
        Me.grpDatabaseType.TabStop = False
        Me.grpDatabaseType.Text = "Database Type"
        '
        'cboDatabaseTypes
        '
        Me.cboDatabaseTypes.BusinessObjectEvaluated = True
        Me.cboDatabaseTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDatabaseTypes.FormattingEnabled = True
        Me.cboDatabaseTypes.Location = New System.Drawing.Point(18, 26)
        Me.cboDatabaseTypes.Name = "cboDatabaseTypes"
        Me.cboDatabaseTypes.ParentContainer = Me
        Me.cboDatabaseTypes.Size = New System.Drawing.Size(501, 21)
        Me.cboDatabaseTypes.TabIndex = 0
        '
        'grpSQLServer
        '
        Me.grpSQLServer.BackColor = System.Drawing.Color.Transparent
        Me.grpSQLServer.Controls.Add(Me.cboServers)
        Me.grpSQLServer.IgnoreManageReadOnlyState = True
        Me.grpSQLServer.Location = New System.Drawing.Point(0, 0)
        Me.grpSQLServer.Name = "grpSQLServer"
        Me.grpSQLServer.ParentContainer = Me
        Me.grpSQLServer.Size = New System.Drawing.Size(537, 59)
        Me.grpSQLServer.TabIndex = 3
        Me.grpSQLServer.TabStop = False
        Me.grpSQLServer.Text = "SQL Server"
        '
        'cboServers
        '
        Me.cboServers.BusinessObjectEvaluated = True
        Me.cboServers.Enabled = False
        Me.cboServers.FormattingEnabled = True
        Me.cboServers.Location = New System.Drawing.Point(18, 22)
        Me.cboServers.Name = "cboServers"
        Me.cboServers.ParentContainer = Me
        Me.cboServers.Size = New System.Drawing.Size(501, 21)
        Me.cboServers.TabIndex = 1
        '
        'pnlSQLServer
        '
        Me.pnlSQLServer.Controls.Add(Me.M4GroupBox2)
        Me.pnlSQLServer.Controls.Add(Me.grpSQLServer)
        Me.pnlSQLServer.Location = New System.Drawing.Point(6, 71)
        Me.pnlSQLServer.Name = "pnlSQLServer"
        Me.pnlSQLServer.RenderAsSolidBackground = True
        Me.pnlSQLServer.Size = New System.Drawing.Size(537, 187)
        Me.pnlSQLServer.TabIndex = 4
        '
        'M4GroupBox2
        '
        Me.M4GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.M4GroupBox2.Controls.Add(Me.chkUniqueIndexAsPrimary)
        Me.M4GroupBox2.Controls.Add(Me.chkFunctions)
        Me.M4GroupBox2.Controls.Add(Me.chkIndexes)
        Me.M4GroupBox2.Controls.Add(Me.chkViews)
        Me.M4GroupBox2.Controls.Add(Me.chkStoredProcedures)
        Me.M4GroupBox2.Controls.Add(Me.GroupBox5)
        Me.M4GroupBox2.Controls.Add(Me.txtSQLPassword)
        Me.M4GroupBox2.Controls.Add(Me.lblSQLPassword)
        Me.M4GroupBox2.Controls.Add(Me.txtSQLUserName)
        Me.M4GroupBox2.Controls.Add(Me.lblSQLUsername)
        Me.M4GroupBox2.Controls.Add(Me.chkWindowsIntegrated)
        Me.M4GroupBox2.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.M4GroupBox2.IgnoreManageReadOnlyState = True
        Me.M4GroupBox2.Location = New System.Drawing.Point(0, 63)
        Me.M4GroupBox2.Name = "M4GroupBox2"
        Me.M4GroupBox2.ParentContainer = Me
        Me.M4GroupBox2.Size = New System.Drawing.Size(537, 121)
        Me.M4GroupBox2.TabIndex = 6
        Me.M4GroupBox2.TabStop = False
        Me.M4GroupBox2.Text = "Login Information and Import Options"
        '
        'chkFunctions
        '
        Me.chkFunctions.AutoSize = True
        Me.chkFunctions.BusinessObjectEvaluated = True
        Me.chkFunctions.Checked = True
        Me.chkFunctions.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFunctions.Location = New System.Drawing.Point(301, 97)
        Me.chkFunctions.Name = "chkFunctions"
        Me.chkFunctions.ParentContainer = Me
        Me.chkFunctions.Size = New System.Drawing.Size(173, 17)
        Me.chkFunctions.TabIndex = 9
        Me.chkFunctions.Text = "Import User-Defined Functions"
        '
        'chkIndexes
        '
        Me.chkIndexes.AutoSize = True
        Me.chkIndexes.BusinessObjectEvaluated = True
        Me.chkIndexes.Checked = True
        Me.chkIndexes.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIndexes.Location = New System.Drawing.Point(301, 17)
        Me.chkIndexes.Name = "chkIndexes"
        Me.chkIndexes.ParentContainer = Me
        Me.chkIndexes.Size = New System.Drawing.Size(187, 17)
        Me.chkIndexes.TabIndex = 8
        Me.chkIndexes.Text = "Import Indexes and Relationships"
        '
        'chkViews
        '
        Me.chkViews.AutoSize = True
        Me.chkViews.BusinessObjectEvaluated = True
        Me.chkViews.Checked = True
        Me.chkViews.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkViews.Location = New System.Drawing.Point(301, 77)
        Me.chkViews.Name = "chkViews"
        Me.chkViews.ParentContainer = Me
        Me.chkViews.Size = New System.Drawing.Size(88, 17)
        Me.chkViews.TabIndex = 7
        Me.chkViews.Text = "Import Views"
        '
        'chkStoredProcedures
        '
        Me.chkStoredProcedures.AutoSize = True
        Me.chkStoredProcedures.BusinessObjectEvaluated = True
        Me.chkStoredProcedures.Checked = True
        Me.chkStoredProcedures.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkStoredProcedures.Location = New System.Drawing.Point(301, 57)
        Me.chkStoredProcedures.Name = "chkStoredProcedures"
        Me.chkStoredProcedures.ParentContainer = Me
        Me.chkStoredProcedures.Size = New System.Drawing.Size(150, 17)
        Me.chkStoredProcedures.TabIndex = 6
        Me.chkStoredProcedures.Text = "Import Stored Procedures"
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox5.IgnoreManageReadOnlyState = True
        Me.GroupBox5.Location = New System.Drawing.Point(283, 9)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.ParentContainer = Me
        Me.GroupBox5.Size = New System.Drawing.Size(2, 105)
        Me.GroupBox5.TabIndex = 5
        Me.GroupBox5.TabStop = False
        '
        'txtSQLPassword
        '
        Me.txtSQLPassword.BindingEditable = True
        Me.txtSQLPassword.BusinessObjectEvaluated = True
        Me.txtSQLPassword.Enabled = False
        Me.txtSQLPassword.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSQLPassword.Location = New System.Drawing.Point(110, 72)
        Me.txtSQLPassword.Name = "txtSQLPassword"
        Me.txtSQLPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9679)
        Me.txtSQLPassword.Size = New System.Drawing.Size(163, 20)
        Me.txtSQLPassword.TabIndex = 4
        Me.txtSQLPassword.UseSystemPasswordChar = True
        '
        'lblSQLPassword
        '
        Me.lblSQLPassword.BackColor = System.Drawing.Color.Transparent
        Me.lblSQLPassword.Enabled = False
        Me.lblSQLPassword.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSQLPassword.IgnoreManageReadOnlyState = True
        Me.lblSQLPassword.Location = New System.Drawing.Point(51, 72)
        Me.lblSQLPassword.Name = "lblSQLPassword"
        Me.lblSQLPassword.ParentContainer = Me
        Me.lblSQLPassword.Size = New System.Drawing.Size(54, 15)
        Me.lblSQLPassword.TabIndex = 3
        Me.lblSQLPassword.Text = "Password:"
        '
        'txtSQLUserName
        '
        Me.txtSQLUserName.BindingEditable = True
        Me.txtSQLUserName.BusinessObjectEvaluated = True
        Me.txtSQLUserName.Enabled = False
        Me.txtSQLUserName.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSQLUserName.Location = New System.Drawing.Point(110, 48)
        Me.txtSQLUserName.Name = "txtSQLUserName"
        Me.txtSQLUserName.Size = New System.Drawing.Size(163, 20)
        Me.txtSQLUserName.TabIndex = 2
        '
        'lblSQLUsername
        '
        Me.lblSQLUsername.BackColor = System.Drawing.Color.Transparent
        Me.lblSQLUsername.Enabled = False
        Me.lblSQLUsername.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSQLUsername.IgnoreManageReadOnlyState = True
        Me.lblSQLUsername.Location = New System.Drawing.Point(48, 48)
        Me.lblSQLUsername.Name = "lblSQLUsername"
        Me.lblSQLUsername.ParentContainer = Me
        Me.lblSQLUsername.Size = New System.Drawing.Size(57, 15)
        Me.lblSQLUsername.TabIndex = 1
        Me.lblSQLUsername.Text = "Username:"
        '
        'chkWindowsIntegrated
        '
        Me.chkWindowsIntegrated.BackColor = System.Drawing.Color.Transparent
        Me.chkWindowsIntegrated.BusinessObjectEvaluated = True
        Me.chkWindowsIntegrated.Checked = True
        Me.chkWindowsIntegrated.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkWindowsIntegrated.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkWindowsIntegrated.Location = New System.Drawing.Point(20, 23)
        Me.chkWindowsIntegrated.Name = "chkWindowsIntegrated"
        Me.chkWindowsIntegrated.ParentContainer = Me
        Me.chkWindowsIntegrated.Size = New System.Drawing.Size(257, 16)
        Me.chkWindowsIntegrated.TabIndex = 0
        Me.chkWindowsIntegrated.Text = "Use Windows Integrated Security"
        Me.chkWindowsIntegrated.UseVisualStyleBackColor = False
        '
        'DBEHistory
        '
        Me.DBEHistory.ParentContainer = Me
        Me.DBEHistory.SynchronizingObject = Me
        Me.DBEHistory.UpdateConcurrencyType = CType(0, ConcurrencyTypeOptions)
        '
        'GroupBox2
        '
        Me.GroupBox2.Location = New System.Drawing.Point(9, 331)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(552, 2)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        '
        'cmdNext
        '
        Me.cmdNext.Location = New System.Drawing.Point(385, 349)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Size = New System.Drawing.Size(75, 23)
        Me.cmdNext.TabIndex = 6
        Me.cmdNext.Text = "Next >"
        '
        'DBETriggers
        '
        Me.DBETriggers.DeleteUsingStoredProcedure = True
        Me.DBETriggers.InsertUsingStoredProcedure = True
        Me.DBETriggers.ParentBusinessObject = Me.DBETables
        Me.DBETriggers.ParentContainer = Me
        Me.DBETriggers.RowVersionOrTimestampColumn = "tr_Version"
        Me.DBETriggers.SynchronizingObject = Me
        Me.DBETriggers.UpdateConcurrencyType = CType(4, ConcurrencyTypeOptions)
        Me.DBETriggers.UpdateUsingStoredProcedure = True
        '
        'DBETables
        '
        Me.DBETables.ParentBusinessObject = Me.DBEDatabases
        Me.DBETables.ParentContainer = Me
        Me.DBETables.SkipRulesCheck = True
        Me.DBETables.SynchronizingObject = Me
        Me.DBETables.UpdateConcurrencyType = CType(0, ConcurrencyTypeOptions)
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(477, 349)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 7
        Me.cmdCancel.Text = "Cancel"
        '
        'cmdBack
        '
        Me.cmdBack.Location = New System.Drawing.Point(303, 349)
        Me.cmdBack.Name = "cmdBack"
        Me.cmdBack.Size = New System.Drawing.Size(75, 23)
        Me.cmdBack.TabIndex = 8
        Me.cmdBack.Text = "< Back"
        Me.cmdBack.Visible = False
        '
        'ThreadLoadSQLServers
        '
        Me.ThreadLoadSQLServers.WorkerReportsProgress = True
        Me.ThreadLoadSQLServers.WorkerSupportsCancellation = True
        '
        'pnlStep1
        '
        Me.pnlStep1.BackColor = System.Drawing.Color.Transparent
        Me.pnlStep1.Controls.Add(Me.grpDatabaseType)
        Me.pnlStep1.Controls.Add(Me.pnlSQLServer)
        Me.pnlStep1.Controls.Add(Me.pnlPackage)
        Me.pnlStep1.Controls.Add(Me.pnlVFP)
        Me.pnlStep1.Controls.Add(Me.pnlAccessDatabase)
        Me.pnlStep1.Location = New System.Drawing.Point(9, 68)
        Me.pnlStep1.Name = "pnlStep1"
        Me.pnlStep1.RenderAsSolidBackground = True
        Me.pnlStep1.Size = New System.Drawing.Size(553, 263)
        Me.pnlStep1.TabIndex = 9
        '
        'pnlPackage
        '
        Me.pnlPackage.Controls.Add(Me.GroupBox6)
        Me.pnlPackage.Controls.Add(Me.GroupBox4)
        Me.pnlPackage.Location = New System.Drawing.Point(6, 73)
        Me.pnlPackage.Name = "pnlPackage"
        Me.pnlPackage.RenderAsSolidBackground = True
        Me.pnlPackage.Size = New System.Drawing.Size(537, 180)
        Me.pnlPackage.TabIndex = 13
        Me.pnlPackage.Visible = False
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.chkPackageIncludeHistory)
        Me.GroupBox6.IgnoreManageReadOnlyState = True
        Me.GroupBox6.Location = New System.Drawing.Point(0, 88)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.ParentContainer = Me
        Me.GroupBox6.Size = New System.Drawing.Size(537, 49)
        Me.GroupBox6.TabIndex = 1
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Import Options"
        '
        'chkPackageIncludeHistory
        '
        Me.chkPackageIncludeHistory.AutoSize = True
        Me.chkPackageIncludeHistory.BusinessObjectEvaluated = True
        Me.chkPackageIncludeHistory.IgnoreManageReadOnlyState = True
        Me.chkPackageIncludeHistory.Location = New System.Drawing.Point(18, 21)
        Me.chkPackageIncludeHistory.Name = "chkPackageIncludeHistory"
        Me.chkPackageIncludeHistory.ParentContainer = Me
        Me.chkPackageIncludeHistory.Size = New System.Drawing.Size(161, 17)
        Me.chkPackageIncludeHistory.TabIndex = 0
        Me.chkPackageIncludeHistory.Text = "Include Object Name History"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Button1)
        Me.GroupBox4.Controls.Add(Me.txtPackageFile)
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Controls.Add(Me.Label1)
        Me.GroupBox4.Controls.Add(Me.txtPackagePassword)
        Me.GroupBox4.IgnoreManageReadOnlyState = True
        Me.GroupBox4.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.ParentContainer = Me
        Me.GroupBox4.Size = New System.Drawing.Size(537, 86)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Package Information"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(494, 20)
        Me.Button1.Name = "Button1"
        Me.Button1.ParentContainer = Me
        Me.Button1.Size = New System.Drawing.Size(26, 23)
        Me.Button1.TabIndex = 2
        Me.Button1.TabStop = False
        Me.Button1.Text = "..."
        '
        'txtPackageFile
        '
        Me.txtPackageFile.BindingEditable = True
        Me.txtPackageFile.BusinessObject = Me.DBEDatabases
        Me.txtPackageFile.BusinessObjectEvaluated = True
        Me.txtPackageFile.IgnoreManageReadOnlyState = True
        Me.txtPackageFile.Location = New System.Drawing.Point(74, 22)
        Me.txtPackageFile.Name = "txtPackageFile"
        Me.txtPackageFile.Size = New System.Drawing.Size(408, 20)
        Me.txtPackageFile.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.IgnoreManageReadOnlyState = True
        Me.Label2.Location = New System.Drawing.Point(18, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.ParentContainer = Me
        Me.Label2.Size = New System.Drawing.Size(53, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Package:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.IgnoreManageReadOnlyState = True
        Me.Label1.Location = New System.Drawing.Point(15, 55)
        Me.Label1.Name = "Label1"
        Me.Label1.ParentContainer = Me
        Me.Label1.Size = New System.Drawing.Size(56, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Password:"
        '
        'txtPackagePassword
        '
        Me.txtPackagePassword.BindingEditable = True
        Me.txtPackagePassword.BusinessObject = Me.DBEDatabases
        Me.txtPackagePassword.BusinessObjectEvaluated = True
        Me.txtPackagePassword.IgnoreManageReadOnlyState = True
        Me.txtPackagePassword.Location = New System.Drawing.Point(74, 51)
        Me.txtPackagePassword.Name = "txtPackagePassword"
        Me.txtPackagePassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9679)
        Me.txtPackagePassword.Size = New System.Drawing.Size(182, 20)
        Me.txtPackagePassword.TabIndex = 1
        Me.txtPackagePassword.UseSystemPasswordChar = True
        '
        'pnlVFP
        '
        Me.pnlVFP.Controls.Add(Me.GroupBox1)
        Me.pnlVFP.Controls.Add(Me.M4GroupBox3)
        Me.pnlVFP.Location = New System.Drawing.Point(6, 76)
        Me.pnlVFP.Name = "pnlVFP"
        Me.pnlVFP.RenderAsSolidBackground = True
        Me.pnlVFP.Size = New System.Drawing.Size(537, 180)
        Me.pnlVFP.TabIndex = 6
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkFirstColumn)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.chkTextToVarChar)
        Me.GroupBox1.Controls.Add(Me.chkCharToVarChar)
        Me.GroupBox1.Location = New System.Drawing.Point(0, 66)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(537, 70)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Conversion Options"
        '
        'chkFirstColumn
        '
        Me.chkFirstColumn.AutoSize = True
        Me.chkFirstColumn.Checked = True
        Me.chkFirstColumn.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFirstColumn.Location = New System.Drawing.Point(267, 19)
        Me.chkFirstColumn.Name = "chkFirstColumn"
        Me.chkFirstColumn.Size = New System.Drawing.Size(215, 17)
        Me.chkFirstColumn.TabIndex = 3
        Me.chkFirstColumn.Text = "Attempt to make first column primary key"
        '
        'GroupBox3
        '
        Me.GroupBox3.Location = New System.Drawing.Point(253, 8)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(2, 56)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        '
        'chkTextToVarChar
        '
        Me.chkTextToVarChar.AutoSize = True
        Me.chkTextToVarChar.Checked = True
        Me.chkTextToVarChar.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTextToVarChar.Location = New System.Drawing.Point(18, 42)
        Me.chkTextToVarChar.Name = "chkTextToVarChar"
        Me.chkTextToVarChar.Size = New System.Drawing.Size(190, 17)
        Me.chkTextToVarChar.TabIndex = 1
        Me.chkTextToVarChar.Text = "Convert TEXT to VARCHAR(MAX)"
        '
        'chkCharToVarChar
        '
        Me.chkCharToVarChar.AutoSize = True
        Me.chkCharToVarChar.Checked = True
        Me.chkCharToVarChar.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCharToVarChar.Location = New System.Drawing.Point(18, 19)
        Me.chkCharToVarChar.Name = "chkCharToVarChar"
        Me.chkCharToVarChar.Size = New System.Drawing.Size(163, 17)
        Me.chkCharToVarChar.TabIndex = 0
        Me.chkCharToVarChar.Text = "Convert CHAR to VARCHAR"
        '
        'M4GroupBox3
        '
        Me.M4GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.M4GroupBox3.Controls.Add(Me.cmdBrowseVFP)
        Me.M4GroupBox3.Controls.Add(Me.txtVFPDatabase)
        Me.M4GroupBox3.IgnoreManageReadOnlyState = True
        Me.M4GroupBox3.Location = New System.Drawing.Point(0, 0)
        Me.M4GroupBox3.Name = "M4GroupBox3"
        Me.M4GroupBox3.ParentContainer = Me
        Me.M4GroupBox3.Size = New System.Drawing.Size(537, 59)
        Me.M4GroupBox3.TabIndex = 3
        Me.M4GroupBox3.TabStop = False
        Me.M4GroupBox3.Text = "Visual FoxPro"
        '
        'cmdBrowseVFP
        '
        Me.cmdBrowseVFP.Location = New System.Drawing.Point(492, 21)
        Me.cmdBrowseVFP.Name = "cmdBrowseVFP"
        Me.cmdBrowseVFP.Size = New System.Drawing.Size(27, 23)
        Me.cmdBrowseVFP.TabIndex = 3
        Me.cmdBrowseVFP.Text = " ..."
        '
        'txtVFPDatabase
        '
        Me.txtVFPDatabase.Location = New System.Drawing.Point(18, 22)
        Me.txtVFPDatabase.Name = "txtVFPDatabase"
        Me.txtVFPDatabase.Size = New System.Drawing.Size(465, 20)
        Me.txtVFPDatabase.TabIndex = 2
        '
        'pnlAccessDatabase
        '
        Me.pnlAccessDatabase.Controls.Add(Me.M4GroupBox4)
        Me.pnlAccessDatabase.Location = New System.Drawing.Point(6, 76)
        Me.pnlAccessDatabase.Name = "pnlAccessDatabase"
        Me.pnlAccessDatabase.RenderAsSolidBackground = True
        Me.pnlAccessDatabase.Size = New System.Drawing.Size(537, 180)
        Me.pnlAccessDatabase.TabIndex = 5
        '
        'M4GroupBox4
        '
        Me.M4GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.M4GroupBox4.Controls.Add(Me.cmdBrowseAccess)
        Me.M4GroupBox4.Controls.Add(Me.txtAccessDatabase)
        Me.M4GroupBox4.IgnoreManageReadOnlyState = True
        Me.M4GroupBox4.Location = New System.Drawing.Point(0, 0)
        Me.M4GroupBox4.Name = "M4GroupBox4"
        Me.M4GroupBox4.ParentContainer = Me
        Me.M4GroupBox4.Size = New System.Drawing.Size(537, 59)
        Me.M4GroupBox4.TabIndex = 3
        Me.M4GroupBox4.TabStop = False
        Me.M4GroupBox4.Text = "Access Database"
        '
        'cmdBrowseAccess
        '
        Me.cmdBrowseAccess.Location = New System.Drawing.Point(492, 21)
        Me.cmdBrowseAccess.Name = "cmdBrowseAccess"
        Me.cmdBrowseAccess.Size = New System.Drawing.Size(27, 23)
        Me.cmdBrowseAccess.TabIndex = 3
        Me.cmdBrowseAccess.Text = " ..."
        '
        'txtAccessDatabase
        '
        Me.txtAccessDatabase.Location = New System.Drawing.Point(18, 22)
        Me.txtAccessDatabase.Name = "txtAccessDatabase"
        Me.txtAccessDatabase.Size = New System.Drawing.Size(465, 20)
        Me.txtAccessDatabase.TabIndex = 2
        '
        'pnlStep2
        '
        Me.pnlStep2.Controls.Add(Me.M4GroupBox1)
        Me.pnlStep2.Controls.Add(Me.grpTables)
        Me.pnlStep2.Location = New System.Drawing.Point(9, 68)
        Me.pnlStep2.Name = "pnlStep2"
        Me.pnlStep2.RenderAsSolidBackground = True
        Me.pnlStep2.Size = New System.Drawing.Size(553, 263)
        Me.pnlStep2.TabIndex = 10
        Me.pnlStep2.Visible = False
        '
        'M4GroupBox1
        '
        Me.M4GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.M4GroupBox1.Controls.Add(Me.cboDatabases)
        Me.M4GroupBox1.IgnoreManageReadOnlyState = True
        Me.M4GroupBox1.Location = New System.Drawing.Point(6, 3)
        Me.M4GroupBox1.Name = "M4GroupBox1"
        Me.M4GroupBox1.ParentContainer = Me
        Me.M4GroupBox1.Size = New System.Drawing.Size(537, 59)
        Me.M4GroupBox1.TabIndex = 4
        Me.M4GroupBox1.TabStop = False
        Me.M4GroupBox1.Text = "Database"
        '
        'cboDatabases
        '
        Me.cboDatabases.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDatabases.FormattingEnabled = True
        Me.cboDatabases.Location = New System.Drawing.Point(12, 23)
        Me.cboDatabases.Name = "cboDatabases"
        Me.cboDatabases.Size = New System.Drawing.Size(513, 21)
        Me.cboDatabases.TabIndex = 0
        '
        'grpTables
        '
        Me.grpTables.BackColor = System.Drawing.Color.Transparent
        Me.grpTables.Controls.Add(Me.cmdSelectNone)
        Me.grpTables.Controls.Add(Me.cmdSelectAll)
        Me.grpTables.Controls.Add(Me.lvTables)
        Me.grpTables.IgnoreManageReadOnlyState = True
        Me.grpTables.Location = New System.Drawing.Point(6, 72)
        Me.grpTables.Name = "grpTables"
        Me.grpTables.ParentContainer = Me
        Me.grpTables.Size = New System.Drawing.Size(537, 180)
        Me.grpTables.TabIndex = 3
        Me.grpTables.TabStop = False
        Me.grpTables.Text = "Tables"
        '
        'cmdSelectNone
        '
        Me.cmdSelectNone.Enabled = False
        Me.cmdSelectNone.Location = New System.Drawing.Point(94, 149)
        Me.cmdSelectNone.Name = "cmdSelectNone"
        Me.cmdSelectNone.Size = New System.Drawing.Size(75, 23)
        Me.cmdSelectNone.TabIndex = 2
        Me.cmdSelectNone.Text = "Select None"
        '
        'cmdSelectAll
        '
        Me.cmdSelectAll.Enabled = False
        Me.cmdSelectAll.Location = New System.Drawing.Point(12, 149)
        Me.cmdSelectAll.Name = "cmdSelectAll"
        Me.cmdSelectAll.Size = New System.Drawing.Size(75, 23)
        Me.cmdSelectAll.TabIndex = 1
        Me.cmdSelectAll.Text = "Select All"
        '
        'lvTables
        '
        Me.lvTables.CausesValidation = False
        Me.lvTables.CheckBoxes = True
        Me.lvTables.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colTableName, Me.colDatabase})
        Me.lvTables.FullRowSelect = True
        Me.lvTables.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvTables.HideSelection = False
        Me.lvTables.Location = New System.Drawing.Point(12, 20)
        Me.lvTables.MultiSelect = False
        Me.lvTables.Name = "lvTables"
        Me.lvTables.ParentContainer = Me
        Me.lvTables.Size = New System.Drawing.Size(513, 120)
        Me.lvTables.TabIndex = 0
        Me.lvTables.UseCompatibleStateImageBehavior = False
        Me.lvTables.View = System.Windows.Forms.View.Details
        '
        'colTableName
        '
        Me.colTableName.Name = "colTableName"
        Me.colTableName.Width = 250
        '
        'colDatabase
        '
        Me.colDatabase.Name = "colDatabase"
        Me.colDatabase.Width = 220
        '
        'fAccess
        '
        Me.fAccess.DefaultExt = "mdb"
        Me.fAccess.Filter = "Access Databases|*.mdb"
        Me.fAccess.Title = "Select Access Database"
        '
        'fVFP
        '
        Me.fVFP.DefaultExt = "dbc"
        Me.fVFP.Filter = "Visual FoxPro Database|*.dbc"
        Me.fVFP.Title = "Select Visual FoxPro Database"
        '
        'pnlStep3
        '
        Me.pnlStep3.Controls.Add(Me.grpFieldProgress)
        Me.pnlStep3.Controls.Add(Me.M4GroupBox9)
        Me.pnlStep3.Location = New System.Drawing.Point(9, 68)
        Me.pnlStep3.Name = "pnlStep3"
        Me.pnlStep3.RenderAsSolidBackground = True
        Me.pnlStep3.Size = New System.Drawing.Size(553, 263)
        Me.pnlStep3.TabIndex = 11
        Me.pnlStep3.Visible = False
        '
        'grpFieldProgress
        '
        Me.grpFieldProgress.BackColor = System.Drawing.Color.Transparent
        Me.grpFieldProgress.Controls.Add(Me.lblFieldMsg)
        Me.grpFieldProgress.Controls.Add(Me.prgFields)
        Me.grpFieldProgress.IgnoreManageReadOnlyState = True
        Me.grpFieldProgress.Location = New System.Drawing.Point(6, 85)
        Me.grpFieldProgress.Name = "grpFieldProgress"
        Me.grpFieldProgress.ParentContainer = Me
        Me.grpFieldProgress.Size = New System.Drawing.Size(537, 77)
        Me.grpFieldProgress.TabIndex = 3
        Me.grpFieldProgress.TabStop = False
        Me.grpFieldProgress.Text = "Creating Fields"
        Me.grpFieldProgress.Visible = False
        '
        'lblFieldMsg
        '
        Me.lblFieldMsg.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFieldMsg.Location = New System.Drawing.Point(12, 24)
        Me.lblFieldMsg.Name = "lblFieldMsg"
        Me.lblFieldMsg.Size = New System.Drawing.Size(507, 15)
        Me.lblFieldMsg.TabIndex = 1
        Me.lblFieldMsg.Text = "Converting..."
        '
        'prgFields
        '
        Me.prgFields.Location = New System.Drawing.Point(14, 44)
        Me.prgFields.Name = "prgFields"
        Me.prgFields.Size = New System.Drawing.Size(508, 20)
        Me.prgFields.Step = 1
        Me.prgFields.TabIndex = 0
        '
        'M4GroupBox9
        '
        Me.M4GroupBox9.BackColor = System.Drawing.Color.Transparent
        Me.M4GroupBox9.Controls.Add(Me.lblProgress)
        Me.M4GroupBox9.Controls.Add(Me.prgConvert)
        Me.M4GroupBox9.IgnoreManageReadOnlyState = True
        Me.M4GroupBox9.Location = New System.Drawing.Point(6, 3)
        Me.M4GroupBox9.Name = "M4GroupBox9"
        Me.M4GroupBox9.ParentContainer = Me
        Me.M4GroupBox9.Size = New System.Drawing.Size(537, 77)
        Me.M4GroupBox9.TabIndex = 2
        Me.M4GroupBox9.TabStop = False
        Me.M4GroupBox9.Text = "Progress"
        '
        'lblProgress
        '
        Me.lblProgress.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgress.Location = New System.Drawing.Point(12, 24)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(507, 15)
        Me.lblProgress.TabIndex = 1
        Me.lblProgress.Text = "Converting..."
        '
        'prgConvert
        '
        Me.prgConvert.Location = New System.Drawing.Point(14, 44)
        Me.prgConvert.Name = "prgConvert"
        Me.prgConvert.Size = New System.Drawing.Size(508, 20)
        Me.prgConvert.Step = 1
        Me.prgConvert.TabIndex = 0
        '
        'bwConvert
        '
        Me.bwConvert.WorkerReportsProgress = True
        Me.bwConvert.WorkerSupportsCancellation = True
        '
        'MyWaitWindow
        '
        Me.MyWaitWindow.AutoSizeForm = True
        Me.MyWaitWindow.DisplayTitle = True
        Me.MyWaitWindow.Message = ""
        Me.MyWaitWindow.MessageFont = New System.Drawing.Font("Arial", 9.0!)
        Me.MyWaitWindow.ShowInScreen = False
        Me.MyWaitWindow.SynchronizingObject = Me
        Me.MyWaitWindow.Title = "Meta-Data Manager..."
        Me.MyWaitWindow.TitleFont = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.MyWaitWindow.WaitWindowLocation = CType(2, VelmeNex.ZennoRia.Messaging.MessagingCardinalPosition)
        '
        'grdHeader
        '
        Me.grdHeader.DetailText = "Import the meta-data information from an existing database. "
        Me.grdHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.grdHeader.HeaderImage = CType(resources.GetObject("grdHeader.HeaderImage"), System.Drawing.Image)
        Me.grdHeader.Location = New System.Drawing.Point(0, 0)
        Me.grdHeader.Name = "grdHeader"
        Me.grdHeader.ParentContainer = Me
        Me.grdHeader.PropertyToLocalize = "Title"
        Me.grdHeader.Size = New System.Drawing.Size(567, 60)
        Me.grdHeader.TabIndex = 12
        Me.grdHeader.TabStop = False
        Me.grdHeader.Title = "Database Import"
        Me.grdHeader.UseAlternateThemeColors = True
        '
        'DBEFields
        '
        Me.DBEFields.ParentBusinessObject = Me.DBETables
        Me.DBEFields.ParentContainer = Me
        Me.DBEFields.ParentProfile = Nothing
        Me.DBEFields.SkipRulesCheck = True
        Me.DBEFields.SynchronizingObject = Me
        Me.DBEFields.UpdateConcurrencyType = CType(0, ConcurrencyTypeOptions)
        '
        'DBEIndexes
        '
        Me.DBEIndexes.ParentBusinessObject = Me.DBETables
        Me.DBEIndexes.ParentContainer = Me
        Me.DBEIndexes.SkipRulesCheck = True
        Me.DBEIndexes.SynchronizingObject = Me
        Me.DBEIndexes.UpdateConcurrencyType = CType(0, ConcurrencyTypeOptions)
        '
        'DBEIndexFields
        '
        Me.DBEIndexFields.ParentBusinessObject = Me.DBEIndexes
        Me.DBEIndexFields.ParentContainer = Me
        Me.DBEIndexFields.SkipRulesCheck = True
        Me.DBEIndexFields.SynchronizingObject = Me
        Me.DBEIndexFields.UpdateConcurrencyType = CType(0, ConcurrencyTypeOptions)
        '
        'DBEFileGroups
        '
        Me.DBEFileGroups.ParentBusinessObject = Me.DBEDatabases
        Me.DBEFileGroups.ParentContainer = Me
        Me.DBEFileGroups.SynchronizingObject = Me
        Me.DBEFileGroups.UpdateConcurrencyType = CType(0, ConcurrencyTypeOptions)
        '
        'fPackage
        '
        Me.fPackage.DefaultExt = "pkg"
        Me.fPackage.Filter = "Deployment Package|*.pkg|All Files|*.*"
        Me.fPackage.Title = "Select Package File"
        '
        'DBEDatafiles
        '
        Me.DBEDatafiles.ParentBusinessObject = Me.DBEFileGroups
        Me.DBEDatafiles.ParentContainer = Me
        Me.DBEDatafiles.SynchronizingObject = Me
        Me.DBEDatafiles.UpdateConcurrencyType = CType(0, ConcurrencyTypeOptions)
        '
        'DBEViews
        '
        Me.DBEViews.ParentBusinessObject = Me.DBEDatabases
        Me.DBEViews.ParentContainer = Me
        Me.DBEViews.SynchronizingObject = Me
        Me.DBEViews.UpdateConcurrencyType = CType(0, ConcurrencyTypeOptions)
        '
        'DBERelationships
        '
        Me.DBERelationships.ParentBusinessObject = Me.DBETables
        Me.DBERelationships.ParentContainer = Me
        Me.DBERelationships.SynchronizingObject = Me
        Me.DBERelationships.UpdateConcurrencyType = CType(0, ConcurrencyTypeOptions)
        '
        'tmAutoStart
        '
        Me.tmAutoStart.Interval = 500
        '
        'DBEViewIndexes
        '
        Me.DBEViewIndexes.ParentBusinessObject = Me.DBEViews
        Me.DBEViewIndexes.ParentContainer = Me
        Me.DBEViewIndexes.SynchronizingObject = Me
        Me.DBEViewIndexes.UpdateConcurrencyType = CType(0, ConcurrencyTypeOptions)
        '
        'DBEViewIndexFields
        '
        Me.DBEViewIndexFields.ParentBusinessObject = Me.DBEViewIndexes
        Me.DBEViewIndexFields.ParentContainer = Me
        Me.DBEViewIndexFields.SynchronizingObject = Me
        Me.DBEViewIndexFields.UpdateConcurrencyType = CType(0, ConcurrencyTypeOptions)
        '
        'DBEAssemblies
        '
        Me.DBEAssemblies.ParentBusinessObject = Me.DBEDatabases
        Me.DBEAssemblies.ParentContainer = Me
        Me.DBEAssemblies.SkipRulesCheck = True
        Me.DBEAssemblies.SynchronizingObject = Me
        Me.DBEAssemblies.UpdateConcurrencyType = CType(0, ConcurrencyTypeOptions)
        '
        'DBEProcedures
        '
        Me.DBEProcedures.ParentBusinessObject = Me.DBEDatabases
        Me.DBEProcedures.ParentContainer = Me
        Me.DBEProcedures.SynchronizingObject = Me
        Me.DBEProcedures.UpdateConcurrencyType = CType(0, ConcurrencyTypeOptions)
        '
        'ThemedPanel1
        '
        Me.ThemedPanel1.Controls.Add(Me.pnlStep1)
        Me.ThemedPanel1.Controls.Add(Me.pnlStep2)
        Me.ThemedPanel1.Controls.Add(Me.pnlStep3)
        Me.ThemedPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ThemedPanel1.Location = New System.Drawing.Point(0, 0)
        Me.ThemedPanel1.Name = "ThemedPanel1"
        Me.ThemedPanel1.RenderAsSolidBackground = True
        Me.ThemedPanel1.Size = New System.Drawing.Size(567, 386)
        Me.ThemedPanel1.TabIndex = 13
        '
        'chkUniqueIndexAsPrimary
        '
        Me.chkUniqueIndexAsPrimary.AutoSize = True
        Me.chkUniqueIndexAsPrimary.BusinessObjectEvaluated = True
        Me.chkUniqueIndexAsPrimary.Checked = True
        Me.chkUniqueIndexAsPrimary.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUniqueIndexAsPrimary.Location = New System.Drawing.Point(301, 37)
        Me.chkUniqueIndexAsPrimary.Name = "chkUniqueIndexAsPrimary"
        Me.chkUniqueIndexAsPrimary.ParentContainer = Me
        Me.chkUniqueIndexAsPrimary.Size = New System.Drawing.Size(223, 17)
        Me.chkUniqueIndexAsPrimary.TabIndex = 10
        Me.chkUniqueIndexAsPrimary.Text = "Unique Index w/ Entity Column is Primary"
        '
        'ImportDatabaseWizard
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(567, 386)
        Me.ControlBox = False
        Me.Controls.Add(Me.grdHeader)
        Me.Controls.Add(Me.cmdBack)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdNext)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.ThemedPanel1)
        Me.AutoShowDeleteConfirmation = False
        Me.Name = "ImportDatabaseWizard"
        Me.PrimaryBusinessObject = Me.DBEDatabases
        Me.Text = Global.Microsoft.VisualBasic.ChrW(160)
        Me.grpDatabaseType.ResumeLayout(False)
        Me.grpSQLServer.ResumeLayout(False)
        Me.pnlSQLServer.ResumeLayout(False)
        Me.M4GroupBox2.ResumeLayout(False)
        Me.M4GroupBox2.PerformLayout()
        Me.pnlStep1.ResumeLayout(False)
        Me.pnlPackage.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.pnlVFP.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.M4GroupBox3.ResumeLayout(False)
        Me.M4GroupBox3.PerformLayout()
        Me.pnlAccessDatabase.ResumeLayout(False)
        Me.M4GroupBox4.ResumeLayout(False)
        Me.M4GroupBox4.PerformLayout()
        Me.pnlStep2.ResumeLayout(False)
        Me.M4GroupBox1.ResumeLayout(False)
        Me.grpTables.ResumeLayout(False)
        Me.pnlStep3.ResumeLayout(False)
        Me.grpFieldProgress.ResumeLayout(False)
        Me.M4GroupBox9.ResumeLayout(False)
        Me.ThemedPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
