<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DeploymentPackageProperties
    Inherits VelmeNex.ZennoRia.UI.Windows.Forms.StandardForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DeploymentPackageProperties))
        Dim ListPopulationSettings1 As VelmeNex.ZennoRia.UI.ListPopulationSettings = New VelmeNex.ZennoRia.UI.ListPopulationSettings
        Dim ListPopulationSettings2 As VelmeNex.ZennoRia.UI.ListPopulationSettings = New VelmeNex.ZennoRia.UI.ListPopulationSettings
        Dim ListPopulationSettings3 As VelmeNex.ZennoRia.UI.ListPopulationSettings = New VelmeNex.ZennoRia.UI.ListPopulationSettings
        Dim ListPopulationSettings4 As VelmeNex.ZennoRia.UI.ListPopulationSettings = New VelmeNex.ZennoRia.UI.ListPopulationSettings
        Me.GradientFormHeader1 = New VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader(Me.components)
        Me.M4GroupBox1 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
        Me.txtDesc = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
        Me.DBEDeploymentData = New VelmeNex.ZennoRia.Business.DBEDeploymentDataBO(Me.components)
        Me.txtName = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
        Me.M4Label2 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.M4Label1 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.M4ButtonCancel1 = New VelmeNex.ZennoRia.UI.Windows.Forms.Button
        Me.M4ButtonSave1 = New VelmeNex.ZennoRia.UI.Windows.Forms.Button
        Me.M4Label3 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.cboImportType = New VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
        Me.M4TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.ThemedPanel2 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel
        Me.grpSQL = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
        Me.pnlSQLLogin = New System.Windows.Forms.Panel
        Me.txtPassword = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
        Me.M4Label5 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.txtUsername = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
        Me.M4Label4 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.chkWindowsAuth = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
        Me.M4GroupBox2 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
        Me.cboSourceDatabase = New VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
        Me.Label5 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.cmdServerOrFileName = New VelmeNex.ZennoRia.UI.Windows.Forms.Button
        Me.txtServerorFileName = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
        Me.lblServer = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.lblFileName = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.ThemedPanel3 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel
        Me.ThemedGroupBox1 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
        Me.cboFields = New VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.GroupBox1 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
        Me.cboMergeType = New VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
        Me.GroupBox2 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
        Me.lvData = New System.Windows.Forms.ListView
        Me.colIcon = New System.Windows.Forms.ColumnHeader
        Me.colTablename = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.imgList = New System.Windows.Forms.ImageList(Me.components)
        Me.M4GroupBox3 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
        Me.cboLevels = New VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cboTables = New VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
        Me.cboDatabases = New VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.grpSELECT = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
        Me.txtSelect = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
        Me.brwXML = New System.Windows.Forms.OpenFileDialog
        Me.MyWaitWindow = New VelmeNex.ZennoRia.Messaging.WaitWindow(Me.components)
        Me.DBEDatabases = New VelmeNex.ZennoRia.Business.DBEDatabasesBO(Me.components)
        Me.DBETables = New VelmeNex.ZennoRia.Business.DBETablesBO(Me.components)
        Me.ThemedPanel1 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel
        CType(Me.M4GroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.M4GroupBox1.SuspendLayout()
        Me.M4TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.ThemedPanel2.SuspendLayout()
        CType(Me.grpSQL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSQL.SuspendLayout()
        Me.pnlSQLLogin.SuspendLayout()
        CType(Me.M4GroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.M4GroupBox2.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.ThemedPanel3.SuspendLayout()
        CType(Me.ThemedGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ThemedGroupBox1.SuspendLayout()
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.M4GroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.M4GroupBox3.SuspendLayout()
        CType(Me.grpSELECT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSELECT.SuspendLayout()
        Me.ThemedPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GradientFormHeader1
        '
        Me.GradientFormHeader1.DetailText = "Maintain the deployment data settings below."
        Me.GradientFormHeader1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GradientFormHeader1.HeaderImage = CType(resources.GetObject("GradientFormHeader1.HeaderImage"), System.Drawing.Image)
        Me.GradientFormHeader1.Location = New System.Drawing.Point(0, 0)
        Me.GradientFormHeader1.Name = "GradientFormHeader1"
        Me.GradientFormHeader1.ParentContainer = Me
        Me.GradientFormHeader1.PropertyToLocalize = "Title"
        Me.GradientFormHeader1.Size = New System.Drawing.Size(563, 60)
        Me.GradientFormHeader1.TabIndex = 0
        Me.GradientFormHeader1.TabStop = False
        Me.GradientFormHeader1.Title = "Deployment Data Package"
        Me.GradientFormHeader1.UseAlternateThemeColors = True
        '
        'M4GroupBox1
        '
        Me.M4GroupBox1.Controls.Add(Me.txtDesc)
        Me.M4GroupBox1.Controls.Add(Me.txtName)
        Me.M4GroupBox1.Controls.Add(Me.M4Label2)
        Me.M4GroupBox1.Controls.Add(Me.M4Label1)
        Me.M4GroupBox1.FillBody = False
        Me.M4GroupBox1.Location = New System.Drawing.Point(4, 2)
        Me.M4GroupBox1.Name = "M4GroupBox1"
        Me.M4GroupBox1.ParentContainer = Me
        Me.M4GroupBox1.Size = New System.Drawing.Size(528, 199)
        Me.M4GroupBox1.TabIndex = 1
        Me.M4GroupBox1.TabStop = False
        Me.M4GroupBox1.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Blend
        Me.M4GroupBox1.Title = "Basic"
        Me.M4GroupBox1.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.StandardHeader
        Me.M4GroupBox1.TransparentBackground = False
        '
        'txtDesc
        '
        Me.txtDesc.BindingEditable = True
        Me.txtDesc.BindingField = "dd_desc"
        Me.txtDesc.BusinessObject = Me.DBEDeploymentData
        Me.txtDesc.BusinessObjectEvaluated = True
        Me.txtDesc.Location = New System.Drawing.Point(77, 50)
        Me.txtDesc.Multiline = True
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDesc.Size = New System.Drawing.Size(440, 143)
        Me.txtDesc.TabIndex = 3
        '
        'DBEDeploymentData
        '
        Me.DBEDeploymentData.ParentContainer = Me
        Me.DBEDeploymentData.SynchronizingObject = Me
        Me.DBEDeploymentData.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.None
        '
        'txtName
        '
        Me.txtName.BindingEditable = True
        Me.txtName.BindingField = "dd_name"
        Me.txtName.BusinessObject = Me.DBEDeploymentData
        Me.txtName.BusinessObjectEvaluated = True
        Me.txtName.Location = New System.Drawing.Point(77, 20)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(440, 20)
        Me.txtName.TabIndex = 2
        '
        'M4Label2
        '
        Me.M4Label2.BackColor = System.Drawing.Color.Transparent
        Me.M4Label2.IgnoreManageReadOnlyState = True
        Me.M4Label2.Location = New System.Drawing.Point(8, 53)
        Me.M4Label2.Name = "M4Label2"
        Me.M4Label2.ParentContainer = Me
        Me.M4Label2.Size = New System.Drawing.Size(64, 15)
        Me.M4Label2.TabIndex = 1
        Me.M4Label2.Text = "Description:"
        Me.M4Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'M4Label1
        '
        Me.M4Label1.BackColor = System.Drawing.Color.Transparent
        Me.M4Label1.IgnoreManageReadOnlyState = True
        Me.M4Label1.Location = New System.Drawing.Point(34, 23)
        Me.M4Label1.Name = "M4Label1"
        Me.M4Label1.ParentContainer = Me
        Me.M4Label1.Size = New System.Drawing.Size(38, 15)
        Me.M4Label1.TabIndex = 0
        Me.M4Label1.Text = "Name:"
        Me.M4Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'M4ButtonCancel1
        '
        Me.M4ButtonCancel1.BindingProperty = ""
        Me.M4ButtonCancel1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.M4ButtonCancel1.Location = New System.Drawing.Point(482, 531)
        Me.M4ButtonCancel1.Name = "M4ButtonCancel1"
        Me.M4ButtonCancel1.ParentContainer = Me
        Me.M4ButtonCancel1.Size = New System.Drawing.Size(75, 23)
        Me.M4ButtonCancel1.TabIndex = 2
        Me.M4ButtonCancel1.Text = "&Cancel"
        '
        'M4ButtonSave1
        '
        Me.M4ButtonSave1.BindingProperty = ""
        Me.M4ButtonSave1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.M4ButtonSave1.Location = New System.Drawing.Point(400, 531)
        Me.M4ButtonSave1.Name = "M4ButtonSave1"
        Me.M4ButtonSave1.ParentContainer = Me
        Me.M4ButtonSave1.Size = New System.Drawing.Size(75, 23)
        Me.M4ButtonSave1.TabIndex = 3
        Me.M4ButtonSave1.Text = "&Save"
        '
        'M4Label3
        '
        Me.M4Label3.BackColor = System.Drawing.Color.Transparent
        Me.M4Label3.IgnoreManageReadOnlyState = True
        Me.M4Label3.Location = New System.Drawing.Point(29, 23)
        Me.M4Label3.Name = "M4Label3"
        Me.M4Label3.ParentContainer = Me
        Me.M4Label3.Size = New System.Drawing.Size(43, 15)
        Me.M4Label3.TabIndex = 2
        Me.M4Label3.Text = "Import:"
        Me.M4Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboImportType
        '
        Me.cboImportType.BindingField = "dd_type"
        Me.cboImportType.BusinessObject = Me.DBEDeploymentData
        Me.cboImportType.BusinessObjectEvaluated = True
        Me.cboImportType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboImportType.EnumItemsToOmit = New String() {"FromStaticXMLFile"}
        Me.cboImportType.FormattingEnabled = True
        Me.cboImportType.Location = New System.Drawing.Point(77, 20)
        Me.cboImportType.Name = "cboImportType"
        Me.cboImportType.ParentContainer = Me
        Me.cboImportType.PopulationEnumName = "VelmeNex.ZennoRia.DBEngine.SQL.DBEDeploymentDataImportType"
        Me.cboImportType.PopulationType = VelmeNex.ZennoRia.UI.ListPopulationType.Enumeration
        Me.cboImportType.Size = New System.Drawing.Size(238, 21)
        Me.cboImportType.TabIndex = 3
        '
        'M4TabControl1
        '
        Me.M4TabControl1.Controls.Add(Me.TabPage1)
        Me.M4TabControl1.Controls.Add(Me.TabPage2)
        Me.M4TabControl1.Location = New System.Drawing.Point(6, 67)
        Me.M4TabControl1.Name = "M4TabControl1"
        Me.M4TabControl1.SelectedIndex = 0
        Me.M4TabControl1.Size = New System.Drawing.Size(552, 458)
        Me.M4TabControl1.TabIndex = 4
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.ThemedPanel2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(544, 432)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "General"
        '
        'ThemedPanel2
        '
        Me.ThemedPanel2.Controls.Add(Me.grpSQL)
        Me.ThemedPanel2.Controls.Add(Me.M4GroupBox1)
        Me.ThemedPanel2.Controls.Add(Me.M4GroupBox2)
        Me.ThemedPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ThemedPanel2.Location = New System.Drawing.Point(3, 3)
        Me.ThemedPanel2.Name = "ThemedPanel2"
        Me.ThemedPanel2.RenderAsSolidBackground = True
        Me.ThemedPanel2.Size = New System.Drawing.Size(538, 426)
        Me.ThemedPanel2.TabIndex = 3
        '
        'grpSQL
        '
        Me.grpSQL.Controls.Add(Me.pnlSQLLogin)
        Me.grpSQL.Controls.Add(Me.chkWindowsAuth)
        Me.grpSQL.Enabled = False
        Me.grpSQL.FillBody = False
        Me.grpSQL.Location = New System.Drawing.Point(4, 321)
        Me.grpSQL.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.grpSQL.Name = "grpSQL"
        Me.grpSQL.ParentContainer = Me
        Me.grpSQL.Size = New System.Drawing.Size(528, 101)
        Me.grpSQL.TabIndex = 0
        Me.grpSQL.TabStop = False
        Me.grpSQL.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Blend
        Me.grpSQL.Title = "Source Login Information"
        Me.grpSQL.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.StandardHeader
        Me.grpSQL.TransparentBackground = False
        '
        'pnlSQLLogin
        '
        Me.pnlSQLLogin.BackColor = System.Drawing.Color.Transparent
        Me.pnlSQLLogin.Controls.Add(Me.txtPassword)
        Me.pnlSQLLogin.Controls.Add(Me.M4Label5)
        Me.pnlSQLLogin.Controls.Add(Me.txtUsername)
        Me.pnlSQLLogin.Controls.Add(Me.M4Label4)
        Me.pnlSQLLogin.Enabled = False
        Me.pnlSQLLogin.Location = New System.Drawing.Point(3, 38)
        Me.pnlSQLLogin.Name = "pnlSQLLogin"
        Me.pnlSQLLogin.Size = New System.Drawing.Size(525, 62)
        Me.pnlSQLLogin.TabIndex = 9
        '
        'txtPassword
        '
        Me.txtPassword.BindingEditable = True
        Me.txtPassword.BindingField = "dd_password"
        Me.txtPassword.BusinessObject = Me.DBEDeploymentData
        Me.txtPassword.BusinessObjectEvaluated = True
        Me.txtPassword.Location = New System.Drawing.Point(74, 33)
        Me.txtPassword.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9679)
        Me.txtPassword.Size = New System.Drawing.Size(201, 20)
        Me.txtPassword.TabIndex = 8
        Me.txtPassword.UseSystemPasswordChar = True
        '
        'M4Label5
        '
        Me.M4Label5.BackColor = System.Drawing.Color.Transparent
        Me.M4Label5.IgnoreManageReadOnlyState = True
        Me.M4Label5.Location = New System.Drawing.Point(16, 36)
        Me.M4Label5.Name = "M4Label5"
        Me.M4Label5.ParentContainer = Me
        Me.M4Label5.Size = New System.Drawing.Size(56, 15)
        Me.M4Label5.TabIndex = 7
        Me.M4Label5.Text = "Password:"
        Me.M4Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtUsername
        '
        Me.txtUsername.BindingEditable = True
        Me.txtUsername.BindingField = "dd_username"
        Me.txtUsername.BusinessObject = Me.DBEDeploymentData
        Me.txtUsername.BusinessObjectEvaluated = True
        Me.txtUsername.Location = New System.Drawing.Point(74, 5)
        Me.txtUsername.Margin = New System.Windows.Forms.Padding(3, 3, 3, 2)
        Me.txtUsername.Name = "txtUsername"
        Me.txtUsername.Size = New System.Drawing.Size(201, 20)
        Me.txtUsername.TabIndex = 6
        '
        'M4Label4
        '
        Me.M4Label4.BackColor = System.Drawing.Color.Transparent
        Me.M4Label4.IgnoreManageReadOnlyState = True
        Me.M4Label4.Location = New System.Drawing.Point(9, 8)
        Me.M4Label4.Name = "M4Label4"
        Me.M4Label4.ParentContainer = Me
        Me.M4Label4.Size = New System.Drawing.Size(63, 15)
        Me.M4Label4.TabIndex = 0
        Me.M4Label4.Text = "User Name:"
        Me.M4Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkWindowsAuth
        '
        Me.chkWindowsAuth.AutoSize = True
        Me.chkWindowsAuth.BackColor = System.Drawing.Color.Transparent
        Me.chkWindowsAuth.BindingField = "dd_windowsauth"
        Me.chkWindowsAuth.BusinessObject = Me.DBEDeploymentData
        Me.chkWindowsAuth.BusinessObjectEvaluated = True
        Me.chkWindowsAuth.Location = New System.Drawing.Point(77, 20)
        Me.chkWindowsAuth.Margin = New System.Windows.Forms.Padding(3, 3, 3, 1)
        Me.chkWindowsAuth.Name = "chkWindowsAuth"
        Me.chkWindowsAuth.ParentContainer = Me
        Me.chkWindowsAuth.Size = New System.Drawing.Size(163, 17)
        Me.chkWindowsAuth.TabIndex = 1
        Me.chkWindowsAuth.Text = "Use Windows Authentication"
        Me.chkWindowsAuth.UseVisualStyleBackColor = False
        '
        'M4GroupBox2
        '
        Me.M4GroupBox2.Controls.Add(Me.cboSourceDatabase)
        Me.M4GroupBox2.Controls.Add(Me.Label5)
        Me.M4GroupBox2.Controls.Add(Me.cmdServerOrFileName)
        Me.M4GroupBox2.Controls.Add(Me.txtServerorFileName)
        Me.M4GroupBox2.Controls.Add(Me.lblServer)
        Me.M4GroupBox2.Controls.Add(Me.cboImportType)
        Me.M4GroupBox2.Controls.Add(Me.M4Label3)
        Me.M4GroupBox2.Controls.Add(Me.lblFileName)
        Me.M4GroupBox2.FillBody = False
        Me.M4GroupBox2.Location = New System.Drawing.Point(4, 207)
        Me.M4GroupBox2.Name = "M4GroupBox2"
        Me.M4GroupBox2.ParentContainer = Me
        Me.M4GroupBox2.Size = New System.Drawing.Size(528, 110)
        Me.M4GroupBox2.TabIndex = 2
        Me.M4GroupBox2.TabStop = False
        Me.M4GroupBox2.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Blend
        Me.M4GroupBox2.Title = "Source Data Connection"
        Me.M4GroupBox2.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.StandardHeader
        Me.M4GroupBox2.TransparentBackground = False
        '
        'cboSourceDatabase
        '
        Me.cboSourceDatabase.BindingField = "dd_sourcedatabase"
        Me.cboSourceDatabase.BindingProperty = "Text"
        Me.cboSourceDatabase.BusinessObject = Me.DBEDeploymentData
        Me.cboSourceDatabase.BusinessObjectEvaluated = True
        Me.cboSourceDatabase.FormattingEnabled = True
        Me.cboSourceDatabase.Location = New System.Drawing.Point(77, 81)
        Me.cboSourceDatabase.Name = "cboSourceDatabase"
        Me.cboSourceDatabase.ParentContainer = Me
        ListPopulationSettings1.BusinessObjectType = "VelmeNex.ZennoRia.Business.DBEDatabasesBO"
        ListPopulationSettings1.DisplayFieldNames.AddRange(New String() {"db_name"})
        ListPopulationSettings1.DropDownFormatString = ""
        ListPopulationSettings1.FormatString = "{0}"
        ListPopulationSettings1.MethodToExecute = "GetAll;System.Int32"
        ListPopulationSettings1.ValueMember = "db_name"
        Me.cboSourceDatabase.PopulationDataSourceSettings = ListPopulationSettings1
        Me.cboSourceDatabase.PopulationType = VelmeNex.ZennoRia.UI.ListPopulationType.BusinessObjectUsingMethod
        Me.cboSourceDatabase.Size = New System.Drawing.Size(238, 21)
        Me.cboSourceDatabase.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.IgnoreManageReadOnlyState = True
        Me.Label5.Location = New System.Drawing.Point(9, 84)
        Me.Label5.Name = "Label5"
        Me.Label5.ParentContainer = Me
        Me.Label5.Size = New System.Drawing.Size(63, 15)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Database:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdServerOrFileName
        '
        Me.cmdServerOrFileName.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdServerOrFileName.Location = New System.Drawing.Point(491, 50)
        Me.cmdServerOrFileName.Name = "cmdServerOrFileName"
        Me.cmdServerOrFileName.ParentContainer = Me
        Me.cmdServerOrFileName.Size = New System.Drawing.Size(26, 23)
        Me.cmdServerOrFileName.TabIndex = 6
        Me.cmdServerOrFileName.TabStop = False
        Me.cmdServerOrFileName.Text = "..."
        '
        'txtServerorFileName
        '
        Me.txtServerorFileName.BindingEditable = True
        Me.txtServerorFileName.BindingField = "dd_serverorfilename"
        Me.txtServerorFileName.BusinessObject = Me.DBEDeploymentData
        Me.txtServerorFileName.BusinessObjectEvaluated = True
        Me.txtServerorFileName.Location = New System.Drawing.Point(77, 51)
        Me.txtServerorFileName.Name = "txtServerorFileName"
        Me.txtServerorFileName.Size = New System.Drawing.Size(408, 20)
        Me.txtServerorFileName.TabIndex = 5
        '
        'lblServer
        '
        Me.lblServer.BackColor = System.Drawing.Color.Transparent
        Me.lblServer.IgnoreManageReadOnlyState = True
        Me.lblServer.Location = New System.Drawing.Point(31, 54)
        Me.lblServer.Name = "lblServer"
        Me.lblServer.ParentContainer = Me
        Me.lblServer.Size = New System.Drawing.Size(41, 15)
        Me.lblServer.TabIndex = 4
        Me.lblServer.Text = "Server:"
        Me.lblServer.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblFileName
        '
        Me.lblFileName.BackColor = System.Drawing.Color.Transparent
        Me.lblFileName.IgnoreManageReadOnlyState = True
        Me.lblFileName.Location = New System.Drawing.Point(14, 54)
        Me.lblFileName.Name = "lblFileName"
        Me.lblFileName.ParentContainer = Me
        Me.lblFileName.Size = New System.Drawing.Size(56, 15)
        Me.lblFileName.TabIndex = 7
        Me.lblFileName.Text = "File Name:"
        Me.lblFileName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblFileName.Visible = False
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.ThemedPanel3)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(544, 432)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Data"
        '
        'ThemedPanel3
        '
        Me.ThemedPanel3.Controls.Add(Me.ThemedGroupBox1)
        Me.ThemedPanel3.Controls.Add(Me.GroupBox2)
        Me.ThemedPanel3.Controls.Add(Me.M4GroupBox3)
        Me.ThemedPanel3.Controls.Add(Me.grpSELECT)
        Me.ThemedPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ThemedPanel3.Location = New System.Drawing.Point(3, 3)
        Me.ThemedPanel3.Name = "ThemedPanel3"
        Me.ThemedPanel3.RenderAsSolidBackground = True
        Me.ThemedPanel3.Size = New System.Drawing.Size(538, 426)
        Me.ThemedPanel3.TabIndex = 5
        '
        'ThemedGroupBox1
        '
        Me.ThemedGroupBox1.Controls.Add(Me.cboFields)
        Me.ThemedGroupBox1.Controls.Add(Me.Label4)
        Me.ThemedGroupBox1.Controls.Add(Me.GroupBox1)
        Me.ThemedGroupBox1.Controls.Add(Me.cboMergeType)
        Me.ThemedGroupBox1.FillBody = False
        Me.ThemedGroupBox1.Location = New System.Drawing.Point(5, 110)
        Me.ThemedGroupBox1.Name = "ThemedGroupBox1"
        Me.ThemedGroupBox1.ParentContainer = Me
        Me.ThemedGroupBox1.Size = New System.Drawing.Size(248, 122)
        Me.ThemedGroupBox1.TabIndex = 1
        Me.ThemedGroupBox1.TabStop = False
        Me.ThemedGroupBox1.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Blend
        Me.ThemedGroupBox1.Title = "Merge Type"
        Me.ThemedGroupBox1.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.StandardHeader
        Me.ThemedGroupBox1.TransparentBackground = False
        '
        'cboFields
        '
        Me.cboFields.BindingField = "dd_fld_IfExistsField"
        Me.cboFields.BusinessObject = Me.DBEDeploymentData
        Me.cboFields.BusinessObjectEvaluated = True
        Me.cboFields.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFields.DropDownWidth = 250
        Me.cboFields.Enabled = False
        Me.cboFields.FormattingEnabled = True
        Me.cboFields.InitializationPriority = 26
        Me.cboFields.Location = New System.Drawing.Point(112, 61)
        Me.cboFields.Name = "cboFields"
        Me.cboFields.ParentContainer = Me
        ListPopulationSettings2.BusinessObjectType = "VelmeNex.ZennoRia.Business.DBEFieldsBO"
        ListPopulationSettings2.DisplayFieldNames.AddRange(New String() {"fld_name"})
        ListPopulationSettings2.DropDownFormatString = ""
        ListPopulationSettings2.FormatString = "{0}"
        ListPopulationSettings2.MethodToExecute = "FillByParentPrimaryKey;System.Int32"
        ListPopulationSettings2.ValueMember = "fld_pk"
        Me.cboFields.PopulationDataSourceSettings = ListPopulationSettings2
        Me.cboFields.PopulationType = VelmeNex.ZennoRia.UI.ListPopulationType.BusinessObjectUsingMethod
        Me.cboFields.Size = New System.Drawing.Size(124, 21)
        Me.cboFields.TabIndex = 3
        Me.cboFields.TopMostItem.TopMostDescription = "<None>"
        Me.cboFields.TopMostItem.TopMostValue = "0"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 65)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(93, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "If Exists Field:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox1
        '
        Me.GroupBox1.FillBody = False
        Me.GroupBox1.Location = New System.Drawing.Point(11, 50)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.ParentContainer = Me
        Me.GroupBox1.Size = New System.Drawing.Size(225, 7)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Blend
        Me.GroupBox1.Title = ""
        Me.GroupBox1.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.Line
        Me.GroupBox1.TransparentBackground = False
        '
        'cboMergeType
        '
        Me.cboMergeType.BindingField = "dd_mergetype"
        Me.cboMergeType.BusinessObject = Me.DBEDeploymentData
        Me.cboMergeType.BusinessObjectEvaluated = True
        Me.cboMergeType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMergeType.DropDownWidth = 250
        Me.cboMergeType.FormattingEnabled = True
        Me.cboMergeType.Location = New System.Drawing.Point(11, 22)
        Me.cboMergeType.Name = "cboMergeType"
        Me.cboMergeType.ParentContainer = Me
        Me.cboMergeType.PopulationEnumName = "VelmeNex.ZennoRia.DBEngine.SQL.DBEDeploymentMergeType"
        Me.cboMergeType.PopulationType = VelmeNex.ZennoRia.UI.ListPopulationType.Enumeration
        Me.cboMergeType.Size = New System.Drawing.Size(225, 21)
        Me.cboMergeType.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lvData)
        Me.GroupBox2.FillBody = False
        Me.GroupBox2.Location = New System.Drawing.Point(5, 238)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.ParentContainer = Me
        Me.GroupBox2.Size = New System.Drawing.Size(528, 185)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Blend
        Me.GroupBox2.Title = "Table Import Hierarchy"
        Me.GroupBox2.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.StandardHeader
        Me.GroupBox2.TransparentBackground = False
        '
        'lvData
        '
        Me.lvData.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colIcon, Me.colTablename, Me.ColumnHeader1})
        Me.lvData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvData.FullRowSelect = True
        Me.lvData.Location = New System.Drawing.Point(2, 16)
        Me.lvData.MultiSelect = False
        Me.lvData.Name = "lvData"
        Me.lvData.Size = New System.Drawing.Size(524, 167)
        Me.lvData.SmallImageList = Me.imgList
        Me.lvData.TabIndex = 0
        Me.lvData.UseCompatibleStateImageBehavior = False
        Me.lvData.View = System.Windows.Forms.View.Details
        '
        'colIcon
        '
        Me.colIcon.Name = "colIcon"
        Me.colIcon.Text = ""
        Me.colIcon.Width = 24
        '
        'colTablename
        '
        Me.colTablename.Name = "colTablename"
        Me.colTablename.Text = "Table Name"
        Me.colTablename.Width = 175
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Name = "ColumnHeader1"
        Me.ColumnHeader1.Text = "Relationship"
        Me.ColumnHeader1.Width = 290
        '
        'imgList
        '
        Me.imgList.ImageStream = CType(resources.GetObject("imgList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgList.TransparentColor = System.Drawing.Color.Transparent
        Me.imgList.Images.SetKeyName(0, "table_sql_create.ico")
        Me.imgList.Images.SetKeyName(1, "table_sql.ico")
        '
        'M4GroupBox3
        '
        Me.M4GroupBox3.Controls.Add(Me.cboLevels)
        Me.M4GroupBox3.Controls.Add(Me.Label3)
        Me.M4GroupBox3.Controls.Add(Me.cboTables)
        Me.M4GroupBox3.Controls.Add(Me.cboDatabases)
        Me.M4GroupBox3.Controls.Add(Me.Label2)
        Me.M4GroupBox3.Controls.Add(Me.Label1)
        Me.M4GroupBox3.FillBody = False
        Me.M4GroupBox3.Location = New System.Drawing.Point(5, 2)
        Me.M4GroupBox3.Name = "M4GroupBox3"
        Me.M4GroupBox3.ParentContainer = Me
        Me.M4GroupBox3.Size = New System.Drawing.Size(248, 102)
        Me.M4GroupBox3.TabIndex = 0
        Me.M4GroupBox3.TabStop = False
        Me.M4GroupBox3.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Blend
        Me.M4GroupBox3.Title = "Basic"
        Me.M4GroupBox3.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.StandardHeader
        Me.M4GroupBox3.TransparentBackground = False
        '
        'cboLevels
        '
        Me.cboLevels.BindingField = "dd_childlevels"
        Me.cboLevels.BusinessObject = Me.DBEDeploymentData
        Me.cboLevels.BusinessObjectEvaluated = True
        Me.cboLevels.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLevels.DropDownWidth = 250
        Me.cboLevels.FormattingEnabled = True
        Me.cboLevels.Location = New System.Drawing.Point(115, 73)
        Me.cboLevels.Name = "cboLevels"
        Me.cboLevels.ParentContainer = Me
        Me.cboLevels.PopulationEnumName = "VelmeNex.ZennoRia.DBEngine.SQL.DBEDeploymentChildrenLevels"
        Me.cboLevels.PopulationType = VelmeNex.ZennoRia.UI.ListPopulationType.Enumeration
        Me.cboLevels.Size = New System.Drawing.Size(121, 21)
        Me.cboLevels.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(30, 76)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(82, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Children Levels:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboTables
        '
        Me.cboTables.BindingField = "dd_table"
        Me.cboTables.BusinessObject = Me.DBEDeploymentData
        Me.cboTables.BusinessObjectEvaluated = True
        Me.cboTables.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTables.DropDownWidth = 250
        Me.cboTables.FormattingEnabled = True
        Me.cboTables.Location = New System.Drawing.Point(115, 46)
        Me.cboTables.Name = "cboTables"
        Me.cboTables.ParentContainer = Me
        ListPopulationSettings3.BusinessObjectType = "VelmeNex.ZennoRia.Business.DBETablesBO"
        ListPopulationSettings3.DisplayFieldNames.AddRange(New String() {"tbl_name"})
        ListPopulationSettings3.DropDownFormatString = ""
        ListPopulationSettings3.FormatString = "{0}"
        ListPopulationSettings3.MethodToExecute = "GetAll;System.Int32"
        ListPopulationSettings3.ValueMember = "tbl_pk"
        Me.cboTables.PopulationDataSourceSettings = ListPopulationSettings3
        Me.cboTables.PopulationType = VelmeNex.ZennoRia.UI.ListPopulationType.BusinessObjectUsingMethod
        Me.cboTables.Size = New System.Drawing.Size(121, 21)
        Me.cboTables.TabIndex = 3
        '
        'cboDatabases
        '
        Me.cboDatabases.BindingField = "dd_database"
        Me.cboDatabases.BusinessObject = Me.DBEDeploymentData
        Me.cboDatabases.BusinessObjectEvaluated = True
        Me.cboDatabases.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDatabases.DropDownWidth = 250
        Me.cboDatabases.FormattingEnabled = True
        Me.cboDatabases.Location = New System.Drawing.Point(115, 19)
        Me.cboDatabases.Name = "cboDatabases"
        Me.cboDatabases.ParentContainer = Me
        ListPopulationSettings4.BusinessObjectType = "VelmeNex.ZennoRia.Business.DBEDatabasesBO"
        ListPopulationSettings4.DisplayFieldNames.AddRange(New String() {"db_name"})
        ListPopulationSettings4.DropDownFormatString = ""
        ListPopulationSettings4.FormatString = "{0}"
        ListPopulationSettings4.MethodToExecute = "GetAll;System.Int32"
        ListPopulationSettings4.ValueMember = "db_pk"
        Me.cboDatabases.PopulationDataSourceSettings = ListPopulationSettings4
        Me.cboDatabases.PopulationType = VelmeNex.ZennoRia.UI.ListPopulationType.BusinessObjectUsingMethod
        Me.cboDatabases.Size = New System.Drawing.Size(121, 21)
        Me.cboDatabases.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(19, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(93, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Destination Table:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(0, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(112, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Destination Database:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grpSELECT
        '
        Me.grpSELECT.Controls.Add(Me.txtSelect)
        Me.grpSELECT.FillBody = False
        Me.grpSELECT.Location = New System.Drawing.Point(264, 2)
        Me.grpSELECT.Name = "grpSELECT"
        Me.grpSELECT.ParentContainer = Me
        Me.grpSELECT.Size = New System.Drawing.Size(268, 230)
        Me.grpSELECT.TabIndex = 3
        Me.grpSELECT.TabStop = False
        Me.grpSELECT.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Blend
        Me.grpSELECT.Title = "SELECT * FROM [TABLE] WHERE"
        Me.grpSELECT.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.StandardHeader
        Me.grpSELECT.TransparentBackground = False
        '
        'txtSelect
        '
        Me.txtSelect.BindingEditable = True
        Me.txtSelect.BindingField = "dd_selectioncriteria"
        Me.txtSelect.BusinessObject = Me.DBEDeploymentData
        Me.txtSelect.BusinessObjectEvaluated = True
        Me.txtSelect.Location = New System.Drawing.Point(11, 19)
        Me.txtSelect.Multiline = True
        Me.txtSelect.Name = "txtSelect"
        Me.txtSelect.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSelect.Size = New System.Drawing.Size(246, 200)
        Me.txtSelect.TabIndex = 0
        '
        'brwXML
        '
        Me.brwXML.DefaultExt = "xml"
        Me.brwXML.Filter = "XML Files|*.xml"
        Me.brwXML.Title = "Select an XML file to package"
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
        'DBEDatabases
        '
        Me.DBEDatabases.ParentContainer = Me
        Me.DBEDatabases.SynchronizingObject = Me
        Me.DBEDatabases.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.None
        '
        'DBETables
        '
        Me.DBETables.ParentContainer = Me
        Me.DBETables.SynchronizingObject = Me
        Me.DBETables.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.None
        '
        'ThemedPanel1
        '
        Me.ThemedPanel1.Controls.Add(Me.M4TabControl1)
        Me.ThemedPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ThemedPanel1.Location = New System.Drawing.Point(0, 0)
        Me.ThemedPanel1.Name = "ThemedPanel1"
        Me.ThemedPanel1.RenderAsSolidBackground = True
        Me.ThemedPanel1.Size = New System.Drawing.Size(563, 566)
        Me.ThemedPanel1.TabIndex = 5
        '
        'DeploymentPackageProperties
        '
        Me.ClientSize = New System.Drawing.Size(563, 566)
        Me.ControlBox = False
        Me.Controls.Add(Me.M4ButtonSave1)
        Me.Controls.Add(Me.M4ButtonCancel1)
        Me.Controls.Add(Me.GradientFormHeader1)
        Me.Controls.Add(Me.ThemedPanel1)
        Me.Name = "DeploymentPackageProperties"
        Me.PrimaryBusinessObject = Me.DBEDeploymentData
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = Global.Microsoft.VisualBasic.ChrW(160)
        CType(Me.M4GroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.M4GroupBox1.ResumeLayout(False)
        Me.M4GroupBox1.PerformLayout()
        Me.M4TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.ThemedPanel2.ResumeLayout(False)
        CType(Me.grpSQL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSQL.ResumeLayout(False)
        Me.grpSQL.PerformLayout()
        Me.pnlSQLLogin.ResumeLayout(False)
        Me.pnlSQLLogin.PerformLayout()
        CType(Me.M4GroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.M4GroupBox2.ResumeLayout(False)
        Me.M4GroupBox2.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.ThemedPanel3.ResumeLayout(False)
        CType(Me.ThemedGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ThemedGroupBox1.ResumeLayout(False)
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.M4GroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.M4GroupBox3.ResumeLayout(False)
        Me.M4GroupBox3.PerformLayout()
        CType(Me.grpSELECT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSELECT.ResumeLayout(False)
        Me.grpSELECT.PerformLayout()
        Me.ThemedPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GradientFormHeader1 As VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader
    Friend WithEvents M4GroupBox1 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents txtName As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents M4Label2 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents M4Label1 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents M4ButtonCancel1 As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents M4ButtonSave1 As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents txtDesc As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents cboImportType As VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
    Friend WithEvents M4Label3 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents M4TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents M4GroupBox2 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents txtServerorFileName As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents lblServer As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents cmdServerOrFileName As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents lblFileName As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents chkWindowsAuth As VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
    Friend WithEvents grpSQL As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents txtUsername As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents M4Label4 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents txtPassword As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents M4Label5 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents pnlSQLLogin As System.Windows.Forms.Panel
    Friend WithEvents brwXML As System.Windows.Forms.OpenFileDialog
    Friend WithEvents MyWaitWindow As VelmeNex.ZennoRia.Messaging.WaitWindow
    Friend WithEvents lvData As System.Windows.Forms.ListView
    Friend WithEvents colTablename As System.Windows.Forms.ColumnHeader
    Friend WithEvents colIcon As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents M4GroupBox3 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboTables As VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
    Friend WithEvents cboDatabases As VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
    Friend WithEvents cboLevels As VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents grpSELECT As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents txtSelect As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents cboMergeType As VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents GroupBox2 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents imgList As System.Windows.Forms.ImageList
    Friend WithEvents DBEDeploymentData As VelmeNex.ZennoRia.Business.DBEDeploymentDataBO
    Friend WithEvents DBEDatabases As VelmeNex.ZennoRia.Business.DBEDatabasesBO
    Friend WithEvents DBETables As VelmeNex.ZennoRia.Business.DBETablesBO
    Friend WithEvents Label5 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents cboSourceDatabase As VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
    Friend WithEvents ThemedPanel1 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel
    Friend WithEvents ThemedPanel2 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel
    Friend WithEvents ThemedPanel3 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel
    Friend WithEvents ThemedGroupBox1 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents cboFields As VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
