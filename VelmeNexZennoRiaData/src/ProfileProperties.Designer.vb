<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProfileProperties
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ProfileProperties))
        Me.grpGeneral = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
        Me.txtTitle = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox()
        Me.DBEProfile = New VelmeNex.ZennoRia.Business.DBEProfileBO(Me.components)
        Me.txtCategory = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox()
        Me.txtDescription = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox()
        Me.lblTitle = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.lblCategory = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.lblDescription = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.grpPackage = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
        Me.txtPackageLocation = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox()
        Me.txtPackageName = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox()
        Me.txtPackagePassword = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox()
        Me.lblPackageLocation = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.lblPackageName = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.lblPackagePassword = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.cmdBrowseLocation = New VelmeNex.ZennoRia.UI.Windows.Forms.Button()
        Me.cmdCancel = New VelmeNex.ZennoRia.UI.Windows.Forms.Button()
        Me.cmdSave = New VelmeNex.ZennoRia.UI.Windows.Forms.Button()
        Me.GradientFormHeader1 = New VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader(Me.components)
        Me.ThemedPanel1 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel()
        Me.fbdLocation = New System.Windows.Forms.FolderBrowserDialog()
        CType(Me.grpGeneral, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpGeneral.SuspendLayout()
        CType(Me.grpPackage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPackage.SuspendLayout()
        Me.ThemedPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpGeneral
        '
        Me.grpGeneral.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpGeneral.Controls.Add(Me.txtDescription)
        Me.grpGeneral.Controls.Add(Me.txtCategory)
        Me.grpGeneral.Controls.Add(Me.txtTitle)
        Me.grpGeneral.Controls.Add(Me.lblDescription)
        Me.grpGeneral.Controls.Add(Me.lblCategory)
        Me.grpGeneral.Controls.Add(Me.lblTitle)
        Me.grpGeneral.FillBody = False
        Me.grpGeneral.Location = New System.Drawing.Point(9, 61)
        Me.grpGeneral.Name = "grpGeneral"
        Me.grpGeneral.ParentContainer = Me
        Me.grpGeneral.Size = New System.Drawing.Size(421, 150)
        Me.grpGeneral.TabIndex = 0
        Me.grpGeneral.TabStop = False
        Me.grpGeneral.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.UseApplicationSetting
        Me.grpGeneral.Title = "General"
        Me.grpGeneral.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.Normal
        Me.grpGeneral.TransparentBackground = False
        '
        'txtTitle
        '
        Me.txtTitle.BindingEditable = True
        Me.txtTitle.BindingField = "dbe_title"
        Me.txtTitle.BusinessObject = Me.DBEProfile
        Me.txtTitle.BusinessObjectEvaluated = True
        Me.txtTitle.Location = New System.Drawing.Point(86, 22)
        Me.txtTitle.MaxLength = 100
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(310, 20)
        Me.txtTitle.TabIndex = 1
        '
        'DBEProfile
        '
        Me.DBEProfile.ParentContainer = Me
        Me.DBEProfile.SynchronizingObject = Me
        '
        'txtCategory
        '
        Me.txtCategory.BindingEditable = True
        Me.txtCategory.BindingField = "dbe_Category"
        Me.txtCategory.BusinessObject = Me.DBEProfile
        Me.txtCategory.BusinessObjectEvaluated = True
        Me.txtCategory.Location = New System.Drawing.Point(86, 48)
        Me.txtCategory.MaxLength = 100
        Me.txtCategory.Name = "txtCategory"
        Me.txtCategory.Size = New System.Drawing.Size(310, 20)
        Me.txtCategory.TabIndex = 3
        '
        'txtDescription
        '
        Me.txtDescription.BindingEditable = True
        Me.txtDescription.BindingField = "dbe_desc"
        Me.txtDescription.BusinessObject = Me.DBEProfile
        Me.txtDescription.BusinessObjectEvaluated = True
        Me.txtDescription.Location = New System.Drawing.Point(86, 74)
        Me.txtDescription.Multiline = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(310, 58)
        Me.txtDescription.TabIndex = 5
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.IgnoreManageReadOnlyState = True
        Me.lblTitle.Location = New System.Drawing.Point(5, 24)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.ParentContainer = Me
        Me.lblTitle.Size = New System.Drawing.Size(75, 15)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Title:"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCategory
        '
        Me.lblCategory.BackColor = System.Drawing.Color.Transparent
        Me.lblCategory.IgnoreManageReadOnlyState = True
        Me.lblCategory.Location = New System.Drawing.Point(5, 50)
        Me.lblCategory.Name = "lblCategory"
        Me.lblCategory.ParentContainer = Me
        Me.lblCategory.Size = New System.Drawing.Size(75, 15)
        Me.lblCategory.TabIndex = 2
        Me.lblCategory.Text = "Category:"
        Me.lblCategory.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDescription
        '
        Me.lblDescription.BackColor = System.Drawing.Color.Transparent
        Me.lblDescription.IgnoreManageReadOnlyState = True
        Me.lblDescription.Location = New System.Drawing.Point(5, 76)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.ParentContainer = Me
        Me.lblDescription.Size = New System.Drawing.Size(75, 15)
        Me.lblDescription.TabIndex = 4
        Me.lblDescription.Text = "Description:"
        Me.lblDescription.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grpPackage
        '
        Me.grpPackage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpPackage.Controls.Add(Me.cmdBrowseLocation)
        Me.grpPackage.Controls.Add(Me.txtPackagePassword)
        Me.grpPackage.Controls.Add(Me.txtPackageName)
        Me.grpPackage.Controls.Add(Me.txtPackageLocation)
        Me.grpPackage.Controls.Add(Me.lblPackagePassword)
        Me.grpPackage.Controls.Add(Me.lblPackageName)
        Me.grpPackage.Controls.Add(Me.lblPackageLocation)
        Me.grpPackage.FillBody = False
        Me.grpPackage.Location = New System.Drawing.Point(9, 217)
        Me.grpPackage.Name = "grpPackage"
        Me.grpPackage.ParentContainer = Me
        Me.grpPackage.Size = New System.Drawing.Size(421, 104)
        Me.grpPackage.TabIndex = 1
        Me.grpPackage.TabStop = False
        Me.grpPackage.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.UseApplicationSetting
        Me.grpPackage.Title = "Deployment Package"
        Me.grpPackage.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.Normal
        Me.grpPackage.TransparentBackground = False
        '
        'txtPackageLocation
        '
        Me.txtPackageLocation.BindingEditable = True
        Me.txtPackageLocation.BindingField = "dbe_packagelocation"
        Me.txtPackageLocation.BusinessObject = Me.DBEProfile
        Me.txtPackageLocation.BusinessObjectEvaluated = True
        Me.txtPackageLocation.Location = New System.Drawing.Point(86, 22)
        Me.txtPackageLocation.MaxLength = 255
        Me.txtPackageLocation.Name = "txtPackageLocation"
        Me.txtPackageLocation.Size = New System.Drawing.Size(280, 20)
        Me.txtPackageLocation.TabIndex = 1
        '
        'cmdBrowseLocation
        '
        Me.cmdBrowseLocation.BindingProperty = ""
        Me.cmdBrowseLocation.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdBrowseLocation.Location = New System.Drawing.Point(370, 20)
        Me.cmdBrowseLocation.Name = "cmdBrowseLocation"
        Me.cmdBrowseLocation.ParentContainer = Me
        Me.cmdBrowseLocation.Size = New System.Drawing.Size(26, 23)
        Me.cmdBrowseLocation.TabIndex = 2
        Me.cmdBrowseLocation.Text = "..."
        '
        'txtPackageName
        '
        Me.txtPackageName.BindingEditable = True
        Me.txtPackageName.BindingField = "dbe_packagename"
        Me.txtPackageName.BusinessObject = Me.DBEProfile
        Me.txtPackageName.BusinessObjectEvaluated = True
        Me.txtPackageName.Location = New System.Drawing.Point(86, 48)
        Me.txtPackageName.MaxLength = 100
        Me.txtPackageName.Name = "txtPackageName"
        Me.txtPackageName.Size = New System.Drawing.Size(310, 20)
        Me.txtPackageName.TabIndex = 4
        '
        'txtPackagePassword
        '
        Me.txtPackagePassword.BindingEditable = True
        Me.txtPackagePassword.BindingField = "dbe_packagepassword"
        Me.txtPackagePassword.BusinessObject = Me.DBEProfile
        Me.txtPackagePassword.BusinessObjectEvaluated = True
        Me.txtPackagePassword.Location = New System.Drawing.Point(86, 74)
        Me.txtPackagePassword.MaxLength = 50
        Me.txtPackagePassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPackagePassword.Name = "txtPackagePassword"
        Me.txtPackagePassword.Size = New System.Drawing.Size(310, 20)
        Me.txtPackagePassword.TabIndex = 6
        '
        'lblPackageLocation
        '
        Me.lblPackageLocation.BackColor = System.Drawing.Color.Transparent
        Me.lblPackageLocation.IgnoreManageReadOnlyState = True
        Me.lblPackageLocation.Location = New System.Drawing.Point(5, 24)
        Me.lblPackageLocation.Name = "lblPackageLocation"
        Me.lblPackageLocation.ParentContainer = Me
        Me.lblPackageLocation.Size = New System.Drawing.Size(75, 15)
        Me.lblPackageLocation.TabIndex = 0
        Me.lblPackageLocation.Text = "Location:"
        Me.lblPackageLocation.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPackageName
        '
        Me.lblPackageName.BackColor = System.Drawing.Color.Transparent
        Me.lblPackageName.IgnoreManageReadOnlyState = True
        Me.lblPackageName.Location = New System.Drawing.Point(5, 50)
        Me.lblPackageName.Name = "lblPackageName"
        Me.lblPackageName.ParentContainer = Me
        Me.lblPackageName.Size = New System.Drawing.Size(75, 15)
        Me.lblPackageName.TabIndex = 3
        Me.lblPackageName.Text = "File Name:"
        Me.lblPackageName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPackagePassword
        '
        Me.lblPackagePassword.BackColor = System.Drawing.Color.Transparent
        Me.lblPackagePassword.IgnoreManageReadOnlyState = True
        Me.lblPackagePassword.Location = New System.Drawing.Point(5, 76)
        Me.lblPackagePassword.Name = "lblPackagePassword"
        Me.lblPackagePassword.ParentContainer = Me
        Me.lblPackagePassword.Size = New System.Drawing.Size(75, 15)
        Me.lblPackagePassword.TabIndex = 5
        Me.lblPackagePassword.Text = "Password:"
        Me.lblPackagePassword.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BindingProperty = ""
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Location = New System.Drawing.Point(355, 333)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.ParentContainer = Me
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "&Cancel"
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSave.BindingProperty = ""
        Me.cmdSave.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdSave.Location = New System.Drawing.Point(272, 333)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.ParentContainer = Me
        Me.cmdSave.Size = New System.Drawing.Size(75, 23)
        Me.cmdSave.TabIndex = 2
        Me.cmdSave.Text = "&Save"
        '
        'GradientFormHeader1
        '
        Me.GradientFormHeader1.DetailText = "Maintain the profile and its deployment package below."
        Me.GradientFormHeader1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GradientFormHeader1.HeaderImage = CType(resources.GetObject("GradientFormHeader1.HeaderImage"), System.Drawing.Image)
        Me.GradientFormHeader1.Location = New System.Drawing.Point(0, 0)
        Me.GradientFormHeader1.Name = "GradientFormHeader1"
        Me.GradientFormHeader1.ParentContainer = Me
        Me.GradientFormHeader1.PropertyToLocalize = "Title"
        Me.GradientFormHeader1.Size = New System.Drawing.Size(439, 55)
        Me.GradientFormHeader1.TabIndex = 6
        Me.GradientFormHeader1.TabStop = False
        Me.GradientFormHeader1.Title = "Profile Properties"
        Me.GradientFormHeader1.UseAlternateThemeColors = True
        '
        'ThemedPanel1
        '
        Me.ThemedPanel1.Controls.Add(Me.grpPackage)
        Me.ThemedPanel1.Controls.Add(Me.grpGeneral)
        Me.ThemedPanel1.Controls.Add(Me.cmdCancel)
        Me.ThemedPanel1.Controls.Add(Me.cmdSave)
        Me.ThemedPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ThemedPanel1.Location = New System.Drawing.Point(0, 0)
        Me.ThemedPanel1.Name = "ThemedPanel1"
        Me.ThemedPanel1.RenderAsSolidBackground = True
        Me.ThemedPanel1.Size = New System.Drawing.Size(439, 366)
        Me.ThemedPanel1.TabIndex = 8
        '
        'fbdLocation
        '
        Me.fbdLocation.Description = "Folder of the deployment package"
        '
        'ProfileProperties
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.AutoShowSaveChangesMessage = False
        Me.ClientSize = New System.Drawing.Size(439, 366)
        Me.ControlBox = False
        Me.Controls.Add(Me.GradientFormHeader1)
        Me.Controls.Add(Me.ThemedPanel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ProfileProperties"
        Me.PrimaryBusinessObject = Me.DBEProfile
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Profile Properties"
        CType(Me.grpGeneral, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpGeneral.ResumeLayout(False)
        Me.grpGeneral.PerformLayout()
        CType(Me.grpPackage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPackage.ResumeLayout(False)
        Me.grpPackage.PerformLayout()
        Me.ThemedPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpGeneral As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents txtTitle As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents txtCategory As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents txtDescription As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents lblTitle As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents lblCategory As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents lblDescription As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents grpPackage As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents txtPackageLocation As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents txtPackageName As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents txtPackagePassword As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents lblPackageLocation As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents lblPackageName As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents lblPackagePassword As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents cmdBrowseLocation As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents cmdCancel As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents cmdSave As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents ThemedPanel1 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel
    Friend WithEvents GradientFormHeader1 As VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader
    Friend WithEvents DBEProfile As VelmeNex.ZennoRia.Business.DBEProfileBO
    Friend WithEvents fbdLocation As System.Windows.Forms.FolderBrowserDialog

End Class
