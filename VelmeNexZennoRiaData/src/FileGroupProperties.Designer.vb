<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FileGroupProperties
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
        Dim m4_ListPopulationSettings1 As VelmeNex.ZennoRia.UI.ListViewPopulationSettings = New VelmeNex.ZennoRia.UI.ListViewPopulationSettings
        Dim m4_Population_Column1 As VelmeNex.ZennoRia.UI.ListViewPopulationColumn = New VelmeNex.ZennoRia.UI.ListViewPopulationColumn
        Dim m4_Population_Column2 As VelmeNex.ZennoRia.UI.ListViewPopulationColumn = New VelmeNex.ZennoRia.UI.ListViewPopulationColumn
        Dim m4_Population_Column3 As VelmeNex.ZennoRia.UI.ListViewPopulationColumn = New VelmeNex.ZennoRia.UI.ListViewPopulationColumn
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FileGroupProperties))
        Dim m4_BO_Translation_Item1 As VelmeNex.ZennoRia.UI.Windows.Forms.BusinessObjectTranslationItem = New VelmeNex.ZennoRia.UI.Windows.Forms.BusinessObjectTranslationItem
        Me.M4GroupBox1 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
        Me.chkFileStream = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
        Me.DBEFileGroups = New VelmeNex.ZennoRia.Business.DBEFileGroupsBO(Me.components)
        Me.chkReadOnly = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
        Me.txtName = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
        Me.M4Label1 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.M4GroupBox2 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
        Me.lstDataFiles = New VelmeNex.ZennoRia.UI.Windows.Forms.ListView
        Me.colFilename = New System.Windows.Forms.ColumnHeader
        Me.colInitial = New System.Windows.Forms.ColumnHeader
        Me.colGrowth = New System.Windows.Forms.ColumnHeader
        Me.imgDataFiles = New System.Windows.Forms.ImageList(Me.components)
        Me.tsDataItems = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedToolStrip
        Me.tsiNew = New System.Windows.Forms.ToolStripButton
        Me.tsiEdit = New System.Windows.Forms.ToolStripButton
        Me.tsiDelete = New System.Windows.Forms.ToolStripButton
        Me.M4ButtonSave1 = New VelmeNex.ZennoRia.UI.Windows.Forms.Button
        Me.M4ButtonCancel1 = New VelmeNex.ZennoRia.UI.Windows.Forms.Button
        Me.GradientFormHeader1 = New VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader(Me.components)
        Me.DBEDataFiles = New VelmeNex.ZennoRia.Business.DBEDataFilesBO(Me.components)
        Me.DataFileEditor = New VelmeNex.ZennoRia.UI.Windows.Forms.ChildFormDialog(Me.components)
        Me.ThemedPanel1 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel
        CType(Me.M4GroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.M4GroupBox1.SuspendLayout()
        CType(Me.M4GroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.M4GroupBox2.SuspendLayout()
        Me.tsDataItems.SuspendLayout()
        Me.ThemedPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'M4GroupBox1
        '
        Me.M4GroupBox1.Controls.Add(Me.chkFileStream)
        Me.M4GroupBox1.Controls.Add(Me.chkReadOnly)
        Me.M4GroupBox1.Controls.Add(Me.txtName)
        Me.M4GroupBox1.Controls.Add(Me.M4Label1)
        Me.M4GroupBox1.FillBody = False
        Me.M4GroupBox1.Location = New System.Drawing.Point(12, 66)
        Me.M4GroupBox1.Name = "M4GroupBox1"
        Me.M4GroupBox1.ParentContainer = Me
        Me.M4GroupBox1.Size = New System.Drawing.Size(488, 72)
        Me.M4GroupBox1.TabIndex = 0
        Me.M4GroupBox1.TabStop = False
        Me.M4GroupBox1.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.BackgroundImage
        Me.M4GroupBox1.Title = "General"
        Me.M4GroupBox1.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.Default
        Me.M4GroupBox1.TransparentBackground = False
        '
        'chkFileStream
        '
        Me.chkFileStream.AutoSize = True
        Me.chkFileStream.BackColor = System.Drawing.Color.Transparent
        Me.chkFileStream.BindingField = "fg_IsFileStream"
        Me.chkFileStream.BusinessObject = Me.DBEFileGroups
        Me.chkFileStream.BusinessObjectEvaluated = True
        Me.chkFileStream.Location = New System.Drawing.Point(160, 46)
        Me.chkFileStream.Name = "chkFileStream"
        Me.chkFileStream.ParentContainer = Me
        Me.chkFileStream.Size = New System.Drawing.Size(73, 17)
        Me.chkFileStream.TabIndex = 3
        Me.chkFileStream.Text = "Filestream"
        Me.chkFileStream.UseVisualStyleBackColor = False
        '
        'DBEFileGroups
        '
        Me.DBEFileGroups.ParentContainer = Me
        Me.DBEFileGroups.SynchronizingObject = Me
        Me.DBEFileGroups.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.ChangedFields
        '
        'chkReadOnly
        '
        Me.chkReadOnly.AutoSize = True
        Me.chkReadOnly.BackColor = System.Drawing.Color.Transparent
        Me.chkReadOnly.BindingField = "fg_readonly"
        Me.chkReadOnly.BusinessObject = Me.DBEFileGroups
        Me.chkReadOnly.BusinessObjectEvaluated = True
        Me.chkReadOnly.Location = New System.Drawing.Point(61, 46)
        Me.chkReadOnly.Name = "chkReadOnly"
        Me.chkReadOnly.ParentContainer = Me
        Me.chkReadOnly.Size = New System.Drawing.Size(76, 17)
        Me.chkReadOnly.TabIndex = 2
        Me.chkReadOnly.Text = "Read Only"
        Me.chkReadOnly.UseVisualStyleBackColor = False
        '
        'txtName
        '
        Me.txtName.BindingEditable = True
        Me.txtName.BindingField = "fg_name"
        Me.txtName.BusinessObject = Me.DBEFileGroups
        Me.txtName.BusinessObjectEvaluated = True
        Me.txtName.Location = New System.Drawing.Point(61, 19)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(412, 20)
        Me.txtName.TabIndex = 1
        '
        'M4Label1
        '
        Me.M4Label1.BackColor = System.Drawing.Color.Transparent
        Me.M4Label1.IgnoreManageReadOnlyState = True
        Me.M4Label1.Location = New System.Drawing.Point(18, 22)
        Me.M4Label1.Name = "M4Label1"
        Me.M4Label1.ParentContainer = Me
        Me.M4Label1.Size = New System.Drawing.Size(36, 15)
        Me.M4Label1.TabIndex = 0
        Me.M4Label1.Text = "Name:"
        '
        'M4GroupBox2
        '
        Me.M4GroupBox2.Controls.Add(Me.lstDataFiles)
        Me.M4GroupBox2.Controls.Add(Me.tsDataItems)
        Me.M4GroupBox2.FillBody = False
        Me.M4GroupBox2.Location = New System.Drawing.Point(12, 146)
        Me.M4GroupBox2.Name = "M4GroupBox2"
        Me.M4GroupBox2.ParentContainer = Me
        Me.M4GroupBox2.Size = New System.Drawing.Size(488, 224)
        Me.M4GroupBox2.TabIndex = 1
        Me.M4GroupBox2.TabStop = False
        Me.M4GroupBox2.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.BackgroundImage
        Me.M4GroupBox2.Title = "Data Files"
        Me.M4GroupBox2.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.Default
        Me.M4GroupBox2.TransparentBackground = False
        '
        'lstDataFiles
        '
        Me.lstDataFiles.CausesValidation = False
        Me.lstDataFiles.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colFilename, Me.colInitial, Me.colGrowth})
        Me.lstDataFiles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstDataFiles.FullRowSelect = True
        Me.lstDataFiles.HideSelection = False
        Me.lstDataFiles.Location = New System.Drawing.Point(2, 41)
        Me.lstDataFiles.MultiSelect = False
        Me.lstDataFiles.Name = "lstDataFiles"
        Me.lstDataFiles.ParentContainer = Me
        m4_ListPopulationSettings1.BusinessObjectType = "VelmeNex.ZennoRia.Business.DBEDataFilesBO"
        m4_ListPopulationSettings1.DisplayFieldNames.AddRange(New String() {"fil_name", "fil_initialfilesize"})
        m4_ListPopulationSettings1.DropDownFormatString = ""
        m4_Population_Column1.FormatString = "{0}"
        m4_Population_Column1.PopulationType = VelmeNex.ZennoRia.UI.ListViewColumnPopulationType.Default
        m4_Population_Column2.FormatString = "{1:n0}"
        m4_Population_Column2.PopulationType = VelmeNex.ZennoRia.UI.ListViewColumnPopulationType.Default
        m4_Population_Column3.FormatString = "N/A"
        m4_Population_Column3.PopulationType = VelmeNex.ZennoRia.UI.ListViewColumnPopulationType.TextOnly
        m4_ListPopulationSettings1.FormatColumns.AddRange(New VelmeNex.ZennoRia.UI.ListViewPopulationColumn() {m4_Population_Column1, m4_Population_Column2, m4_Population_Column3})
        m4_ListPopulationSettings1.FormatString = "{0}"
        m4_ListPopulationSettings1.MethodToExecute = "CopyDataFrom;VelmeNex.ZennoRia.Business.BusinessLayer, VelmeNex.ZennoRia.Bu" & _
            "siness.BusinessCloneDataType"
        m4_ListPopulationSettings1.ValueMember = "fil_pk"
        Me.lstDataFiles.PopulationDataSourceSettings = m4_ListPopulationSettings1
        Me.lstDataFiles.Size = New System.Drawing.Size(484, 181)
        Me.lstDataFiles.SmallImageList = Me.imgDataFiles
        Me.lstDataFiles.TabIndex = 1
        Me.lstDataFiles.UseCompatibleStateImageBehavior = False
        Me.lstDataFiles.View = System.Windows.Forms.View.Details
        '
        'colFilename
        '
        Me.colFilename.Name = "colFilename"
        Me.colFilename.Text = "File Name"
        Me.colFilename.Width = 125
        '
        'colInitial
        '
        Me.colInitial.Name = "colInitial"
        Me.colInitial.Text = "Initial Size"
        Me.colInitial.Width = 100
        '
        'colGrowth
        '
        Me.colGrowth.Name = "colGrowth"
        Me.colGrowth.Text = "Auto Growth"
        Me.colGrowth.Width = 225
        '
        'imgDataFiles
        '
        Me.imgDataFiles.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imgDataFiles.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgDataFiles.TransparentColor = System.Drawing.Color.Transparent
        '
        'tsDataItems
        '
        Me.tsDataItems.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsDataItems.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsiNew, Me.tsiEdit, Me.tsiDelete})
        Me.tsDataItems.Location = New System.Drawing.Point(2, 16)
        Me.tsDataItems.Name = "tsDataItems"
        Me.tsDataItems.Size = New System.Drawing.Size(484, 25)
        Me.tsDataItems.TabIndex = 2
        Me.tsDataItems.Text = "ToolStrip1"
        Me.tsDataItems.UseAlternateThemeColors = True
        '
        'tsiNew
        '
        Me.tsiNew.Image = CType(resources.GetObject("tsiNew.Image"), System.Drawing.Image)
        Me.tsiNew.Name = "tsiNew"
        Me.tsiNew.Size = New System.Drawing.Size(51, 22)
        Me.tsiNew.Text = "New"
        '
        'tsiEdit
        '
        Me.tsiEdit.Image = CType(resources.GetObject("tsiEdit.Image"), System.Drawing.Image)
        Me.tsiEdit.Name = "tsiEdit"
        Me.tsiEdit.Size = New System.Drawing.Size(47, 22)
        Me.tsiEdit.Text = "Edit"
        Me.tsiEdit.ToolTipText = "Edit"
        '
        'tsiDelete
        '
        Me.tsiDelete.Image = CType(resources.GetObject("tsiDelete.Image"), System.Drawing.Image)
        Me.tsiDelete.Name = "tsiDelete"
        Me.tsiDelete.Size = New System.Drawing.Size(60, 22)
        Me.tsiDelete.Text = "Delete"
        '
        'M4ButtonSave1
        '
        Me.M4ButtonSave1.BindingProperty = ""
        Me.M4ButtonSave1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.M4ButtonSave1.Location = New System.Drawing.Point(343, 385)
        Me.M4ButtonSave1.Name = "M4ButtonSave1"
        Me.M4ButtonSave1.ParentContainer = Me
        Me.M4ButtonSave1.Size = New System.Drawing.Size(75, 23)
        Me.M4ButtonSave1.TabIndex = 3
        Me.M4ButtonSave1.Text = "&Save"
        '
        'M4ButtonCancel1
        '
        Me.M4ButtonCancel1.BindingProperty = ""
        Me.M4ButtonCancel1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.M4ButtonCancel1.Location = New System.Drawing.Point(425, 385)
        Me.M4ButtonCancel1.Name = "M4ButtonCancel1"
        Me.M4ButtonCancel1.ParentContainer = Me
        Me.M4ButtonCancel1.Size = New System.Drawing.Size(75, 23)
        Me.M4ButtonCancel1.TabIndex = 4
        Me.M4ButtonCancel1.Text = "&Cancel"
        '
        'GradientFormHeader1
        '
        Me.GradientFormHeader1.DetailText = "Maintain the file group settings below."
        Me.GradientFormHeader1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GradientFormHeader1.HeaderImage = CType(resources.GetObject("GradientFormHeader1.HeaderImage"), System.Drawing.Image)
        Me.GradientFormHeader1.Location = New System.Drawing.Point(0, 0)
        Me.GradientFormHeader1.Name = "GradientFormHeader1"
        Me.GradientFormHeader1.ParentContainer = Me
        Me.GradientFormHeader1.PrimaryGradient = System.Drawing.SystemColors.ActiveCaption
        Me.GradientFormHeader1.PropertyToLocalize = "Title"
        Me.GradientFormHeader1.Size = New System.Drawing.Size(511, 60)
        Me.GradientFormHeader1.TabIndex = 5
        Me.GradientFormHeader1.TabStop = False
        Me.GradientFormHeader1.Title = "File Group Properties"
        Me.GradientFormHeader1.UseAlternateThemeColors = True
        '
        'DBEDataFiles
        '
        Me.DBEDataFiles.ParentBusinessObject = Me.DBEFileGroups
        Me.DBEDataFiles.ParentContainer = Me
        Me.DBEDataFiles.SynchronizingObject = Me
        Me.DBEDataFiles.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.ChangedFields
        '
        'DataFileEditor
        '
        m4_BO_Translation_Item1.DestinationBusinessObject = "FileGroupPropertiesDataDialog.DBEDataFiles"
        m4_BO_Translation_Item1.SourceBusinessObject = "FileGroupProperties.DBEDataFiles"
        Me.DataFileEditor.BusinessObjectTranslations.AddRange(New VelmeNex.ZennoRia.UI.Windows.Forms.BusinessObjectTranslationItem() {m4_BO_Translation_Item1})
        Me.DataFileEditor.ChildForm = "VelmeNex.ZennoRia.Data.FileGroupPropertiesDataDialog"
        Me.DataFileEditor.ParentForm = Me
        '
        'ThemedPanel1
        '
        Me.ThemedPanel1.Controls.Add(Me.M4GroupBox1)
        Me.ThemedPanel1.Controls.Add(Me.M4GroupBox2)
        Me.ThemedPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ThemedPanel1.Location = New System.Drawing.Point(0, 0)
        Me.ThemedPanel1.Name = "ThemedPanel1"
        Me.ThemedPanel1.RenderAsSolidBackground = True
        Me.ThemedPanel1.Size = New System.Drawing.Size(511, 423)
        Me.ThemedPanel1.TabIndex = 6
        '
        'FileGroupProperties
        '
        Me.AutoShowDeleteConfirmation = False
        Me.AutoShowSaveChangesMessage = False
        Me.ClientSize = New System.Drawing.Size(511, 423)
        Me.ControlBox = False
        Me.Controls.Add(Me.GradientFormHeader1)
        Me.Controls.Add(Me.M4ButtonCancel1)
        Me.Controls.Add(Me.M4ButtonSave1)
        Me.Controls.Add(Me.ThemedPanel1)
        Me.Name = "FileGroupProperties"
        Me.PrimaryBusinessObject = Me.DBEFileGroups
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = ChrW(160)
        CType(Me.M4GroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.M4GroupBox1.ResumeLayout(False)
        Me.M4GroupBox1.PerformLayout()
        CType(Me.M4GroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.M4GroupBox2.ResumeLayout(False)
        Me.M4GroupBox2.PerformLayout()
        Me.tsDataItems.ResumeLayout(False)
        Me.tsDataItems.PerformLayout()
        Me.ThemedPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents M4GroupBox1 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents txtName As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents M4Label1 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents chkReadOnly As VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
    Friend WithEvents M4GroupBox2 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents M4ButtonSave1 As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents M4ButtonCancel1 As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents imgDataFiles As System.Windows.Forms.ImageList
    Friend WithEvents lstDataFiles As VelmeNex.ZennoRia.UI.Windows.Forms.ListView
    Friend WithEvents colFilename As System.Windows.Forms.ColumnHeader
    Friend WithEvents colGrowth As System.Windows.Forms.ColumnHeader
    Friend WithEvents colInitial As System.Windows.Forms.ColumnHeader
    Friend WithEvents tsiNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsiEdit As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsiDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents GradientFormHeader1 As VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader
    Friend WithEvents tsDataItems As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedToolStrip
    Friend WithEvents DBEFileGroups As VelmeNex.ZennoRia.Business.DBEFileGroupsBO
    Friend WithEvents DBEDataFiles As VelmeNex.ZennoRia.Business.DBEDataFilesBO
    Friend WithEvents DataFileEditor As VelmeNex.ZennoRia.UI.Windows.Forms.ChildFormDialog
    Friend WithEvents ThemedPanel1 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel
    Friend WithEvents chkFileStream As VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox


End Class
