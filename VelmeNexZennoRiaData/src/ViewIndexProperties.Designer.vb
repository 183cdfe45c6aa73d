<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ViewIndexProperties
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

    Friend WithEvents chkPadIndex As VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
    Friend WithEvents M4Label6 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents numFillFactor As VelmeNex.ZennoRia.UI.Windows.Forms.NumericUpDown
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
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim ListViewPopulationSettings1 As VelmeNex.ZennoRia.UI.ListViewPopulationSettings = New VelmeNex.ZennoRia.UI.ListViewPopulationSettings
        Dim ListViewPopulationColumn1 As VelmeNex.ZennoRia.UI.ListViewPopulationColumn = New VelmeNex.ZennoRia.UI.ListViewPopulationColumn
        Dim ListViewPopulationColumn2 As VelmeNex.ZennoRia.UI.ListViewPopulationColumn = New VelmeNex.ZennoRia.UI.ListViewPopulationColumn
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ViewIndexProperties))
        Dim BusinessObjectTranslationItem1 As VelmeNex.ZennoRia.UI.Windows.Forms.BusinessObjectTranslationItem = New VelmeNex.ZennoRia.UI.Windows.Forms.BusinessObjectTranslationItem
        Me.M4GroupBox1 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
        Me.txtTable = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
        Me.M4Label5 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.txtDescription = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
        Me.DBEViewIndexes = New VelmeNex.ZennoRia.Business.DBEViewIndexesBO(Me.components)
        Me.txtName = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
        Me.M4Label2 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.M4Label1 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.cmdCancel = New VelmeNex.ZennoRia.UI.Windows.Forms.Button
        Me.cmdSave = New VelmeNex.ZennoRia.UI.Windows.Forms.Button
        Me.grpFields = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
        Me.lvFields = New VelmeNex.ZennoRia.UI.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.tsIndex = New System.Windows.Forms.ToolStrip
        Me.imgFieldToolbar = New System.Windows.Forms.ImageList(Me.components)
        Me.cmdAddField = New System.Windows.Forms.ToolStripButton
        Me.cmdDeleteField = New System.Windows.Forms.ToolStripButton
        Me.grpOptions = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
        Me.GroupBox1 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
        Me.Label1 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.M4Label6 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.chkClustered = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
        Me.numFillFactor = New VelmeNex.ZennoRia.UI.Windows.Forms.NumericUpDown
        Me.chkUnique = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
        Me.chkPadIndex = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
        Me.grdHeader = New VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader(Me.components)
        Me.IndexFieldItems = New VelmeNex.ZennoRia.UI.Windows.Forms.ChildFormDialog(Me.components)
        Me.DBEViewIndexFields = New VelmeNex.ZennoRia.Business.DBEViewIndexFieldsBO(Me.components)
        Me.DBEViews = New VelmeNex.ZennoRia.Business.DBEViewsBO(Me.components)
        Me.ThemedPanel1 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel
        CType(Me.M4GroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.M4GroupBox1.SuspendLayout()
        CType(Me.grpFields, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFields.SuspendLayout()
        Me.tsIndex.SuspendLayout()
        CType(Me.grpOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOptions.SuspendLayout()
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numFillFactor, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.M4GroupBox1.Location = New System.Drawing.Point(9, 63)
        Me.M4GroupBox1.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.M4GroupBox1.Name = "M4GroupBox1"
        Me.M4GroupBox1.ParentContainer = Me
        Me.M4GroupBox1.Size = New System.Drawing.Size(421, 110)
        Me.M4GroupBox1.TabIndex = 0
        Me.M4GroupBox1.TabStop = False
        Me.M4GroupBox1.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Custom
        Me.M4GroupBox1.Title = "General"
        Me.M4GroupBox1.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.EntireRow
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
        Me.txtTable.Size = New System.Drawing.Size(320, 20)
        Me.txtTable.TabIndex = 1
        Me.txtTable.TabStop = False
        '
        'M4Label5
        '
        Me.M4Label5.BackColor = System.Drawing.Color.Transparent
        Me.M4Label5.IgnoreManageReadOnlyState = True
        Me.M4Label5.Location = New System.Drawing.Point(37, 21)
        Me.M4Label5.Name = "M4Label5"
        Me.M4Label5.ParentContainer = Me
        Me.M4Label5.Size = New System.Drawing.Size(36, 15)
        Me.M4Label5.TabIndex = 0
        Me.M4Label5.Text = "View:"
        Me.M4Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDescription
        '
        Me.txtDescription.BindingEditable = True
        Me.txtDescription.BindingField = "vidx_desc"
        Me.txtDescription.BusinessObject = Me.DBEViewIndexes
        Me.txtDescription.BusinessObjectEvaluated = True
        Me.txtDescription.Location = New System.Drawing.Point(74, 76)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(320, 20)
        Me.txtDescription.TabIndex = 5
        '
        'DBEViewIndexes
        '
        Me.DBEViewIndexes.ParentContainer = Me
        Me.DBEViewIndexes.SynchronizingObject = Me
        Me.DBEViewIndexes.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.CallerWins
        '
        'txtName
        '
        Me.txtName.BindingEditable = True
        Me.txtName.BindingField = "vidx_name"
        Me.txtName.BusinessObject = Me.DBEViewIndexes
        Me.txtName.BusinessObjectEvaluated = True
        Me.txtName.Location = New System.Drawing.Point(74, 47)
        Me.txtName.MaxLength = 100
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(320, 20)
        Me.txtName.TabIndex = 3
        '
        'M4Label2
        '
        Me.M4Label2.BackColor = System.Drawing.Color.Transparent
        Me.M4Label2.IgnoreManageReadOnlyState = True
        Me.M4Label2.Location = New System.Drawing.Point(9, 79)
        Me.M4Label2.Name = "M4Label2"
        Me.M4Label2.ParentContainer = Me
        Me.M4Label2.Size = New System.Drawing.Size(64, 15)
        Me.M4Label2.TabIndex = 4
        Me.M4Label2.Text = "Description:"
        Me.M4Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'M4Label1
        '
        Me.M4Label1.BackColor = System.Drawing.Color.Transparent
        Me.M4Label1.IgnoreManageReadOnlyState = True
        Me.M4Label1.Location = New System.Drawing.Point(35, 49)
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
        Me.cmdCancel.Location = New System.Drawing.Point(363, 404)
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
        Me.cmdSave.Location = New System.Drawing.Point(280, 404)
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
        Me.grpFields.Location = New System.Drawing.Point(9, 251)
        Me.grpFields.Name = "grpFields"
        Me.grpFields.ParentContainer = Me
        Me.grpFields.Size = New System.Drawing.Size(421, 145)
        Me.grpFields.TabIndex = 1
        Me.grpFields.TabStop = False
        Me.grpFields.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Custom
        Me.grpFields.Title = "Fields"
        Me.grpFields.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.EntireRow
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
        ListViewPopulationSettings1.BusinessObjectType = "VelmeNex.ZennoRia.Business.DBEViewIndexFieldsBO"
        ListViewPopulationSettings1.DisplayFieldNames.AddRange(New String() {"idf_fieldname"})
        ListViewPopulationSettings1.DropDownFormatString = ""
        ListViewPopulationColumn1.FormatString = "{0}"
        ListViewPopulationColumn1.PopulationType = VelmeNex.ZennoRia.UI.ListViewColumnPopulationType.Data
        ListViewPopulationColumn2.FormatString = "N/A"
        ListViewPopulationColumn2.PopulationType = VelmeNex.ZennoRia.UI.ListViewColumnPopulationType.Manual
        ListViewPopulationSettings1.FormatColumns.AddRange(New VelmeNex.ZennoRia.UI.ListViewPopulationColumn() {ListViewPopulationColumn1, ListViewPopulationColumn2})
        ListViewPopulationSettings1.FormatString = "{0}"
        ListViewPopulationSettings1.MethodToExecute = "CopyDataFrom;VelmeNex.ZennoRia.Business.BusinessLayer, VelmeNex.ZennoRia.Bus" & _
            "iness.BusinessCloneDataType"
        ListViewPopulationSettings1.ValueMember = "idf_pk"
        Me.lvFields.PopulationDataSourceSettings = ListViewPopulationSettings1
        Me.lvFields.Size = New System.Drawing.Size(417, 102)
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
        Me.tsIndex.Size = New System.Drawing.Size(417, 25)
        Me.tsIndex.TabIndex = 0
        Me.tsIndex.Text = "ToolStrip1"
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
        Me.grpOptions.Controls.Add(Me.GroupBox1)
        Me.grpOptions.Controls.Add(Me.Label1)
        Me.grpOptions.Controls.Add(Me.M4Label6)
        Me.grpOptions.Controls.Add(Me.chkClustered)
        Me.grpOptions.Controls.Add(Me.numFillFactor)
        Me.grpOptions.Controls.Add(Me.chkUnique)
        Me.grpOptions.Controls.Add(Me.chkPadIndex)
        Me.grpOptions.FillBody = False
        Me.grpOptions.Location = New System.Drawing.Point(9, 179)
        Me.grpOptions.Name = "grpOptions"
        Me.grpOptions.ParentContainer = Me
        Me.grpOptions.Size = New System.Drawing.Size(421, 66)
        Me.grpOptions.TabIndex = 2
        Me.grpOptions.TabStop = False
        Me.grpOptions.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Custom
        Me.grpOptions.Title = "Options"
        Me.grpOptions.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.EntireRow
        Me.grpOptions.TransparentBackground = False
        '
        'GroupBox1
        '
        Me.GroupBox1.CornerStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxCornerType.BottomLeft
        Me.GroupBox1.FillBody = False
        Me.GroupBox1.Location = New System.Drawing.Point(112, 10)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.ParentContainer = Me
        Me.GroupBox1.Size = New System.Drawing.Size(1, 52)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Custom
        Me.GroupBox1.Title = ""
        Me.GroupBox1.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.EntireRow
        Me.GroupBox1.TransparentBackground = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.IgnoreManageReadOnlyState = True
        Me.Label1.Location = New System.Drawing.Point(131, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.ParentContainer = Me
        Me.Label1.Size = New System.Drawing.Size(55, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Fill Factor:"
        '
        'M4Label6
        '
        Me.M4Label6.BackColor = System.Drawing.Color.Transparent
        Me.M4Label6.IgnoreManageReadOnlyState = True
        Me.M4Label6.Location = New System.Drawing.Point(244, 20)
        Me.M4Label6.Margin = New System.Windows.Forms.Padding(3, 3, 3, 1)
        Me.M4Label6.Name = "M4Label6"
        Me.M4Label6.ParentContainer = Me
        Me.M4Label6.Size = New System.Drawing.Size(15, 15)
        Me.M4Label6.TabIndex = 1
        Me.M4Label6.Text = "%"
        '
        'chkClustered
        '
        Me.chkClustered.BackColor = System.Drawing.Color.Transparent
        Me.chkClustered.BindingField = "vidx_clustered"
        Me.chkClustered.BusinessObject = Me.DBEViewIndexes
        Me.chkClustered.BusinessObjectEvaluated = True
        Me.chkClustered.Location = New System.Drawing.Point(18, 40)
        Me.chkClustered.Margin = New System.Windows.Forms.Padding(3, 3, 3, 1)
        Me.chkClustered.Name = "chkClustered"
        Me.chkClustered.ParentContainer = Me
        Me.chkClustered.Size = New System.Drawing.Size(93, 24)
        Me.chkClustered.TabIndex = 3
        Me.chkClustered.Text = "Clustered"
        Me.chkClustered.UseVisualStyleBackColor = False
        '
        'numFillFactor
        '
        Me.numFillFactor.BindingField = "vidx_fillfactor"
        Me.numFillFactor.BusinessObject = Me.DBEViewIndexes
        Me.numFillFactor.BusinessObjectEvaluated = True
        Me.numFillFactor.Location = New System.Drawing.Point(189, 17)
        Me.numFillFactor.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.numFillFactor.Name = "numFillFactor"
        Me.numFillFactor.Size = New System.Drawing.Size(49, 20)
        Me.numFillFactor.TabIndex = 0
        '
        'chkUnique
        '
        Me.chkUnique.BackColor = System.Drawing.Color.Transparent
        Me.chkUnique.BindingField = "vidx_unique"
        Me.chkUnique.BusinessObject = Me.DBEViewIndexes
        Me.chkUnique.BusinessObjectEvaluated = True
        Me.chkUnique.Location = New System.Drawing.Point(18, 15)
        Me.chkUnique.Name = "chkUnique"
        Me.chkUnique.ParentContainer = Me
        Me.chkUnique.Size = New System.Drawing.Size(87, 24)
        Me.chkUnique.TabIndex = 0
        Me.chkUnique.Text = "Unique"
        Me.chkUnique.UseVisualStyleBackColor = False
        '
        'chkPadIndex
        '
        Me.chkPadIndex.BackColor = System.Drawing.Color.Transparent
        Me.chkPadIndex.BindingField = "vidx_padindex"
        Me.chkPadIndex.BusinessObject = Me.DBEViewIndexes
        Me.chkPadIndex.BusinessObjectEvaluated = True
        Me.chkPadIndex.Enabled = False
        Me.chkPadIndex.Location = New System.Drawing.Point(189, 40)
        Me.chkPadIndex.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.chkPadIndex.Name = "chkPadIndex"
        Me.chkPadIndex.ParentContainer = Me
        Me.chkPadIndex.Size = New System.Drawing.Size(102, 24)
        Me.chkPadIndex.TabIndex = 2
        Me.chkPadIndex.Text = "Pad Index"
        Me.chkPadIndex.UseVisualStyleBackColor = False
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
        'IndexFieldItems
        '
        BusinessObjectTranslationItem1.DestinationBusinessObject = "ViewIndexPropertiesFieldDialog.DBEViewIndexFields"
        BusinessObjectTranslationItem1.SourceBusinessObject = "ViewIndexProperties.DBEViewIndexFields"
        Me.IndexFieldItems.BusinessObjectTranslations.AddRange(New VelmeNex.ZennoRia.UI.Windows.Forms.BusinessObjectTranslationItem() {BusinessObjectTranslationItem1})
        Me.IndexFieldItems.ChildForm = "VelmeNex.ZennoRia.Data.ViewIndexPropertiesFieldDialog"
        Me.IndexFieldItems.ParentForm = Me
        '
        'DBEViewIndexFields
        '
        Me.DBEViewIndexFields.ParentBusinessObject = Me.DBEViewIndexes
        Me.DBEViewIndexFields.ParentContainer = Me
        Me.DBEViewIndexFields.SynchronizingObject = Me
        Me.DBEViewIndexFields.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.CallerWins
        '
        'DBEViews
        '
        Me.DBEViews.ParentContainer = Me
        Me.DBEViews.SynchronizingObject = Me
        Me.DBEViews.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.CallerWins
        '
        'ThemedPanel1
        '
        Me.ThemedPanel1.Controls.Add(Me.M4GroupBox1)
        Me.ThemedPanel1.Controls.Add(Me.grpOptions)
        Me.ThemedPanel1.Controls.Add(Me.cmdCancel)
        Me.ThemedPanel1.Controls.Add(Me.grpFields)
        Me.ThemedPanel1.Controls.Add(Me.cmdSave)
        Me.ThemedPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ThemedPanel1.Location = New System.Drawing.Point(0, 0)
        Me.ThemedPanel1.Name = "ThemedPanel1"
        Me.ThemedPanel1.RenderAsSolidBackground = True
        Me.ThemedPanel1.Size = New System.Drawing.Size(439, 438)
        Me.ThemedPanel1.TabIndex = 10
        '
        'ViewIndexProperties
        '
        Me.AutoShowDeleteConfirmation = False
        Me.ClientSize = New System.Drawing.Size(439, 438)
        Me.ControlBox = False
        Me.Controls.Add(Me.grdHeader)
        Me.Controls.Add(Me.ThemedPanel1)
        Me.FocusControlOnAdd = Me.txtName
        Me.FocusControlOnEdit = Me.txtName
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ViewIndexProperties"
        Me.PrimaryBusinessObject = Me.DBEViewIndexes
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
        Me.grpOptions.PerformLayout()
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numFillFactor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ThemedPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tsIndex As System.Windows.Forms.ToolStrip
    Friend WithEvents IndexFieldItems As VelmeNex.ZennoRia.UI.Windows.Forms.ChildFormDialog
    Friend WithEvents DBEViewIndexes As VelmeNex.ZennoRia.Business.DBEViewIndexesBO
    Friend WithEvents Label1 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents GroupBox1 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents DBEViewIndexFields As VelmeNex.ZennoRia.Business.DBEViewIndexFieldsBO
    Friend WithEvents DBEViews As VelmeNex.ZennoRia.Business.DBEViewsBO
    Friend WithEvents ThemedPanel1 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel

End Class
