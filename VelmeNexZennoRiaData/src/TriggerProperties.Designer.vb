Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.UI.Windows.Forms

Partial Class TriggerProperties
    Inherits VelmeNex.ZennoRia.UI.Windows.Forms.StandardForm

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TriggerProperties))
        Dim Document1 As ActiproSoftware.SyntaxEditor.Document = New ActiproSoftware.SyntaxEditor.Document()
        Dim Document2 As ActiproSoftware.SyntaxEditor.Document = New ActiproSoftware.SyntaxEditor.Document()
        Me.DBETriggers = New VelmeNex.ZennoRia.Business.DBETriggersBO(Me.components)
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
        Me.grpProcedure = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
        Me.ThemedGroupBox3 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
        CType(Me.ThemedGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ThemedGroupBox1.SuspendLayout()
        CType(Me.ThemedGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ThemedGroupBox2.SuspendLayout()
        CType(Me.grpProcedure, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpProcedure.SuspendLayout()
        CType(Me.ThemedGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DBETriggers
        '
        Me.DBETriggers.DeleteUsingStoredProcedure = True
        Me.DBETriggers.InsertUsingStoredProcedure = True
        Me.DBETriggers.ParentContainer = Me
        Me.DBETriggers.RowVersionOrTimestampColumn = "tr_Version"
        Me.DBETriggers.SynchronizingObject = Me
        Me.DBETriggers.UpdateConcurrencyType = ConcurrencyTypeOptions.OptimisticRowVersion
        Me.DBETriggers.UpdateUsingStoredProcedure = True
        '
        'txtName
        '
        Me.txtName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtName.BindingEditable = True
        Me.txtName.BindingField = "tr_Name"
        Me.txtName.BusinessObject = Me.DBETriggers
        Me.txtName.BusinessObjectEvaluated = True
        Me.txtName.Location = New System.Drawing.Point(80, 16)
        Me.txtName.MaxLength = 100
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(616, 20)
        Me.txtName.TabIndex = 1
        '
        'txtDescription
        '
        Me.txtDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescription.BindingEditable = True
        Me.txtDescription.BindingField = "tr_Description"
        Me.txtDescription.BusinessObject = Me.DBETriggers
        Me.txtDescription.BusinessObjectEvaluated = True
        Me.txtDescription.Location = New System.Drawing.Point(80, 42)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(616, 20)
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
        Me.M4Label2.Location = New System.Drawing.Point(9, 45)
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
        Me.cmdCancel.Location = New System.Drawing.Point(629, 512)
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
        Me.cmdSave.Location = New System.Drawing.Point(556, 512)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.ParentContainer = Me
        Me.cmdSave.Size = New System.Drawing.Size(67, 23)
        Me.cmdSave.TabIndex = 3
        Me.cmdSave.Text = "&Save"
        '
        'grdHeader
        '
        Me.grdHeader.DetailText = "Maintain the trigger below."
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
        Me.grdHeader.Title = "Trigger Properties"
        Me.grdHeader.UseAlternateThemeColors = True
        '
        'syntaxCode
        '
        Me.syntaxCode.BindingField = "tr_ProcedureCode"
        Me.syntaxCode.BindingFormat = "Text"
        Me.syntaxCode.BusinessObject = Me.DBETriggers
        Me.syntaxCode.Dock = System.Windows.Forms.DockStyle.Fill
        Me.syntaxCode.Document = Document1
        Me.syntaxCode.Font = New System.Drawing.Font("Consolas", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.syntaxCode.IgnoreManageUIReadOnlyState = True
        Me.syntaxCode.LineNumberMarginVisible = True
        Me.syntaxCode.Location = New System.Drawing.Point(2, 16)
        Me.syntaxCode.Name = "syntaxCode"
        Me.syntaxCode.Size = New System.Drawing.Size(704, 197)
        Me.syntaxCode.TabIndex = 0
        '
        'syntaxPreCreate
        '
        Me.syntaxPreCreate.BindingField = "tr_PreCreate"
        Me.syntaxPreCreate.BindingFormat = "Text"
        Me.syntaxPreCreate.BusinessObject = Me.DBETriggers
        Me.syntaxPreCreate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.syntaxPreCreate.Document = Document2
        Me.syntaxPreCreate.Font = New System.Drawing.Font("Consolas", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.syntaxPreCreate.IgnoreManageUIReadOnlyState = True
        Me.syntaxPreCreate.LineNumberMarginVisible = True
        Me.syntaxPreCreate.Location = New System.Drawing.Point(2, 16)
        Me.syntaxPreCreate.Name = "syntaxPreCreate"
        Me.syntaxPreCreate.Size = New System.Drawing.Size(704, 134)
        Me.syntaxPreCreate.SplitType = ActiproSoftware.SyntaxEditor.SyntaxEditorSplitType.None
        Me.syntaxPreCreate.TabIndex = 0
        '
        'ThemedGroupBox1
        '
        Me.ThemedGroupBox1.Controls.Add(Me.syntaxPreCreate)
        Me.ThemedGroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ThemedGroupBox1.FillBody = False
        Me.ThemedGroupBox1.Location = New System.Drawing.Point(0, 134)
        Me.ThemedGroupBox1.Name = "ThemedGroupBox1"
        Me.ThemedGroupBox1.ParentContainer = Me
        Me.ThemedGroupBox1.Size = New System.Drawing.Size(708, 152)
        Me.ThemedGroupBox1.TabIndex = 1
        Me.ThemedGroupBox1.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Gradient
        Me.ThemedGroupBox1.Title = "Pre-Create / Environment Code"
        Me.ThemedGroupBox1.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.Full
        Me.ThemedGroupBox1.TransparentBackground = False
        '
        'ThemedGroupBox2
        '
        Me.ThemedGroupBox2.Controls.Add(Me.M4Label1)
        Me.ThemedGroupBox2.Controls.Add(Me.M4Label2)
        Me.ThemedGroupBox2.Controls.Add(Me.txtDescription)
        Me.ThemedGroupBox2.Controls.Add(Me.txtName)
        Me.ThemedGroupBox2.Dock = System.Windows.Forms.DockStyle.Top
        Me.ThemedGroupBox2.FillBody = False
        Me.ThemedGroupBox2.Location = New System.Drawing.Point(0, 60)
        Me.ThemedGroupBox2.Name = "ThemedGroupBox2"
        Me.ThemedGroupBox2.ParentContainer = Me
        Me.ThemedGroupBox2.Size = New System.Drawing.Size(708, 74)
        Me.ThemedGroupBox2.TabIndex = 0
        Me.ThemedGroupBox2.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Gradient
        Me.ThemedGroupBox2.Title = "General"
        Me.ThemedGroupBox2.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.Full
        Me.ThemedGroupBox2.TransparentBackground = False
        '
        'grpProcedure
        '
        Me.grpProcedure.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpProcedure.Controls.Add(Me.syntaxCode)
        Me.grpProcedure.FillBody = False
        Me.grpProcedure.Location = New System.Drawing.Point(0, 284)
        Me.grpProcedure.Name = "grpProcedure"
        Me.grpProcedure.ParentContainer = Me
        Me.grpProcedure.Size = New System.Drawing.Size(708, 215)
        Me.grpProcedure.TabIndex = 2
        Me.grpProcedure.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Gradient
        Me.grpProcedure.Title = "Procedure Code"
        Me.grpProcedure.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.Full
        Me.grpProcedure.TransparentBackground = False
        '
        'ThemedGroupBox3
        '
        Me.ThemedGroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ThemedGroupBox3.FillBody = False
        Me.ThemedGroupBox3.Location = New System.Drawing.Point(-1, 499)
        Me.ThemedGroupBox3.Name = "ThemedGroupBox3"
        Me.ThemedGroupBox3.ParentContainer = Me
        Me.ThemedGroupBox3.Size = New System.Drawing.Size(709, 47)
        Me.ThemedGroupBox3.TabIndex = 9
        Me.ThemedGroupBox3.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Gradient
        Me.ThemedGroupBox3.Title = ""
        Me.ThemedGroupBox3.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.Full
        Me.ThemedGroupBox3.TransparentBackground = False
        '
        'TriggerProperties
        '
        Me.AutoShowDeleteConfirmation = False
        Me.ClientSize = New System.Drawing.Size(708, 547)
        Me.Controls.Add(Me.grpProcedure)
        Me.Controls.Add(Me.ThemedGroupBox1)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.ThemedGroupBox2)
        Me.Controls.Add(Me.grdHeader)
        Me.Controls.Add(Me.ThemedGroupBox3)
        Me.FocusControlOnAdd = Me.txtName
        Me.FocusControlOnEdit = Me.txtName
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.MinimizeBox = False
        Me.Name = "TriggerProperties"
        Me.PrimaryBusinessObject = Me.DBETriggers
        Me.RegistryRepositoryKey = "HKEY_LOCAL_MACHINE\SOFTWARE\VelmeNex\MetaData\Triggers"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " "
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
    Friend WithEvents DBETriggers As DBETriggersBO
    Friend WithEvents syntaxPreCreate As BindableSyntaxEditor
    Friend WithEvents ThemedGroupBox2 As ThemedGroupBox
    Friend WithEvents ThemedGroupBox1 As ThemedGroupBox
    Friend WithEvents grpProcedure As ThemedGroupBox
    Friend WithEvents ThemedGroupBox3 As ThemedGroupBox
End Class
