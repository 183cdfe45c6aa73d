Partial Class ViewProperties
    Inherits VelmeNex.ZennoRia.UI.Windows.Forms.StandardForm

    Private components As System.ComponentModel.IContainer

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
  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ViewProperties))
        Dim Document1 As ActiproSoftware.SyntaxEditor.Document = New ActiproSoftware.SyntaxEditor.Document
        Me.NumericUpDown1 = New VelmeNex.ZennoRia.UI.Windows.Forms.NumericUpDown
        Me.DBEViews = New VelmeNex.ZennoRia.Business.DBEViewsBO(Me.components)
        Me.Label1 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.lblSchema = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.Textbox1 = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
        Me.txtName = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
        Me.CheckBox1 = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
        Me.txtDescription = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
        Me.M4Label2 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.M4Label1 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.cmdCancel = New VelmeNex.ZennoRia.UI.Windows.Forms.Button
        Me.cmdSave = New VelmeNex.ZennoRia.UI.Windows.Forms.Button
        Me.grdHeader = New VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader(Me.components)
        Me.Button1 = New VelmeNex.ZennoRia.UI.Windows.Forms.Button
        Me.Button2 = New VelmeNex.ZennoRia.UI.Windows.Forms.Button
        Me.DBEViewIndexes = New VelmeNex.ZennoRia.Business.DBEViewIndexesBO(Me.components)
        Me.ThemedGroupBox1 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
        Me.syntaxCode = New BindableSyntaxEditor
        Me.ThemedGroupBox2 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
        Me.ThemedGroupBox3 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ThemedGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ThemedGroupBox1.SuspendLayout()
        CType(Me.ThemedGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ThemedGroupBox2.SuspendLayout()
        CType(Me.ThemedGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.BindingField = "vw_priority"
        Me.NumericUpDown1.BusinessObject = Me.DBEViews
        Me.NumericUpDown1.BusinessObjectEvaluated = True
        Me.NumericUpDown1.Location = New System.Drawing.Point(285, 48)
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(58, 20)
        Me.NumericUpDown1.TabIndex = 5
        '
        'DBEViews
        '
        Me.DBEViews.ParentContainer = Me
        Me.DBEViews.SynchronizingObject = Me
        Me.DBEViews.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.AllColumns
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.IgnoreManageReadOnlyState = True
        Me.Label1.Location = New System.Drawing.Point(220, 51)
        Me.Label1.Name = "Label1"
        Me.Label1.ParentContainer = Me
        Me.Label1.Size = New System.Drawing.Size(59, 15)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Priority:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSchema
        '
        Me.lblSchema.BackColor = System.Drawing.Color.Transparent
        Me.lblSchema.IgnoreManageReadOnlyState = True
        Me.lblSchema.Location = New System.Drawing.Point(14, 51)
        Me.lblSchema.Name = "lblSchema"
        Me.lblSchema.ParentContainer = Me
        Me.lblSchema.Size = New System.Drawing.Size(59, 15)
        Me.lblSchema.TabIndex = 2
        Me.lblSchema.Text = "Schema:"
        Me.lblSchema.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Textbox1
        '
        Me.Textbox1.BindingEditable = True
        Me.Textbox1.BindingField = "vw_schema"
        Me.Textbox1.BusinessObject = Me.DBEViews
        Me.Textbox1.BusinessObjectEvaluated = True
        Me.Textbox1.Location = New System.Drawing.Point(74, 48)
        Me.Textbox1.MaxLength = 100
        Me.Textbox1.Name = "Textbox1"
        Me.Textbox1.Size = New System.Drawing.Size(130, 20)
        Me.Textbox1.TabIndex = 3
        '
        'txtName
        '
        Me.txtName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtName.BindingEditable = True
        Me.txtName.BindingField = "vw_name"
        Me.txtName.BusinessObject = Me.DBEViews
        Me.txtName.BusinessObjectEvaluated = True
        Me.txtName.Location = New System.Drawing.Point(74, 22)
        Me.txtName.MaxLength = 100
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(632, 20)
        Me.txtName.TabIndex = 1
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.BindingField = "vw_bindtoschema"
        Me.CheckBox1.BusinessObject = Me.DBEViews
        Me.CheckBox1.BusinessObjectEvaluated = True
        Me.CheckBox1.Location = New System.Drawing.Point(74, 100)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.ParentContainer = Me
        Me.CheckBox1.Size = New System.Drawing.Size(101, 17)
        Me.CheckBox1.TabIndex = 8
        Me.CheckBox1.Text = "Bind to Schema"
        '
        'txtDescription
        '
        Me.txtDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescription.BindingEditable = True
        Me.txtDescription.BindingField = "vw_desc"
        Me.txtDescription.BusinessObject = Me.DBEViews
        Me.txtDescription.BusinessObjectEvaluated = True
        Me.txtDescription.Location = New System.Drawing.Point(74, 74)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(632, 20)
        Me.txtDescription.TabIndex = 7
        '
        'M4Label2
        '
        Me.M4Label2.BackColor = System.Drawing.Color.Transparent
        Me.M4Label2.IgnoreManageReadOnlyState = True
        Me.M4Label2.Location = New System.Drawing.Point(9, 77)
        Me.M4Label2.Name = "M4Label2"
        Me.M4Label2.ParentContainer = Me
        Me.M4Label2.Size = New System.Drawing.Size(64, 15)
        Me.M4Label2.TabIndex = 6
        Me.M4Label2.Text = "Description:"
        Me.M4Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'M4Label1
        '
        Me.M4Label1.BackColor = System.Drawing.Color.Transparent
        Me.M4Label1.IgnoreManageReadOnlyState = True
        Me.M4Label1.Location = New System.Drawing.Point(35, 25)
        Me.M4Label1.Name = "M4Label1"
        Me.M4Label1.ParentContainer = Me
        Me.M4Label1.Size = New System.Drawing.Size(38, 15)
        Me.M4Label1.TabIndex = 0
        Me.M4Label1.Text = "Name:"
        Me.M4Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BindingProperty = ""
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Location = New System.Drawing.Point(644, 502)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.ParentContainer = Me
        Me.cmdCancel.Size = New System.Drawing.Size(67, 23)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "&Cancel"
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSave.BindingProperty = ""
        Me.cmdSave.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdSave.Location = New System.Drawing.Point(571, 502)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.ParentContainer = Me
        Me.cmdSave.Size = New System.Drawing.Size(67, 23)
        Me.cmdSave.TabIndex = 2
        Me.cmdSave.Text = "&Save"
        '
        'grdHeader
        '
        Me.grdHeader.DetailText = "Maintain the view properties below."
        Me.grdHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.grdHeader.HeaderImage = CType(resources.GetObject("grdHeader.HeaderImage"), System.Drawing.Image)
        Me.grdHeader.Location = New System.Drawing.Point(0, 0)
        Me.grdHeader.Margin = New System.Windows.Forms.Padding(3, 3, 3, 1)
        Me.grdHeader.Name = "grdHeader"
        Me.grdHeader.ParentContainer = Me
        Me.grdHeader.PropertyToLocalize = "Title"
        Me.grdHeader.Size = New System.Drawing.Size(723, 60)
        Me.grdHeader.TabIndex = 6
        Me.grdHeader.TabStop = False
        Me.grdHeader.Title = "View Properties"
        Me.grdHeader.UseAlternateThemeColors = True
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(12, 502)
        Me.Button1.Name = "Button1"
        Me.Button1.ParentContainer = Me
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 2
        Me.Button1.TabStop = False
        Me.Button1.Text = "Show Tables"
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button2.Location = New System.Drawing.Point(93, 502)
        Me.Button2.Name = "Button2"
        Me.Button2.ParentContainer = Me
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 3
        Me.Button2.TabStop = False
        Me.Button2.Text = "Show Fields"
        '
        'DBEViewIndexes
        '
        Me.DBEViewIndexes.ParentContainer = Me
        Me.DBEViewIndexes.SynchronizingObject = Me
        Me.DBEViewIndexes.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.AllColumns
        '
        'ThemedGroupBox1
        '
        Me.ThemedGroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ThemedGroupBox1.Controls.Add(Me.syntaxCode)
        Me.ThemedGroupBox1.FillBody = False
        Me.ThemedGroupBox1.Location = New System.Drawing.Point(0, 183)
        Me.ThemedGroupBox1.Name = "ThemedGroupBox1"
        Me.ThemedGroupBox1.ParentContainer = Me
        Me.ThemedGroupBox1.Size = New System.Drawing.Size(723, 304)
        Me.ThemedGroupBox1.TabIndex = 1
        Me.ThemedGroupBox1.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.System
        Me.ThemedGroupBox1.Title = "View SQL Text"
        Me.ThemedGroupBox1.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.Normal
        Me.ThemedGroupBox1.TransparentBackground = False
        '
        'syntaxCode
        '
        Me.syntaxCode.BindingField = "vw_sqltext"
        Me.syntaxCode.BindingFormat = "Text"
        Me.syntaxCode.BusinessObject = Me.DBEViews
        Me.syntaxCode.Dock = System.Windows.Forms.DockStyle.Fill
        Me.syntaxCode.Document = Document1
        Me.syntaxCode.Font = New System.Drawing.Font("Consolas", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.syntaxCode.IgnoreManageUIReadOnlyState = True
        Me.syntaxCode.LineNumberMarginVisible = True
        Me.syntaxCode.Location = New System.Drawing.Point(2, 16)
        Me.syntaxCode.Name = "syntaxCode"
        Me.syntaxCode.Size = New System.Drawing.Size(719, 286)
        Me.syntaxCode.TabIndex = 2
        '
        'ThemedGroupBox2
        '
        Me.ThemedGroupBox2.Controls.Add(Me.NumericUpDown1)
        Me.ThemedGroupBox2.Controls.Add(Me.M4Label1)
        Me.ThemedGroupBox2.Controls.Add(Me.Label1)
        Me.ThemedGroupBox2.Controls.Add(Me.M4Label2)
        Me.ThemedGroupBox2.Controls.Add(Me.lblSchema)
        Me.ThemedGroupBox2.Controls.Add(Me.txtDescription)
        Me.ThemedGroupBox2.Controls.Add(Me.Textbox1)
        Me.ThemedGroupBox2.Controls.Add(Me.CheckBox1)
        Me.ThemedGroupBox2.Controls.Add(Me.txtName)
        Me.ThemedGroupBox2.Dock = System.Windows.Forms.DockStyle.Top
        Me.ThemedGroupBox2.FillBody = False
        Me.ThemedGroupBox2.Location = New System.Drawing.Point(0, 60)
        Me.ThemedGroupBox2.Name = "ThemedGroupBox2"
        Me.ThemedGroupBox2.ParentContainer = Me
        Me.ThemedGroupBox2.Size = New System.Drawing.Size(723, 123)
        Me.ThemedGroupBox2.TabIndex = 0
        Me.ThemedGroupBox2.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.System
        Me.ThemedGroupBox2.Title = "General"
        Me.ThemedGroupBox2.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.Normal
        Me.ThemedGroupBox2.TransparentBackground = False
        '
        'ThemedGroupBox3
        '
        Me.ThemedGroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ThemedGroupBox3.FillBody = False
        Me.ThemedGroupBox3.Location = New System.Drawing.Point(1, 487)
        Me.ThemedGroupBox3.Name = "ThemedGroupBox3"
        Me.ThemedGroupBox3.ParentContainer = Me
        Me.ThemedGroupBox3.Size = New System.Drawing.Size(723, 50)
        Me.ThemedGroupBox3.TabIndex = 10
        Me.ThemedGroupBox3.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.System
        Me.ThemedGroupBox3.Title = ""
        Me.ThemedGroupBox3.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.Normal
        Me.ThemedGroupBox3.TransparentBackground = False
        '
        'ViewProperties
        '
        Me.AutoShowDeleteConfirmation = False
        Me.ClientSize = New System.Drawing.Size(723, 537)
        Me.Controls.Add(Me.ThemedGroupBox1)
        Me.Controls.Add(Me.ThemedGroupBox2)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.grdHeader)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.ThemedGroupBox3)
        Me.FocusControlOnAdd = Me.txtName
        Me.FocusControlOnEdit = Me.txtName
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(560, 485)
        Me.Name = "ViewProperties"
        Me.PrimaryBusinessObject = Me.DBEViews
        Me.RegistryRepositoryKey = "HKEY_LOCAL_MACHINE\SOFTWARE\VelmeNex\MetaData\Views"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " "
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ThemedGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ThemedGroupBox1.ResumeLayout(False)
        CType(Me.ThemedGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ThemedGroupBox2.ResumeLayout(False)
        Me.ThemedGroupBox2.PerformLayout()
        CType(Me.ThemedGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DBEViews As VelmeNex.ZennoRia.Business.DBEViewsBO
    Friend WithEvents CheckBox1 As VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
    Friend WithEvents Button1 As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents Button2 As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents DBEViewIndexes As VelmeNex.ZennoRia.Business.DBEViewIndexesBO
    Friend WithEvents Textbox1 As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents lblSchema As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents NumericUpDown1 As VelmeNex.ZennoRia.UI.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents ThemedGroupBox1 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents ThemedGroupBox2 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents ThemedGroupBox3 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents syntaxCode As BindableSyntaxEditor
End Class
