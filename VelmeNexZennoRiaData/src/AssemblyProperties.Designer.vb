<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AssemblyProperties
    Inherits VelmeNex.ZennoRia.UI.Windows.Forms.StandardForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents M4GroupBox1 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents txtPath As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents M4Label2 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents M4Label1 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents cmdCancel As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents cmdSave As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents txtName As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents grdHeader As VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AssemblyProperties))
        Dim Document1 As ActiproSoftware.SyntaxEditor.Document = New ActiproSoftware.SyntaxEditor.Document
        Me.M4GroupBox1 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
        Me.cboPermission = New VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
        Me.DBEAssemblies = New VelmeNex.ZennoRia.Business.DBEAssembliesBO(Me.components)
        Me.Label1 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.Button1 = New VelmeNex.ZennoRia.UI.Windows.Forms.Button
        Me.txtPath = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
        Me.M4Label2 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.txtName = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
        Me.M4Label1 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.cmdCancel = New VelmeNex.ZennoRia.UI.Windows.Forms.Button
        Me.cmdSave = New VelmeNex.ZennoRia.UI.Windows.Forms.Button
        Me.grdHeader = New VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader(Me.components)
        Me.GroupBox2 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
        Me.grdProperty = New System.Windows.Forms.PropertyGrid
        Me.fAssembly = New System.Windows.Forms.OpenFileDialog
        Me.GroupBox1 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
        Me.chkProcedure = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
        Me.Textbox1 = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
        Me.Label3 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.cboNameStyle = New VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
        Me.Label2 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.ThemedPanel1 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel
        Me.tabsAdditional = New VelmeNex.ZennoRia.UI.Windows.Forms.TabControl
        Me.tabDetails = New VelmeNex.ZennoRia.UI.Windows.Forms.TabPage
        Me.tabPostDeploymentScript = New VelmeNex.ZennoRia.UI.Windows.Forms.TabPage
        Me.syntaxCode = New BindableSyntaxEditor
        CType(Me.M4GroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.M4GroupBox1.SuspendLayout()
        CType(Me.GroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.ThemedPanel1.SuspendLayout()
        Me.tabsAdditional.SuspendLayout()
        Me.tabDetails.SuspendLayout()
        Me.tabPostDeploymentScript.SuspendLayout()
        Me.SuspendLayout()
        '
        'M4GroupBox1
        '
        Me.M4GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.M4GroupBox1.Controls.Add(Me.cboPermission)
        Me.M4GroupBox1.Controls.Add(Me.Label1)
        Me.M4GroupBox1.Controls.Add(Me.Button1)
        Me.M4GroupBox1.Controls.Add(Me.txtPath)
        Me.M4GroupBox1.Controls.Add(Me.M4Label2)
        Me.M4GroupBox1.Controls.Add(Me.txtName)
        Me.M4GroupBox1.Controls.Add(Me.M4Label1)
        Me.M4GroupBox1.FillBody = False
        Me.M4GroupBox1.Location = New System.Drawing.Point(9, 68)
        Me.M4GroupBox1.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.M4GroupBox1.Name = "M4GroupBox1"
        Me.M4GroupBox1.ParentContainer = Nothing
        Me.M4GroupBox1.Size = New System.Drawing.Size(546, 106)
        Me.M4GroupBox1.TabIndex = 0
        Me.M4GroupBox1.TabStop = False
        Me.M4GroupBox1.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Smart
        Me.M4GroupBox1.Title = "General"
        Me.M4GroupBox1.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.Standard
        Me.M4GroupBox1.TransparentBackground = False
        '
        'cboPermission
        '
        Me.cboPermission.BindingField = "as_securitylevel"
        Me.cboPermission.BusinessObject = Me.DBEAssemblies
        Me.cboPermission.BusinessObjectEvaluated = True
        Me.cboPermission.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPermission.FormattingEnabled = True
        Me.cboPermission.Location = New System.Drawing.Point(99, 73)
        Me.cboPermission.Name = "cboPermission"
        Me.cboPermission.ParentContainer = Nothing
        Me.cboPermission.PopulationEnumName = "Microsoft.SqlServer.Management.Smo.AssemblySecurityLevel"
        Me.cboPermission.PopulationType = VelmeNex.ZennoRia.UI.ListPopulationType.Enumeration
        Me.cboPermission.Size = New System.Drawing.Size(175, 21)
        Me.cboPermission.TabIndex = 6
        '
        'DBEAssemblies
        '
        Me.DBEAssemblies.ParentContainer = Nothing
        Me.DBEAssemblies.SynchronizingObject = Me
        Me.DBEAssemblies.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.Optimistic
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.IgnoreManageReadOnlyState = True
        Me.Label1.Location = New System.Drawing.Point(31, 76)
        Me.Label1.Name = "Label1"
        Me.Label1.ParentContainer = Nothing
        Me.Label1.Size = New System.Drawing.Size(62, 15)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Permission:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(501, 43)
        Me.Button1.Name = "Button1"
        Me.Button1.ParentContainer = Nothing
        Me.Button1.Size = New System.Drawing.Size(27, 23)
        Me.Button1.TabIndex = 4
        Me.Button1.TabStop = False
        Me.Button1.Text = "..."
        '
        'txtPath
        '
        Me.txtPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPath.BindingEditable = True
        Me.txtPath.BindingField = "as_assemblypath"
        Me.txtPath.BusinessObject = Me.DBEAssemblies
        Me.txtPath.BusinessObjectEvaluated = True
        Me.txtPath.Location = New System.Drawing.Point(99, 45)
        Me.txtPath.Name = "txtPath"
        Me.txtPath.Size = New System.Drawing.Size(392, 20)
        Me.txtPath.TabIndex = 3
        '
        'M4Label2
        '
        Me.M4Label2.BackColor = System.Drawing.Color.Transparent
        Me.M4Label2.IgnoreManageReadOnlyState = True
        Me.M4Label2.Location = New System.Drawing.Point(31, 48)
        Me.M4Label2.Name = "M4Label2"
        Me.M4Label2.ParentContainer = Nothing
        Me.M4Label2.Size = New System.Drawing.Size(62, 15)
        Me.M4Label2.TabIndex = 2
        Me.M4Label2.Text = "Path:"
        Me.M4Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtName
        '
        Me.txtName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtName.BindingEditable = True
        Me.txtName.BusinessObjectEvaluated = True
        Me.txtName.Location = New System.Drawing.Point(99, 18)
        Me.txtName.MaxLength = 100
        Me.txtName.Name = "txtName"
        Me.txtName.ReadOnly = True
        Me.txtName.Size = New System.Drawing.Size(429, 20)
        Me.txtName.TabIndex = 1
        Me.txtName.TabStop = False
        '
        'M4Label1
        '
        Me.M4Label1.BackColor = System.Drawing.Color.Transparent
        Me.M4Label1.IgnoreManageReadOnlyState = True
        Me.M4Label1.Location = New System.Drawing.Point(57, 21)
        Me.M4Label1.Name = "M4Label1"
        Me.M4Label1.ParentContainer = Nothing
        Me.M4Label1.Size = New System.Drawing.Size(36, 15)
        Me.M4Label1.TabIndex = 0
        Me.M4Label1.Text = "Name:"
        Me.M4Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BindingProperty = ""
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Location = New System.Drawing.Point(485, 490)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.ParentContainer = Nothing
        Me.cmdCancel.Size = New System.Drawing.Size(67, 23)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "&Cancel"
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSave.BindingProperty = ""
        Me.cmdSave.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdSave.Location = New System.Drawing.Point(412, 490)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.ParentContainer = Nothing
        Me.cmdSave.Size = New System.Drawing.Size(67, 23)
        Me.cmdSave.TabIndex = 3
        Me.cmdSave.Text = "&Save"
        '
        'grdHeader
        '
        Me.grdHeader.DetailText = "Maintain the assembly properties below."
        Me.grdHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.grdHeader.HeaderImage = CType(resources.GetObject("grdHeader.HeaderImage"), System.Drawing.Image)
        Me.grdHeader.Location = New System.Drawing.Point(0, 0)
        Me.grdHeader.Margin = New System.Windows.Forms.Padding(3, 3, 3, 1)
        Me.grdHeader.Name = "grdHeader"
        Me.grdHeader.ParentContainer = Nothing
        Me.grdHeader.PropertyToLocalize = "Title"
        Me.grdHeader.Size = New System.Drawing.Size(564, 60)
        Me.grdHeader.TabIndex = 9
        Me.grdHeader.TabStop = False
        Me.grdHeader.Title = "Assembly Properties"
        Me.grdHeader.UseAlternateThemeColors = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.tabsAdditional)
        Me.GroupBox2.FillBody = False
        Me.GroupBox2.Location = New System.Drawing.Point(9, 290)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.ParentContainer = Nothing
        Me.GroupBox2.Size = New System.Drawing.Size(546, 189)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Smart
        Me.GroupBox2.Title = "Additional"
        Me.GroupBox2.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.Standard
        Me.GroupBox2.TransparentBackground = False
        '
        'grdProperty
        '
        Me.grdProperty.CommandsVisibleIfAvailable = False
        Me.grdProperty.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdProperty.Location = New System.Drawing.Point(0, 0)
        Me.grdProperty.Name = "grdProperty"
        Me.grdProperty.Size = New System.Drawing.Size(523, 139)
        Me.grdProperty.TabIndex = 0
        Me.grdProperty.ToolbarVisible = False
        '
        'fAssembly
        '
        Me.fAssembly.Filter = "Assemblies (*.DLL)|*.DLL"
        Me.fAssembly.Title = "Select CLR Assembly"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkProcedure)
        Me.GroupBox1.Controls.Add(Me.Textbox1)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.cboNameStyle)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Enabled = False
        Me.GroupBox1.FillBody = False
        Me.GroupBox1.Location = New System.Drawing.Point(9, 180)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.ParentContainer = Nothing
        Me.GroupBox1.Size = New System.Drawing.Size(546, 104)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Smart
        Me.GroupBox1.Title = "Stored Procedure Generation"
        Me.GroupBox1.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.Standard
        Me.GroupBox1.TransparentBackground = False
        '
        'chkProcedure
        '
        Me.chkProcedure.AutoSize = True
        Me.chkProcedure.BindingField = "as_createsps"
        Me.chkProcedure.BusinessObject = Me.DBEAssemblies
        Me.chkProcedure.BusinessObjectEvaluated = True
        Me.chkProcedure.Location = New System.Drawing.Point(99, 22)
        Me.chkProcedure.Name = "chkProcedure"
        Me.chkProcedure.ParentContainer = Nothing
        Me.chkProcedure.Size = New System.Drawing.Size(356, 17)
        Me.chkProcedure.TabIndex = 0
        Me.chkProcedure.Text = "Automatically create stored procedures for exposed assembly methods"
        '
        'Textbox1
        '
        Me.Textbox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Textbox1.BindingEditable = True
        Me.Textbox1.BindingField = "as_autosprocschema"
        Me.Textbox1.BusinessObject = Me.DBEAssemblies
        Me.Textbox1.BusinessObjectEvaluated = True
        Me.Textbox1.Location = New System.Drawing.Point(99, 45)
        Me.Textbox1.Name = "Textbox1"
        Me.Textbox1.Size = New System.Drawing.Size(429, 20)
        Me.Textbox1.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.IgnoreManageReadOnlyState = True
        Me.Label3.Location = New System.Drawing.Point(3, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.ParentContainer = Nothing
        Me.Label3.Size = New System.Drawing.Size(90, 15)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Sprocs Schema:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboNameStyle
        '
        Me.cboNameStyle.BindingField = "as_spnametype"
        Me.cboNameStyle.BusinessObject = Me.DBEAssemblies
        Me.cboNameStyle.BusinessObjectEvaluated = True
        Me.cboNameStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNameStyle.FormattingEnabled = True
        Me.cboNameStyle.Location = New System.Drawing.Point(99, 71)
        Me.cboNameStyle.Name = "cboNameStyle"
        Me.cboNameStyle.ParentContainer = Nothing
        Me.cboNameStyle.PopulationEnumName = "VelmeNex.ZennoRia.DBEngine.SQL.AssemblyProcedureNameType"
        Me.cboNameStyle.PopulationType = VelmeNex.ZennoRia.UI.ListPopulationType.Enumeration
        Me.cboNameStyle.Size = New System.Drawing.Size(175, 21)
        Me.cboNameStyle.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.IgnoreManageReadOnlyState = True
        Me.Label2.Location = New System.Drawing.Point(21, 74)
        Me.Label2.Name = "Label2"
        Me.Label2.ParentContainer = Nothing
        Me.Label2.Size = New System.Drawing.Size(72, 15)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Naming Style:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ThemedPanel1
        '
        Me.ThemedPanel1.Controls.Add(Me.M4GroupBox1)
        Me.ThemedPanel1.Controls.Add(Me.GroupBox1)
        Me.ThemedPanel1.Controls.Add(Me.cmdCancel)
        Me.ThemedPanel1.Controls.Add(Me.GroupBox2)
        Me.ThemedPanel1.Controls.Add(Me.cmdSave)
        Me.ThemedPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ThemedPanel1.Location = New System.Drawing.Point(0, 0)
        Me.ThemedPanel1.Name = "ThemedPanel1"
        Me.ThemedPanel1.RenderAsSolidBackground = True
        Me.ThemedPanel1.Size = New System.Drawing.Size(564, 525)
        Me.ThemedPanel1.TabIndex = 10
        '
        'tabsAdditional
        '
        Me.tabsAdditional.Controls.Add(Me.tabDetails)
        Me.tabsAdditional.Controls.Add(Me.tabPostDeploymentScript)
        Me.tabsAdditional.Location = New System.Drawing.Point(8, 17)
        Me.tabsAdditional.Name = "tabsAdditional"
        Me.tabsAdditional.ParentContainer = Nothing
        Me.tabsAdditional.SelectedIndex = 1
        Me.tabsAdditional.Size = New System.Drawing.Size(531, 165)
        Me.tabsAdditional.TabIndex = 1
        Me.tabsAdditional.TabPages.AddRange(New VelmeNex.ZennoRia.UI.Windows.Forms.TabPage() {Me.tabDetails, Me.tabPostDeploymentScript})
        '
        'tabDetails
        '
        Me.tabDetails.Controls.Add(Me.grdProperty)
        Me.tabDetails.Location = New System.Drawing.Point(4, 22)
        Me.tabDetails.Name = "tabDetails"
        Me.tabDetails.ParentContainer = Nothing
        Me.tabDetails.Size = New System.Drawing.Size(523, 139)
        Me.tabDetails.TabIndex = 0
        Me.tabDetails.Text = "Details"
        Me.tabDetails.UseVisualStyleBackColor = True
        '
        'tabPostDeploymentScript
        '
        Me.tabPostDeploymentScript.Controls.Add(Me.syntaxCode)
        Me.tabPostDeploymentScript.Location = New System.Drawing.Point(4, 22)
        Me.tabPostDeploymentScript.Name = "tabPostDeploymentScript"
        Me.tabPostDeploymentScript.ParentContainer = Nothing
        Me.tabPostDeploymentScript.Size = New System.Drawing.Size(523, 139)
        Me.tabPostDeploymentScript.TabIndex = 1
        Me.tabPostDeploymentScript.Text = "Post-Deployment Script"
        Me.tabPostDeploymentScript.UseVisualStyleBackColor = True
        '
        'syntaxCode
        '
        Me.syntaxCode.BindingField = "as_PostDeployScript"
        Me.syntaxCode.BindingFormat = "Text"
        Me.syntaxCode.BusinessObject = Me.DBEAssemblies
        Me.syntaxCode.Dock = System.Windows.Forms.DockStyle.Fill
        Document1.LineModificationMarkingEnabled = True
        Me.syntaxCode.Document = Document1
        Me.syntaxCode.Font = New System.Drawing.Font("Consolas", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.syntaxCode.IgnoreManageUIReadOnlyState = True
        Me.syntaxCode.LineNumberMarginVisible = True
        Me.syntaxCode.Location = New System.Drawing.Point(0, 0)
        Me.syntaxCode.Name = "syntaxCode"
        Me.syntaxCode.Size = New System.Drawing.Size(523, 139)
        Me.syntaxCode.TabIndex = 5
        '
        'AssemblyProperties
        '
        Me.AutoShowDeleteConfirmation = False
        Me.ClientSize = New System.Drawing.Size(564, 525)
        Me.ControlBox = False
        Me.Controls.Add(Me.grdHeader)
        Me.Controls.Add(Me.ThemedPanel1)
        Me.FocusControlOnAdd = Me.txtName
        Me.FocusControlOnEdit = Me.txtName
        Me.MinimizeBox = False
        Me.Name = "AssemblyProperties"
        Me.PrimaryBusinessObject = Me.DBEAssemblies
        Me.ShowIcon = False
        Me.Text = " "
        CType(Me.M4GroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.M4GroupBox1.ResumeLayout(False)
        Me.M4GroupBox1.PerformLayout()
        CType(Me.GroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ThemedPanel1.ResumeLayout(False)
        Me.tabsAdditional.ResumeLayout(False)
        Me.tabDetails.ResumeLayout(False)
        Me.tabPostDeploymentScript.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox2 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox

    Friend WithEvents DBEAssemblies As VelmeNex.ZennoRia.Business.DBEAssembliesBO
    Friend WithEvents Button1 As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents fAssembly As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cboPermission As VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
    Friend WithEvents Label1 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents grdProperty As System.Windows.Forms.PropertyGrid
    Friend WithEvents GroupBox1 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents chkProcedure As VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
    Friend WithEvents cboNameStyle As VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
    Friend WithEvents Label2 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents Textbox1 As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents Label3 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents ThemedPanel1 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel
    Friend WithEvents tabsAdditional As VelmeNex.ZennoRia.UI.Windows.Forms.TabControl
    Friend WithEvents tabDetails As VelmeNex.ZennoRia.UI.Windows.Forms.TabPage
    Friend WithEvents tabPostDeploymentScript As VelmeNex.ZennoRia.UI.Windows.Forms.TabPage
    Friend WithEvents syntaxCode As BindableSyntaxEditor
End Class
