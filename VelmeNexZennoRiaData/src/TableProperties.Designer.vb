<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TableProperties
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

    Friend WithEvents M4GroupBox1 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents txtDescription As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents M4Label2 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents M4Label1 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents cmdCancel As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents cmdSave As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents txtName As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents M4Label5 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents txtDatabase As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents GradientFormHeader1 As VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader
    Friend WithEvents cboFileGroup As VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
    Friend WithEvents M4Label6 As VelmeNex.ZennoRia.UI.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim PopulationDataSourceSettings1 As VelmeNex.ZennoRia.UI.ListPopulationSettings = New VelmeNex.ZennoRia.UI.ListPopulationSettings
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TableProperties))
        Dim PopulationDataSourceSettings2 As VelmeNex.ZennoRia.UI.ListPopulationSettings = New VelmeNex.ZennoRia.UI.ListPopulationSettings
        Me.M4GroupBox1 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
        Me.Textbox1 = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
        Me.DBETables = New VelmeNex.ZennoRia.Business.DBETablesBO(Me.components)
        Me.lblSchema = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.cboFileGroup = New VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
        Me.M4Label6 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.txtDatabase = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
        Me.M4Label5 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.txtDescription = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
        Me.txtName = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
        Me.M4Label2 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.M4Label1 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.cmdCancel = New VelmeNex.ZennoRia.UI.Windows.Forms.Button
        Me.cmdSave = New VelmeNex.ZennoRia.UI.Windows.Forms.Button
        Me.GradientFormHeader1 = New VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader(Me.components)
        Me.DBEHistory = New VelmeNex.ZennoRia.Business.DBEHistoryBO(Me.components)
        Me.DBEFileGroups = New VelmeNex.ZennoRia.Business.DBEFileGroupsBO(Me.components)
        Me.grpInsertSproc = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
        Me.Label1 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.txtInsertSprocName = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
        Me.chkCreateInsertSproc = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
        Me.grpUpdateSproc = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
        Me.Label3 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.cboUpdateConcurrencyType = New VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
        Me.Label2 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.txtUpdateSprocName = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
        Me.chkCreateUpdateSproc = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
        Me.grpDeleteSproc = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
        Me.Label4 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.cboDeleteConcurrencyType = New VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
        Me.Label5 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.txtDeleteSprocName = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
        Me.chkCreateDeleteSproc = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
        Me.grpCodeGeneration = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
        Me.CheckBox1 = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox()
        Me.GroupBox1 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
        Me.cboVersionField = New VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox()
        Me.Label6 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.GroupBox2 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
        Me.Label7 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.Textbox2 = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox()
        Me.ThemedPanel1 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel()
        CType(Me.M4GroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.M4GroupBox1.SuspendLayout()
        CType(Me.grpInsertSproc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpInsertSproc.SuspendLayout()
        CType(Me.grpUpdateSproc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpUpdateSproc.SuspendLayout()
        CType(Me.grpDeleteSproc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDeleteSproc.SuspendLayout()
        CType(Me.grpCodeGeneration, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCodeGeneration.SuspendLayout()
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.ThemedPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'M4GroupBox1
        '
        Me.M4GroupBox1.Controls.Add(Me.Textbox1)
        Me.M4GroupBox1.Controls.Add(Me.lblSchema)
        Me.M4GroupBox1.Controls.Add(Me.cboFileGroup)
        Me.M4GroupBox1.Controls.Add(Me.M4Label6)
        Me.M4GroupBox1.Controls.Add(Me.txtDatabase)
        Me.M4GroupBox1.Controls.Add(Me.M4Label5)
        Me.M4GroupBox1.Controls.Add(Me.txtDescription)
        Me.M4GroupBox1.Controls.Add(Me.txtName)
        Me.M4GroupBox1.Controls.Add(Me.M4Label2)
        Me.M4GroupBox1.Controls.Add(Me.M4Label1)
        Me.M4GroupBox1.FillBody = False
        Me.M4GroupBox1.Location = New System.Drawing.Point(11, 65)
        Me.M4GroupBox1.Name = "M4GroupBox1"
        Me.M4GroupBox1.ParentContainer = Me
        Me.M4GroupBox1.Size = New System.Drawing.Size(343, 345)
        Me.M4GroupBox1.TabIndex = 0
        Me.M4GroupBox1.TabStop = False
        Me.M4GroupBox1.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Inherit
        Me.M4GroupBox1.Title = "General"
        Me.M4GroupBox1.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.MinimalLine
        Me.M4GroupBox1.TransparentBackground = False
        '
        'Textbox1
        '
        Me.Textbox1.BindingEditable = True
        Me.Textbox1.BindingField = "tbl_schema"
        Me.Textbox1.BusinessObject = Me.DBETables
        Me.Textbox1.BusinessObjectEvaluated = True
        Me.Textbox1.Location = New System.Drawing.Point(74, 75)
        Me.Textbox1.Margin = New System.Windows.Forms.Padding(1, 3, 3, 3)
        Me.Textbox1.MaxLength = 100
        Me.Textbox1.Name = "Textbox1"
        Me.Textbox1.Size = New System.Drawing.Size(254, 20)
        Me.Textbox1.TabIndex = 5
        '
        'DBETables
        '
        Me.DBETables.ParentContainer = Me
        Me.DBETables.SynchronizingObject = Me
        Me.DBETables.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.None
        '
        'lblSchema
        '
        Me.lblSchema.BackColor = System.Drawing.Color.Transparent
        Me.lblSchema.IgnoreManageReadOnlyState = True
        Me.lblSchema.Location = New System.Drawing.Point(0, 78)
        Me.lblSchema.Margin = New System.Windows.Forms.Padding(3, 3, 1, 3)
        Me.lblSchema.Name = "lblSchema"
        Me.lblSchema.ParentContainer = Me
        Me.lblSchema.Size = New System.Drawing.Size(72, 15)
        Me.lblSchema.TabIndex = 4
        Me.lblSchema.Text = "Schema: "
        Me.lblSchema.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboFileGroup
        '
        Me.cboFileGroup.BindingField = "tbl_filegroup"
        Me.cboFileGroup.BusinessObject = Me.DBETables
        Me.cboFileGroup.BusinessObjectEvaluated = True
        Me.cboFileGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFileGroup.FormattingEnabled = True
        Me.cboFileGroup.Location = New System.Drawing.Point(74, 101)
        Me.cboFileGroup.Margin = New System.Windows.Forms.Padding(1, 3, 3, 3)
        Me.cboFileGroup.Name = "cboFileGroup"
        Me.cboFileGroup.ParentContainer = Me
        PopulationDataSourceSettings1.BusinessObjectType = "VelmeNex.ZennoRia.Business.DBEFileGroupsBO"
        PopulationDataSourceSettings1.DisplayFieldNames.AddRange(New String() {"fg_name"})
        PopulationDataSourceSettings1.DropDownFormatString = ""
        PopulationDataSourceSettings1.FormatString = "{0}"
        PopulationDataSourceSettings1.MethodToExecute = "GetAll;System.Int32"
        PopulationDataSourceSettings1.ValueMember = "fg_pk"
        Me.cboFileGroup.PopulationDataSourceSettings = PopulationDataSourceSettings1
        Me.cboFileGroup.PopulationEnumName = "VelmeNex.ZennoRia.DBEngine.SQL.DatabaseType"
        Me.cboFileGroup.PopulationType = VelmeNex.ZennoRia.UI.ListPopulationType.PopulateFromBO
        Me.cboFileGroup.Size = New System.Drawing.Size(254, 21)
        Me.cboFileGroup.TabIndex = 7
        '
        'M4Label6
        '
        Me.M4Label6.BackColor = System.Drawing.Color.Transparent
        Me.M4Label6.IgnoreManageReadOnlyState = True
        Me.M4Label6.Location = New System.Drawing.Point(12, 104)
        Me.M4Label6.Margin = New System.Windows.Forms.Padding(3, 3, 1, 3)
        Me.M4Label6.Name = "M4Label6"
        Me.M4Label6.ParentContainer = Me
        Me.M4Label6.Size = New System.Drawing.Size(60, 15)
        Me.M4Label6.TabIndex = 6
        Me.M4Label6.Text = "File Group: "
        Me.M4Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDatabase
        '
        Me.txtDatabase.BindingEditable = True
        Me.txtDatabase.BusinessObjectEvaluated = True
        Me.txtDatabase.Location = New System.Drawing.Point(74, 19)
        Me.txtDatabase.Margin = New System.Windows.Forms.Padding(1, 3, 3, 3)
        Me.txtDatabase.MaxLength = 100
        Me.txtDatabase.Name = "txtDatabase"
        Me.txtDatabase.ReadOnly = True
        Me.txtDatabase.Size = New System.Drawing.Size(254, 20)
        Me.txtDatabase.TabIndex = 1
        Me.txtDatabase.TabStop = False
        '
        'M4Label5
        '
        Me.M4Label5.BackColor = System.Drawing.Color.Transparent
        Me.M4Label5.IgnoreManageReadOnlyState = True
        Me.M4Label5.Location = New System.Drawing.Point(16, 21)
        Me.M4Label5.Margin = New System.Windows.Forms.Padding(3, 3, 1, 3)
        Me.M4Label5.Name = "M4Label5"
        Me.M4Label5.ParentContainer = Me
        Me.M4Label5.Size = New System.Drawing.Size(56, 15)
        Me.M4Label5.TabIndex = 0
        Me.M4Label5.Text = "Database: "
        Me.M4Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDescription
        '
        Me.txtDescription.BindingEditable = True
        Me.txtDescription.BindingField = "tbl_desc"
        Me.txtDescription.BusinessObject = Me.DBETables
        Me.txtDescription.BusinessObjectEvaluated = True
        Me.txtDescription.Location = New System.Drawing.Point(74, 128)
        Me.txtDescription.Margin = New System.Windows.Forms.Padding(1, 3, 3, 3)
        Me.txtDescription.Multiline = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(254, 207)
        Me.txtDescription.TabIndex = 9
        '
        'txtName
        '
        Me.txtName.BindingEditable = True
        Me.txtName.BindingField = "tbl_name"
        Me.txtName.BusinessObject = Me.DBETables
        Me.txtName.BusinessObjectEvaluated = True
        Me.txtName.Location = New System.Drawing.Point(74, 49)
        Me.txtName.Margin = New System.Windows.Forms.Padding(1, 3, 3, 3)
        Me.txtName.MaxLength = 100
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(254, 20)
        Me.txtName.TabIndex = 3
        '
        'M4Label2
        '
        Me.M4Label2.BackColor = System.Drawing.Color.Transparent
        Me.M4Label2.IgnoreManageReadOnlyState = True
        Me.M4Label2.Location = New System.Drawing.Point(7, 128)
        Me.M4Label2.Margin = New System.Windows.Forms.Padding(3, 3, 1, 3)
        Me.M4Label2.Name = "M4Label2"
        Me.M4Label2.ParentContainer = Me
        Me.M4Label2.Size = New System.Drawing.Size(65, 15)
        Me.M4Label2.TabIndex = 8
        Me.M4Label2.Text = "Description: "
        Me.M4Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'M4Label1
        '
        Me.M4Label1.BackColor = System.Drawing.Color.Transparent
        Me.M4Label1.IgnoreManageReadOnlyState = True
        Me.M4Label1.Location = New System.Drawing.Point(33, 52)
        Me.M4Label1.Margin = New System.Windows.Forms.Padding(3, 3, 1, 3)
        Me.M4Label1.Name = "M4Label1"
        Me.M4Label1.ParentContainer = Me
        Me.M4Label1.Size = New System.Drawing.Size(39, 15)
        Me.M4Label1.TabIndex = 2
        Me.M4Label1.Text = "Name: "
        Me.M4Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BindingProperty = ""
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Location = New System.Drawing.Point(631, 425)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.ParentContainer = Me
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 7
        Me.cmdCancel.Text = "&Cancel"
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSave.BindingProperty = ""
        Me.cmdSave.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdSave.Location = New System.Drawing.Point(548, 425)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.ParentContainer = Me
        Me.cmdSave.Size = New System.Drawing.Size(75, 23)
        Me.cmdSave.TabIndex = 6
        Me.cmdSave.Text = "&Save"
        '
        'GradientFormHeader1
        '
        Me.GradientFormHeader1.DetailText = "Maintain the table properties below."
        Me.GradientFormHeader1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GradientFormHeader1.HeaderImage = CType(resources.GetObject("GradientFormHeader1.HeaderImage"), System.Drawing.Image)
        Me.GradientFormHeader1.Location = New System.Drawing.Point(0, 0)
        Me.GradientFormHeader1.Name = "GradientFormHeader1"
        Me.GradientFormHeader1.ParentContainer = Me
        Me.GradientFormHeader1.PropertyToLocalize = "Title"
        Me.GradientFormHeader1.Size = New System.Drawing.Size(713, 60)
        Me.GradientFormHeader1.TabIndex = 0
        Me.GradientFormHeader1.TabStop = False
        Me.GradientFormHeader1.Title = "Table Properties"
        Me.GradientFormHeader1.UseAlternateThemeColors = True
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
        'grpInsertSproc
        '
        Me.grpInsertSproc.Controls.Add(Me.Label1)
        Me.grpInsertSproc.Controls.Add(Me.txtInsertSprocName)
        Me.grpInsertSproc.Enabled = False
        Me.grpInsertSproc.FillBody = False
        Me.grpInsertSproc.Location = New System.Drawing.Point(363, 72)
        Me.grpInsertSproc.Name = "grpInsertSproc"
        Me.grpInsertSproc.ParentContainer = Me
        Me.grpInsertSproc.Size = New System.Drawing.Size(343, 41)
        Me.grpInsertSproc.TabIndex = 2
        Me.grpInsertSproc.TabStop = False
        Me.grpInsertSproc.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Inherit
        Me.grpInsertSproc.Title = ""
        Me.grpInsertSproc.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.MinimalLine
        Me.grpInsertSproc.TransparentBackground = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.IgnoreManageReadOnlyState = True
        Me.Label1.Location = New System.Drawing.Point(11, 15)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3, 3, 1, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.ParentContainer = Me
        Me.Label1.Size = New System.Drawing.Size(70, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Sproc Name:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtInsertSprocName
        '
        Me.txtInsertSprocName.BindingEditable = True
        Me.txtInsertSprocName.BindingField = "tbl_insertsprocname"
        Me.txtInsertSprocName.BusinessObject = Me.DBETables
        Me.txtInsertSprocName.BusinessObjectEvaluated = True
        Me.txtInsertSprocName.Location = New System.Drawing.Point(83, 12)
        Me.txtInsertSprocName.Margin = New System.Windows.Forms.Padding(1, 3, 3, 3)
        Me.txtInsertSprocName.MaxLength = 100
        Me.txtInsertSprocName.Name = "txtInsertSprocName"
        Me.txtInsertSprocName.Size = New System.Drawing.Size(254, 20)
        Me.txtInsertSprocName.TabIndex = 1
        '
        'chkCreateInsertSproc
        '
        Me.chkCreateInsertSproc.AutoSize = True
        Me.chkCreateInsertSproc.BackColor = System.Drawing.Color.Transparent
        Me.chkCreateInsertSproc.BindingField = "tbl_insertsproc"
        Me.chkCreateInsertSproc.BusinessObject = Me.DBETables
        Me.chkCreateInsertSproc.BusinessObjectEvaluated = True
        Me.chkCreateInsertSproc.Location = New System.Drawing.Point(371, 65)
        Me.chkCreateInsertSproc.Name = "chkCreateInsertSproc"
        Me.chkCreateInsertSproc.ParentContainer = Me
        Me.chkCreateInsertSproc.Size = New System.Drawing.Size(186, 17)
        Me.chkCreateInsertSproc.TabIndex = 1
        Me.chkCreateInsertSproc.Text = "Create INSERT Stored Procedure"
        Me.chkCreateInsertSproc.UseVisualStyleBackColor = False
        '
        'grpUpdateSproc
        '
        Me.grpUpdateSproc.Controls.Add(Me.Label3)
        Me.grpUpdateSproc.Controls.Add(Me.cboUpdateConcurrencyType)
        Me.grpUpdateSproc.Controls.Add(Me.Label2)
        Me.grpUpdateSproc.Controls.Add(Me.txtUpdateSprocName)
        Me.grpUpdateSproc.Enabled = False
        Me.grpUpdateSproc.FillBody = False
        Me.grpUpdateSproc.Location = New System.Drawing.Point(363, 126)
        Me.grpUpdateSproc.Name = "grpUpdateSproc"
        Me.grpUpdateSproc.ParentContainer = Me
        Me.grpUpdateSproc.Size = New System.Drawing.Size(343, 67)
        Me.grpUpdateSproc.TabIndex = 4
        Me.grpUpdateSproc.TabStop = False
        Me.grpUpdateSproc.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Inherit
        Me.grpUpdateSproc.Title = ""
        Me.grpUpdateSproc.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.MinimalLine
        Me.grpUpdateSproc.TransparentBackground = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.IgnoreManageReadOnlyState = True
        Me.Label3.Location = New System.Drawing.Point(11, 41)
        Me.Label3.Margin = New System.Windows.Forms.Padding(3, 3, 1, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.ParentContainer = Me
        Me.Label3.Size = New System.Drawing.Size(70, 15)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Concurrency:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboUpdateConcurrencyType
        '
        Me.cboUpdateConcurrencyType.BindingField = "tbl_updateconcurrency"
        Me.cboUpdateConcurrencyType.BusinessObject = Me.DBETables
        Me.cboUpdateConcurrencyType.BusinessObjectEvaluated = True
        Me.cboUpdateConcurrencyType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUpdateConcurrencyType.EnumSeparatePascalCase = True
        Me.cboUpdateConcurrencyType.FormattingEnabled = True
        Me.cboUpdateConcurrencyType.Location = New System.Drawing.Point(83, 38)
        Me.cboUpdateConcurrencyType.Margin = New System.Windows.Forms.Padding(1, 3, 3, 3)
        Me.cboUpdateConcurrencyType.Name = "cboUpdateConcurrencyType"
        Me.cboUpdateConcurrencyType.ParentContainer = Me
        Me.cboUpdateConcurrencyType.PopulationEnumName = "VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions"
        Me.cboUpdateConcurrencyType.PopulationType = VelmeNex.ZennoRia.UI.ListPopulationType.EnumerationType
        Me.cboUpdateConcurrencyType.Size = New System.Drawing.Size(254, 21)
        Me.cboUpdateConcurrencyType.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.IgnoreManageReadOnlyState = True
        Me.Label2.Location = New System.Drawing.Point(11, 15)
        Me.Label2.Margin = New System.Windows.Forms.Padding(3, 3, 1, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.ParentContainer = Me
        Me.Label2.Size = New System.Drawing.Size(70, 15)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Sproc Name:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtUpdateSprocName
        '
        Me.txtUpdateSprocName.BindingEditable = True
        Me.txtUpdateSprocName.BindingField = "tbl_updatesprocname"
        Me.txtUpdateSprocName.BusinessObject = Me.DBETables
        Me.txtUpdateSprocName.BusinessObjectEvaluated = True
        Me.txtUpdateSprocName.Location = New System.Drawing.Point(83, 12)
        Me.txtUpdateSprocName.Margin = New System.Windows.Forms.Padding(1, 3, 3, 3)
        Me.txtUpdateSprocName.MaxLength = 100
        Me.txtUpdateSprocName.Name = "txtUpdateSprocName"
        Me.txtUpdateSprocName.Size = New System.Drawing.Size(254, 20)
        Me.txtUpdateSprocName.TabIndex = 1
        '
        'chkCreateUpdateSproc
        '
        Me.chkCreateUpdateSproc.AutoSize = True
        Me.chkCreateUpdateSproc.BackColor = System.Drawing.Color.Transparent
        Me.chkCreateUpdateSproc.BindingField = "tbl_updatesproc"
        Me.chkCreateUpdateSproc.BusinessObject = Me.DBETables
        Me.chkCreateUpdateSproc.BusinessObjectEvaluated = True
        Me.chkCreateUpdateSproc.Location = New System.Drawing.Point(371, 119)
        Me.chkCreateUpdateSproc.Name = "chkCreateUpdateSproc"
        Me.chkCreateUpdateSproc.ParentContainer = Me
        Me.chkCreateUpdateSproc.Size = New System.Drawing.Size(190, 17)
        Me.chkCreateUpdateSproc.TabIndex = 2
        Me.chkCreateUpdateSproc.Text = "Create UPDATE Stored Procedure"
        Me.chkCreateUpdateSproc.UseVisualStyleBackColor = False
        '
        'grpDeleteSproc
        '
        Me.grpDeleteSproc.Controls.Add(Me.Label4)
        Me.grpDeleteSproc.Controls.Add(Me.cboDeleteConcurrencyType)
        Me.grpDeleteSproc.Controls.Add(Me.Label5)
        Me.grpDeleteSproc.Controls.Add(Me.txtDeleteSprocName)
        Me.grpDeleteSproc.Enabled = False
        Me.grpDeleteSproc.FillBody = False
        Me.grpDeleteSproc.Location = New System.Drawing.Point(363, 206)
        Me.grpDeleteSproc.Name = "grpDeleteSproc"
        Me.grpDeleteSproc.ParentContainer = Me
        Me.grpDeleteSproc.Size = New System.Drawing.Size(343, 67)
        Me.grpDeleteSproc.TabIndex = 6
        Me.grpDeleteSproc.TabStop = False
        Me.grpDeleteSproc.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Inherit
        Me.grpDeleteSproc.Title = ""
        Me.grpDeleteSproc.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.MinimalLine
        Me.grpDeleteSproc.TransparentBackground = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.IgnoreManageReadOnlyState = True
        Me.Label4.Location = New System.Drawing.Point(11, 41)
        Me.Label4.Margin = New System.Windows.Forms.Padding(3, 3, 1, 3)
        Me.Label4.Name = "Label4"
        Me.Label4.ParentContainer = Me
        Me.Label4.Size = New System.Drawing.Size(70, 15)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Concurrency:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboDeleteConcurrencyType
        '
        Me.cboDeleteConcurrencyType.BindingField = "tbl_deleteconcurrency"
        Me.cboDeleteConcurrencyType.BusinessObject = Me.DBETables
        Me.cboDeleteConcurrencyType.BusinessObjectEvaluated = True
        Me.cboDeleteConcurrencyType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDeleteConcurrencyType.EnumSeparatePascalCase = True
        Me.cboDeleteConcurrencyType.FormattingEnabled = True
        Me.cboDeleteConcurrencyType.Location = New System.Drawing.Point(83, 38)
        Me.cboDeleteConcurrencyType.Margin = New System.Windows.Forms.Padding(1, 3, 3, 3)
        Me.cboDeleteConcurrencyType.Name = "cboDeleteConcurrencyType"
        Me.cboDeleteConcurrencyType.ParentContainer = Me
        Me.cboDeleteConcurrencyType.PopulationEnumName = "VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions"
        Me.cboDeleteConcurrencyType.PopulationType = VelmeNex.ZennoRia.UI.ListPopulationType.EnumerationType
        Me.cboDeleteConcurrencyType.Size = New System.Drawing.Size(254, 21)
        Me.cboDeleteConcurrencyType.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.IgnoreManageReadOnlyState = True
        Me.Label5.Location = New System.Drawing.Point(11, 15)
        Me.Label5.Margin = New System.Windows.Forms.Padding(3, 3, 1, 3)
        Me.Label5.Name = "Label5"
        Me.Label5.ParentContainer = Me
        Me.Label5.Size = New System.Drawing.Size(70, 15)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Sproc Name:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDeleteSprocName
        '
        Me.txtDeleteSprocName.BindingEditable = True
        Me.txtDeleteSprocName.BindingField = "tbl_deletesprocname"
        Me.txtDeleteSprocName.BusinessObject = Me.DBETables
        Me.txtDeleteSprocName.BusinessObjectEvaluated = True
        Me.txtDeleteSprocName.Location = New System.Drawing.Point(83, 12)
        Me.txtDeleteSprocName.Margin = New System.Windows.Forms.Padding(1, 3, 3, 3)
        Me.txtDeleteSprocName.MaxLength = 100
        Me.txtDeleteSprocName.Name = "txtDeleteSprocName"
        Me.txtDeleteSprocName.Size = New System.Drawing.Size(254, 20)
        Me.txtDeleteSprocName.TabIndex = 1
        '
        'chkCreateDeleteSproc
        '
        Me.chkCreateDeleteSproc.AutoSize = True
        Me.chkCreateDeleteSproc.BackColor = System.Drawing.Color.Transparent
        Me.chkCreateDeleteSproc.BindingField = "tbl_deletesproc"
        Me.chkCreateDeleteSproc.BusinessObject = Me.DBETables
        Me.chkCreateDeleteSproc.BusinessObjectEvaluated = True
        Me.chkCreateDeleteSproc.Location = New System.Drawing.Point(371, 199)
        Me.chkCreateDeleteSproc.Name = "chkCreateDeleteSproc"
        Me.chkCreateDeleteSproc.ParentContainer = Me
        Me.chkCreateDeleteSproc.Size = New System.Drawing.Size(188, 17)
        Me.chkCreateDeleteSproc.TabIndex = 3
        Me.chkCreateDeleteSproc.Text = "Create DELETE Stored Procedure"
        Me.chkCreateDeleteSproc.UseVisualStyleBackColor = False
        '
        'grpCodeGeneration
        '
        Me.grpCodeGeneration.Controls.Add(Me.CheckBox1)
        Me.grpCodeGeneration.Controls.Add(Me.GroupBox1)
        Me.grpCodeGeneration.Controls.Add(Me.cboVersionField)
        Me.grpCodeGeneration.Controls.Add(Me.Label6)
        Me.grpCodeGeneration.FillBody = False
        Me.grpCodeGeneration.Location = New System.Drawing.Point(363, 279)
        Me.grpCodeGeneration.Name = "grpCodeGeneration"
        Me.grpCodeGeneration.ParentContainer = Me
        Me.grpCodeGeneration.Size = New System.Drawing.Size(343, 78)
        Me.grpCodeGeneration.TabIndex = 4
        Me.grpCodeGeneration.TabStop = False
        Me.grpCodeGeneration.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Inherit
        Me.grpCodeGeneration.Title = "Auto Code Generation"
        Me.grpCodeGeneration.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.MinimalLine
        Me.grpCodeGeneration.TransparentBackground = False
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox1.BindingField = "tbl_AutoPkIndexGeneration"
        Me.CheckBox1.BusinessObject = Me.DBETables
        Me.CheckBox1.BusinessObjectEvaluated = True
        Me.CheckBox1.Location = New System.Drawing.Point(10, 55)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.ParentContainer = Me
        Me.CheckBox1.Size = New System.Drawing.Size(300, 17)
        Me.CheckBox1.TabIndex = 2
        Me.CheckBox1.Text = "Automated Primary Key Index Creation on Structure Saves"
        Me.CheckBox1.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.FillBody = False
        Me.GroupBox1.Location = New System.Drawing.Point(9, 47)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.ParentContainer = Me
        Me.GroupBox1.Size = New System.Drawing.Size(328, 3)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Inherit
        Me.GroupBox1.Title = ""
        Me.GroupBox1.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.Line
        Me.GroupBox1.TransparentBackground = False
        '
        'cboVersionField
        '
        Me.cboVersionField.BindingField = "tbl_versioncolumn"
        Me.cboVersionField.BindingProperty = "Text"
        Me.cboVersionField.BusinessObject = Me.DBETables
        Me.cboVersionField.BusinessObjectEvaluated = True
        Me.cboVersionField.Enabled = False
        Me.cboVersionField.FormattingEnabled = True
        Me.cboVersionField.IgnoreManageReadOnlyState = True
        Me.cboVersionField.Location = New System.Drawing.Point(83, 19)
        Me.cboVersionField.Margin = New System.Windows.Forms.Padding(1, 3, 3, 3)
        Me.cboVersionField.Name = "cboVersionField"
        Me.cboVersionField.ParentContainer = Me
        PopulationDataSourceSettings2.BusinessObjectType = "VelmeNex.ZennoRia.Business.DBEFieldsBO"
        PopulationDataSourceSettings2.DisplayFieldNames.AddRange(New String() {"fld_name"})
        PopulationDataSourceSettings2.DropDownFormatString = ""
        PopulationDataSourceSettings2.FormatString = "{0}"
        PopulationDataSourceSettings2.MethodToExecute = "GetAll;System.Int32"
        PopulationDataSourceSettings2.ValueMember = "fld_name"
        Me.cboVersionField.PopulationDataSourceSettings = PopulationDataSourceSettings2
        Me.cboVersionField.PopulationType = VelmeNex.ZennoRia.UI.ListPopulationType.PopulateFromBO
        Me.cboVersionField.Size = New System.Drawing.Size(254, 21)
        Me.cboVersionField.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.IgnoreManageReadOnlyState = True
        Me.Label6.Location = New System.Drawing.Point(11, 22)
        Me.Label6.Margin = New System.Windows.Forms.Padding(3, 3, 1, 3)
        Me.Label6.Name = "Label6"
        Me.Label6.ParentContainer = Me
        Me.Label6.Size = New System.Drawing.Size(70, 15)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Version Field:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Textbox2)
        Me.GroupBox2.FillBody = False
        Me.GroupBox2.Location = New System.Drawing.Point(363, 363)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.ParentContainer = Me
        Me.GroupBox2.Size = New System.Drawing.Size(343, 47)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Inherit
        Me.GroupBox2.Title = "Defaults"
        Me.GroupBox2.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.MinimalLine
        Me.GroupBox2.TransparentBackground = False
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.IgnoreManageReadOnlyState = True
        Me.Label7.Location = New System.Drawing.Point(11, 22)
        Me.Label7.Margin = New System.Windows.Forms.Padding(3, 3, 1, 3)
        Me.Label7.Name = "Label7"
        Me.Label7.ParentContainer = Me
        Me.Label7.Size = New System.Drawing.Size(70, 15)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Field Prefix:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Textbox2
        '
        Me.Textbox2.BindingEditable = True
        Me.Textbox2.BindingField = "tbl_DefaultPrefix"
        Me.Textbox2.BusinessObject = Me.DBETables
        Me.Textbox2.BusinessObjectEvaluated = True
        Me.Textbox2.Location = New System.Drawing.Point(83, 19)
        Me.Textbox2.Margin = New System.Windows.Forms.Padding(1, 3, 3, 3)
        Me.Textbox2.MaxLength = 100
        Me.Textbox2.Name = "Textbox2"
        Me.Textbox2.Size = New System.Drawing.Size(254, 20)
        Me.Textbox2.TabIndex = 1
        '
        'ThemedPanel1
        '
        Me.ThemedPanel1.Controls.Add(Me.chkCreateInsertSproc)
        Me.ThemedPanel1.Controls.Add(Me.GroupBox2)
        Me.ThemedPanel1.Controls.Add(Me.M4GroupBox1)
        Me.ThemedPanel1.Controls.Add(Me.chkCreateDeleteSproc)
        Me.ThemedPanel1.Controls.Add(Me.cmdCancel)
        Me.ThemedPanel1.Controls.Add(Me.grpDeleteSproc)
        Me.ThemedPanel1.Controls.Add(Me.cmdSave)
        Me.ThemedPanel1.Controls.Add(Me.chkCreateUpdateSproc)
        Me.ThemedPanel1.Controls.Add(Me.grpCodeGeneration)
        Me.ThemedPanel1.Controls.Add(Me.grpUpdateSproc)
        Me.ThemedPanel1.Controls.Add(Me.grpInsertSproc)
        Me.ThemedPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ThemedPanel1.Location = New System.Drawing.Point(0, 0)
        Me.ThemedPanel1.Name = "ThemedPanel1"
        Me.ThemedPanel1.RenderAsSolidBackground = True
        Me.ThemedPanel1.Size = New System.Drawing.Size(713, 458)
        Me.ThemedPanel1.TabIndex = 11
        '
        'TableProperties
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(713, 458)
        Me.ControlBox = False
        Me.Controls.Add(Me.GradientFormHeader1)
        Me.Controls.Add(Me.ThemedPanel1)
        Me.FocusControlOnAdd = Me.txtName
        Me.FocusControlOnEdit = Me.txtName
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TableProperties"
        Me.PrimaryBusinessObject = Me.DBETables
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "" & Global.Microsoft.VisualBasic.ChrW(160) & ""
        CType(Me.M4GroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.M4GroupBox1.ResumeLayout(False)
        Me.M4GroupBox1.PerformLayout()
        CType(Me.grpInsertSproc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpInsertSproc.ResumeLayout(False)
        Me.grpInsertSproc.PerformLayout()
        CType(Me.grpUpdateSproc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpUpdateSproc.ResumeLayout(False)
        Me.grpUpdateSproc.PerformLayout()
        CType(Me.grpDeleteSproc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDeleteSproc.ResumeLayout(False)
        Me.grpDeleteSproc.PerformLayout()
        CType(Me.grpCodeGeneration, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCodeGeneration.ResumeLayout(False)
        Me.grpCodeGeneration.PerformLayout()
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ThemedPanel1.ResumeLayout(False)
        Me.ThemedPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DBETables As VelmeNex.ZennoRia.Business.DBETablesBO
    Friend WithEvents DBEHistory As VelmeNex.ZennoRia.Business.DBEHistoryBO
    Friend WithEvents DBEFileGroups As VelmeNex.ZennoRia.Business.DBEFileGroupsBO
    Friend WithEvents Textbox1 As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents lblSchema As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents grpUpdateSproc As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents chkCreateUpdateSproc As VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
    Friend WithEvents Label2 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents txtUpdateSprocName As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents chkCreateInsertSproc As VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
    Friend WithEvents grpInsertSproc As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents Label1 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents txtInsertSprocName As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents chkCreateDeleteSproc As VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
    Friend WithEvents grpDeleteSproc As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents Label4 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents cboDeleteConcurrencyType As VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
    Friend WithEvents Label5 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents txtDeleteSprocName As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents Label3 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents cboUpdateConcurrencyType As VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
    Friend WithEvents grpCodeGeneration As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents Label6 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents cboVersionField As VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
    Friend WithEvents CheckBox1 As VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents GroupBox2 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents Label7 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents Textbox2 As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents ThemedPanel1 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel
End Class
