<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StoredProceduresProperties
    Inherits VelmeNex.ZennoRia.UI.Windows.Forms.StandardForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents txtDescription As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents M4Label2 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents M4Label1 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents cmdCancel As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents cmdSave As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents txtName As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents grdHeader As VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(StoredProceduresProperties))
        Dim Document1 As ActiproSoftware.SyntaxEditor.Document = New ActiproSoftware.SyntaxEditor.Document
        Dim Document2 As ActiproSoftware.SyntaxEditor.Document = New ActiproSoftware.SyntaxEditor.Document
        Dim ListPopulationSettings1 As VelmeNex.ZennoRia.UI.ListPopulationSettings = New VelmeNex.ZennoRia.UI.ListPopulationSettings
        Me.NumericUpDown1 = New VelmeNex.ZennoRia.UI.Windows.Forms.NumericUpDown()
        Me.DBEProcedures = New VelmeNex.ZennoRia.Business.DBEProceduresBO(Me.components)
        Me.Label2 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.Label1 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.Textbox1 = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox()
        Me.txtName = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox()
        Me.txtDescription = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox()
        Me.M4Label1 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.M4Label2 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.cmdCancel = New VelmeNex.ZennoRia.UI.Windows.Forms.Button()
        Me.cmdSave = New VelmeNex.ZennoRia.UI.Windows.Forms.Button()
        Me.grdHeader = New VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader(Me.components)
        Me.syntaxCode = New VelmeNex.ZennoRia.Data.BindableSyntaxEditor()
        Me.syntaxPreCreate = New VelmeNex.ZennoRia.Data.BindableSyntaxEditor()
        Me.ThemedGroupBox1 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
        Me.ThemedGroupBox2 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
        Me.cboSQLVersion = New VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox()
        Me.lblMajorVersionLabel = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.chkVersionRequired = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox()
        Me.cboCategory = New VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox()
        Me.Label3 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.grpProcedure = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
        Me.ThemedGroupBox3 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ThemedGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ThemedGroupBox1.SuspendLayout()
        CType(Me.ThemedGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ThemedGroupBox2.SuspendLayout()
        CType(Me.grpProcedure, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpProcedure.SuspendLayout()
        CType(Me.ThemedGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.BindingField = "sp_priority"
        Me.NumericUpDown1.BusinessObject = Me.DBEProcedures
        Me.NumericUpDown1.BusinessObjectEvaluated = True
        Me.NumericUpDown1.Location = New System.Drawing.Point(262, 42)
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(58, 20)
        Me.NumericUpDown1.TabIndex = 5
        '
        'DBEProcedures
        '
        Me.DBEProcedures.ParentContainer = Me
        Me.DBEProcedures.SynchronizingObject = Me
        Me.DBEProcedures.UpdateConcurrencyType = ConcurrencyTypeOptions.None
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.IgnoreManageReadOnlyState = True
        Me.Label2.Location = New System.Drawing.Point(197, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.ParentContainer = Me
        Me.Label2.Size = New System.Drawing.Size(59, 15)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Priority:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.IgnoreManageReadOnlyState = True
        Me.Label1.Location = New System.Drawing.Point(23, 45)
        Me.Label1.Name = "Label1"
        Me.Label1.ParentContainer = Me
        Me.Label1.Size = New System.Drawing.Size(56, 15)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Schema:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Textbox1
        '
        Me.Textbox1.BindingEditable = True
        Me.Textbox1.BindingField = "sp_schema"
        Me.Textbox1.BusinessObject = Me.DBEProcedures
        Me.Textbox1.BusinessObjectEvaluated = True
        Me.Textbox1.Location = New System.Drawing.Point(80, 42)
        Me.Textbox1.MaxLength = 100
        Me.Textbox1.Name = "Textbox1"
        Me.Textbox1.Size = New System.Drawing.Size(111, 20)
        Me.Textbox1.TabIndex = 3
        '
        'txtName
        '
        Me.txtName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtName.BindingEditable = True
        Me.txtName.BindingField = "sp_name"
        Me.txtName.BusinessObject = Me.DBEProcedures
        Me.txtName.BusinessObjectEvaluated = True
        Me.txtName.Location = New System.Drawing.Point(80, 16)
        Me.txtName.MaxLength = 100
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(736, 20)
        Me.txtName.TabIndex = 1
        '
        'txtDescription
        '
        Me.txtDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescription.BindingEditable = True
        Me.txtDescription.BindingField = "sp_desc"
        Me.txtDescription.BusinessObject = Me.DBEProcedures
        Me.txtDescription.BusinessObjectEvaluated = True
        Me.txtDescription.Location = New System.Drawing.Point(80, 68)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(736, 20)
        Me.txtDescription.TabIndex = 9
        '
        'M4Label1
        '
        Me.M4Label1.BackColor = System.Drawing.Color.Transparent
        Me.M4Label1.IgnoreManageReadOnlyState = True
        Me.M4Label1.Location = New System.Drawing.Point(40, 19)
        Me.M4Label1.Name = "M4Label1"
        Me.M4Label1.ParentContainer = Me
        Me.M4Label1.Size = New System.Drawing.Size(39, 15)
        Me.M4Label1.TabIndex = 0
        Me.M4Label1.Text = "Name:"
        Me.M4Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'M4Label2
        '
        Me.M4Label2.BackColor = System.Drawing.Color.Transparent
        Me.M4Label2.IgnoreManageReadOnlyState = True
        Me.M4Label2.Location = New System.Drawing.Point(9, 71)
        Me.M4Label2.Name = "M4Label2"
        Me.M4Label2.ParentContainer = Me
        Me.M4Label2.Size = New System.Drawing.Size(70, 15)
        Me.M4Label2.TabIndex = 8
        Me.M4Label2.Text = "Description:"
        Me.M4Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BindingProperty = ""
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Location = New System.Drawing.Point(749, 710)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.ParentContainer = Me
        Me.cmdCancel.Size = New System.Drawing.Size(67, 23)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "&Cancel"
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSave.BindingProperty = ""
        Me.cmdSave.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdSave.Location = New System.Drawing.Point(676, 710)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.ParentContainer = Me
        Me.cmdSave.Size = New System.Drawing.Size(67, 23)
        Me.cmdSave.TabIndex = 3
        Me.cmdSave.Text = "&Save"
        '
        'grdHeader
        '
        Me.grdHeader.DetailText = "Maintain the stored procedure below."
        Me.grdHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.grdHeader.HeaderImage = CType(resources.GetObject("grdHeader.HeaderImage"), System.Drawing.Image)
        Me.grdHeader.Location = New System.Drawing.Point(0, 0)
        Me.grdHeader.Margin = New System.Windows.Forms.Padding(3, 3, 3, 1)
        Me.grdHeader.Name = "grdHeader"
        Me.grdHeader.ParentContainer = Me
        Me.grdHeader.PropertyToLocalize = "Title"
        Me.grdHeader.Size = New System.Drawing.Size(828, 60)
        Me.grdHeader.TabIndex = 5
        Me.grdHeader.TabStop = False
        Me.grdHeader.Title = "Stored Procedure Properties"
        Me.grdHeader.UseAlternateThemeColors = True
        '
        'syntaxCode
        '
        Me.syntaxCode.BindingField = "sp_procedure"
        Me.syntaxCode.BindingFormat = "Text"
        Me.syntaxCode.BusinessObject = Me.DBEProcedures
        Me.syntaxCode.Dock = System.Windows.Forms.DockStyle.Fill
        Me.syntaxCode.Document = Document1
        Me.syntaxCode.Font = New System.Drawing.Font("Consolas", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.syntaxCode.IgnoreManageUIReadOnlyState = True
        Me.syntaxCode.LineNumberMarginVisible = True
        Me.syntaxCode.Location = New System.Drawing.Point(2, 16)
        Me.syntaxCode.Name = "syntaxCode"
        Me.syntaxCode.Size = New System.Drawing.Size(824, 366)
        Me.syntaxCode.TabIndex = 0
        '
        'syntaxPreCreate
        '
        Me.syntaxPreCreate.BindingField = "sp_precreate"
        Me.syntaxPreCreate.BindingFormat = "Text"
        Me.syntaxPreCreate.BusinessObject = Me.DBEProcedures
        Me.syntaxPreCreate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.syntaxPreCreate.Document = Document2
        Me.syntaxPreCreate.Font = New System.Drawing.Font("Consolas", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.syntaxPreCreate.IgnoreManageUIReadOnlyState = True
        Me.syntaxPreCreate.LineNumberMarginVisible = True
        Me.syntaxPreCreate.Location = New System.Drawing.Point(2, 16)
        Me.syntaxPreCreate.Name = "syntaxPreCreate"
        Me.syntaxPreCreate.Size = New System.Drawing.Size(824, 105)
        Me.syntaxPreCreate.SplitType = ActiproSoftware.SyntaxEditor.SyntaxEditorSplitType.None
        Me.syntaxPreCreate.TabIndex = 0
        '
        'ThemedGroupBox1
        '
        Me.ThemedGroupBox1.Controls.Add(Me.syntaxPreCreate)
        Me.ThemedGroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ThemedGroupBox1.FillBody = False
        Me.ThemedGroupBox1.Location = New System.Drawing.Point(0, 184)
        Me.ThemedGroupBox1.Name = "ThemedGroupBox1"
        Me.ThemedGroupBox1.ParentContainer = Me
        Me.ThemedGroupBox1.Size = New System.Drawing.Size(828, 123)
        Me.ThemedGroupBox1.TabIndex = 1
        Me.ThemedGroupBox1.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.UseWindowsThemesWhenEnabled
        Me.ThemedGroupBox1.Title = "Pre-Create / Environment Code"
        Me.ThemedGroupBox1.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.BoldAndLargerFont
        Me.ThemedGroupBox1.TransparentBackground = False
        '
        'ThemedGroupBox2
        '
        Me.ThemedGroupBox2.Controls.Add(Me.cboSQLVersion)
        Me.ThemedGroupBox2.Controls.Add(Me.lblMajorVersionLabel)
        Me.ThemedGroupBox2.Controls.Add(Me.chkVersionRequired)
        Me.ThemedGroupBox2.Controls.Add(Me.cboCategory)
        Me.ThemedGroupBox2.Controls.Add(Me.Label3)
        Me.ThemedGroupBox2.Controls.Add(Me.NumericUpDown1)
        Me.ThemedGroupBox2.Controls.Add(Me.M4Label1)
        Me.ThemedGroupBox2.Controls.Add(Me.Label2)
        Me.ThemedGroupBox2.Controls.Add(Me.M4Label2)
        Me.ThemedGroupBox2.Controls.Add(Me.Label1)
        Me.ThemedGroupBox2.Controls.Add(Me.txtDescription)
        Me.ThemedGroupBox2.Controls.Add(Me.Textbox1)
        Me.ThemedGroupBox2.Controls.Add(Me.txtName)
        Me.ThemedGroupBox2.Dock = System.Windows.Forms.DockStyle.Top
        Me.ThemedGroupBox2.FillBody = False
        Me.ThemedGroupBox2.Location = New System.Drawing.Point(0, 60)
        Me.ThemedGroupBox2.Name = "ThemedGroupBox2"
        Me.ThemedGroupBox2.ParentContainer = Me
        Me.ThemedGroupBox2.Size = New System.Drawing.Size(828, 124)
        Me.ThemedGroupBox2.TabIndex = 0
        Me.ThemedGroupBox2.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.UseWindowsThemesWhenEnabled
        Me.ThemedGroupBox2.Title = "General"
        Me.ThemedGroupBox2.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.BoldAndLargerFont
        Me.ThemedGroupBox2.TransparentBackground = False
        '
        'cboSQLVersion
        '
        Me.cboSQLVersion.BindingField = "sp_RequiredMajorVersion"
        Me.cboSQLVersion.BusinessObject = Me.DBEProcedures
        Me.cboSQLVersion.BusinessObjectEvaluated = True
        Me.cboSQLVersion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSQLVersion.FormattingEnabled = True
        Me.cboSQLVersion.Location = New System.Drawing.Point(390, 94)
        Me.cboSQLVersion.Name = "cboSQLVersion"
        Me.cboSQLVersion.ParentContainer = Me
        Me.cboSQLVersion.Size = New System.Drawing.Size(250, 21)
        Me.cboSQLVersion.TabIndex = 13
        Me.cboSQLVersion.Visible = False
        '
        'lblMajorVersionLabel
        '
        Me.lblMajorVersionLabel.BackColor = System.Drawing.Color.Transparent
        Me.lblMajorVersionLabel.IgnoreManageReadOnlyState = True
        Me.lblMajorVersionLabel.Location = New System.Drawing.Point(262, 97)
        Me.lblMajorVersionLabel.Name = "lblMajorVersionLabel"
        Me.lblMajorVersionLabel.ParentContainer = Me
        Me.lblMajorVersionLabel.Size = New System.Drawing.Size(122, 15)
        Me.lblMajorVersionLabel.TabIndex = 11
        Me.lblMajorVersionLabel.Text = "Major Version:"
        Me.lblMajorVersionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblMajorVersionLabel.Visible = False
        '
        'chkVersionRequired
        '
        Me.chkVersionRequired.AutoSize = True
        Me.chkVersionRequired.BindingField = "sp_RequireVersion"
        Me.chkVersionRequired.BusinessObject = Me.DBEProcedures
        Me.chkVersionRequired.BusinessObjectEvaluated = True
        Me.chkVersionRequired.Location = New System.Drawing.Point(80, 96)
        Me.chkVersionRequired.Name = "chkVersionRequired"
        Me.chkVersionRequired.ParentContainer = Me
        Me.chkVersionRequired.Size = New System.Drawing.Size(166, 17)
        Me.chkVersionRequired.TabIndex = 10
        Me.chkVersionRequired.Text = "Require Specific SQL Version"
        '
        'cboCategory
        '
        Me.cboCategory.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboCategory.BindingField = "sp_Category"
        Me.cboCategory.BindingProperty = "Text"
        Me.cboCategory.BusinessObject = Me.DBEProcedures
        Me.cboCategory.BusinessObjectEvaluated = True
        Me.cboCategory.FormattingEnabled = True
        Me.cboCategory.Location = New System.Drawing.Point(390, 42)
        Me.cboCategory.Name = "cboCategory"
        Me.cboCategory.ParentContainer = Me
        ListPopulationSettings1.BusinessObjectType = "VelmeNex.ZennoRia.Business.DBEProceduresBO"
        ListPopulationSettings1.DisplayFieldNames.AddRange(New String() {"sp_Category"})
        ListPopulationSettings1.DropDownFormatString = ""
        ListPopulationSettings1.FormatString = "{0}"
        ListPopulationSettings1.MethodToExecute = "FillWithDistinctCategories;System.Int32"
        ListPopulationSettings1.ValueMember = "sp_Category"
        Me.cboCategory.PopulationDataSourceSettings = ListPopulationSettings1
        Me.cboCategory.PopulationType = VelmeNex.ZennoRia.UI.ListPopulationType.SpecifyBusinessObject
        Me.cboCategory.Size = New System.Drawing.Size(426, 21)
        Me.cboCategory.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.IgnoreManageReadOnlyState = True
        Me.Label3.Location = New System.Drawing.Point(325, 43)
        Me.Label3.Name = "Label3"
        Me.Label3.ParentContainer = Me
        Me.Label3.Size = New System.Drawing.Size(59, 15)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Category:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grpProcedure
        '
        Me.grpProcedure.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpProcedure.Controls.Add(Me.syntaxCode)
        Me.grpProcedure.FillBody = False
        Me.grpProcedure.Location = New System.Drawing.Point(0, 313)
        Me.grpProcedure.Name = "grpProcedure"
        Me.grpProcedure.ParentContainer = Me
        Me.grpProcedure.Size = New System.Drawing.Size(828, 384)
        Me.grpProcedure.TabIndex = 2
        Me.grpProcedure.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.UseWindowsThemesWhenEnabled
        Me.grpProcedure.Title = "Procedure Code"
        Me.grpProcedure.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.BoldAndLargerFont
        Me.grpProcedure.TransparentBackground = False
        '
        'ThemedGroupBox3
        '
        Me.ThemedGroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ThemedGroupBox3.FillBody = False
        Me.ThemedGroupBox3.Location = New System.Drawing.Point(-1, 697)
        Me.ThemedGroupBox3.Name = "ThemedGroupBox3"
        Me.ThemedGroupBox3.ParentContainer = Me
        Me.ThemedGroupBox3.Size = New System.Drawing.Size(829, 47)
        Me.ThemedGroupBox3.TabIndex = 9
        Me.ThemedGroupBox3.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.UseWindowsThemesWhenEnabled
        Me.ThemedGroupBox3.Title = ""
        Me.ThemedGroupBox3.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.BoldAndLargerFont
        Me.ThemedGroupBox3.TransparentBackground = False
        '
        'StoredProceduresProperties
        '
        Me.AutoShowDeleteConfirmation = False
        Me.ClientSize = New System.Drawing.Size(828, 745)
        Me.Controls.Add(Me.grpProcedure)
        Me.Controls.Add(Me.ThemedGroupBox1)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.ThemedGroupBox2)
        Me.Controls.Add(Me.grdHeader)
        Me.Controls.Add(Me.ThemedGroupBox3)
        Me.ErrorProviderBlinkStyle = System.Windows.Forms.ErrorBlinkStyle.BlinkIfDifferentError
        Me.ErrorProviderIconAlignment = System.Windows.Forms.ErrorIconAlignment.MiddleRight
        Me.FocusControlOnAdd = Me.txtName
        Me.FocusControlOnEdit = Me.txtName
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.MinimizeBox = False
        Me.Name = "StoredProceduresProperties"
        Me.PrimaryBusinessObject = Me.DBEProcedures
        Me.RegistryRepositoryKey = "HKEY_LOCAL_MACHINE\SOFTWARE\VelmeNex\MetaData\StoredProcedures"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = ChrW(160)
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ThemedGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ThemedGroupBox1.ResumeLayout(False)
        CType(Me.ThemedGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ThemedGroupBox2.ResumeLayout(False)
        Me.ThemedGroupBox2.PerformLayout()
        CType(Me.grpProcedure, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpProcedure.ResumeLayout(False)
        CType(Me.ThemedGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents syntaxCode As BindableSyntaxEditor
    Friend WithEvents DBEProcedures As VelmeNex.ZennoRia.Business.DBEProceduresBO
    Friend WithEvents syntaxPreCreate As BindableSyntaxEditor
    Friend WithEvents Label1 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents Textbox1 As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents NumericUpDown1 As VelmeNex.ZennoRia.UI.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents ThemedGroupBox2 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents ThemedGroupBox1 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents grpProcedure As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents ThemedGroupBox3 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents cboCategory As VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
    Friend WithEvents Label3 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents lblMajorVersionLabel As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents chkVersionRequired As VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
    Friend WithEvents cboSQLVersion As VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
End Class
