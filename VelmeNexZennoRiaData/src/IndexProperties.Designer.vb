<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IndexProperties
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
    Friend WithEvents grpUnique As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents M4GroupBox2 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents lblIndexType As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents cboIndexUniqueType As VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
    Friend WithEvents chkDuplicate As VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
    Friend WithEvents chkPadIndex As VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
    Friend WithEvents M4Label6 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents numFillFactor As VelmeNex.ZennoRia.UI.Windows.Forms.NumericUpDown
    Friend WithEvents M4GroupBox3 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents cmdAddField As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdDeleteField As System.Windows.Forms.ToolStripButton
    Friend WithEvents M4GroupBox1 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents txtDescription As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents M4Label2 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents M4Label1 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents cmdCancel As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents cmdSave As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents txtName As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents M4Label5 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents txtTable As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents grpFields As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents grpOptions As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents imgFieldToolbar As System.Windows.Forms.ImageList
    Friend WithEvents chkUnique As VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
    Friend WithEvents chkClustered As VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
    Friend WithEvents lvFields As VelmeNex.ZennoRia.UI.Windows.Forms.ListView
    Friend WithEvents grdHeader As VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim ListViewPopulationSettings1 As VelmeNex.ZennoRia.UI.ListViewPopulationSettings = New VelmeNex.ZennoRia.UI.ListViewPopulationSettings
        Dim Vs_Minimum_Column_Widths1 As VelmeNex.ZennoRia.UI.ListViewPopulationColumn = New VelmeNex.ZennoRia.UI.ListViewPopulationColumn
        Dim Vs_Minimum_Column_Widths2 As VelmeNex.ZennoRia.UI.ListViewPopulationColumn = New VelmeNex.ZennoRia.UI.ListViewPopulationColumn
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(IndexProperties))
        Dim NestedBusinessObjectTranslations2 As VelmeNex.ZennoRia.UI.Windows.Forms.BusinessObjectTranslationItem = New VelmeNex.ZennoRia.UI.Windows.Forms.BusinessObjectTranslationItem
        Dim NestedBusinessObjectTranslations1 As VelmeNex.ZennoRia.UI.Windows.Forms.BusinessObjectTranslationItem = New VelmeNex.ZennoRia.UI.Windows.Forms.BusinessObjectTranslationItem
        Me.M4GroupBox1 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
        Me.txtTable = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
        Me.M4Label5 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.txtDescription = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
        Me.DBEIndexes = New VelmeNex.ZennoRia.Business.DBEIndexesBO(Me.components)
        Me.txtName = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
        Me.M4Label2 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.M4Label1 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.cmdCancel = New VelmeNex.ZennoRia.UI.Windows.Forms.Button
        Me.cmdSave = New VelmeNex.ZennoRia.UI.Windows.Forms.Button
        Me.grpFields = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
        Me.lvFields = New VelmeNex.ZennoRia.UI.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.tsIndex = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedToolStrip
        Me.imgFieldToolbar = New System.Windows.Forms.ImageList(Me.components)
        Me.cmdAddField = New System.Windows.Forms.ToolStripButton
        Me.cmdDeleteField = New System.Windows.Forms.ToolStripButton
        Me.grpOptions = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
        Me.chkClustered = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
        Me.chkUnique = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
        Me.grpUnique = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
        Me.chkDuplicate = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
        Me.cboIndexUniqueType = New VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
        Me.M4GroupBox3 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
        Me.M4Label6 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.numFillFactor = New VelmeNex.ZennoRia.UI.Windows.Forms.NumericUpDown
        Me.chkPadIndex = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
        Me.M4GroupBox2 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
        Me.lblIndexType = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.grdHeader = New VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader(Me.components)
        Me.DBEIndexFields = New VelmeNex.ZennoRia.Business.DBEIndexFieldsBO(Me.components)
        Me.DBEFields = New VelmeNex.ZennoRia.Business.DBEFieldsBO(Me.components)
        Me.IndexFieldItems = New VelmeNex.ZennoRia.UI.Windows.Forms.ChildFormDialog(Me.components)
        Me.ThemedPanel1 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel
        CType(Me.M4GroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.M4GroupBox1.SuspendLayout()
        CType(Me.grpFields, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFields.SuspendLayout()
        Me.tsIndex.SuspendLayout()
        CType(Me.grpOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOptions.SuspendLayout()
        CType(Me.grpUnique, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpUnique.SuspendLayout()
        CType(Me.M4GroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.M4GroupBox3.SuspendLayout()
        CType(Me.numFillFactor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.M4GroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.M4GroupBox2.SuspendLayout()
        Me.ThemedPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'M4GroupBox1
        '
        Me.M4GroupBox1.Controls.Add(Me.txtTable)
        Me.M4GroupBox1.Controls.Add(Me.M4Label5)
        Me.M4GroupBox1.Controls.Add(Me.txtDescription)
        Me.M4GroupBox1.Controls.Add(Me.txtName)
        Me.M4GroupBox1.Controls.Add(Me.M4Label2)
        Me.M4GroupBox1.Controls.Add(Me.M4Label1)
        Me.M4GroupBox1.FillBody = False
        Me.M4GroupBox1.Location = New System.Drawing.Point(9, 62)
        Me.M4GroupBox1.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.M4GroupBox1.Name = "M4GroupBox1"
        Me.M4GroupBox1.ParentContainer = Me
        Me.M4GroupBox1.Size = New System.Drawing.Size(421, 110)
        Me.M4GroupBox1.TabIndex = 0
        Me.M4GroupBox1.TabStop = False
        Me.M4GroupBox1.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.EnhancedWindowsThemeSupport
        Me.M4GroupBox1.Title = "General"
        Me.M4GroupBox1.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.BoldDialogFont
        Me.M4GroupBox1.TransparentBackground = False
        '
        'txtTable
        '
        Me.txtTable.BindingEditable = True
        Me.txtTable.BusinessObjectEvaluated = True
        Me.txtTable.Location = New System.Drawing.Point(74, 19)
        Me.txtTable.MaxLength = 100
        Me.txtTable.Name = "txtTable"
        Me.txtTable.ReadOnly = True
        Me.txtTable.Size = New System.Drawing.Size(329, 20)
        Me.txtTable.TabIndex = 1
        Me.txtTable.TabStop = False
        '
        'M4Label5
        '
        Me.M4Label5.BackColor = System.Drawing.Color.Transparent
        Me.M4Label5.IgnoreManageReadOnlyState = True
        Me.M4Label5.Location = New System.Drawing.Point(35, 21)
        Me.M4Label5.Name = "M4Label5"
        Me.M4Label5.ParentContainer = Me
        Me.M4Label5.Size = New System.Drawing.Size(37, 15)
        Me.M4Label5.TabIndex = 0
        Me.M4Label5.Text = "Table:"
        Me.M4Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDescription
        '
        Me.txtDescription.BindingEditable = True
        Me.txtDescription.BindingField = "idx_desc"
        Me.txtDescription.BusinessObject = Me.DBEIndexes
        Me.txtDescription.BusinessObjectEvaluated = True
        Me.txtDescription.Location = New System.Drawing.Point(74, 76)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(329, 20)
        Me.txtDescription.TabIndex = 5
        '
        'DBEIndexes
        '
        Me.DBEIndexes.ParentContainer = Me
        Me.DBEIndexes.SynchronizingObject = Me
        Me.DBEIndexes.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.None
        '
        'txtName
        '
        Me.txtName.BindingEditable = True
        Me.txtName.BindingField = "idx_name"
        Me.txtName.BusinessObject = Me.DBEIndexes
        Me.txtName.BusinessObjectEvaluated = True
        Me.txtName.Location = New System.Drawing.Point(74, 47)
        Me.txtName.MaxLength = 100
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(329, 20)
        Me.txtName.TabIndex = 3
        '
        'M4Label2
        '
        Me.M4Label2.BackColor = System.Drawing.Color.Transparent
        Me.M4Label2.IgnoreManageReadOnlyState = True
        Me.M4Label2.Location = New System.Drawing.Point(9, 79)
        Me.M4Label2.Name = "M4Label2"
        Me.M4Label2.ParentContainer = Me
        Me.M4Label2.Size = New System.Drawing.Size(63, 15)
        Me.M4Label2.TabIndex = 4
        Me.M4Label2.Text = "Description:"
        Me.M4Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'M4Label1
        '
        Me.M4Label1.BackColor = System.Drawing.Color.Transparent
        Me.M4Label1.IgnoreManageReadOnlyState = True
        Me.M4Label1.Location = New System.Drawing.Point(34, 49)
        Me.M4Label1.Name = "M4Label1"
        Me.M4Label1.ParentContainer = Me
        Me.M4Label1.Size = New System.Drawing.Size(38, 15)
        Me.M4Label1.TabIndex = 2
        Me.M4Label1.Text = "Name:"
        Me.M4Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdCancel
        '
        Me.cmdCancel.BindingProperty = ""
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Location = New System.Drawing.Point(363, 408)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.ParentContainer = Me
        Me.cmdCancel.Size = New System.Drawing.Size(67, 23)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "&Cancel"
        '
        'cmdSave
        '
        Me.cmdSave.BindingProperty = ""
        Me.cmdSave.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdSave.Location = New System.Drawing.Point(280, 408)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.ParentContainer = Me
        Me.cmdSave.Size = New System.Drawing.Size(67, 23)
        Me.cmdSave.TabIndex = 3
        Me.cmdSave.Text = "&Save"
        '
        'grpFields
        '
        Me.grpFields.Controls.Add(Me.lvFields)
        Me.grpFields.Controls.Add(Me.tsIndex)
        Me.grpFields.FillBody = False
        Me.grpFields.Location = New System.Drawing.Point(9, 178)
        Me.grpFields.Name = "grpFields"
        Me.grpFields.ParentContainer = Me
        Me.grpFields.Size = New System.Drawing.Size(260, 215)
        Me.grpFields.TabIndex = 1
        Me.grpFields.TabStop = False
        Me.grpFields.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.EnhancedWindowsThemeSupport
        Me.grpFields.Title = "Fields"
        Me.grpFields.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.BoldDialogFont
        Me.grpFields.TransparentBackground = False
        '
        'lvFields
        '
        Me.lvFields.CausesValidation = False
        Me.lvFields.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.lvFields.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvFields.FullRowSelect = True
        Me.lvFields.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvFields.HideSelection = False
        Me.lvFields.Location = New System.Drawing.Point(2, 41)
        Me.lvFields.MultiSelect = False
        Me.lvFields.Name = "lvFields"
        Me.lvFields.ParentContainer = Me
        ListViewPopulationSettings1.BusinessObjectType = "VelmeNex.ZennoRia.Business.DBEIndexFieldsBO"
        ListViewPopulationSettings1.DropDownFormatString = ""
        Vs_Minimum_Column_Widths1.FormatString = "N/A"
        Vs_Minimum_Column_Widths1.PopulationType = VelmeNex.ZennoRia.UI.ListViewColumnPopulationType.AllColumnProperties
        Vs_Minimum_Column_Widths2.FormatString = "N/A"
        Vs_Minimum_Column_Widths2.PopulationType = VelmeNex.ZennoRia.UI.ListViewColumnPopulationType.AllColumnProperties
        ListViewPopulationSettings1.FormatColumns.AddRange(New VelmeNex.ZennoRia.UI.ListViewPopulationColumn() {Vs_Minimum_Column_Widths1, Vs_Minimum_Column_Widths2})
        ListViewPopulationSettings1.FormatString = "{0}"
        ListViewPopulationSettings1.MethodToExecute = "CopyDataFrom;VelmeNex.ZennoRia.Business.BusinessLayer, VelmeNex.ZennoRia.Busin" & _
            "ess.BusinessCloneDataType"
        ListViewPopulationSettings1.ValueMember = "idf_pk"
        Me.lvFields.PopulationDataSourceSettings = ListViewPopulationSettings1
        Me.lvFields.Size = New System.Drawing.Size(256, 172)
        Me.lvFields.TabIndex = 1
        Me.lvFields.UseCompatibleStateImageBehavior = False
        Me.lvFields.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Name = "ColumnHeader1"
        Me.ColumnHeader1.Text = "Field Name"
        Me.ColumnHeader1.Width = 135
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Name = "ColumnHeader2"
        Me.ColumnHeader2.Text = "Order"
        Me.ColumnHeader2.Width = 100
        '
        'tsIndex
        '
        Me.tsIndex.AllowMerge = False
        Me.tsIndex.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsIndex.ImageList = Me.imgFieldToolbar
        Me.tsIndex.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmdAddField, Me.cmdDeleteField})
        Me.tsIndex.Location = New System.Drawing.Point(2, 16)
        Me.tsIndex.Name = "tsIndex"
        Me.tsIndex.Size = New System.Drawing.Size(256, 25)
        Me.tsIndex.TabIndex = 0
        Me.tsIndex.Text = "ToolStrip1"
        Me.tsIndex.UseAlternateThemeColors = True
        '
        'imgFieldToolbar
        '
        Me.imgFieldToolbar.ImageStream = CType(resources.GetObject("imgFieldToolbar.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgFieldToolbar.TransparentColor = System.Drawing.Color.Transparent
        Me.imgFieldToolbar.Images.SetKeyName(0, "element_add.ico")
        Me.imgFieldToolbar.Images.SetKeyName(1, "element_delete.ico")
        '
        'cmdAddField
        '
        Me.cmdAddField.Image = CType(resources.GetObject("cmdAddField.Image"), System.Drawing.Image)
        Me.cmdAddField.Name = "cmdAddField"
        Me.cmdAddField.Size = New System.Drawing.Size(49, 22)
        Me.cmdAddField.Text = "Add"
        Me.cmdAddField.ToolTipText = "Add a field"
        '
        'cmdDeleteField
        '
        Me.cmdDeleteField.Enabled = False
        Me.cmdDeleteField.Image = CType(resources.GetObject("cmdDeleteField.Image"), System.Drawing.Image)
        Me.cmdDeleteField.Name = "cmdDeleteField"
        Me.cmdDeleteField.Size = New System.Drawing.Size(60, 22)
        Me.cmdDeleteField.Text = "Delete"
        Me.cmdDeleteField.ToolTipText = "Remove the select field"
        '
        'grpOptions
        '
        Me.grpOptions.Controls.Add(Me.chkClustered)
        Me.grpOptions.Controls.Add(Me.chkUnique)
        Me.grpOptions.Controls.Add(Me.grpUnique)
        Me.grpOptions.Controls.Add(Me.M4GroupBox3)
        Me.grpOptions.FillBody = False
        Me.grpOptions.Location = New System.Drawing.Point(280, 178)
        Me.grpOptions.Name = "grpOptions"
        Me.grpOptions.ParentContainer = Me
        Me.grpOptions.Size = New System.Drawing.Size(150, 215)
        Me.grpOptions.TabIndex = 2
        Me.grpOptions.TabStop = False
        Me.grpOptions.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.EnhancedWindowsThemeSupport
        Me.grpOptions.Title = "Options"
        Me.grpOptions.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.BoldDialogFont
        Me.grpOptions.TransparentBackground = False
        '
        'chkClustered
        '
        Me.chkClustered.BackColor = System.Drawing.Color.Transparent
        Me.chkClustered.BindingField = "idx_clustered"
        Me.chkClustered.BusinessObject = Me.DBEIndexes
        Me.chkClustered.BusinessObjectEvaluated = True
        Me.chkClustered.Location = New System.Drawing.Point(18, 186)
        Me.chkClustered.Margin = New System.Windows.Forms.Padding(3, 3, 3, 1)
        Me.chkClustered.Name = "chkClustered"
        Me.chkClustered.ParentContainer = Me
        Me.chkClustered.Size = New System.Drawing.Size(105, 24)
        Me.chkClustered.TabIndex = 3
        Me.chkClustered.Text = "Clustered"
        Me.chkClustered.UseVisualStyleBackColor = False
        '
        'chkUnique
        '
        Me.chkUnique.BackColor = System.Drawing.Color.Transparent
        Me.chkUnique.BindingField = "idx_unique"
        Me.chkUnique.BusinessObject = Me.DBEIndexes
        Me.chkUnique.BusinessObjectEvaluated = True
        Me.chkUnique.Location = New System.Drawing.Point(18, 21)
        Me.chkUnique.Name = "chkUnique"
        Me.chkUnique.ParentContainer = Me
        Me.chkUnique.Size = New System.Drawing.Size(91, 16)
        Me.chkUnique.TabIndex = 0
        Me.chkUnique.Text = "Unique"
        Me.chkUnique.UseVisualStyleBackColor = False
        '
        'grpUnique
        '
        Me.grpUnique.Controls.Add(Me.chkDuplicate)
        Me.grpUnique.Controls.Add(Me.cboIndexUniqueType)
        Me.grpUnique.FillBody = False
        Me.grpUnique.Location = New System.Drawing.Point(10, 29)
        Me.grpUnique.Name = "grpUnique"
        Me.grpUnique.ParentContainer = Me
        Me.grpUnique.Size = New System.Drawing.Size(131, 71)
        Me.grpUnique.TabIndex = 1
        Me.grpUnique.TabStop = False
        Me.grpUnique.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.EnhancedWindowsThemeSupport
        Me.grpUnique.Title = ""
        Me.grpUnique.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.BoldDialogFont
        Me.grpUnique.TransparentBackground = False
        '
        'chkDuplicate
        '
        Me.chkDuplicate.AutoSize = True
        Me.chkDuplicate.BackColor = System.Drawing.Color.Transparent
        Me.chkDuplicate.BindingField = "idx_ignoreduplicatekey"
        Me.chkDuplicate.BusinessObject = Me.DBEIndexes
        Me.chkDuplicate.BusinessObjectEvaluated = True
        Me.chkDuplicate.Enabled = False
        Me.chkDuplicate.Location = New System.Drawing.Point(9, 47)
        Me.chkDuplicate.Name = "chkDuplicate"
        Me.chkDuplicate.ParentContainer = Me
        Me.chkDuplicate.Size = New System.Drawing.Size(122, 17)
        Me.chkDuplicate.TabIndex = 1
        Me.chkDuplicate.Text = "Ignore duplicate key"
        Me.chkDuplicate.UseVisualStyleBackColor = False
        '
        'cboIndexUniqueType
        '
        Me.cboIndexUniqueType.BindingField = "idx_uniquetype"
        Me.cboIndexUniqueType.BusinessObject = Me.DBEIndexes
        Me.cboIndexUniqueType.BusinessObjectEvaluated = True
        Me.cboIndexUniqueType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboIndexUniqueType.FormattingEnabled = True
        Me.cboIndexUniqueType.Location = New System.Drawing.Point(9, 16)
        Me.cboIndexUniqueType.Name = "cboIndexUniqueType"
        Me.cboIndexUniqueType.ParentContainer = Me
        Me.cboIndexUniqueType.PopulationEnumName = "VelmeNex.ZennoRia.DBEngine.SQL.SQLIndexUniqueType"
        Me.cboIndexUniqueType.PopulationType = VelmeNex.ZennoRia.UI.ListPopulationType.Enumeration
        Me.cboIndexUniqueType.Size = New System.Drawing.Size(113, 21)
        Me.cboIndexUniqueType.TabIndex = 0
        '
        'M4GroupBox3
        '
        Me.M4GroupBox3.Controls.Add(Me.M4Label6)
        Me.M4GroupBox3.Controls.Add(Me.numFillFactor)
        Me.M4GroupBox3.Controls.Add(Me.chkPadIndex)
        Me.M4GroupBox3.FillBody = False
        Me.M4GroupBox3.Location = New System.Drawing.Point(10, 108)
        Me.M4GroupBox3.Name = "M4GroupBox3"
        Me.M4GroupBox3.ParentContainer = Me
        Me.M4GroupBox3.Size = New System.Drawing.Size(131, 71)
        Me.M4GroupBox3.TabIndex = 2
        Me.M4GroupBox3.TabStop = False
        Me.M4GroupBox3.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.EnhancedWindowsThemeSupport
        Me.M4GroupBox3.Title = "Fill Factor"
        Me.M4GroupBox3.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.BoldDialogFont
        Me.M4GroupBox3.TransparentBackground = False
        '
        'M4Label6
        '
        Me.M4Label6.BackColor = System.Drawing.Color.Transparent
        Me.M4Label6.IgnoreManageReadOnlyState = True
        Me.M4Label6.Location = New System.Drawing.Point(60, 21)
        Me.M4Label6.Margin = New System.Windows.Forms.Padding(3, 3, 3, 1)
        Me.M4Label6.Name = "M4Label6"
        Me.M4Label6.ParentContainer = Me
        Me.M4Label6.Size = New System.Drawing.Size(15, 15)
        Me.M4Label6.TabIndex = 1
        Me.M4Label6.Text = "%"
        '
        'numFillFactor
        '
        Me.numFillFactor.BindingField = "idx_fillfactor"
        Me.numFillFactor.BusinessObject = Me.DBEIndexes
        Me.numFillFactor.BusinessObjectEvaluated = True
        Me.numFillFactor.Location = New System.Drawing.Point(9, 18)
        Me.numFillFactor.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.numFillFactor.Name = "numFillFactor"
        Me.numFillFactor.Size = New System.Drawing.Size(49, 20)
        Me.numFillFactor.TabIndex = 0
        '
        'chkPadIndex
        '
        Me.chkPadIndex.BackColor = System.Drawing.Color.Transparent
        Me.chkPadIndex.BindingField = "idx_padindex"
        Me.chkPadIndex.BusinessObject = Me.DBEIndexes
        Me.chkPadIndex.BusinessObjectEvaluated = True
        Me.chkPadIndex.Enabled = False
        Me.chkPadIndex.Location = New System.Drawing.Point(9, 42)
        Me.chkPadIndex.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.chkPadIndex.Name = "chkPadIndex"
        Me.chkPadIndex.ParentContainer = Me
        Me.chkPadIndex.Size = New System.Drawing.Size(113, 24)
        Me.chkPadIndex.TabIndex = 2
        Me.chkPadIndex.Text = "Pad Index"
        Me.chkPadIndex.UseVisualStyleBackColor = False
        '
        'M4GroupBox2
        '
        Me.M4GroupBox2.Controls.Add(Me.lblIndexType)
        Me.M4GroupBox2.FillBody = False
        Me.M4GroupBox2.Location = New System.Drawing.Point(9, 398)
        Me.M4GroupBox2.Name = "M4GroupBox2"
        Me.M4GroupBox2.ParentContainer = Me
        Me.M4GroupBox2.Size = New System.Drawing.Size(260, 36)
        Me.M4GroupBox2.TabIndex = 8
        Me.M4GroupBox2.TabStop = False
        Me.M4GroupBox2.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.EnhancedWindowsThemeSupport
        Me.M4GroupBox2.Title = "Index Type"
        Me.M4GroupBox2.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.BoldDialogFont
        Me.M4GroupBox2.TransparentBackground = False
        '
        'lblIndexType
        '
        Me.lblIndexType.BackColor = System.Drawing.Color.Transparent
        Me.lblIndexType.IgnoreManageReadOnlyState = True
        Me.lblIndexType.Location = New System.Drawing.Point(10, 16)
        Me.lblIndexType.Name = "lblIndexType"
        Me.lblIndexType.ParentContainer = Me
        Me.lblIndexType.Size = New System.Drawing.Size(244, 15)
        Me.lblIndexType.TabIndex = 0
        Me.lblIndexType.Text = "Primary"
        '
        'grdHeader
        '
        Me.grdHeader.DetailText = "Maintain the index properties below."
        Me.grdHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.grdHeader.HeaderImage = CType(resources.GetObject("grdHeader.HeaderImage"), System.Drawing.Image)
        Me.grdHeader.Location = New System.Drawing.Point(0, 0)
        Me.grdHeader.Margin = New System.Windows.Forms.Padding(3, 3, 3, 1)
        Me.grdHeader.Name = "grdHeader"
        Me.grdHeader.ParentContainer = Me
        Me.grdHeader.PropertyToLocalize = "Title"
        Me.grdHeader.Size = New System.Drawing.Size(439, 60)
        Me.grdHeader.TabIndex = 9
        Me.grdHeader.TabStop = False
        Me.grdHeader.Title = "Index Properties"
        Me.grdHeader.UseAlternateThemeColors = True
        '
        'DBEIndexFields
        '
        Me.DBEIndexFields.ParentBusinessObject = Me.DBEIndexes
        Me.DBEIndexFields.ParentContainer = Me
        Me.DBEIndexFields.SynchronizingObject = Me
        Me.DBEIndexFields.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.None
        '
        'DBEFields
        '
        Me.DBEFields.ParentContainer = Me
        Me.DBEFields.ParentProfile = Nothing
        Me.DBEFields.SynchronizingObject = Me
        Me.DBEFields.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.None
        '
        'IndexFieldItems
        '
        NestedBusinessObjectTranslations2.DestinationBusinessObject = "IndexPropertiesFieldDialog.DBEIndexFields"
        NestedBusinessObjectTranslations2.SourceBusinessObject = "IndexProperties.DBEIndexFields"
        NestedBusinessObjectTranslations1.DestinationBusinessObject = "IndexPropertiesFieldDialog.DBEIndexes"
        NestedBusinessObjectTranslations1.SourceBusinessObject = "IndexProperties.DBEIndexes"
        Me.IndexFieldItems.BusinessObjectTranslations.AddRange(New VelmeNex.ZennoRia.UI.Windows.Forms.BusinessObjectTranslationItem() {NestedBusinessObjectTranslations2, NestedBusinessObjectTranslations1})
        Me.IndexFieldItems.ChildForm = "VelmeNex.ZennoRia.Data.IndexPropertiesFieldDialog"
        Me.IndexFieldItems.ParentForm = Me
        '
        'ThemedPanel1
        '
        Me.ThemedPanel1.Controls.Add(Me.M4GroupBox1)
        Me.ThemedPanel1.Controls.Add(Me.M4GroupBox2)
        Me.ThemedPanel1.Controls.Add(Me.cmdCancel)
        Me.ThemedPanel1.Controls.Add(Me.grpOptions)
        Me.ThemedPanel1.Controls.Add(Me.cmdSave)
        Me.ThemedPanel1.Controls.Add(Me.grpFields)
        Me.ThemedPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ThemedPanel1.Location = New System.Drawing.Point(0, 0)
        Me.ThemedPanel1.Name = "ThemedPanel1"
        Me.ThemedPanel1.RenderAsSolidBackground = True
        Me.ThemedPanel1.Size = New System.Drawing.Size(439, 446)
        Me.ThemedPanel1.TabIndex = 10
        '
        'IndexProperties
        '
        Me.AutoShowDeleteConfirmation = False
        Me.ClientSize = New System.Drawing.Size(439, 446)
        Me.ControlBox = False
        Me.Controls.Add(Me.grdHeader)
        Me.Controls.Add(Me.ThemedPanel1)
        Me.FocusControlOnAdd = Me.txtName
        Me.FocusControlOnEdit = Me.txtName
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "IndexProperties"
        Me.PrimaryBusinessObject = Me.DBEIndexes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = ChrW(160)
        CType(Me.M4GroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.M4GroupBox1.ResumeLayout(False)
        Me.M4GroupBox1.PerformLayout()
        CType(Me.grpFields, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFields.ResumeLayout(False)
        Me.grpFields.PerformLayout()
        Me.tsIndex.ResumeLayout(False)
        Me.tsIndex.PerformLayout()
        CType(Me.grpOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOptions.ResumeLayout(False)
        CType(Me.grpUnique, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpUnique.ResumeLayout(False)
        Me.grpUnique.PerformLayout()
        CType(Me.M4GroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.M4GroupBox3.ResumeLayout(False)
        CType(Me.numFillFactor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.M4GroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.M4GroupBox2.ResumeLayout(False)
        Me.ThemedPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tsIndex As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedToolStrip
    Friend WithEvents DBEIndexes As VelmeNex.ZennoRia.Business.DBEIndexesBO
    Friend WithEvents DBEIndexFields As VelmeNex.ZennoRia.Business.DBEIndexFieldsBO
    Friend WithEvents DBEFields As VelmeNex.ZennoRia.Business.DBEFieldsBO
    Friend WithEvents IndexFieldItems As VelmeNex.ZennoRia.UI.Windows.Forms.ChildFormDialog
    Friend WithEvents ThemedPanel1 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel
End Class
