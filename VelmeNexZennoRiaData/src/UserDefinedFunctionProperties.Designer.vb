Imports System.ComponentModel
Imports VelmeNex.ZennoRia.UI.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserDefinedFunctionProperties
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UserDefinedFunctionProperties))
        Dim document1 As ActiproSoftware.SyntaxEditor.Document = New ActiproSoftware.SyntaxEditor.Document()
        Dim document2 As ActiproSoftware.SyntaxEditor.Document = New ActiproSoftware.SyntaxEditor.Document()
        Me.CheckBox1 = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox()
        Me.DBEFunctions = New VelmeNex.ZennoRia.Business.DBEFunctionsBO(Me.components)
        Me.NumericUpDown1 = New VelmeNex.ZennoRia.UI.Windows.Forms.NumericUpDown()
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
        Me.ThemedGroupBox3 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
        Me.ThemedGroupBox1 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
        Me.grpProcedure = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
        Me.syntaxCode = New VelmeNex.ZennoRia.Data.BindableSyntaxEditor()
        Me.ThemedGroupBox2 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
        Me.syntaxPreCreate = New VelmeNex.ZennoRia.Data.BindableSyntaxEditor()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ThemedGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ThemedGroupBox3.SuspendLayout()
        CType(Me.ThemedGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpProcedure, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpProcedure.SuspendLayout()
        CType(Me.ThemedGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ThemedGroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.BindingField = "udf_BindToSchema"
        Me.CheckBox1.BusinessObject = Me.DBEFunctions
        Me.CheckBox1.BusinessObjectEvaluated = True
        Me.CheckBox1.Location = New System.Drawing.Point(82, 97)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.ParentContainer = Me
        Me.CheckBox1.Size = New System.Drawing.Size(101, 17)
        Me.CheckBox1.TabIndex = 8
        Me.CheckBox1.Text = "Bind to Schema"
        '
        'DBEFunctions
        '
        Me.DBEFunctions.ParentContainer = Me
        Me.DBEFunctions.SynchronizingObject = Me
        Me.DBEFunctions.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.None
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.BindingField = "udf_Priority"
        Me.NumericUpDown1.BusinessObject = Me.DBEFunctions
        Me.NumericUpDown1.BusinessObjectEvaluated = True
        Me.NumericUpDown1.Location = New System.Drawing.Point(264, 45)
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(58, 20)
        Me.NumericUpDown1.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.IgnoreManageReadOnlyState = True
        Me.Label2.Location = New System.Drawing.Point(199, 48)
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
        Me.Label1.Location = New System.Drawing.Point(25, 48)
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
        Me.Textbox1.BindingField = "udf_Schema"
        Me.Textbox1.BusinessObject = Me.DBEFunctions
        Me.Textbox1.BusinessObjectEvaluated = True
        Me.Textbox1.Location = New System.Drawing.Point(82, 45)
        Me.Textbox1.MaxLength = 100
        Me.Textbox1.Name = "Textbox1"
        Me.Textbox1.Size = New System.Drawing.Size(110, 20)
        Me.Textbox1.TabIndex = 3
        '
        'txtName
        '
        Me.txtName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtName.BindingEditable = True
        Me.txtName.BindingField = "udf_Name"
        Me.txtName.BusinessObject = Me.DBEFunctions
        Me.txtName.BusinessObjectEvaluated = True
        Me.txtName.Location = New System.Drawing.Point(82, 19)
        Me.txtName.MaxLength = 100
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(601, 20)
        Me.txtName.TabIndex = 1
        '
        'txtDescription
        '
        Me.txtDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescription.BindingEditable = True
        Me.txtDescription.BindingField = "udf_Description"
        Me.txtDescription.BusinessObject = Me.DBEFunctions
        Me.txtDescription.BusinessObjectEvaluated = True
        Me.txtDescription.Location = New System.Drawing.Point(82, 71)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(601, 20)
        Me.txtDescription.TabIndex = 7
        '
        'M4Label1
        '
        Me.M4Label1.BackColor = System.Drawing.Color.Transparent
        Me.M4Label1.IgnoreManageReadOnlyState = True
        Me.M4Label1.Location = New System.Drawing.Point(42, 22)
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
        Me.M4Label2.Location = New System.Drawing.Point(11, 74)
        Me.M4Label2.Name = "M4Label2"
        Me.M4Label2.ParentContainer = Me
        Me.M4Label2.Size = New System.Drawing.Size(70, 15)
        Me.M4Label2.TabIndex = 6
        Me.M4Label2.Text = "Description:"
        Me.M4Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BindingProperty = ""
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Location = New System.Drawing.Point(629, 534)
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
        Me.cmdSave.Location = New System.Drawing.Point(556, 534)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.ParentContainer = Me
        Me.cmdSave.Size = New System.Drawing.Size(67, 23)
        Me.cmdSave.TabIndex = 3
        Me.cmdSave.Text = "&Save"
        '
        'grdHeader
        '
        Me.grdHeader.DetailText = "Maintain the user-defined function below."
        Me.grdHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.grdHeader.HeaderImage = CType(resources.GetObject("grdHeader.HeaderImage"), System.Drawing.Image)
        Me.grdHeader.Location = New System.Drawing.Point(0, 0)
        Me.grdHeader.Margin = New System.Windows.Forms.Padding(3, 3, 3, 1)
        Me.grdHeader.Name = "grdHeader"
        Me.grdHeader.ParentContainer = Me
        Me.grdHeader.PropertyToLocalize = "Title"
        Me.grdHeader.Size = New System.Drawing.Size(708, 60)
        Me.grdHeader.TabIndex = 5
        Me.grdHeader.TabStop = False
        Me.grdHeader.Title = "User-Defined Function Properties"
        Me.grdHeader.UseAlternateThemeColors = True
        '
        'ThemedGroupBox3
        '
        Me.ThemedGroupBox3.Controls.Add(Me.CheckBox1)
        Me.ThemedGroupBox3.Controls.Add(Me.txtName)
        Me.ThemedGroupBox3.Controls.Add(Me.NumericUpDown1)
        Me.ThemedGroupBox3.Controls.Add(Me.M4Label2)
        Me.ThemedGroupBox3.Controls.Add(Me.Label2)
        Me.ThemedGroupBox3.Controls.Add(Me.M4Label1)
        Me.ThemedGroupBox3.Controls.Add(Me.Label1)
        Me.ThemedGroupBox3.Controls.Add(Me.txtDescription)
        Me.ThemedGroupBox3.Controls.Add(Me.Textbox1)
        Me.ThemedGroupBox3.Dock = System.Windows.Forms.DockStyle.Top
        Me.ThemedGroupBox3.FillBody = False
        Me.ThemedGroupBox3.Location = New System.Drawing.Point(0, 60)
        Me.ThemedGroupBox3.Name = "ThemedGroupBox3"
        Me.ThemedGroupBox3.ParentContainer = Me
        Me.ThemedGroupBox3.Size = New System.Drawing.Size(708, 119)
        Me.ThemedGroupBox3.TabIndex = 0
        Me.ThemedGroupBox3.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.OnlyDesignBars
        Me.ThemedGroupBox3.Title = "General"
        Me.ThemedGroupBox3.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.Gradient
        Me.ThemedGroupBox3.TransparentBackground = False
        '
        'ThemedGroupBox1
        '
        Me.ThemedGroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ThemedGroupBox1.FillBody = False
        Me.ThemedGroupBox1.Location = New System.Drawing.Point(0, 517)
        Me.ThemedGroupBox1.Name = "ThemedGroupBox1"
        Me.ThemedGroupBox1.ParentContainer = Me
        Me.ThemedGroupBox1.Size = New System.Drawing.Size(709, 51)
        Me.ThemedGroupBox1.TabIndex = 10
        Me.ThemedGroupBox1.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.OnlyDesignBars
        Me.ThemedGroupBox1.Title = ""
        Me.ThemedGroupBox1.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.Gradient
        Me.ThemedGroupBox1.TransparentBackground = False
        '
        'grpProcedure
        '
        Me.grpProcedure.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpProcedure.Controls.Add(Me.syntaxCode)
        Me.grpProcedure.FillBody = False
        Me.grpProcedure.Location = New System.Drawing.Point(0, 302)
        Me.grpProcedure.Name = "grpProcedure"
        Me.grpProcedure.ParentContainer = Me
        Me.grpProcedure.Size = New System.Drawing.Size(708, 215)
        Me.grpProcedure.TabIndex = 2
        Me.grpProcedure.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.OnlyDesignBars
        Me.grpProcedure.Title = "Procedure Code"
        Me.grpProcedure.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.Gradient
        Me.grpProcedure.TransparentBackground = False
        '
        'syntaxCode
        '
        Me.syntaxCode.BindingField = "udf_Procedure"
        Me.syntaxCode.BindingFormat = "Text"
        Me.syntaxCode.BusinessObject = Me.DBEFunctions
        Me.syntaxCode.Dock = System.Windows.Forms.DockStyle.Fill
        document1.LineModificationMarkingEnabled = True
        Me.syntaxCode.Document = document1
        Me.syntaxCode.Font = New System.Drawing.Font("Consolas", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.syntaxCode.IgnoreManageUIReadOnlyState = True
        Me.syntaxCode.LineNumberMarginVisible = True
        Me.syntaxCode.Location = New System.Drawing.Point(2, 16)
        Me.syntaxCode.Name = "syntaxCode"
        Me.syntaxCode.Size = New System.Drawing.Size(704, 197)
        Me.syntaxCode.TabIndex = 0
        '
        'ThemedGroupBox2
        '
        Me.ThemedGroupBox2.Controls.Add(Me.syntaxPreCreate)
        Me.ThemedGroupBox2.Dock = System.Windows.Forms.DockStyle.Top
        Me.ThemedGroupBox2.FillBody = False
        Me.ThemedGroupBox2.Location = New System.Drawing.Point(0, 179)
        Me.ThemedGroupBox2.Name = "ThemedGroupBox2"
        Me.ThemedGroupBox2.ParentContainer = Me
        Me.ThemedGroupBox2.Size = New System.Drawing.Size(708, 123)
        Me.ThemedGroupBox2.TabIndex = 1
        Me.ThemedGroupBox2.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.OnlyDesignBars
        Me.ThemedGroupBox2.Title = "Pre-Create / Environment Code"
        Me.ThemedGroupBox2.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.Gradient
        Me.ThemedGroupBox2.TransparentBackground = False
        '
        'syntaxPreCreate
        '
        Me.syntaxPreCreate.BindingField = "udf_PreCreate"
        Me.syntaxPreCreate.BindingFormat = "Text"
        Me.syntaxPreCreate.BusinessObject = Me.DBEFunctions
        Me.syntaxPreCreate.Dock = System.Windows.Forms.DockStyle.Fill
        document2.LineModificationMarkingEnabled = True
        Me.syntaxPreCreate.Document = document2
        Me.syntaxPreCreate.Font = New System.Drawing.Font("Consolas", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.syntaxPreCreate.IgnoreManageUIReadOnlyState = True
        Me.syntaxPreCreate.LineNumberMarginVisible = True
        Me.syntaxPreCreate.Location = New System.Drawing.Point(2, 16)
        Me.syntaxPreCreate.Name = "syntaxPreCreate"
        Me.syntaxPreCreate.Size = New System.Drawing.Size(704, 105)
        Me.syntaxPreCreate.SplitType = ActiproSoftware.SyntaxEditor.SyntaxEditorSplitType.None
        Me.syntaxPreCreate.TabIndex = 0
        '
        'UserDefinedFunctionProperties
        '
        Me.AutoShowDeleteConfirmation = False
        Me.ClientSize = New System.Drawing.Size(708, 569)
        Me.Controls.Add(Me.grpProcedure)
        Me.Controls.Add(Me.ThemedGroupBox2)
        Me.Controls.Add(Me.ThemedGroupBox3)
        Me.Controls.Add(Me.grdHeader)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.ThemedGroupBox1)
        Me.FocusControlOnAdd = Me.txtName
        Me.FocusControlOnEdit = Me.txtName
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.MinimizeBox = False
        Me.Name = "UserDefinedFunctionProperties"
        Me.PrimaryBusinessObject = Me.DBEFunctions
        Me.RegistryRepositoryKey = "HKEY_LOCAL_MACHINE\SOFTWARE\VelmeNex\MetaData\UserDefinedFunctions"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = ChrW(160)
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ThemedGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ThemedGroupBox3.ResumeLayout(False)
        Me.ThemedGroupBox3.PerformLayout()
        CType(Me.ThemedGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpProcedure, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpProcedure.ResumeLayout(False)
        CType(Me.ThemedGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ThemedGroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents DBEFunctions As VelmeNex.ZennoRia.Business.DBEFunctionsBO
    Friend WithEvents Label1 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents Textbox1 As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents NumericUpDown1 As VelmeNex.ZennoRia.UI.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents CheckBox1 As VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
    Friend WithEvents ThemedGroupBox1 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents ThemedGroupBox3 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents grpProcedure As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents syntaxCode As VelmeNex.ZennoRia.Data.BindableSyntaxEditor
    Friend WithEvents ThemedGroupBox2 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents syntaxPreCreate As VelmeNex.ZennoRia.Data.BindableSyntaxEditor
End Class
