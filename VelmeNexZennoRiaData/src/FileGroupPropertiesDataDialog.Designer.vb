<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FileGroupPropertiesDataDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FileGroupPropertiesDataDialog))
        Me.M4GroupBox1 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
        Me.M4Label7 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.lblSize = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.M4NumericUpDown1 = New VelmeNex.ZennoRia.UI.Windows.Forms.NumericUpDown()
        Me.DBEDataFiles = New VelmeNex.ZennoRia.Business.DBEDataFilesBO(Me.components)
        Me.M4Label6 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.txtGrowthAmount = New VelmeNex.ZennoRia.UI.Windows.Forms.NumericUpDown()
        Me.M4Label5 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.cboGrowthType = New VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox()
        Me.M4Label4 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.M4Label3 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.txtInitialSize = New VelmeNex.ZennoRia.UI.Windows.Forms.NumericUpDown()
        Me.M4Label2 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.M4Label1 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.txtFileName = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox()
        Me.Label1 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.M4ButtonCancel1 = New VelmeNex.ZennoRia.UI.Windows.Forms.Button()
        Me.M4ButtonSave1 = New VelmeNex.ZennoRia.UI.Windows.Forms.Button()
        Me.GradientFormHeader1 = New VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader(Me.components)
        Me.ThemedPanel1 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel()
        Me.pmOptions = New VelmeNex.ZennoRia.UI.Windows.Forms.PanelManager()
        Me.PageDetails = New VelmeNex.ZennoRia.UI.Windows.Forms.PanelManagerPage()
        Me.PageFileStream = New VelmeNex.ZennoRia.UI.Windows.Forms.PanelManagerPage()
        Me.Label2 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        CType(Me.M4GroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.M4GroupBox1.SuspendLayout()
        CType(Me.M4NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGrowthAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInitialSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ThemedPanel1.SuspendLayout()
        CType(Me.pmOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pmOptions.SuspendLayout()
        Me.PageDetails.SuspendLayout()
        Me.PageFileStream.SuspendLayout()
        Me.SuspendLayout()
        '
        'M4GroupBox1
        '
        Me.M4GroupBox1.Controls.Add(Me.pmOptions)
        Me.M4GroupBox1.Controls.Add(Me.M4Label1)
        Me.M4GroupBox1.Controls.Add(Me.txtFileName)
        Me.M4GroupBox1.Controls.Add(Me.Label1)
        Me.M4GroupBox1.FillBody = False
        Me.M4GroupBox1.Location = New System.Drawing.Point(9, 66)
        Me.M4GroupBox1.Name = "M4GroupBox1"
        Me.M4GroupBox1.ParentContainer = CType(Me, VelmeNex.ZennoRia.UI.Windows.Forms.IContainerControl)
        Me.M4GroupBox1.Size = New System.Drawing.Size(476, 169)
        Me.M4GroupBox1.TabIndex = 0
        Me.M4GroupBox1.TabStop = False
        Me.M4GroupBox1.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.IncludeBodyArea
        Me.M4GroupBox1.Title = "General"
        Me.M4GroupBox1.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.Default
        Me.M4GroupBox1.TransparentBackground = False
        '
        'M4Label7
        '
        Me.M4Label7.BackColor = System.Drawing.Color.Transparent
        Me.M4Label7.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.M4Label7.IgnoreManageReadOnlyState = True
        Me.M4Label7.Location = New System.Drawing.Point(222, 92)
        Me.M4Label7.Name = "M4Label7"
        Me.M4Label7.ParentContainer = CType(Me, VelmeNex.ZennoRia.UI.Windows.Forms.IContainerControl)
        Me.M4Label7.Size = New System.Drawing.Size(237, 15)
        Me.M4Label7.TabIndex = 12
        Me.M4Label7.Text = "MB (-1 for unlimited growth)"
        '
        'lblSize
        '
        Me.lblSize.BackColor = System.Drawing.Color.Transparent
        Me.lblSize.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblSize.IgnoreManageReadOnlyState = True
        Me.lblSize.Location = New System.Drawing.Point(222, 64)
        Me.lblSize.Name = "lblSize"
        Me.lblSize.ParentContainer = CType(Me, VelmeNex.ZennoRia.UI.Windows.Forms.IContainerControl)
        Me.lblSize.Size = New System.Drawing.Size(237, 15)
        Me.lblSize.TabIndex = 9
        Me.lblSize.Text = "MB"
        '
        'M4NumericUpDown1
        '
        Me.M4NumericUpDown1.BindingField = "fil_maxfilesize"
        Me.M4NumericUpDown1.BusinessObject = Me.DBEDataFiles
        Me.M4NumericUpDown1.BusinessObjectEvaluated = True
        Me.M4NumericUpDown1.Location = New System.Drawing.Point(96, 89)
        Me.M4NumericUpDown1.Maximum = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.M4NumericUpDown1.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.M4NumericUpDown1.Name = "M4NumericUpDown1"
        Me.M4NumericUpDown1.Size = New System.Drawing.Size(121, 20)
        Me.M4NumericUpDown1.TabIndex = 11
        Me.M4NumericUpDown1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.M4NumericUpDown1.ThousandsSeparator = True
        Me.M4NumericUpDown1.Value = New Decimal(New Integer() {1, 0, 0, -2147483648})
        '
        'DBEDataFiles
        '
        Me.DBEDataFiles.ParentContainer = CType(Me, VelmeNex.ZennoRia.UI.Windows.Forms.IContainerControl)
        Me.DBEDataFiles.SynchronizingObject = Me
        Me.DBEDataFiles.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.None
        '
        'M4Label6
        '
        Me.M4Label6.BackColor = System.Drawing.Color.Transparent
        Me.M4Label6.IgnoreManageReadOnlyState = True
        Me.M4Label6.Location = New System.Drawing.Point(2, 92)
        Me.M4Label6.Name = "M4Label6"
        Me.M4Label6.ParentContainer = CType(Me, VelmeNex.ZennoRia.UI.Windows.Forms.IContainerControl)
        Me.M4Label6.Size = New System.Drawing.Size(91, 15)
        Me.M4Label6.TabIndex = 10
        Me.M4Label6.Text = "Max File Size:"
        Me.M4Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtGrowthAmount
        '
        Me.txtGrowthAmount.BindingField = "fil_growthamt"
        Me.txtGrowthAmount.BusinessObject = Me.DBEDataFiles
        Me.txtGrowthAmount.BusinessObjectEvaluated = True
        Me.txtGrowthAmount.Location = New System.Drawing.Point(96, 61)
        Me.txtGrowthAmount.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtGrowthAmount.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtGrowthAmount.Name = "txtGrowthAmount"
        Me.txtGrowthAmount.Size = New System.Drawing.Size(121, 20)
        Me.txtGrowthAmount.TabIndex = 8
        Me.txtGrowthAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtGrowthAmount.ThousandsSeparator = True
        Me.txtGrowthAmount.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'M4Label5
        '
        Me.M4Label5.BackColor = System.Drawing.Color.Transparent
        Me.M4Label5.IgnoreManageReadOnlyState = True
        Me.M4Label5.Location = New System.Drawing.Point(2, 64)
        Me.M4Label5.Name = "M4Label5"
        Me.M4Label5.ParentContainer = CType(Me, VelmeNex.ZennoRia.UI.Windows.Forms.IContainerControl)
        Me.M4Label5.Size = New System.Drawing.Size(91, 15)
        Me.M4Label5.TabIndex = 7
        Me.M4Label5.Text = "Growth Amount:"
        Me.M4Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboGrowthType
        '
        Me.cboGrowthType.BindingField = "fil_growthtype"
        Me.cboGrowthType.BusinessObject = Me.DBEDataFiles
        Me.cboGrowthType.BusinessObjectEvaluated = True
        Me.cboGrowthType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGrowthType.FormattingEnabled = True
        Me.cboGrowthType.Location = New System.Drawing.Point(96, 31)
        Me.cboGrowthType.Name = "cboGrowthType"
        Me.cboGrowthType.ParentContainer = CType(Me, VelmeNex.ZennoRia.UI.Windows.Forms.IContainerControl)
        Me.cboGrowthType.PopulationEnumName = "VelmeNex.ZennoRia.DBEngine.SQL.DBESQLGrowthType"
        Me.cboGrowthType.PopulationType = VelmeNex.ZennoRia.UI.ListPopulationType.PopulateFromEnum
        Me.cboGrowthType.Size = New System.Drawing.Size(121, 21)
        Me.cboGrowthType.TabIndex = 6
        '
        'M4Label4
        '
        Me.M4Label4.BackColor = System.Drawing.Color.Transparent
        Me.M4Label4.IgnoreManageReadOnlyState = True
        Me.M4Label4.Location = New System.Drawing.Point(2, 34)
        Me.M4Label4.Name = "M4Label4"
        Me.M4Label4.ParentContainer = CType(Me, VelmeNex.ZennoRia.UI.Windows.Forms.IContainerControl)
        Me.M4Label4.Size = New System.Drawing.Size(91, 15)
        Me.M4Label4.TabIndex = 5
        Me.M4Label4.Text = "Growth Type:"
        Me.M4Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'M4Label3
        '
        Me.M4Label3.BackColor = System.Drawing.Color.Transparent
        Me.M4Label3.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.M4Label3.IgnoreManageReadOnlyState = True
        Me.M4Label3.Location = New System.Drawing.Point(222, 6)
        Me.M4Label3.Name = "M4Label3"
        Me.M4Label3.ParentContainer = CType(Me, VelmeNex.ZennoRia.UI.Windows.Forms.IContainerControl)
        Me.M4Label3.Size = New System.Drawing.Size(191, 15)
        Me.M4Label3.TabIndex = 4
        Me.M4Label3.Text = "MB"
        '
        'txtInitialSize
        '
        Me.txtInitialSize.BindingField = "fil_initialfilesize"
        Me.txtInitialSize.BusinessObject = Me.DBEDataFiles
        Me.txtInitialSize.BusinessObjectEvaluated = True
        Me.txtInitialSize.Location = New System.Drawing.Point(96, 3)
        Me.txtInitialSize.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtInitialSize.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtInitialSize.Name = "txtInitialSize"
        Me.txtInitialSize.Size = New System.Drawing.Size(121, 20)
        Me.txtInitialSize.TabIndex = 3
        Me.txtInitialSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtInitialSize.ThousandsSeparator = True
        Me.txtInitialSize.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'M4Label2
        '
        Me.M4Label2.BackColor = System.Drawing.Color.Transparent
        Me.M4Label2.IgnoreManageReadOnlyState = True
        Me.M4Label2.Location = New System.Drawing.Point(2, 6)
        Me.M4Label2.Name = "M4Label2"
        Me.M4Label2.ParentContainer = CType(Me, VelmeNex.ZennoRia.UI.Windows.Forms.IContainerControl)
        Me.M4Label2.Size = New System.Drawing.Size(91, 15)
        Me.M4Label2.TabIndex = 2
        Me.M4Label2.Text = "Initial Size:"
        Me.M4Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'M4Label1
        '
        Me.M4Label1.BackColor = System.Drawing.Color.Transparent
        Me.M4Label1.IgnoreManageReadOnlyState = True
        Me.M4Label1.Location = New System.Drawing.Point(3, 22)
        Me.M4Label1.Name = "M4Label1"
        Me.M4Label1.ParentContainer = CType(Me, VelmeNex.ZennoRia.UI.Windows.Forms.IContainerControl)
        Me.M4Label1.Size = New System.Drawing.Size(91, 15)
        Me.M4Label1.TabIndex = 0
        Me.M4Label1.Text = "File Name:"
        Me.M4Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFileName
        '
        Me.txtFileName.BindingEditable = True
        Me.txtFileName.BindingField = "fil_name"
        Me.txtFileName.BusinessObject = Me.DBEDataFiles
        Me.txtFileName.BusinessObjectEvaluated = True
        Me.txtFileName.Location = New System.Drawing.Point(97, 19)
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.Size = New System.Drawing.Size(218, 20)
        Me.txtFileName.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label1.IgnoreManageReadOnlyState = True
        Me.Label1.Location = New System.Drawing.Point(315, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.ParentContainer = CType(Me, VelmeNex.ZennoRia.UI.Windows.Forms.IContainerControl)
        Me.Label1.Size = New System.Drawing.Size(154, 28)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "$DbName$ = Database name replacement value"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'M4ButtonCancel1
        '
        Me.M4ButtonCancel1.BindingProperty = ""
        Me.M4ButtonCancel1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.M4ButtonCancel1.Location = New System.Drawing.Point(410, 254)
        Me.M4ButtonCancel1.Name = "M4ButtonCancel1"
        Me.M4ButtonCancel1.ParentContainer = CType(Me, VelmeNex.ZennoRia.UI.Windows.Forms.IContainerControl)
        Me.M4ButtonCancel1.Size = New System.Drawing.Size(75, 23)
        Me.M4ButtonCancel1.TabIndex = 2
        Me.M4ButtonCancel1.Text = "&Cancel"
        '
        'M4ButtonSave1
        '
        Me.M4ButtonSave1.BindingProperty = ""
        Me.M4ButtonSave1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.M4ButtonSave1.Location = New System.Drawing.Point(324, 254)
        Me.M4ButtonSave1.Name = "M4ButtonSave1"
        Me.M4ButtonSave1.ParentContainer = CType(Me, VelmeNex.ZennoRia.UI.Windows.Forms.IContainerControl)
        Me.M4ButtonSave1.Size = New System.Drawing.Size(75, 23)
        Me.M4ButtonSave1.TabIndex = 1
        Me.M4ButtonSave1.Text = "&Save"
        '
        'GradientFormHeader1
        '
        Me.GradientFormHeader1.DetailText = "Maintain the data file properties below."
        Me.GradientFormHeader1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GradientFormHeader1.HeaderImage = CType(resources.GetObject("GradientFormHeader1.HeaderImage"), System.Drawing.Image)
        Me.GradientFormHeader1.Location = New System.Drawing.Point(0, 0)
        Me.GradientFormHeader1.Name = "GradientFormHeader1"
        Me.GradientFormHeader1.ParentContainer = CType(Me, VelmeNex.ZennoRia.UI.Windows.Forms.IContainerControl)
        Me.GradientFormHeader1.PropertyToLocalize = "Title"
        Me.GradientFormHeader1.Size = New System.Drawing.Size(497, 60)
        Me.GradientFormHeader1.TabIndex = 3
        Me.GradientFormHeader1.TabStop = False
        Me.GradientFormHeader1.Title = "Data File Properties"
        Me.GradientFormHeader1.UseAlternateThemeColors = True
        '
        'ThemedPanel1
        '
        Me.ThemedPanel1.Controls.Add(Me.M4GroupBox1)
        Me.ThemedPanel1.Controls.Add(Me.M4ButtonSave1)
        Me.ThemedPanel1.Controls.Add(Me.M4ButtonCancel1)
        Me.ThemedPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ThemedPanel1.Location = New System.Drawing.Point(0, 0)
        Me.ThemedPanel1.Name = "ThemedPanel1"
        Me.ThemedPanel1.RenderAsSolidBackground = True
        Me.ThemedPanel1.Size = New System.Drawing.Size(497, 293)
        Me.ThemedPanel1.TabIndex = 4
        '
        'pmOptions
        '
        Me.pmOptions.Controls.Add(Me.PageFileStream)
        Me.pmOptions.Controls.Add(Me.PageDetails)
        Me.pmOptions.Location = New System.Drawing.Point(1, 49)
        Me.pmOptions.Name = "pmOptions"
        Me.pmOptions.PageCollection.AddRange(New VelmeNex.ZennoRia.UI.Windows.Forms.PanelManagerPage() {Me.PageDetails, Me.PageFileStream})
        Me.pmOptions.ParentContainer = CType(Me, VelmeNex.ZennoRia.UI.Windows.Forms.IContainerControl)
        Me.pmOptions.ShowPageNumbersInDesigner = True
        Me.pmOptions.Size = New System.Drawing.Size(470, 115)
        Me.pmOptions.TabIndex = 14
        '
        'PageDetails
        '
        Me.PageDetails.Controls.Add(Me.M4Label2)
        Me.PageDetails.Controls.Add(Me.M4Label7)
        Me.PageDetails.Controls.Add(Me.txtInitialSize)
        Me.PageDetails.Controls.Add(Me.lblSize)
        Me.PageDetails.Controls.Add(Me.M4Label3)
        Me.PageDetails.Controls.Add(Me.M4NumericUpDown1)
        Me.PageDetails.Controls.Add(Me.M4Label4)
        Me.PageDetails.Controls.Add(Me.M4Label6)
        Me.PageDetails.Controls.Add(Me.cboGrowthType)
        Me.PageDetails.Controls.Add(Me.txtGrowthAmount)
        Me.PageDetails.Controls.Add(Me.M4Label5)
        Me.PageDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PageDetails.Location = New System.Drawing.Point(0, 0)
        Me.PageDetails.Name = "PageDetails"
        Me.PageDetails.PageDescription = "PageDetails"
        Me.PageDetails.RenderAsSolidBackground = True
        Me.PageDetails.Size = New System.Drawing.Size(470, 115)
        Me.PageDetails.TabIndex = 0
        '
        'PageFileStream
        '
        Me.PageFileStream.Controls.Add(Me.Label2)
        Me.PageFileStream.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PageFileStream.Location = New System.Drawing.Point(0, 0)
        Me.PageFileStream.Name = "PageFileStream"
        Me.PageFileStream.PageDescription = "File Stream"
        Me.PageFileStream.RenderAsSolidBackground = True
        Me.PageFileStream.Size = New System.Drawing.Size(470, 115)
        Me.PageFileStream.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label2.IgnoreManageReadOnlyState = True
        Me.Label2.Location = New System.Drawing.Point(4, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.ParentContainer = CType(Me, VelmeNex.ZennoRia.UI.Windows.Forms.IContainerControl)
        Me.Label2.Size = New System.Drawing.Size(463, 89)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "There are no additional options when a file group is setup as a Filestream.  Refer" & _
            " to SQL Server documentation for more details regarding Filestream settings for m" & _
            "ore information."
        '
        'FileGroupPropertiesDataDialog
        '
        Me.AutoShowDeleteConfirmation = False
        Me.AutoShowSaveChangesMessage = False
        Me.ClientSize = New System.Drawing.Size(497, 293)
        Me.ControlBox = False
        Me.Controls.Add(Me.GradientFormHeader1)
        Me.Controls.Add(Me.ThemedPanel1)
        Me.Name = "FileGroupPropertiesDataDialog"
        Me.PrimaryBusinessObject = Me.DBEDataFiles
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " "
        CType(Me.M4GroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.M4GroupBox1.ResumeLayout(False)
        Me.M4GroupBox1.PerformLayout()
        CType(Me.M4NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGrowthAmount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtInitialSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ThemedPanel1.ResumeLayout(False)
        CType(Me.pmOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pmOptions.ResumeLayout(False)
        Me.PageDetails.ResumeLayout(False)
        Me.PageFileStream.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents M4GroupBox1 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents M4Label1 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents txtFileName As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents txtInitialSize As VelmeNex.ZennoRia.UI.Windows.Forms.NumericUpDown
    Friend WithEvents M4Label2 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents M4Label3 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents cboGrowthType As VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
    Friend WithEvents M4Label4 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents M4Label5 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents txtGrowthAmount As VelmeNex.ZennoRia.UI.Windows.Forms.NumericUpDown
    Friend WithEvents lblSize As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents M4NumericUpDown1 As VelmeNex.ZennoRia.UI.Windows.Forms.NumericUpDown
    Friend WithEvents M4Label6 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents M4Label7 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents M4ButtonCancel1 As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents M4ButtonSave1 As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents GradientFormHeader1 As VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader
    Friend WithEvents DBEDataFiles As VelmeNex.ZennoRia.Business.DBEDataFilesBO
    Friend WithEvents Label1 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents ThemedPanel1 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel
    Friend WithEvents pmOptions As VelmeNex.ZennoRia.UI.Windows.Forms.PanelManager
    Friend WithEvents PageFileStream As VelmeNex.ZennoRia.UI.Windows.Forms.PanelManagerPage
    Friend WithEvents Label2 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents PageDetails As VelmeNex.ZennoRia.UI.Windows.Forms.PanelManagerPage
End Class
