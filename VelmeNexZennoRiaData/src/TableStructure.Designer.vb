<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TableStructure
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TableStructure))
        Me.lstFields = New System.Windows.Forms.ListView()
        Me.colName = New System.Windows.Forms.ColumnHeader()
        Me.colType = New System.Windows.Forms.ColumnHeader()
        Me.colSize = New System.Windows.Forms.ColumnHeader()
        Me.colKey = New System.Windows.Forms.ColumnHeader()
        Me.cmdNewField = New VelmeNex.ZennoRia.UI.Windows.Forms.Button()
        Me.cmdDeleteField = New VelmeNex.ZennoRia.UI.Windows.Forms.Button()
        Me.cmdMoveUp = New VelmeNex.ZennoRia.UI.Windows.Forms.Button()
        Me.cmdMoveDown = New VelmeNex.ZennoRia.UI.Windows.Forms.Button()
        Me.lblName = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.lblType = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.cboType = New System.Windows.Forms.ComboBox()
        Me.lblSize = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.nudSize = New System.Windows.Forms.NumericUpDown()
        Me.lblPrecision = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.nudPrecision = New System.Windows.Forms.NumericUpDown()
        Me.lblScale = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.nudScale = New System.Windows.Forms.NumericUpDown()
        Me.chkPrimaryKey = New System.Windows.Forms.CheckBox()
        Me.chkAllowNull = New System.Windows.Forms.CheckBox()
        Me.chkIdentity = New System.Windows.Forms.CheckBox()
        Me.lblSeed = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.nudSeed = New System.Windows.Forms.NumericUpDown()
        Me.lblIncrement = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.nudIncrement = New System.Windows.Forms.NumericUpDown()
        Me.lblDefault = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.txtDefault = New System.Windows.Forms.TextBox()
        Me.cmdDefault = New VelmeNex.ZennoRia.UI.Windows.Forms.Button()
        Me.lblDescription = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.txtDescription = New System.Windows.Forms.TextBox()
        Me.grpField = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
        Me.cmdSave = New VelmeNex.ZennoRia.UI.Windows.Forms.Button()
        Me.cmdCancel = New VelmeNex.ZennoRia.UI.Windows.Forms.Button()
        Me.GradientFormHeader1 = New VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader(Me.components)
        Me.ThemedPanel1 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel()
        Me.DBETables = New VelmeNex.ZennoRia.Business.DBETablesBO(Me.components)
        Me.DBEFields = New VelmeNex.ZennoRia.Business.DBEFieldsBO(Me.components)
        Me.DBEHistory = New VelmeNex.ZennoRia.Business.DBEHistoryBO(Me.components)
        CType(Me.grpField, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpField.SuspendLayout()
        CType(Me.nudSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudPrecision, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudScale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudSeed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudIncrement, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ThemedPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstFields
        '
        Me.lstFields.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstFields.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colName, Me.colType, Me.colSize, Me.colKey})
        Me.lstFields.FullRowSelect = True
        Me.lstFields.HideSelection = False
        Me.lstFields.Location = New System.Drawing.Point(9, 61)
        Me.lstFields.MultiSelect = False
        Me.lstFields.Name = "lstFields"
        Me.lstFields.Size = New System.Drawing.Size(300, 338)
        Me.lstFields.TabIndex = 0
        Me.lstFields.UseCompatibleStateImageBehavior = False
        Me.lstFields.View = System.Windows.Forms.View.Details
        '
        'colName
        '
        Me.colName.Text = "Field Name"
        Me.colName.Width = 120
        '
        'colType
        '
        Me.colType.Text = "Type"
        Me.colType.Width = 80
        '
        'colSize
        '
        Me.colSize.Text = "Size"
        Me.colSize.Width = 50
        '
        'colKey
        '
        Me.colKey.Text = "Key"
        Me.colKey.Width = 40
        '
        'cmdNewField
        '
        Me.cmdNewField.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdNewField.BindingProperty = ""
        Me.cmdNewField.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdNewField.Location = New System.Drawing.Point(9, 405)
        Me.cmdNewField.Name = "cmdNewField"
        Me.cmdNewField.ParentContainer = Me
        Me.cmdNewField.Size = New System.Drawing.Size(72, 23)
        Me.cmdNewField.TabIndex = 1
        Me.cmdNewField.Text = "&New"
        '
        'cmdDeleteField
        '
        Me.cmdDeleteField.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdDeleteField.BindingProperty = ""
        Me.cmdDeleteField.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdDeleteField.Location = New System.Drawing.Point(85, 405)
        Me.cmdDeleteField.Name = "cmdDeleteField"
        Me.cmdDeleteField.ParentContainer = Me
        Me.cmdDeleteField.Size = New System.Drawing.Size(72, 23)
        Me.cmdDeleteField.TabIndex = 2
        Me.cmdDeleteField.Text = "&Delete"
        '
        'cmdMoveUp
        '
        Me.cmdMoveUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdMoveUp.BindingProperty = ""
        Me.cmdMoveUp.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdMoveUp.Location = New System.Drawing.Point(161, 405)
        Me.cmdMoveUp.Name = "cmdMoveUp"
        Me.cmdMoveUp.ParentContainer = Me
        Me.cmdMoveUp.Size = New System.Drawing.Size(72, 23)
        Me.cmdMoveUp.TabIndex = 3
        Me.cmdMoveUp.Text = "Move &Up"
        '
        'cmdMoveDown
        '
        Me.cmdMoveDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdMoveDown.BindingProperty = ""
        Me.cmdMoveDown.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdMoveDown.Location = New System.Drawing.Point(237, 405)
        Me.cmdMoveDown.Name = "cmdMoveDown"
        Me.cmdMoveDown.ParentContainer = Me
        Me.cmdMoveDown.Size = New System.Drawing.Size(72, 23)
        Me.cmdMoveDown.TabIndex = 4
        Me.cmdMoveDown.Text = "Move D&own"
        '
        'lblName
        '
        Me.lblName.BackColor = System.Drawing.Color.Transparent
        Me.lblName.IgnoreManageReadOnlyState = True
        Me.lblName.Location = New System.Drawing.Point(5, 24)
        Me.lblName.Name = "lblName"
        Me.lblName.ParentContainer = Me
        Me.lblName.Size = New System.Drawing.Size(75, 15)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "Name:"
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(86, 22)
        Me.txtName.MaxLength = 128
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(210, 20)
        Me.txtName.TabIndex = 1
        '
        'lblType
        '
        Me.lblType.BackColor = System.Drawing.Color.Transparent
        Me.lblType.IgnoreManageReadOnlyState = True
        Me.lblType.Location = New System.Drawing.Point(5, 50)
        Me.lblType.Name = "lblType"
        Me.lblType.ParentContainer = Me
        Me.lblType.Size = New System.Drawing.Size(75, 15)
        Me.lblType.TabIndex = 2
        Me.lblType.Text = "Type:"
        Me.lblType.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboType
        '
        Me.cboType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboType.Location = New System.Drawing.Point(86, 48)
        Me.cboType.Name = "cboType"
        Me.cboType.Size = New System.Drawing.Size(150, 21)
        Me.cboType.TabIndex = 3
        '
        'lblSize
        '
        Me.lblSize.BackColor = System.Drawing.Color.Transparent
        Me.lblSize.IgnoreManageReadOnlyState = True
        Me.lblSize.Location = New System.Drawing.Point(5, 76)
        Me.lblSize.Name = "lblSize"
        Me.lblSize.ParentContainer = Me
        Me.lblSize.Size = New System.Drawing.Size(75, 15)
        Me.lblSize.TabIndex = 4
        Me.lblSize.Text = "Size:"
        Me.lblSize.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudSize
        '
        Me.nudSize.Location = New System.Drawing.Point(86, 74)
        Me.nudSize.Maximum = New Decimal(New Integer() {2147483647, 0, 0, 0})
        Me.nudSize.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.nudSize.Name = "nudSize"
        Me.nudSize.Size = New System.Drawing.Size(90, 20)
        Me.nudSize.TabIndex = 5
        '
        'lblPrecision
        '
        Me.lblPrecision.BackColor = System.Drawing.Color.Transparent
        Me.lblPrecision.IgnoreManageReadOnlyState = True
        Me.lblPrecision.Location = New System.Drawing.Point(5, 102)
        Me.lblPrecision.Name = "lblPrecision"
        Me.lblPrecision.ParentContainer = Me
        Me.lblPrecision.Size = New System.Drawing.Size(75, 15)
        Me.lblPrecision.TabIndex = 6
        Me.lblPrecision.Text = "Precision:"
        Me.lblPrecision.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudPrecision
        '
        Me.nudPrecision.Location = New System.Drawing.Point(86, 100)
        Me.nudPrecision.Maximum = New Decimal(New Integer() {53, 0, 0, 0})
        Me.nudPrecision.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudPrecision.Name = "nudPrecision"
        Me.nudPrecision.Size = New System.Drawing.Size(90, 20)
        Me.nudPrecision.TabIndex = 7
        '
        'lblScale
        '
        Me.lblScale.BackColor = System.Drawing.Color.Transparent
        Me.lblScale.IgnoreManageReadOnlyState = True
        Me.lblScale.Location = New System.Drawing.Point(5, 128)
        Me.lblScale.Name = "lblScale"
        Me.lblScale.ParentContainer = Me
        Me.lblScale.Size = New System.Drawing.Size(75, 15)
        Me.lblScale.TabIndex = 8
        Me.lblScale.Text = "Scale:"
        Me.lblScale.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudScale
        '
        Me.nudScale.Location = New System.Drawing.Point(86, 126)
        Me.nudScale.Maximum = New Decimal(New Integer() {38, 0, 0, 0})
        Me.nudScale.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudScale.Name = "nudScale"
        Me.nudScale.Size = New System.Drawing.Size(90, 20)
        Me.nudScale.TabIndex = 9
        '
        'chkPrimaryKey
        '
        Me.chkPrimaryKey.AutoSize = True
        Me.chkPrimaryKey.Location = New System.Drawing.Point(86, 152)
        Me.chkPrimaryKey.Name = "chkPrimaryKey"
        Me.chkPrimaryKey.Size = New System.Drawing.Size(120, 17)
        Me.chkPrimaryKey.TabIndex = 10
        Me.chkPrimaryKey.Text = "Primary Key"
        Me.chkPrimaryKey.UseVisualStyleBackColor = True
        '
        'chkAllowNull
        '
        Me.chkAllowNull.AutoSize = True
        Me.chkAllowNull.Location = New System.Drawing.Point(86, 174)
        Me.chkAllowNull.Name = "chkAllowNull"
        Me.chkAllowNull.Size = New System.Drawing.Size(120, 17)
        Me.chkAllowNull.TabIndex = 11
        Me.chkAllowNull.Text = "Allow Nulls"
        Me.chkAllowNull.UseVisualStyleBackColor = True
        '
        'chkIdentity
        '
        Me.chkIdentity.AutoSize = True
        Me.chkIdentity.Location = New System.Drawing.Point(86, 196)
        Me.chkIdentity.Name = "chkIdentity"
        Me.chkIdentity.Size = New System.Drawing.Size(120, 17)
        Me.chkIdentity.TabIndex = 12
        Me.chkIdentity.Text = "Identity"
        Me.chkIdentity.UseVisualStyleBackColor = True
        '
        'lblSeed
        '
        Me.lblSeed.BackColor = System.Drawing.Color.Transparent
        Me.lblSeed.IgnoreManageReadOnlyState = True
        Me.lblSeed.Location = New System.Drawing.Point(5, 222)
        Me.lblSeed.Name = "lblSeed"
        Me.lblSeed.ParentContainer = Me
        Me.lblSeed.Size = New System.Drawing.Size(75, 15)
        Me.lblSeed.TabIndex = 13
        Me.lblSeed.Text = "Seed:"
        Me.lblSeed.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudSeed
        '
        Me.nudSeed.Location = New System.Drawing.Point(86, 220)
        Me.nudSeed.Maximum = New Decimal(New Integer() {2147483647, 0, 0, 0})
        Me.nudSeed.Minimum = New Decimal(New Integer() {2147483647, 0, 0, -2147483648})
        Me.nudSeed.Name = "nudSeed"
        Me.nudSeed.Size = New System.Drawing.Size(90, 20)
        Me.nudSeed.TabIndex = 14
        '
        'lblIncrement
        '
        Me.lblIncrement.BackColor = System.Drawing.Color.Transparent
        Me.lblIncrement.IgnoreManageReadOnlyState = True
        Me.lblIncrement.Location = New System.Drawing.Point(5, 248)
        Me.lblIncrement.Name = "lblIncrement"
        Me.lblIncrement.ParentContainer = Me
        Me.lblIncrement.Size = New System.Drawing.Size(75, 15)
        Me.lblIncrement.TabIndex = 15
        Me.lblIncrement.Text = "Increment:"
        Me.lblIncrement.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudIncrement
        '
        Me.nudIncrement.Location = New System.Drawing.Point(86, 246)
        Me.nudIncrement.Maximum = New Decimal(New Integer() {2147483647, 0, 0, 0})
        Me.nudIncrement.Minimum = New Decimal(New Integer() {2147483647, 0, 0, -2147483648})
        Me.nudIncrement.Name = "nudIncrement"
        Me.nudIncrement.Size = New System.Drawing.Size(90, 20)
        Me.nudIncrement.TabIndex = 16
        '
        'lblDefault
        '
        Me.lblDefault.BackColor = System.Drawing.Color.Transparent
        Me.lblDefault.IgnoreManageReadOnlyState = True
        Me.lblDefault.Location = New System.Drawing.Point(5, 274)
        Me.lblDefault.Name = "lblDefault"
        Me.lblDefault.ParentContainer = Me
        Me.lblDefault.Size = New System.Drawing.Size(75, 15)
        Me.lblDefault.TabIndex = 17
        Me.lblDefault.Text = "Default:"
        Me.lblDefault.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDefault
        '
        Me.txtDefault.Location = New System.Drawing.Point(86, 272)
        Me.txtDefault.Name = "txtDefault"
        Me.txtDefault.Size = New System.Drawing.Size(180, 20)
        Me.txtDefault.TabIndex = 18
        '
        'cmdDefault
        '
        Me.cmdDefault.BindingProperty = ""
        Me.cmdDefault.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdDefault.Location = New System.Drawing.Point(270, 270)
        Me.cmdDefault.Name = "cmdDefault"
        Me.cmdDefault.ParentContainer = Me
        Me.cmdDefault.Size = New System.Drawing.Size(26, 23)
        Me.cmdDefault.TabIndex = 19
        Me.cmdDefault.Text = "..."
        '
        'lblDescription
        '
        Me.lblDescription.BackColor = System.Drawing.Color.Transparent
        Me.lblDescription.IgnoreManageReadOnlyState = True
        Me.lblDescription.Location = New System.Drawing.Point(5, 300)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.ParentContainer = Me
        Me.lblDescription.Size = New System.Drawing.Size(75, 15)
        Me.lblDescription.TabIndex = 20
        Me.lblDescription.Text = "Description:"
        Me.lblDescription.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(86, 298)
        Me.txtDescription.Multiline = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(210, 58)
        Me.txtDescription.TabIndex = 21
        '
        'grpField
        '
        Me.grpField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpField.Controls.Add(Me.txtDescription)
        Me.grpField.Controls.Add(Me.lblDescription)
        Me.grpField.Controls.Add(Me.cmdDefault)
        Me.grpField.Controls.Add(Me.txtDefault)
        Me.grpField.Controls.Add(Me.lblDefault)
        Me.grpField.Controls.Add(Me.nudIncrement)
        Me.grpField.Controls.Add(Me.lblIncrement)
        Me.grpField.Controls.Add(Me.nudSeed)
        Me.grpField.Controls.Add(Me.lblSeed)
        Me.grpField.Controls.Add(Me.chkIdentity)
        Me.grpField.Controls.Add(Me.chkAllowNull)
        Me.grpField.Controls.Add(Me.chkPrimaryKey)
        Me.grpField.Controls.Add(Me.nudScale)
        Me.grpField.Controls.Add(Me.lblScale)
        Me.grpField.Controls.Add(Me.nudPrecision)
        Me.grpField.Controls.Add(Me.lblPrecision)
        Me.grpField.Controls.Add(Me.nudSize)
        Me.grpField.Controls.Add(Me.lblSize)
        Me.grpField.Controls.Add(Me.cboType)
        Me.grpField.Controls.Add(Me.lblType)
        Me.grpField.Controls.Add(Me.txtName)
        Me.grpField.Controls.Add(Me.lblName)
        Me.grpField.FillBody = False
        Me.grpField.Location = New System.Drawing.Point(318, 61)
        Me.grpField.Name = "grpField"
        Me.grpField.ParentContainer = Me
        Me.grpField.Size = New System.Drawing.Size(313, 367)
        Me.grpField.TabIndex = 5
        Me.grpField.TabStop = False
        Me.grpField.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.UseApplicationSetting
        Me.grpField.Title = "Field"
        Me.grpField.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.Normal
        Me.grpField.TransparentBackground = False
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSave.BindingProperty = ""
        Me.cmdSave.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdSave.Location = New System.Drawing.Point(473, 437)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.ParentContainer = Me
        Me.cmdSave.Size = New System.Drawing.Size(75, 23)
        Me.cmdSave.TabIndex = 6
        Me.cmdSave.Text = "&Save"
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BindingProperty = ""
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Location = New System.Drawing.Point(556, 437)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.ParentContainer = Me
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 7
        Me.cmdCancel.Text = "&Cancel"
        '
        'GradientFormHeader1
        '
        Me.GradientFormHeader1.DetailText = "Add, change, delete and order the fields of the table."
        Me.GradientFormHeader1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GradientFormHeader1.HeaderImage = CType(resources.GetObject("GradientFormHeader1.HeaderImage"), System.Drawing.Image)
        Me.GradientFormHeader1.Location = New System.Drawing.Point(0, 0)
        Me.GradientFormHeader1.Name = "GradientFormHeader1"
        Me.GradientFormHeader1.ParentContainer = Me
        Me.GradientFormHeader1.PropertyToLocalize = "Title"
        Me.GradientFormHeader1.Size = New System.Drawing.Size(640, 55)
        Me.GradientFormHeader1.TabIndex = 1
        Me.GradientFormHeader1.TabStop = False
        Me.GradientFormHeader1.Title = "Table Structure"
        Me.GradientFormHeader1.UseAlternateThemeColors = True
        '
        'ThemedPanel1
        '
        Me.ThemedPanel1.Controls.Add(Me.lstFields)
        Me.ThemedPanel1.Controls.Add(Me.cmdNewField)
        Me.ThemedPanel1.Controls.Add(Me.cmdDeleteField)
        Me.ThemedPanel1.Controls.Add(Me.cmdMoveUp)
        Me.ThemedPanel1.Controls.Add(Me.cmdMoveDown)
        Me.ThemedPanel1.Controls.Add(Me.grpField)
        Me.ThemedPanel1.Controls.Add(Me.cmdSave)
        Me.ThemedPanel1.Controls.Add(Me.cmdCancel)
        Me.ThemedPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ThemedPanel1.Location = New System.Drawing.Point(0, 0)
        Me.ThemedPanel1.Name = "ThemedPanel1"
        Me.ThemedPanel1.RenderAsSolidBackground = True
        Me.ThemedPanel1.Size = New System.Drawing.Size(640, 470)
        Me.ThemedPanel1.TabIndex = 0
        '
        'DBETables
        '
        Me.DBETables.ParentContainer = Me
        Me.DBETables.SynchronizingObject = Me
        '
        'DBEFields
        '
        Me.DBEFields.ParentContainer = Me
        Me.DBEFields.SynchronizingObject = Me
        '
        'DBEHistory
        '
        Me.DBEHistory.ParentContainer = Me
        Me.DBEHistory.SynchronizingObject = Me
        '
        'TableStructure
        '
        Me.AcceptButton = Me.cmdSave
        Me.AutoDeleteMessage = "Are you sure you wish to delete the selected field?"
        Me.AutoDeleteTitle = "Delete Field?"
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.AutoShowSaveChangesMessage = False
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(640, 470)
        Me.Controls.Add(Me.GradientFormHeader1)
        Me.Controls.Add(Me.ThemedPanel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(656, 508)
        Me.Name = "TableStructure"
        Me.PrimaryBusinessObject = Me.DBEFields
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Table Structure"
        CType(Me.grpField, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpField.ResumeLayout(False)
        Me.grpField.PerformLayout()
        CType(Me.nudSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudPrecision, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudScale, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudSeed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudIncrement, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ThemedPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstFields As System.Windows.Forms.ListView
    Friend WithEvents colName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colType As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSize As System.Windows.Forms.ColumnHeader
    Friend WithEvents colKey As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdNewField As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents cmdDeleteField As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents cmdMoveUp As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents cmdMoveDown As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents lblName As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblType As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents cboType As System.Windows.Forms.ComboBox
    Friend WithEvents lblSize As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents nudSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblPrecision As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents nudPrecision As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblScale As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents nudScale As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkPrimaryKey As System.Windows.Forms.CheckBox
    Friend WithEvents chkAllowNull As System.Windows.Forms.CheckBox
    Friend WithEvents chkIdentity As System.Windows.Forms.CheckBox
    Friend WithEvents lblSeed As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents nudSeed As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblIncrement As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents nudIncrement As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblDefault As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents txtDefault As System.Windows.Forms.TextBox
    Friend WithEvents cmdDefault As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents lblDescription As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents grpField As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents cmdSave As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents cmdCancel As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents GradientFormHeader1 As VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader
    Friend WithEvents ThemedPanel1 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel
    Friend WithEvents DBETables As VelmeNex.ZennoRia.Business.DBETablesBO
    Friend WithEvents DBEFields As VelmeNex.ZennoRia.Business.DBEFieldsBO
    Friend WithEvents DBEHistory As VelmeNex.ZennoRia.Business.DBEHistoryBO

End Class
