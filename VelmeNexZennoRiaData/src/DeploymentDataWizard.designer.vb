<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DeploymentDataWizard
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DeploymentDataWizard))
        Dim ProgressIndicatorItem1 As VelmeNex.ZennoRia.UI.Windows.Forms.ProgressIndicatorItem = New VelmeNex.ZennoRia.UI.Windows.Forms.ProgressIndicatorItem()
        Dim ProgressIndicatorItem2 As VelmeNex.ZennoRia.UI.Windows.Forms.ProgressIndicatorItem = New VelmeNex.ZennoRia.UI.Windows.Forms.ProgressIndicatorItem()
        Dim ProgressIndicatorItem3 As VelmeNex.ZennoRia.UI.Windows.Forms.ProgressIndicatorItem = New VelmeNex.ZennoRia.UI.Windows.Forms.ProgressIndicatorItem()
        Dim ProgressIndicatorItem4 As VelmeNex.ZennoRia.UI.Windows.Forms.ProgressIndicatorItem = New VelmeNex.ZennoRia.UI.Windows.Forms.ProgressIndicatorItem()
        Dim ProgressIndicatorItem5 As VelmeNex.ZennoRia.UI.Windows.Forms.ProgressIndicatorItem = New VelmeNex.ZennoRia.UI.Windows.Forms.ProgressIndicatorItem()
        Dim ProgressIndicatorItem6 As VelmeNex.ZennoRia.UI.Windows.Forms.ProgressIndicatorItem = New VelmeNex.ZennoRia.UI.Windows.Forms.ProgressIndicatorItem()
        Dim ProgressIndicatorItem7 As VelmeNex.ZennoRia.UI.Windows.Forms.ProgressIndicatorItem = New VelmeNex.ZennoRia.UI.Windows.Forms.ProgressIndicatorItem()
        Dim listPopulationSettings1 As VelmeNex.ZennoRia.UI.ListPopulationSettings = New VelmeNex.ZennoRia.UI.ListPopulationSettings()
        Dim listPopulationSettings2 As VelmeNex.ZennoRia.UI.ListPopulationSettings = New VelmeNex.ZennoRia.UI.ListPopulationSettings()
        Me.WizardControl1 = New VelmeNex.ZennoRia.UI.Windows.Forms.WizardControl()
        Me.PageComplete = New VelmeNex.ZennoRia.UI.Windows.Forms.WizardPage()
        Me.ThemedGroupBox6 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
        Me.Label11 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.Label10 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.PageType = New VelmeNex.ZennoRia.UI.Windows.Forms.WizardPage()
        Me.ProgressIndicator1 = New VelmeNex.ZennoRia.UI.Windows.Forms.ProgressIndicator()
        Me.ThemedGroupBox1 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
        Me.opgDataType = New VelmeNex.ZennoRia.UI.Windows.Forms.RadioButtonGroup()
        Me.rbMessaging = New VelmeNex.ZennoRia.UI.Windows.Forms.RadioButton()
        Me.rbSecurity = New VelmeNex.ZennoRia.UI.Windows.Forms.RadioButton()
        Me.Label3 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.WizardPage1 = New VelmeNex.ZennoRia.UI.Windows.Forms.WizardPage()
        Me.Label2 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.Label1 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.PageDestinationDatabase = New VelmeNex.ZennoRia.UI.Windows.Forms.WizardPage()
        Me.ThemedGroupBox5 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
        Me.cboDestinationDB = New VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox()
        Me.Label7 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.Label9 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.PageSourceConnection = New VelmeNex.ZennoRia.UI.Windows.Forms.WizardPage()
        Me.ThemedGroupBox4 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
        Me.pnlSQLLogin = New System.Windows.Forms.Panel()
        Me.txtPassword = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox()
        Me.M4Label5 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.txtUsername = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox()
        Me.M4Label4 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.chkWindowsAuth = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox()
        Me.ThemedGroupBox3 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
        Me.cboSourceDatabase = New VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox()
        Me.Label6 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.cmdServerOrFileName = New VelmeNex.ZennoRia.UI.Windows.Forms.Button()
        Me.txtServerorFileName = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox()
        Me.lblServer = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.Label5 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.PageCreatePackages = New VelmeNex.ZennoRia.UI.Windows.Forms.WizardPage()
        Me.grpComplete = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
        Me.lblMsg = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.Label8 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.PageProjectSelection = New VelmeNex.ZennoRia.UI.Windows.Forms.WizardPage()
        Me.ThemedGroupBox2 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
        Me.lstProjects = New VelmeNex.ZennoRia.UI.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.imgIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.Label4 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.DbeDeploymentData = New VelmeNex.ZennoRia.Business.DBEDeploymentDataBO(Me.components)
        Me.tmProcess = New System.Windows.Forms.Timer(Me.components)
        Me.DbeTables = New VelmeNex.ZennoRia.Business.DBETablesBO(Me.components)
        Me.DbeDatabases = New VelmeNex.ZennoRia.Business.DBEDatabasesBO(Me.components)
        CType(Me.WizardControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl1.SuspendLayout()
        CType(Me.PageComplete, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PageComplete.SuspendLayout()
        CType(Me.ThemedGroupBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ThemedGroupBox6.SuspendLayout()
        CType(Me.PageType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PageType.SuspendLayout()
        CType(Me.ThemedGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ThemedGroupBox1.SuspendLayout()
        Me.opgDataType.SuspendLayout()
        CType(Me.WizardPage1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardPage1.SuspendLayout()
        CType(Me.PageDestinationDatabase, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PageDestinationDatabase.SuspendLayout()
        CType(Me.ThemedGroupBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ThemedGroupBox5.SuspendLayout()
        CType(Me.PageSourceConnection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PageSourceConnection.SuspendLayout()
        CType(Me.ThemedGroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ThemedGroupBox4.SuspendLayout()
        Me.pnlSQLLogin.SuspendLayout()
        CType(Me.ThemedGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ThemedGroupBox3.SuspendLayout()
        CType(Me.PageCreatePackages, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PageCreatePackages.SuspendLayout()
        CType(Me.grpComplete, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpComplete.SuspendLayout()
        CType(Me.PageProjectSelection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PageProjectSelection.SuspendLayout()
        CType(Me.ThemedGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ThemedGroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'WizardControl1
        '
        Me.WizardControl1.Controls.Add(Me.PageComplete)
        Me.WizardControl1.Controls.Add(Me.PageCreatePackages)
        Me.WizardControl1.Controls.Add(Me.PageProjectSelection)
        Me.WizardControl1.Controls.Add(Me.PageDestinationDatabase)
        Me.WizardControl1.Controls.Add(Me.PageSourceConnection)
        Me.WizardControl1.Controls.Add(Me.PageType)
        Me.WizardControl1.Controls.Add(Me.WizardPage1)
        Me.WizardControl1.DefaultHeaderImage = CType(resources.GetObject("WizardControl1.DefaultHeaderImage"), System.Drawing.Image)
        Me.WizardControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl1.FooterGradientBegin = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(118, Byte), Integer))
        Me.WizardControl1.FooterGradientEnd = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(118, Byte), Integer))
        Me.WizardControl1.HeaderDetailFont = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.WizardControl1.HeaderTitleFont = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Me.WizardControl1.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl1.Name = "WizardControl1"
        Me.WizardControl1.PageCollection.AddRange(New VelmeNex.ZennoRia.UI.Windows.Forms.WizardPage() {Me.WizardPage1, Me.PageType, Me.PageSourceConnection, Me.PageDestinationDatabase, Me.PageProjectSelection, Me.PageCreatePackages, Me.PageComplete})
        Me.WizardControl1.ParentContainer = Me
        Me.WizardControl1.ProgressIndicatorInstance = Me.ProgressIndicator1
        Me.WizardControl1.ProgressIndicatorLeft = 5
        Me.WizardControl1.ProgressIndicatorTop = 5
        Me.WizardControl1.SeparatorGradientBegin = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(222, Byte), Integer))
        Me.WizardControl1.SeparatorGradientEnd = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(136, Byte), Integer))
        Me.WizardControl1.ShowHelpButton = False
        Me.WizardControl1.ShowPageNumbersInDesigner = True
        Me.WizardControl1.Size = New System.Drawing.Size(634, 448)
        Me.WizardControl1.TabIndex = 0
        '
        'PageComplete
        '
        Me.PageComplete.Controls.Add(Me.ThemedGroupBox6)
        Me.PageComplete.Controls.Add(Me.Label10)
        Me.PageComplete.DisplayStyle = VelmeNex.ZennoRia.UI.WizardPageDisplayStyle.Color
        Me.PageComplete.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PageComplete.GradientBegin = System.Drawing.SystemColors.InactiveCaption
        Me.PageComplete.GradientEnd = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(164, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.PageComplete.Location = New System.Drawing.Point(0, 0)
        Me.PageComplete.Name = "PageComplete"
        Me.PageComplete.PageDescription = "CompletionPage"
        Me.PageComplete.PageType = VelmeNex.ZennoRia.UI.WizardPageType.Standard
        Me.PageComplete.ParentContainer = Me
        Me.PageComplete.ProgressIndicatorItemKey = "Complete"
        Me.PageComplete.PropertyToLocalize = "HeaderTitle"
        Me.PageComplete.RenderAsSolidBackground = True
        Me.PageComplete.SeparatorGradientBegin = System.Drawing.SystemColors.InactiveCaption
        Me.PageComplete.SeparatorGradientEnd = System.Drawing.SystemColors.MenuHighlight
        Me.PageComplete.Size = New System.Drawing.Size(634, 403)
        Me.PageComplete.TabIndex = 0
        Me.PageComplete.WatermarkAlignment = System.Drawing.ContentAlignment.TopRight
        Me.PageComplete.WatermarkImage = CType(resources.GetObject("PageComplete.WatermarkImage"), System.Drawing.Image)
        Me.PageComplete.WelcomePageImage = CType(resources.GetObject("PageComplete.WelcomePageImage"), System.Drawing.Image)
        '
        'ThemedGroupBox6
        '
        Me.ThemedGroupBox6.Controls.Add(Me.Label11)
        Me.ThemedGroupBox6.FillBody = False
        Me.ThemedGroupBox6.Location = New System.Drawing.Point(174, 84)
        Me.ThemedGroupBox6.Name = "ThemedGroupBox6"
        Me.ThemedGroupBox6.ParentContainer = Me
        Me.ThemedGroupBox6.Size = New System.Drawing.Size(448, 70)
        Me.ThemedGroupBox6.TabIndex = 6
        Me.ThemedGroupBox6.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Inherit
        Me.ThemedGroupBox6.Title = "Completed..."
        Me.ThemedGroupBox6.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.Regular
        Me.ThemedGroupBox6.TransparentBackground = False
        '
        'Label11
        '
        Me.Label11.IgnoreManageReadOnlyState = True
        Me.Label11.Location = New System.Drawing.Point(5, 32)
        Me.Label11.Name = "Label11"
        Me.Label11.ParentContainer = Me
        Me.Label11.Size = New System.Drawing.Size(438, 23)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "The packages have been successfully created."
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.IgnoreManageReadOnlyState = True
        Me.Label10.Location = New System.Drawing.Point(168, 24)
        Me.Label10.Name = "Label10"
        Me.Label10.ParentContainer = Me
        Me.Label10.Size = New System.Drawing.Size(350, 32)
        Me.Label10.TabIndex = 5
        Me.Label10.Text = "Successfully Completed"
        '
        'PageType
        '
        Me.PageType.Controls.Add(Me.ProgressIndicator1)
        Me.PageType.Controls.Add(Me.ThemedGroupBox1)
        Me.PageType.Controls.Add(Me.Label3)
        Me.PageType.DisplayStyle = VelmeNex.ZennoRia.UI.WizardPageDisplayStyle.Color
        Me.PageType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PageType.GradientBegin = System.Drawing.SystemColors.InactiveCaption
        Me.PageType.GradientEnd = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(164, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.PageType.Location = New System.Drawing.Point(0, 0)
        Me.PageType.Name = "PageType"
        Me.PageType.PageDescription = "Data Type Selection"
        Me.PageType.PageType = VelmeNex.ZennoRia.UI.WizardPageType.Standard
        Me.PageType.ParentContainer = Me
        Me.PageType.ProgressIndicatorItemKey = "SelectDataType"
        Me.PageType.PropertyToLocalize = "HeaderTitle"
        Me.PageType.RenderAsSolidBackground = True
        Me.PageType.SeparatorGradientBegin = System.Drawing.SystemColors.InactiveCaption
        Me.PageType.SeparatorGradientEnd = System.Drawing.SystemColors.MenuHighlight
        Me.PageType.Size = New System.Drawing.Size(634, 403)
        Me.PageType.TabIndex = 0
        Me.PageType.WatermarkAlignment = System.Drawing.ContentAlignment.TopRight
        Me.PageType.WatermarkImage = CType(resources.GetObject("PageType.WatermarkImage"), System.Drawing.Image)
        Me.PageType.WelcomePageImage = CType(resources.GetObject("PageType.WelcomePageImage"), System.Drawing.Image)
        '
        'ProgressIndicator1
        '
        Me.ProgressIndicator1.BackgroundStyle = VelmeNex.ZennoRia.UI.ProgressIndicatorBackgroundStyle.Bitmap
        Me.ProgressIndicator1.DescriptionHeight = 125
        ProgressIndicatorItem1.Description = Nothing
        ProgressIndicatorItem1.ItemType = VelmeNex.ZennoRia.UI.ProgressIndicatorItemType.ProgressIndicator
        ProgressIndicatorItem1.Key = "ProgressIndicatorItem1"
        ProgressIndicatorItem1.Title = "Current Progress"
        ProgressIndicatorItem2.Description = "Choose which type of Deployment Data record to create."
        ProgressIndicatorItem2.Key = "SelectDataType"
        ProgressIndicatorItem2.Title = "Select Data Type"
        ProgressIndicatorItem3.Description = "Provide the connection information to the source server and database that house" & _
        "s the actual data that will be retrieved when gathered."
        ProgressIndicatorItem3.Key = "SourceConnection"
        ProgressIndicatorItem3.Title = "Source Connection"
        ProgressIndicatorItem4.Description = "Choose the destination database where the tables will reside for the chosen depl" & _
        "oyment type."
        ProgressIndicatorItem4.Key = "DestinationDatabase"
        ProgressIndicatorItem4.Title = "Destination Database"
        ProgressIndicatorItem5.Description = "Choose the project(s) that should be included when the Deployment Data is built." & _
        ""
        ProgressIndicatorItem5.Key = "ProjectSelection"
        ProgressIndicatorItem5.Title = "Project Selection"
        ProgressIndicatorItem6.Description = "The Deployment Data Records are being created.  View the right panel for more inf" & _
        "ormation."
        ProgressIndicatorItem6.Key = "CreatingRecords"
        ProgressIndicatorItem6.Title = "Creating Packages"
        ProgressIndicatorItem7.Description = "View the right panel for more information regarding the creation of the Deploymen" & _
        "t Data records."
        ProgressIndicatorItem7.Key = "Complete"
        ProgressIndicatorItem7.Title = "Complete"
        Me.ProgressIndicator1.ItemCollection.AddRange(New VelmeNex.ZennoRia.UI.Windows.Forms.ProgressIndicatorItem() {ProgressIndicatorItem1, ProgressIndicatorItem2, ProgressIndicatorItem3, ProgressIndicatorItem4, ProgressIndicatorItem5, ProgressIndicatorItem6, ProgressIndicatorItem7})
        Me.ProgressIndicator1.Location = New System.Drawing.Point(5, 5)
        Me.ProgressIndicator1.Name = "ProgressIndicator1"
        Me.ProgressIndicator1.ShowBorder = False
        Me.ProgressIndicator1.Size = New System.Drawing.Size(150, 393)
        Me.ProgressIndicator1.TabIndex = 3
        '
        'ThemedGroupBox1
        '
        Me.ThemedGroupBox1.Controls.Add(Me.opgDataType)
        Me.ThemedGroupBox1.FillBody = False
        Me.ThemedGroupBox1.Location = New System.Drawing.Point(174, 84)
        Me.ThemedGroupBox1.Name = "ThemedGroupBox1"
        Me.ThemedGroupBox1.ParentContainer = Me
        Me.ThemedGroupBox1.Size = New System.Drawing.Size(448, 87)
        Me.ThemedGroupBox1.TabIndex = 2
        Me.ThemedGroupBox1.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Inherit
        Me.ThemedGroupBox1.Title = "Choose Deployment Data Type"
        Me.ThemedGroupBox1.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.Regular
        Me.ThemedGroupBox1.TitleXOffset = 5
        Me.ThemedGroupBox1.TransparentBackground = False
        '
        'opgDataType
        '
        Me.opgDataType.BusinessObjectEvaluated = True
        Me.opgDataType.Controls.Add(Me.rbMessaging)
        Me.opgDataType.Controls.Add(Me.rbSecurity)
        Me.opgDataType.Location = New System.Drawing.Point(9, 28)
        Me.opgDataType.Name = "opgDataType"
        Me.opgDataType.Size = New System.Drawing.Size(200, 46)
        Me.opgDataType.TabIndex = 0
        Me.opgDataType.Value = 1
        '
        'rbMessaging
        '
        Me.rbMessaging.AutoSize = True
        Me.rbMessaging.Checked = True
        Me.rbMessaging.Location = New System.Drawing.Point(0, 0)
        Me.rbMessaging.MyValue = 1
        Me.rbMessaging.MyValueInitialized = True
        Me.rbMessaging.Name = "rbMessaging"
        Me.rbMessaging.ParentContainer = Me
        Me.rbMessaging.Size = New System.Drawing.Size(182, 17)
        Me.rbMessaging.TabIndex = 0
        Me.rbMessaging.TabStop = True
        Me.rbMessaging.Text = "Messaging and Localization Data"
        '
        'rbSecurity
        '
        Me.rbSecurity.AutoSize = True
        Me.rbSecurity.Location = New System.Drawing.Point(0, 24)
        Me.rbSecurity.MyValue = 2
        Me.rbSecurity.MyValueInitialized = True
        Me.rbSecurity.Name = "rbSecurity"
        Me.rbSecurity.ParentContainer = Me
        Me.rbSecurity.Size = New System.Drawing.Size(147, 17)
        Me.rbSecurity.TabIndex = 1
        Me.rbSecurity.Text = "Role Based Security Data"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.IgnoreManageReadOnlyState = True
        Me.Label3.Location = New System.Drawing.Point(168, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.ParentContainer = Me
        Me.Label3.Size = New System.Drawing.Size(318, 34)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Deployment Data Type"
        '
        'WizardPage1
        '
        Me.WizardPage1.AllowProgressIndicator = False
        Me.WizardPage1.Controls.Add(Me.Label2)
        Me.WizardPage1.Controls.Add(Me.Label1)
        Me.WizardPage1.DisplayStyle = VelmeNex.ZennoRia.UI.WizardPageDisplayStyle.Color
        Me.WizardPage1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardPage1.GradientBegin = System.Drawing.SystemColors.ControlLightLight
        Me.WizardPage1.GradientEnd = System.Drawing.SystemColors.InactiveCaptionText
        Me.WizardPage1.Location = New System.Drawing.Point(0, 0)
        Me.WizardPage1.Name = "WizardPage1"
        Me.WizardPage1.PageDescription = "Welcome"
        Me.WizardPage1.PageType = VelmeNex.ZennoRia.UI.WizardPageType.Welcome
        Me.WizardPage1.ParentContainer = Me
        Me.WizardPage1.PropertyToLocalize = "HeaderTitle"
        Me.WizardPage1.SeparatorGradientBegin = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(177, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.WizardPage1.SeparatorGradientEnd = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(53, Byte), Integer), CType(CType(145, Byte), Integer))
        Me.WizardPage1.Size = New System.Drawing.Size(634, 403)
        Me.WizardPage1.TabIndex = 0
        Me.WizardPage1.WatermarkImage = CType(resources.GetObject("WizardPage1.WatermarkImage"), System.Drawing.Image)
        Me.WizardPage1.WelcomePageImage = CType(resources.GetObject("WizardPage1.WelcomePageImage"), System.Drawing.Image)
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.IgnoreManageReadOnlyState = True
        Me.Label2.Location = New System.Drawing.Point(174, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.ParentContainer = Me
        Me.Label2.Size = New System.Drawing.Size(451, 114)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = resources.GetString("Label2.Text")
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.IgnoreManageReadOnlyState = True
        Me.Label1.Location = New System.Drawing.Point(170, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.ParentContainer = Me
        Me.Label1.Size = New System.Drawing.Size(454, 31)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Data Deployment Package Wizard"
        '
        'PageDestinationDatabase
        '
        Me.PageDestinationDatabase.Controls.Add(Me.ThemedGroupBox5)
        Me.PageDestinationDatabase.Controls.Add(Me.Label9)
        Me.PageDestinationDatabase.DisplayStyle = VelmeNex.ZennoRia.UI.WizardPageDisplayStyle.Color
        Me.PageDestinationDatabase.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PageDestinationDatabase.GradientBegin = System.Drawing.SystemColors.InactiveCaption
        Me.PageDestinationDatabase.GradientEnd = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(164, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.PageDestinationDatabase.Location = New System.Drawing.Point(0, 0)
        Me.PageDestinationDatabase.Name = "PageDestinationDatabase"
        Me.PageDestinationDatabase.PageDescription = "Destination Database"
        Me.PageDestinationDatabase.PageType = VelmeNex.ZennoRia.UI.WizardPageType.Standard
        Me.PageDestinationDatabase.ParentContainer = Me
        Me.PageDestinationDatabase.ProgressIndicatorItemKey = "DestinationDatabase"
        Me.PageDestinationDatabase.PropertyToLocalize = "HeaderTitle"
        Me.PageDestinationDatabase.RenderAsSolidBackground = True
        Me.PageDestinationDatabase.SeparatorGradientBegin = System.Drawing.SystemColors.InactiveCaption
        Me.PageDestinationDatabase.SeparatorGradientEnd = System.Drawing.SystemColors.MenuHighlight
        Me.PageDestinationDatabase.Size = New System.Drawing.Size(634, 403)
        Me.PageDestinationDatabase.TabIndex = 0
        Me.PageDestinationDatabase.WatermarkAlignment = System.Drawing.ContentAlignment.TopRight
        Me.PageDestinationDatabase.WatermarkImage = CType(resources.GetObject("PageDestinationDatabase.WatermarkImage"), System.Drawing.Image)
        Me.PageDestinationDatabase.WelcomePageImage = CType(resources.GetObject("PageDestinationDatabase.WelcomePageImage"), System.Drawing.Image)
        '
        'ThemedGroupBox5
        '
        Me.ThemedGroupBox5.Controls.Add(Me.cboDestinationDB)
        Me.ThemedGroupBox5.Controls.Add(Me.Label7)
        Me.ThemedGroupBox5.FillBody = False
        Me.ThemedGroupBox5.Location = New System.Drawing.Point(174, 84)
        Me.ThemedGroupBox5.Name = "ThemedGroupBox5"
        Me.ThemedGroupBox5.ParentContainer = Me
        Me.ThemedGroupBox5.Size = New System.Drawing.Size(448, 67)
        Me.ThemedGroupBox5.TabIndex = 8
        Me.ThemedGroupBox5.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Inherit
        Me.ThemedGroupBox5.Title = "Select Destination Database"
        Me.ThemedGroupBox5.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.Regular
        Me.ThemedGroupBox5.TransparentBackground = False
        '
        'cboDestinationDB
        '
        Me.cboDestinationDB.BusinessObjectEvaluated = True
        Me.cboDestinationDB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDestinationDB.FormattingEnabled = True
        listPopulationSettings1.BusinessObjectType = "VelmeNex.ZennoRia.Business.DBEDatabasesBO"
        listPopulationSettings1.DisplayFieldNames.AddRange(New String() {"db_name"})
        listPopulationSettings1.DropDownFormatString = ""
        listPopulationSettings1.FormatString = "{0}"
        listPopulationSettings1.MethodToExecute = "GetAll;System.Int32"
        listPopulationSettings1.ValueMember = "db_pk"
        Me.cboDestinationDB.PopulationDataSourceSettings = listPopulationSettings1
        Me.cboDestinationDB.PopulationType = VelmeNex.ZennoRia.UI.ListPopulationType.BusinessObject
        Me.cboDestinationDB.Location = New System.Drawing.Point(74, 33)
        Me.cboDestinationDB.Name = "cboDestinationDB"
        Me.cboDestinationDB.ParentContainer = Me
        Me.cboDestinationDB.Size = New System.Drawing.Size(238, 21)
        Me.cboDestinationDB.TabIndex = 14
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.IgnoreManageReadOnlyState = True
        Me.Label7.Location = New System.Drawing.Point(6, 36)
        Me.Label7.Name = "Label7"
        Me.Label7.ParentContainer = Me
        Me.Label7.Size = New System.Drawing.Size(63, 15)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "Database:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.IgnoreManageReadOnlyState = True
        Me.Label9.Location = New System.Drawing.Point(168, 24)
        Me.Label9.Name = "Label9"
        Me.Label9.ParentContainer = Me
        Me.Label9.Size = New System.Drawing.Size(318, 27)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "Destination Database"
        '
        'PageSourceConnection
        '
        Me.PageSourceConnection.Controls.Add(Me.ThemedGroupBox4)
        Me.PageSourceConnection.Controls.Add(Me.ThemedGroupBox3)
        Me.PageSourceConnection.Controls.Add(Me.Label5)
        Me.PageSourceConnection.DisplayStyle = VelmeNex.ZennoRia.UI.WizardPageDisplayStyle.Color
        Me.PageSourceConnection.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PageSourceConnection.GradientBegin = System.Drawing.SystemColors.InactiveCaption
        Me.PageSourceConnection.GradientEnd = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(164, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.PageSourceConnection.Location = New System.Drawing.Point(0, 0)
        Me.PageSourceConnection.Name = "PageSourceConnection"
        Me.PageSourceConnection.PageDescription = "Source Selection"
        Me.PageSourceConnection.PageType = VelmeNex.ZennoRia.UI.WizardPageType.Standard
        Me.PageSourceConnection.ParentContainer = Me
        Me.PageSourceConnection.ProgressIndicatorItemKey = "SourceConnection"
        Me.PageSourceConnection.PropertyToLocalize = "HeaderTitle"
        Me.PageSourceConnection.RenderAsSolidBackground = True
        Me.PageSourceConnection.SeparatorGradientBegin = System.Drawing.SystemColors.InactiveCaption
        Me.PageSourceConnection.SeparatorGradientEnd = System.Drawing.SystemColors.MenuHighlight
        Me.PageSourceConnection.Size = New System.Drawing.Size(634, 403)
        Me.PageSourceConnection.TabIndex = 0
        Me.PageSourceConnection.WatermarkAlignment = System.Drawing.ContentAlignment.TopRight
        Me.PageSourceConnection.WatermarkImage = CType(resources.GetObject("PageSourceConnection.WatermarkImage"), System.Drawing.Image)
        Me.PageSourceConnection.WelcomePageImage = CType(resources.GetObject("PageSourceConnection.WelcomePageImage"), System.Drawing.Image)
        '
        'ThemedGroupBox4
        '
        Me.ThemedGroupBox4.Controls.Add(Me.pnlSQLLogin)
        Me.ThemedGroupBox4.Controls.Add(Me.chkWindowsAuth)
        Me.ThemedGroupBox4.FillBody = False
        Me.ThemedGroupBox4.Location = New System.Drawing.Point(174, 184)
        Me.ThemedGroupBox4.Name = "ThemedGroupBox4"
        Me.ThemedGroupBox4.ParentContainer = Me
        Me.ThemedGroupBox4.Size = New System.Drawing.Size(448, 125)
        Me.ThemedGroupBox4.TabIndex = 7
        Me.ThemedGroupBox4.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Inherit
        Me.ThemedGroupBox4.Title = "Source Login Information"
        Me.ThemedGroupBox4.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.Regular
        Me.ThemedGroupBox4.TransparentBackground = False
        '
        'pnlSQLLogin
        '
        Me.pnlSQLLogin.BackColor = System.Drawing.Color.Transparent
        Me.pnlSQLLogin.Controls.Add(Me.txtPassword)
        Me.pnlSQLLogin.Controls.Add(Me.M4Label5)
        Me.pnlSQLLogin.Controls.Add(Me.txtUsername)
        Me.pnlSQLLogin.Controls.Add(Me.M4Label4)
        Me.pnlSQLLogin.Enabled = False
        Me.pnlSQLLogin.Location = New System.Drawing.Point(1, 47)
        Me.pnlSQLLogin.Name = "pnlSQLLogin"
        Me.pnlSQLLogin.Size = New System.Drawing.Size(338, 62)
        Me.pnlSQLLogin.TabIndex = 11
        '
        'txtPassword
        '
        Me.txtPassword.BindingEditable = True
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
        Me.chkWindowsAuth.BusinessObjectEvaluated = True
        Me.chkWindowsAuth.Checked = True
        Me.chkWindowsAuth.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkWindowsAuth.Location = New System.Drawing.Point(75, 29)
        Me.chkWindowsAuth.Margin = New System.Windows.Forms.Padding(3, 3, 3, 1)
        Me.chkWindowsAuth.Name = "chkWindowsAuth"
        Me.chkWindowsAuth.ParentContainer = Me
        Me.chkWindowsAuth.Size = New System.Drawing.Size(163, 17)
        Me.chkWindowsAuth.TabIndex = 10
        Me.chkWindowsAuth.Text = "Use Windows Authentication"
        Me.chkWindowsAuth.UseVisualStyleBackColor = False
        '
        'ThemedGroupBox3
        '
        Me.ThemedGroupBox3.Controls.Add(Me.cboSourceDatabase)
        Me.ThemedGroupBox3.Controls.Add(Me.Label6)
        Me.ThemedGroupBox3.Controls.Add(Me.cmdServerOrFileName)
        Me.ThemedGroupBox3.Controls.Add(Me.txtServerorFileName)
        Me.ThemedGroupBox3.Controls.Add(Me.lblServer)
        Me.ThemedGroupBox3.FillBody = False
        Me.ThemedGroupBox3.Location = New System.Drawing.Point(174, 84)
        Me.ThemedGroupBox3.Name = "ThemedGroupBox3"
        Me.ThemedGroupBox3.ParentContainer = Me
        Me.ThemedGroupBox3.Size = New System.Drawing.Size(448, 94)
        Me.ThemedGroupBox3.TabIndex = 6
        Me.ThemedGroupBox3.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Inherit
        Me.ThemedGroupBox3.Title = "Source Data Connection"
        Me.ThemedGroupBox3.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.Regular
        Me.ThemedGroupBox3.TransparentBackground = False
        '
        'cboSourceDatabase
        '
        Me.cboSourceDatabase.BindingProperty = "Text"
        Me.cboSourceDatabase.BusinessObjectEvaluated = True
        Me.cboSourceDatabase.FormattingEnabled = True
        listPopulationSettings2.BusinessObjectType = "VelmeNex.ZennoRia.Business.DBEDatabasesBO"
        listPopulationSettings2.DisplayFieldNames.AddRange(New String() {"db_name"})
        listPopulationSettings2.DropDownFormatString = ""
        listPopulationSettings2.FormatString = "{0}"
        listPopulationSettings2.MethodToExecute = "GetAll;System.Int32"
        listPopulationSettings2.ValueMember = "db_name"
        Me.cboSourceDatabase.PopulationDataSourceSettings = listPopulationSettings2
        Me.cboSourceDatabase.PopulationType = VelmeNex.ZennoRia.UI.ListPopulationType.BusinessObject
        Me.cboSourceDatabase.Location = New System.Drawing.Point(74, 60)
        Me.cboSourceDatabase.Name = "cboSourceDatabase"
        Me.cboSourceDatabase.ParentContainer = Me
        Me.cboSourceDatabase.Size = New System.Drawing.Size(238, 21)
        Me.cboSourceDatabase.TabIndex = 14
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.IgnoreManageReadOnlyState = True
        Me.Label6.Location = New System.Drawing.Point(6, 63)
        Me.Label6.Name = "Label6"
        Me.Label6.ParentContainer = Me
        Me.Label6.Size = New System.Drawing.Size(63, 15)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "Database:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdServerOrFileName
        '
        Me.cmdServerOrFileName.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdServerOrFileName.Location = New System.Drawing.Point(414, 29)
        Me.cmdServerOrFileName.Name = "cmdServerOrFileName"
        Me.cmdServerOrFileName.ParentContainer = Me
        Me.cmdServerOrFileName.Size = New System.Drawing.Size(26, 23)
        Me.cmdServerOrFileName.TabIndex = 13
        Me.cmdServerOrFileName.TabStop = False
        Me.cmdServerOrFileName.Text = "..."
        '
        'txtServerorFileName
        '
        Me.txtServerorFileName.BindingEditable = True
        Me.txtServerorFileName.BusinessObjectEvaluated = True
        Me.txtServerorFileName.Location = New System.Drawing.Point(74, 30)
        Me.txtServerorFileName.Name = "txtServerorFileName"
        Me.txtServerorFileName.Size = New System.Drawing.Size(334, 20)
        Me.txtServerorFileName.TabIndex = 12
        '
        'lblServer
        '
        Me.lblServer.BackColor = System.Drawing.Color.Transparent
        Me.lblServer.IgnoreManageReadOnlyState = True
        Me.lblServer.Location = New System.Drawing.Point(28, 33)
        Me.lblServer.Name = "lblServer"
        Me.lblServer.ParentContainer = Me
        Me.lblServer.Size = New System.Drawing.Size(41, 15)
        Me.lblServer.TabIndex = 11
        Me.lblServer.Text = "Server:"
        Me.lblServer.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.IgnoreManageReadOnlyState = True
        Me.Label5.Location = New System.Drawing.Point(168, 24)
        Me.Label5.Name = "Label5"
        Me.Label5.ParentContainer = Me
        Me.Label5.Size = New System.Drawing.Size(318, 27)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Source Connection"
        '
        'PageCreatePackages
        '
        Me.PageCreatePackages.Controls.Add(Me.grpComplete)
        Me.PageCreatePackages.Controls.Add(Me.Label8)
        Me.PageCreatePackages.DisplayStyle = VelmeNex.ZennoRia.UI.WizardPageDisplayStyle.Color
        Me.PageCreatePackages.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PageCreatePackages.GradientBegin = System.Drawing.SystemColors.InactiveCaption
        Me.PageCreatePackages.GradientEnd = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(164, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.PageCreatePackages.Location = New System.Drawing.Point(0, 0)
        Me.PageCreatePackages.Name = "PageCreatePackages"
        Me.PageCreatePackages.PageDescription = "Record Creation Page"
        Me.PageCreatePackages.PageType = VelmeNex.ZennoRia.UI.WizardPageType.Standard
        Me.PageCreatePackages.ParentContainer = Me
        Me.PageCreatePackages.ProgressIndicatorItemKey = "CreatingRecords"
        Me.PageCreatePackages.PropertyToLocalize = "HeaderTitle"
        Me.PageCreatePackages.RenderAsSolidBackground = True
        Me.PageCreatePackages.SeparatorGradientBegin = System.Drawing.SystemColors.InactiveCaption
        Me.PageCreatePackages.SeparatorGradientEnd = System.Drawing.SystemColors.MenuHighlight
        Me.PageCreatePackages.Size = New System.Drawing.Size(634, 403)
        Me.PageCreatePackages.TabIndex = 0
        Me.PageCreatePackages.WatermarkAlignment = System.Drawing.ContentAlignment.TopRight
        Me.PageCreatePackages.WatermarkImage = CType(resources.GetObject("PageCreatePackages.WatermarkImage"), System.Drawing.Image)
        Me.PageCreatePackages.WelcomePageImage = CType(resources.GetObject("PageCreatePackages.WelcomePageImage"), System.Drawing.Image)
        '
        'grpComplete
        '
        Me.grpComplete.Controls.Add(Me.lblMsg)
        Me.grpComplete.FillBody = False
        Me.grpComplete.Location = New System.Drawing.Point(174, 84)
        Me.grpComplete.Name = "grpComplete"
        Me.grpComplete.ParentContainer = Me
        Me.grpComplete.Size = New System.Drawing.Size(448, 70)
        Me.grpComplete.TabIndex = 5
        Me.grpComplete.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Inherit
        Me.grpComplete.Title = "Processing..."
        Me.grpComplete.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.Regular
        Me.grpComplete.TransparentBackground = False
        '
        'lblMsg
        '
        Me.lblMsg.IgnoreManageReadOnlyState = True
        Me.lblMsg.Location = New System.Drawing.Point(5, 32)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.ParentContainer = Me
        Me.lblMsg.Size = New System.Drawing.Size(438, 23)
        Me.lblMsg.TabIndex = 0
        Me.lblMsg.Text = "Creating Deployment Packages, Please wait..."
        Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.IgnoreManageReadOnlyState = True
        Me.Label8.Location = New System.Drawing.Point(168, 24)
        Me.Label8.Name = "Label8"
        Me.Label8.ParentContainer = Me
        Me.Label8.Size = New System.Drawing.Size(350, 32)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "Creating Package Records"
        '
        'PageProjectSelection
        '
        Me.PageProjectSelection.Controls.Add(Me.ThemedGroupBox2)
        Me.PageProjectSelection.Controls.Add(Me.Label4)
        Me.PageProjectSelection.DisplayStyle = VelmeNex.ZennoRia.UI.WizardPageDisplayStyle.Color
        Me.PageProjectSelection.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PageProjectSelection.GradientBegin = System.Drawing.SystemColors.InactiveCaption
        Me.PageProjectSelection.GradientEnd = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(164, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.PageProjectSelection.Location = New System.Drawing.Point(0, 0)
        Me.PageProjectSelection.Name = "PageProjectSelection"
        Me.PageProjectSelection.NavigationType = VelmeNex.ZennoRia.UI.WizardPageNavigationType.NextBack
        Me.PageProjectSelection.PageDescription = "Messaging Project Selection"
        Me.PageProjectSelection.PageType = VelmeNex.ZennoRia.UI.WizardPageType.Standard
        Me.PageProjectSelection.ParentContainer = Me
        Me.PageProjectSelection.ProgressIndicatorItemKey = "ProjectSelection"
        Me.PageProjectSelection.PropertyToLocalize = "HeaderTitle"
        Me.PageProjectSelection.RenderAsSolidBackground = True
        Me.PageProjectSelection.SeparatorGradientBegin = System.Drawing.SystemColors.InactiveCaption
        Me.PageProjectSelection.SeparatorGradientEnd = System.Drawing.SystemColors.MenuHighlight
        Me.PageProjectSelection.Size = New System.Drawing.Size(634, 403)
        Me.PageProjectSelection.TabIndex = 0
        Me.PageProjectSelection.WatermarkAlignment = System.Drawing.ContentAlignment.TopRight
        Me.PageProjectSelection.WatermarkImage = CType(resources.GetObject("PageProjectSelection.WatermarkImage"), System.Drawing.Image)
        Me.PageProjectSelection.WelcomePageImage = CType(resources.GetObject("PageProjectSelection.WelcomePageImage"), System.Drawing.Image)
        '
        'ThemedGroupBox2
        '
        Me.ThemedGroupBox2.Controls.Add(Me.lstProjects)
        Me.ThemedGroupBox2.FillBody = False
        Me.ThemedGroupBox2.Location = New System.Drawing.Point(174, 84)
        Me.ThemedGroupBox2.Name = "ThemedGroupBox2"
        Me.ThemedGroupBox2.ParentContainer = Me
        Me.ThemedGroupBox2.Size = New System.Drawing.Size(448, 312)
        Me.ThemedGroupBox2.TabIndex = 4
        Me.ThemedGroupBox2.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Inherit
        Me.ThemedGroupBox2.Title = "Check Projects to Include"
        Me.ThemedGroupBox2.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.Regular
        Me.ThemedGroupBox2.TransparentBackground = False
        '
        'lstProjects
        '
        Me.lstProjects.CausesValidation = False
        Me.lstProjects.CheckBoxes = True
        Me.lstProjects.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lstProjects.FullRowSelect = True
        Me.lstProjects.HideSelection = False
        Me.lstProjects.Location = New System.Drawing.Point(10, 19)
        Me.lstProjects.MultiSelect = False
        Me.lstProjects.Name = "lstProjects"
        Me.lstProjects.ParentContainer = Me
        Me.lstProjects.PopulateOnFormLoad = VelmeNex.ZennoRia.UI.PopulateOnLoadOptions.None
        Me.lstProjects.Size = New System.Drawing.Size(427, 283)
        Me.lstProjects.SmallImageList = Me.imgIcons
        Me.lstProjects.TabIndex = 0
        Me.lstProjects.UseCompatibleStateImageBehavior = False
        Me.lstProjects.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Project Name"
        Me.ColumnHeader1.Width = 400
        '
        'imgIcons
        '
        Me.imgIcons.ImageStream = CType(resources.GetObject("imgIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.imgIcons.Images.SetKeyName(0, "message.png")
        Me.imgIcons.Images.SetKeyName(1, "server_message.png")
        Me.imgIcons.Images.SetKeyName(2, "Security.png")
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.IgnoreManageReadOnlyState = True
        Me.Label4.Location = New System.Drawing.Point(168, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.ParentContainer = Me
        Me.Label4.Size = New System.Drawing.Size(318, 32)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Select Projects Below"
        '
        'DbeDeploymentData
        '
        Me.DbeDeploymentData.ParentContainer = Me
        Me.DbeDeploymentData.SynchronizingObject = Me
        Me.DbeDeploymentData.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.None
        '
        'tmProcess
        '
        Me.tmProcess.Interval = 1500
        '
        'DbeTables
        '
        Me.DbeTables.ParentBusinessObject = Me.DbeDatabases
        Me.DbeTables.ParentContainer = Me
        Me.DbeTables.SynchronizingObject = Me
        Me.DbeTables.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.None
        '
        'DbeDatabases
        '
        Me.DbeDatabases.ParentContainer = Me
        Me.DbeDatabases.SynchronizingObject = Me
        Me.DbeDatabases.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.None
        '
        'DeploymentDataWizard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(634, 448)
        Me.ControlBox = False
        Me.Controls.Add(Me.WizardControl1)
        Me.Name = "DeploymentDataWizard"
        Me.PrimaryBusinessObject = Me.DbeDeploymentData
        Me.Text = Global.Microsoft.VisualBasic.ChrW(160)
        CType(Me.WizardControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardControl1.ResumeLayout(False)
        CType(Me.PageComplete, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PageComplete.ResumeLayout(False)
        CType(Me.ThemedGroupBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ThemedGroupBox6.ResumeLayout(False)
        CType(Me.PageType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PageType.ResumeLayout(False)
        CType(Me.ThemedGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ThemedGroupBox1.ResumeLayout(False)
        Me.opgDataType.ResumeLayout(False)
        Me.opgDataType.PerformLayout()
        CType(Me.WizardPage1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardPage1.ResumeLayout(False)
        CType(Me.PageDestinationDatabase, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PageDestinationDatabase.ResumeLayout(False)
        CType(Me.ThemedGroupBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ThemedGroupBox5.ResumeLayout(False)
        CType(Me.PageSourceConnection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PageSourceConnection.ResumeLayout(False)
        CType(Me.ThemedGroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ThemedGroupBox4.ResumeLayout(False)
        Me.ThemedGroupBox4.PerformLayout()
        Me.pnlSQLLogin.ResumeLayout(False)
        Me.pnlSQLLogin.PerformLayout()
        CType(Me.ThemedGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ThemedGroupBox3.ResumeLayout(False)
        Me.ThemedGroupBox3.PerformLayout()
        CType(Me.PageCreatePackages, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PageCreatePackages.ResumeLayout(False)
        CType(Me.grpComplete, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpComplete.ResumeLayout(False)
        CType(Me.PageProjectSelection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PageProjectSelection.ResumeLayout(False)
        CType(Me.ThemedGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ThemedGroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WizardControl1 As VelmeNex.ZennoRia.UI.Windows.Forms.WizardControl
    Friend WithEvents WizardPage1 As VelmeNex.ZennoRia.UI.Windows.Forms.WizardPage
    Friend WithEvents Label1 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents Label2 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents PageType As VelmeNex.ZennoRia.UI.Windows.Forms.WizardPage
    Friend WithEvents Label3 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents ThemedGroupBox1 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents opgDataType As VelmeNex.ZennoRia.UI.Windows.Forms.RadioButtonGroup
    Friend WithEvents rbMessaging As VelmeNex.ZennoRia.UI.Windows.Forms.RadioButton
    Friend WithEvents rbSecurity As VelmeNex.ZennoRia.UI.Windows.Forms.RadioButton
    Friend WithEvents ProgressIndicator1 As VelmeNex.ZennoRia.UI.Windows.Forms.ProgressIndicator
    Friend WithEvents PageProjectSelection As VelmeNex.ZennoRia.UI.Windows.Forms.WizardPage
    Friend WithEvents ThemedGroupBox2 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents Label4 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents lstProjects As VelmeNex.ZennoRia.UI.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents PageSourceConnection As VelmeNex.ZennoRia.UI.Windows.Forms.WizardPage
    Friend WithEvents ThemedGroupBox3 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents Label5 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents cboSourceDatabase As VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
    Friend WithEvents Label6 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents cmdServerOrFileName As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents txtServerorFileName As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents lblServer As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents ThemedGroupBox4 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents pnlSQLLogin As System.Windows.Forms.Panel
    Friend WithEvents txtPassword As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents M4Label5 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents txtUsername As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents M4Label4 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents chkWindowsAuth As VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
    Friend WithEvents DbeDeploymentData As VelmeNex.ZennoRia.Business.DBEDeploymentDataBO
    Friend WithEvents PageDestinationDatabase As VelmeNex.ZennoRia.UI.Windows.Forms.WizardPage
    Friend WithEvents ThemedGroupBox5 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents cboDestinationDB As VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
    Friend WithEvents Label7 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents Label9 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents imgIcons As System.Windows.Forms.ImageList
    Friend WithEvents tmProcess As System.Windows.Forms.Timer
    Friend WithEvents PageCreatePackages As VelmeNex.ZennoRia.UI.Windows.Forms.WizardPage
    Friend WithEvents Label8 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents grpComplete As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents lblMsg As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents DbeTables As VelmeNex.ZennoRia.Business.DBETablesBO
    Friend WithEvents DbeDatabases As VelmeNex.ZennoRia.Business.DBEDatabasesBO
    Friend WithEvents PageComplete As VelmeNex.ZennoRia.UI.Windows.Forms.WizardPage
    Friend WithEvents Label10 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents ThemedGroupBox6 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents Label11 As VelmeNex.ZennoRia.UI.Windows.Forms.Label

End Class
