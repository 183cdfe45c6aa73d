<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DatabaseProperties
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
    Friend WithEvents txtDescription As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents M4Label2 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents M4Label1 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents cmdCancel As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents cmdSave As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents txtName As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents GradientFormHeader1 As VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DatabaseProperties))
        Me.M4GroupBox1 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
        Me.txtDescription = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox()
        Me.DBEDatabases = New VelmeNex.ZennoRia.Business.DBEDatabasesBO(Me.components)
        Me.txtName = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox()
        Me.M4Label2 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.M4Label1 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.cmdCancel = New VelmeNex.ZennoRia.UI.Windows.Forms.Button()
        Me.cmdSave = New VelmeNex.ZennoRia.UI.Windows.Forms.Button()
        Me.GradientFormHeader1 = New VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader(Me.components)
        Me.DBEHistory = New VelmeNex.ZennoRia.Business.DBEHistoryBO(Me.components)
        Me.grpOptions = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
        Me.Textbox1 = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox()
        Me.Label1 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.CheckBox1 = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox()
        Me.ThemedPanel1 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel()
        CType(Me.M4GroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.M4GroupBox1.SuspendLayout()
        CType(Me.grpOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOptions.SuspendLayout()
        Me.ThemedPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'M4GroupBox1
        '
        Me.M4GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.M4GroupBox1.Controls.Add(Me.txtDescription)
        Me.M4GroupBox1.Controls.Add(Me.txtName)
        Me.M4GroupBox1.Controls.Add(Me.M4Label2)
        Me.M4GroupBox1.Controls.Add(Me.M4Label1)
        Me.M4GroupBox1.FillBody = False
        Me.M4GroupBox1.Location = New System.Drawing.Point(9, 61)
        Me.M4GroupBox1.Name = "M4GroupBox1"
        Me.M4GroupBox1.ParentContainer = Me
        Me.M4GroupBox1.Size = New System.Drawing.Size(421, 126)
        Me.M4GroupBox1.TabIndex = 0
        Me.M4GroupBox1.TabStop = False
        Me.M4GroupBox1.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.UseApplicationSetting
        Me.M4GroupBox1.Title = "General"
        Me.M4GroupBox1.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.Normal
        Me.M4GroupBox1.TransparentBackground = False
        '
        'txtDescription
        '
        Me.txtDescription.BindingEditable = True
        Me.txtDescription.BindingField = "db_desc"
        Me.txtDescription.BusinessObject = Me.DBEDatabases
        Me.txtDescription.BusinessObjectEvaluated = True
        Me.txtDescription.Location = New System.Drawing.Point(74, 53)
        Me.txtDescription.Multiline = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(320, 58)
        Me.txtDescription.TabIndex = 3
        '
        'DBEDatabases
        '
        Me.DBEDatabases.ParentContainer = Me
        Me.DBEDatabases.SynchronizingObject = Me
        Me.DBEDatabases.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.AllColumns
        '
        'txtName
        '
        Me.txtName.BindingEditable = True
        Me.txtName.BindingField = "db_name"
        Me.txtName.BusinessObject = Me.DBEDatabases
        Me.txtName.BusinessObjectEvaluated = True
        Me.txtName.Location = New System.Drawing.Point(74, 22)
        Me.txtName.MaxLength = 100
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(320, 20)
        Me.txtName.TabIndex = 1
        '
        'M4Label2
        '
        Me.M4Label2.BackColor = System.Drawing.Color.Transparent
        Me.M4Label2.IgnoreManageReadOnlyState = True
        Me.M4Label2.Location = New System.Drawing.Point(5, 53)
        Me.M4Label2.Name = "M4Label2"
        Me.M4Label2.ParentContainer = Me
        Me.M4Label2.Size = New System.Drawing.Size(63, 15)
        Me.M4Label2.TabIndex = 2
        Me.M4Label2.Text = "Description:"
        Me.M4Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'M4Label1
        '
        Me.M4Label1.BackColor = System.Drawing.Color.Transparent
        Me.M4Label1.IgnoreManageReadOnlyState = True
        Me.M4Label1.Location = New System.Drawing.Point(5, 24)
        Me.M4Label1.Name = "M4Label1"
        Me.M4Label1.ParentContainer = Me
        Me.M4Label1.Size = New System.Drawing.Size(63, 15)
        Me.M4Label1.TabIndex = 0
        Me.M4Label1.Text = "Name:"
        Me.M4Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BindingProperty = ""
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Location = New System.Drawing.Point(355, 280)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.ParentContainer = Me
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "&Cancel"
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSave.BindingProperty = ""
        Me.cmdSave.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdSave.Location = New System.Drawing.Point(272, 280)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.ParentContainer = Me
        Me.cmdSave.Size = New System.Drawing.Size(75, 23)
        Me.cmdSave.TabIndex = 1
        Me.cmdSave.Text = "&Save"
        '
        'GradientFormHeader1
        '
        Me.GradientFormHeader1.DetailText = "Maintain the database properties below."
        Me.GradientFormHeader1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GradientFormHeader1.HeaderImage = CType(resources.GetObject("GradientFormHeader1.HeaderImage"), System.Drawing.Image)
        Me.GradientFormHeader1.Location = New System.Drawing.Point(0, 0)
        Me.GradientFormHeader1.Name = "GradientFormHeader1"
        Me.GradientFormHeader1.ParentContainer = Me
        Me.GradientFormHeader1.PropertyToLocalize = "Title"
        Me.GradientFormHeader1.Size = New System.Drawing.Size(439, 55)
        Me.GradientFormHeader1.TabIndex = 6
        Me.GradientFormHeader1.TabStop = False
        Me.GradientFormHeader1.Title = "Database Properties"
        Me.GradientFormHeader1.UseAlternateThemeColors = True
        '
        'DBEHistory
        '
        Me.DBEHistory.ParentContainer = Me
        Me.DBEHistory.SynchronizingObject = Me
        Me.DBEHistory.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.AllColumns
        '
        'grpOptions
        '
        Me.grpOptions.Controls.Add(Me.Textbox1)
        Me.grpOptions.Controls.Add(Me.Label1)
        Me.grpOptions.Controls.Add(Me.CheckBox1)
        Me.grpOptions.FillBody = False
        Me.grpOptions.Location = New System.Drawing.Point(9, 193)
        Me.grpOptions.Name = "grpOptions"
        Me.grpOptions.ParentContainer = Me
        Me.grpOptions.Size = New System.Drawing.Size(421, 74)
        Me.grpOptions.TabIndex = 7
        Me.grpOptions.TabStop = False
        Me.grpOptions.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.UseApplicationSetting
        Me.grpOptions.Title = "Options"
        Me.grpOptions.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.Normal
        Me.grpOptions.TransparentBackground = False
        '
        'Textbox1
        '
        Me.Textbox1.BindingEditable = True
        Me.Textbox1.BindingField = "db_collation"
        Me.Textbox1.BusinessObject = Me.DBEDatabases
        Me.Textbox1.BusinessObjectEvaluated = True
        Me.Textbox1.Location = New System.Drawing.Point(74, 42)
        Me.Textbox1.MaxLength = 100
        Me.Textbox1.Name = "Textbox1"
        Me.Textbox1.Size = New System.Drawing.Size(320, 20)
        Me.Textbox1.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.IgnoreManageReadOnlyState = True
        Me.Label1.Location = New System.Drawing.Point(5, 44)
        Me.Label1.Name = "Label1"
        Me.Label1.ParentContainer = Me
        Me.Label1.Size = New System.Drawing.Size(63, 15)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Collation:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.BindingField = "db_enablebroker"
        Me.CheckBox1.BusinessObject = Me.DBEDatabases
        Me.CheckBox1.BusinessObjectEvaluated = True
        Me.CheckBox1.Location = New System.Drawing.Point(74, 19)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.ParentContainer = Me
        Me.CheckBox1.Size = New System.Drawing.Size(196, 17)
        Me.CheckBox1.TabIndex = 0
        Me.CheckBox1.Text = "Enable Broker Service on Database"
        '
        'ThemedPanel1
        '
        Me.ThemedPanel1.Controls.Add(Me.grpOptions)
        Me.ThemedPanel1.Controls.Add(Me.M4GroupBox1)
        Me.ThemedPanel1.Controls.Add(Me.cmdCancel)
        Me.ThemedPanel1.Controls.Add(Me.cmdSave)
        Me.ThemedPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ThemedPanel1.Location = New System.Drawing.Point(0, 0)
        Me.ThemedPanel1.Name = "ThemedPanel1"
        Me.ThemedPanel1.RenderAsSolidBackground = True
        Me.ThemedPanel1.Size = New System.Drawing.Size(439, 313)
        Me.ThemedPanel1.TabIndex = 8
        '
        'DatabaseProperties
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.AutoShowSaveChangesMessage = False
        Me.ClientSize = New System.Drawing.Size(439, 313)
        Me.ControlBox = False
        Me.Controls.Add(Me.GradientFormHeader1)
        Me.Controls.Add(Me.ThemedPanel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DatabaseProperties"
        Me.PrimaryBusinessObject = Me.DBEDatabases
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = ChrW(160)
        CType(Me.M4GroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.M4GroupBox1.ResumeLayout(False)
        Me.M4GroupBox1.PerformLayout()
        CType(Me.grpOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOptions.ResumeLayout(False)
        Me.grpOptions.PerformLayout()
        Me.ThemedPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DBEDatabases As VelmeNex.ZennoRia.Business.DBEDatabasesBO
    Friend WithEvents DBEHistory As VelmeNex.ZennoRia.Business.DBEHistoryBO
    Friend WithEvents grpOptions As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents CheckBox1 As VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
    Friend WithEvents ThemedPanel1 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel
    Friend WithEvents Label1 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents Textbox1 As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox

End Class
