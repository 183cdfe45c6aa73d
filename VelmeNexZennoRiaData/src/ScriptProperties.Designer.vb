<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ScriptProperties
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
    Friend WithEvents cmdCancel As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents cmdSave As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents grdHeader As VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ScriptProperties))
        Dim Document1 As ActiproSoftware.SyntaxEditor.Document = New ActiproSoftware.SyntaxEditor.Document()
        Dim ListPopulationSettings1 As VelmeNex.ZennoRia.UI.ListPopulationSettings = New VelmeNex.ZennoRia.UI.ListPopulationSettings()
        Me.nudPriority = New VelmeNex.ZennoRia.UI.Windows.Forms.NumericUpDown()
        Me.scripts = New VelmeNex.ZennoRia.Business.DBEScriptsBO(Me.components)
        Me.Label2 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.txtDescription = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox()
        Me.M4Label2 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.cmdCancel = New VelmeNex.ZennoRia.UI.Windows.Forms.Button()
        Me.cmdSave = New VelmeNex.ZennoRia.UI.Windows.Forms.Button()
        Me.grdHeader = New VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader(Me.components)
        Me.syntaxCode = New VelmeNex.ZennoRia.Data.BindableSyntaxEditor()
        Me.ThemedGroupBox2 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
        Me.Label3 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.cboExecuteOnDatabase = New VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox()
        Me.Label1 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.cboType = New VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox()
        Me.grpProcedure = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
        Me.ThemedGroupBox3 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
        CType(Me.nudPriority, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ThemedGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ThemedGroupBox2.SuspendLayout()
        CType(Me.grpProcedure, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpProcedure.SuspendLayout()
        CType(Me.ThemedGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'nudPriority
        '
        Me.nudPriority.BindingField = "sc_Priority"
        Me.nudPriority.BusinessObject = Me.scripts
        Me.nudPriority.BusinessObjectEvaluated = True
        Me.nudPriority.Location = New System.Drawing.Point(548, 43)
        Me.nudPriority.Name = "nudPriority"
        Me.nudPriority.Size = New System.Drawing.Size(58, 20)
        Me.nudPriority.TabIndex = 3
        '
        'scripts
        '
        Me.scripts.DeleteUsingStoredProcedure = True
        Me.scripts.InsertUsingStoredProcedure = True
        Me.scripts.ParentContainer = Me
        Me.scripts.RowVersionOrTimestampColumn = "sc_Version"
        Me.scripts.SynchronizingObject = Me
        Me.scripts.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.LastCommittedWins
        Me.scripts.UpdateUsingStoredProcedure = True
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.IgnoreManageReadOnlyState = True
        Me.Label2.Location = New System.Drawing.Point(483, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.ParentContainer = Me
        Me.Label2.Size = New System.Drawing.Size(59, 15)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Priority:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDescription
        '
        Me.txtDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescription.BindingEditable = True
        Me.txtDescription.BindingField = "sc_Description"
        Me.txtDescription.BusinessObject = Me.scripts
        Me.txtDescription.BusinessObjectEvaluated = True
        Me.txtDescription.Location = New System.Drawing.Point(80, 16)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(578, 20)
        Me.txtDescription.TabIndex = 0
        '
        'M4Label2
        '
        Me.M4Label2.BackColor = System.Drawing.Color.Transparent
        Me.M4Label2.IgnoreManageReadOnlyState = True
        Me.M4Label2.Location = New System.Drawing.Point(9, 19)
        Me.M4Label2.Name = "M4Label2"
        Me.M4Label2.ParentContainer = Me
        Me.M4Label2.Size = New System.Drawing.Size(70, 15)
        Me.M4Label2.TabIndex = 1
        Me.M4Label2.Text = "Description:"
        Me.M4Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BindingProperty = ""
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Location = New System.Drawing.Point(591, 534)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.ParentContainer = Me
        Me.cmdCancel.Size = New System.Drawing.Size(67, 23)
        Me.cmdCancel.TabIndex = 6
        Me.cmdCancel.Text = "&Cancel"
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSave.BindingProperty = ""
        Me.cmdSave.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdSave.Location = New System.Drawing.Point(518, 534)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.ParentContainer = Me
        Me.cmdSave.Size = New System.Drawing.Size(67, 23)
        Me.cmdSave.TabIndex = 5
        Me.cmdSave.Text = "&Save"
        '
        'grdHeader
        '
        Me.grdHeader.DetailText = "Maintain the profile script properties below."
        Me.grdHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.grdHeader.HeaderImage = CType(resources.GetObject("grdHeader.HeaderImage"), System.Drawing.Image)
        Me.grdHeader.Location = New System.Drawing.Point(0, 0)
        Me.grdHeader.Margin = New System.Windows.Forms.Padding(3, 3, 3, 1)
        Me.grdHeader.Name = "grdHeader"
        Me.grdHeader.ParentContainer = Me
        Me.grdHeader.PropertyToLocalize = "Title"
        Me.grdHeader.Size = New System.Drawing.Size(670, 60)
        Me.grdHeader.TabIndex = 0
        Me.grdHeader.TabStop = False
        Me.grdHeader.Title = "Profile Script Properties"
        Me.grdHeader.UseAlternateThemeColors = True
        '
        'syntaxCode
        '
        Me.syntaxCode.BindingField = "sc_Sql"
        Me.syntaxCode.BindingFormat = "Text"
        Me.syntaxCode.BusinessObject = Me.scripts
        Me.syntaxCode.Dock = System.Windows.Forms.DockStyle.Fill
        Document1.LineModificationMarkingEnabled = True
        Me.syntaxCode.Document = Document1
        Me.syntaxCode.Font = New System.Drawing.Font("Consolas", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.syntaxCode.IgnoreManageUIReadOnlyState = True
        Me.syntaxCode.LineNumberMarginVisible = True
        Me.syntaxCode.Location = New System.Drawing.Point(2, 16)
        Me.syntaxCode.Name = "syntaxCode"
        Me.syntaxCode.Size = New System.Drawing.Size(666, 371)
        Me.syntaxCode.TabIndex = 4
        '
        'ThemedGroupBox2
        '
        Me.ThemedGroupBox2.Controls.Add(Me.Label3)
        Me.ThemedGroupBox2.Controls.Add(Me.cboExecuteOnDatabase)
        Me.ThemedGroupBox2.Controls.Add(Me.Label1)
        Me.ThemedGroupBox2.Controls.Add(Me.cboType)
        Me.ThemedGroupBox2.Controls.Add(Me.nudPriority)
        Me.ThemedGroupBox2.Controls.Add(Me.Label2)
        Me.ThemedGroupBox2.Controls.Add(Me.M4Label2)
        Me.ThemedGroupBox2.Controls.Add(Me.txtDescription)
        Me.ThemedGroupBox2.Dock = System.Windows.Forms.DockStyle.Top
        Me.ThemedGroupBox2.FillBody = False
        Me.ThemedGroupBox2.Location = New System.Drawing.Point(0, 60)
        Me.ThemedGroupBox2.Name = "ThemedGroupBox2"
        Me.ThemedGroupBox2.ParentContainer = Me
        Me.ThemedGroupBox2.Size = New System.Drawing.Size(670, 69)
        Me.ThemedGroupBox2.TabIndex = 1
        Me.ThemedGroupBox2.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.[On]
        Me.ThemedGroupBox2.Title = "General"
        Me.ThemedGroupBox2.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.XPFrame
        Me.ThemedGroupBox2.TransparentBackground = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.IgnoreManageReadOnlyState = True
        Me.Label3.Location = New System.Drawing.Point(207, 45)
        Me.Label3.Name = "Label3"
        Me.Label3.ParentContainer = Me
        Me.Label3.Size = New System.Drawing.Size(136, 15)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Execute on Database:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboExecuteOnDatabase
        '
        Me.cboExecuteOnDatabase.BindingField = "sc_db_ToExecuteOn"
        Me.cboExecuteOnDatabase.BusinessObject = Me.scripts
        Me.cboExecuteOnDatabase.BusinessObjectEvaluated = True
        Me.cboExecuteOnDatabase.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboExecuteOnDatabase.FormattingEnabled = True
        Me.cboExecuteOnDatabase.Location = New System.Drawing.Point(349, 42)
        Me.cboExecuteOnDatabase.Name = "cboExecuteOnDatabase"
        Me.cboExecuteOnDatabase.ParentContainer = Me
        ListPopulationSettings1.BusinessObjectType = "VelmeNex.ZennoRia.Business.DBEDatabasesBO"
        ListPopulationSettings1.DisplayFieldNames.AddRange(New String() {"db_name"})
        ListPopulationSettings1.DropDownFormatString = ""
        ListPopulationSettings1.FormatString = "{0}"
        ListPopulationSettings1.MethodToExecute = "GetAllByProfilePK;System.Int32"
        ListPopulationSettings1.ValueMember = "db_pk"
        Me.cboExecuteOnDatabase.PopulationDataSourceSettings = ListPopulationSettings1
        Me.cboExecuteOnDatabase.PopulationType = VelmeNex.ZennoRia.UI.ListPopulationType.BusinessLayer
        Me.cboExecuteOnDatabase.Size = New System.Drawing.Size(121, 21)
        Me.cboExecuteOnDatabase.TabIndex = 2
        Me.cboExecuteOnDatabase.TopMostItem.TopMostDescription = "master"
        Me.cboExecuteOnDatabase.TopMostItem.TopMostValue = "0"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.IgnoreManageReadOnlyState = True
        Me.Label1.Location = New System.Drawing.Point(15, 45)
        Me.Label1.Name = "Label1"
        Me.Label1.ParentContainer = Me
        Me.Label1.Size = New System.Drawing.Size(59, 15)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Type:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboType
        '
        Me.cboType.BindingField = "sc_Type"
        Me.cboType.BusinessObject = Me.scripts
        Me.cboType.BusinessObjectEvaluated = True
        Me.cboType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboType.FormattingEnabled = True
        Me.cboType.Location = New System.Drawing.Point(80, 42)
        Me.cboType.Name = "cboType"
        Me.cboType.ParentContainer = Me
        Me.cboType.PopulationEnumName = "VelmeNex.ZennoRia.Business.ScriptType"
        Me.cboType.PopulationType = VelmeNex.ZennoRia.UI.ListPopulationType.ENUM
        Me.cboType.Size = New System.Drawing.Size(121, 21)
        Me.cboType.TabIndex = 1
        '
        'grpProcedure
        '
        Me.grpProcedure.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpProcedure.Controls.Add(Me.syntaxCode)
        Me.grpProcedure.FillBody = False
        Me.grpProcedure.Location = New System.Drawing.Point(0, 129)
        Me.grpProcedure.Name = "grpProcedure"
        Me.grpProcedure.ParentContainer = Me
        Me.grpProcedure.Size = New System.Drawing.Size(670, 389)
        Me.grpProcedure.TabIndex = 2
        Me.grpProcedure.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.[On]
        Me.grpProcedure.Title = "T-SQL"
        Me.grpProcedure.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.XPFrame
        Me.grpProcedure.TransparentBackground = False
        '
        'ThemedGroupBox3
        '
        Me.ThemedGroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ThemedGroupBox3.FillBody = False
        Me.ThemedGroupBox3.Location = New System.Drawing.Point(0, 519)
        Me.ThemedGroupBox3.Name = "ThemedGroupBox3"
        Me.ThemedGroupBox3.ParentContainer = Me
        Me.ThemedGroupBox3.Size = New System.Drawing.Size(670, 50)
        Me.ThemedGroupBox3.TabIndex = 3
        Me.ThemedGroupBox3.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.[On]
        Me.ThemedGroupBox3.Title = ""
        Me.ThemedGroupBox3.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.XPFrame
        Me.ThemedGroupBox3.TransparentBackground = False
        '
        'ScriptProperties
        '
        Me.AutoShowDeleteConfirmation = False
        Me.ClientSize = New System.Drawing.Size(670, 569)
        Me.Controls.Add(Me.grpProcedure)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.ThemedGroupBox2)
        Me.Controls.Add(Me.grdHeader)
        Me.Controls.Add(Me.ThemedGroupBox3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.MinimizeBox = False
        Me.Name = "ScriptProperties"
        Me.PrimaryBusinessObject = Me.scripts
        Me.RegistryRepositoryKey = "HKEY_LOCAL_MACHINE\SOFTWARE\VelmeNex\MetaData\ScriptProperties"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = ChrW(&HA0)
        CType(Me.nudPriority, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ThemedGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ThemedGroupBox2.ResumeLayout(False)
        Me.ThemedGroupBox2.PerformLayout()
        CType(Me.grpProcedure, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpProcedure.ResumeLayout(False)
        CType(Me.ThemedGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents syntaxCode As VelmeNex.ZennoRia.Data.BindableSyntaxEditor
    Friend WithEvents scripts As VelmeNex.ZennoRia.Business.DBEScriptsBO
    Friend WithEvents nudPriority As VelmeNex.ZennoRia.UI.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents ThemedGroupBox2 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents grpProcedure As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents ThemedGroupBox3 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents Label1 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents cboType As VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
    Friend WithEvents Label3 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents cboExecuteOnDatabase As VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
End Class
