<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RelationshipProperties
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
        Dim ListPopulationSettings1 As VelmeNex.ZennoRia.UI.ListPopulationSettings = New VelmeNex.ZennoRia.UI.ListPopulationSettings
        Dim ListPopulationSettings2 As VelmeNex.ZennoRia.UI.ListPopulationSettings = New VelmeNex.ZennoRia.UI.ListPopulationSettings
        Dim ListPopulationSettings3 As VelmeNex.ZennoRia.UI.ListPopulationSettings = New VelmeNex.ZennoRia.UI.ListPopulationSettings
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RelationshipProperties))
        Me.M4GroupBox1 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
        Me.txtDescription = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
        Me.DBERelationships = New VelmeNex.ZennoRia.Business.DBERelationshipsBO(Me.components)
        Me.txtName = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
        Me.M4Label2 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.M4Label1 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.txtTable = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
        Me.cmdCancel = New VelmeNex.ZennoRia.UI.Windows.Forms.Button
        Me.cmdSave = New VelmeNex.ZennoRia.UI.Windows.Forms.Button
        Me.M4GroupBox2 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
        Me.M4Label8 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.cboPrimaryKeyField = New VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
        Me.M4Label6 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.M4GroupBox3 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
        Me.M4Label9 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.cboForeignKeyField = New VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
        Me.M4Label7 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.cboForeignKeyTable = New VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
        Me.chkEnforceRelationship = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
        Me.M4GroupBox4 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
        Me.M4CheckBox2 = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
        Me.M4CheckBox1 = New VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
        Me.cboUpdateRules = New VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
        Me.M4Label10 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.cboDeleteRules = New VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
        Me.M4Label5 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.GradientFormHeader1 = New VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader(Me.components)
        Me.ThemedPanel1 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel
        CType(Me.M4GroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.M4GroupBox1.SuspendLayout()
        CType(Me.M4GroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.M4GroupBox2.SuspendLayout()
        CType(Me.M4GroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.M4GroupBox3.SuspendLayout()
        CType(Me.M4GroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.M4GroupBox4.SuspendLayout()
        Me.ThemedPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'M4GroupBox1
        '
        Me.M4GroupBox1.Controls.Add(Me.txtDescription)
        Me.M4GroupBox1.Controls.Add(Me.txtName)
        Me.M4GroupBox1.Controls.Add(Me.M4Label2)
        Me.M4GroupBox1.Controls.Add(Me.M4Label1)
        Me.M4GroupBox1.FillBody = False
        Me.M4GroupBox1.Location = New System.Drawing.Point(21, 68)
        Me.M4GroupBox1.Name = "M4GroupBox1"
        Me.M4GroupBox1.ParentContainer = Me
        Me.M4GroupBox1.Size = New System.Drawing.Size(424, 81)
        Me.M4GroupBox1.TabIndex = 0
        Me.M4GroupBox1.TabStop = False
        Me.M4GroupBox1.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Body
        Me.M4GroupBox1.Title = "General"
        Me.M4GroupBox1.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.Normal
        Me.M4GroupBox1.TransparentBackground = False
        '
        'txtDescription
        '
        Me.txtDescription.BindingEditable = True
        Me.txtDescription.BindingField = "rl_desc"
        Me.txtDescription.BusinessObject = Me.DBERelationships
        Me.txtDescription.BusinessObjectEvaluated = True
        Me.txtDescription.Location = New System.Drawing.Point(74, 47)
        Me.txtDescription.Margin = New System.Windows.Forms.Padding(1, 3, 3, 3)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(320, 20)
        Me.txtDescription.TabIndex = 3
        '
        'DBERelationships
        '
        Me.DBERelationships.ParentContainer = Me
        Me.DBERelationships.SynchronizingObject = Me
        Me.DBERelationships.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.OptimisticAllFields
        '
        'txtName
        '
        Me.txtName.BindingEditable = True
        Me.txtName.BindingField = "rl_name"
        Me.txtName.BusinessObject = Me.DBERelationships
        Me.txtName.BusinessObjectEvaluated = True
        Me.txtName.Location = New System.Drawing.Point(74, 20)
        Me.txtName.Margin = New System.Windows.Forms.Padding(1, 3, 3, 3)
        Me.txtName.MaxLength = 100
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(320, 20)
        Me.txtName.TabIndex = 1
        '
        'M4Label2
        '
        Me.M4Label2.BackColor = System.Drawing.Color.Transparent
        Me.M4Label2.IgnoreManageReadOnlyState = True
        Me.M4Label2.Location = New System.Drawing.Point(10, 50)
        Me.M4Label2.Margin = New System.Windows.Forms.Padding(3, 3, 1, 3)
        Me.M4Label2.Name = "M4Label2"
        Me.M4Label2.ParentContainer = Me
        Me.M4Label2.Size = New System.Drawing.Size(62, 15)
        Me.M4Label2.TabIndex = 2
        Me.M4Label2.Text = "Description:"
        Me.M4Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'M4Label1
        '
        Me.M4Label1.BackColor = System.Drawing.Color.Transparent
        Me.M4Label1.IgnoreManageReadOnlyState = True
        Me.M4Label1.Location = New System.Drawing.Point(36, 20)
        Me.M4Label1.Margin = New System.Windows.Forms.Padding(3, 3, 1, 3)
        Me.M4Label1.Name = "M4Label1"
        Me.M4Label1.ParentContainer = Me
        Me.M4Label1.Size = New System.Drawing.Size(36, 15)
        Me.M4Label1.TabIndex = 0
        Me.M4Label1.Text = "Name:"
        Me.M4Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTable
        '
        Me.txtTable.BindingEditable = True
        Me.txtTable.BusinessObjectEvaluated = True
        Me.txtTable.Location = New System.Drawing.Point(17, 42)
        Me.txtTable.Margin = New System.Windows.Forms.Padding(1, 3, 3, 3)
        Me.txtTable.MaxLength = 100
        Me.txtTable.Name = "txtTable"
        Me.txtTable.ReadOnly = True
        Me.txtTable.Size = New System.Drawing.Size(192, 20)
        Me.txtTable.TabIndex = 1
        '
        'cmdCancel
        '
        Me.cmdCancel.BindingProperty = ""
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Location = New System.Drawing.Point(370, 481)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.ParentContainer = Me
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "&Cancel"
        '
        'cmdSave
        '
        Me.cmdSave.BindingProperty = ""
        Me.cmdSave.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdSave.Location = New System.Drawing.Point(288, 481)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.ParentContainer = Me
        Me.cmdSave.Size = New System.Drawing.Size(75, 23)
        Me.cmdSave.TabIndex = 4
        Me.cmdSave.Text = "&Save"
        '
        'M4GroupBox2
        '
        Me.M4GroupBox2.Controls.Add(Me.txtTable)
        Me.M4GroupBox2.Controls.Add(Me.M4Label8)
        Me.M4GroupBox2.Controls.Add(Me.cboPrimaryKeyField)
        Me.M4GroupBox2.Controls.Add(Me.M4Label6)
        Me.M4GroupBox2.FillBody = False
        Me.M4GroupBox2.Location = New System.Drawing.Point(21, 154)
        Me.M4GroupBox2.Margin = New System.Windows.Forms.Padding(3, 2, 1, 3)
        Me.M4GroupBox2.Name = "M4GroupBox2"
        Me.M4GroupBox2.ParentContainer = Me
        Me.M4GroupBox2.Size = New System.Drawing.Size(424, 74)
        Me.M4GroupBox2.TabIndex = 1
        Me.M4GroupBox2.TabStop = False
        Me.M4GroupBox2.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Body
        Me.M4GroupBox2.Title = "Primary Key"
        Me.M4GroupBox2.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.Normal
        Me.M4GroupBox2.TransparentBackground = False
        '
        'M4Label8
        '
        Me.M4Label8.BackColor = System.Drawing.Color.Transparent
        Me.M4Label8.IgnoreManageReadOnlyState = True
        Me.M4Label8.Location = New System.Drawing.Point(238, 25)
        Me.M4Label8.Margin = New System.Windows.Forms.Padding(3, 3, 3, 1)
        Me.M4Label8.Name = "M4Label8"
        Me.M4Label8.ParentContainer = Me
        Me.M4Label8.Size = New System.Drawing.Size(42, 15)
        Me.M4Label8.TabIndex = 2
        Me.M4Label8.Text = "Field:"
        Me.M4Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboPrimaryKeyField
        '
        Me.cboPrimaryKeyField.BindingField = "rl_PrimaryKeyField"
        Me.cboPrimaryKeyField.BusinessObject = Me.DBERelationships
        Me.cboPrimaryKeyField.BusinessObjectEvaluated = True
        Me.cboPrimaryKeyField.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrimaryKeyField.FormattingEnabled = True
        Me.cboPrimaryKeyField.Location = New System.Drawing.Point(238, 41)
        Me.cboPrimaryKeyField.Margin = New System.Windows.Forms.Padding(1, 1, 3, 1)
        Me.cboPrimaryKeyField.Name = "cboPrimaryKeyField"
        Me.cboPrimaryKeyField.ParentContainer = Me
        ListPopulationSettings1.BusinessObjectType = "VelmeNex.ZennoRia.Business.DBEFieldsBO"
        ListPopulationSettings1.DisplayFieldNames.AddRange(New String() {"fld_name"})
        ListPopulationSettings1.DropDownFormatString = ""
        ListPopulationSettings1.FormatString = "{0}"
        ListPopulationSettings1.MethodToExecute = "GetAll;System.Int32"
        ListPopulationSettings1.ValueMember = "fld_pk"
        Me.cboPrimaryKeyField.PopulationDataSourceSettings = ListPopulationSettings1
        Me.cboPrimaryKeyField.PopulationType = VelmeNex.ZennoRia.UI.ListPopulationType.DataSource
        Me.cboPrimaryKeyField.Size = New System.Drawing.Size(156, 21)
        Me.cboPrimaryKeyField.SortDirection = System.Windows.Forms.SortOrder.None
        Me.cboPrimaryKeyField.TabIndex = 3
        '
        'M4Label6
        '
        Me.M4Label6.BackColor = System.Drawing.Color.Transparent
        Me.M4Label6.IgnoreManageReadOnlyState = True
        Me.M4Label6.Location = New System.Drawing.Point(17, 25)
        Me.M4Label6.Margin = New System.Windows.Forms.Padding(3, 3, 3, 1)
        Me.M4Label6.Name = "M4Label6"
        Me.M4Label6.ParentContainer = Me
        Me.M4Label6.Size = New System.Drawing.Size(55, 15)
        Me.M4Label6.TabIndex = 0
        Me.M4Label6.Text = "Table: "
        Me.M4Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'M4GroupBox3
        '
        Me.M4GroupBox3.Controls.Add(Me.M4Label9)
        Me.M4GroupBox3.Controls.Add(Me.cboForeignKeyField)
        Me.M4GroupBox3.Controls.Add(Me.M4Label7)
        Me.M4GroupBox3.Controls.Add(Me.cboForeignKeyTable)
        Me.M4GroupBox3.FillBody = False
        Me.M4GroupBox3.Location = New System.Drawing.Point(21, 234)
        Me.M4GroupBox3.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.M4GroupBox3.Name = "M4GroupBox3"
        Me.M4GroupBox3.ParentContainer = Me
        Me.M4GroupBox3.Size = New System.Drawing.Size(424, 82)
        Me.M4GroupBox3.TabIndex = 2
        Me.M4GroupBox3.TabStop = False
        Me.M4GroupBox3.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Body
        Me.M4GroupBox3.Title = "Foreign Key"
        Me.M4GroupBox3.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.Normal
        Me.M4GroupBox3.TransparentBackground = False
        '
        'M4Label9
        '
        Me.M4Label9.BackColor = System.Drawing.Color.Transparent
        Me.M4Label9.IgnoreManageReadOnlyState = True
        Me.M4Label9.Location = New System.Drawing.Point(238, 25)
        Me.M4Label9.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.M4Label9.Name = "M4Label9"
        Me.M4Label9.ParentContainer = Me
        Me.M4Label9.Size = New System.Drawing.Size(42, 15)
        Me.M4Label9.TabIndex = 2
        Me.M4Label9.Text = "Field:"
        Me.M4Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboForeignKeyField
        '
        Me.cboForeignKeyField.BindingField = "rl_ForeignKeyField"
        Me.cboForeignKeyField.BusinessObject = Me.DBERelationships
        Me.cboForeignKeyField.BusinessObjectEvaluated = True
        Me.cboForeignKeyField.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboForeignKeyField.Enabled = False
        Me.cboForeignKeyField.FormattingEnabled = True
        Me.cboForeignKeyField.Location = New System.Drawing.Point(238, 41)
        Me.cboForeignKeyField.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.cboForeignKeyField.Name = "cboForeignKeyField"
        Me.cboForeignKeyField.ParentContainer = Me
        ListPopulationSettings2.BusinessObjectType = "VelmeNex.ZennoRia.Business.DBEFieldsBO"
        ListPopulationSettings2.DisplayFieldNames.AddRange(New String() {"fld_name"})
        ListPopulationSettings2.DropDownFormatString = ""
        ListPopulationSettings2.FormatString = "{0}"
        ListPopulationSettings2.MethodToExecute = "GetAll;System.Int32"
        ListPopulationSettings2.ValueMember = "fld_pk"
        Me.cboForeignKeyField.PopulationDataSourceSettings = ListPopulationSettings2
        Me.cboForeignKeyField.PopulationType = VelmeNex.ZennoRia.UI.ListPopulationType.DataSource
        Me.cboForeignKeyField.Size = New System.Drawing.Size(156, 21)
        Me.cboForeignKeyField.SortDirection = System.Windows.Forms.SortOrder.None
        Me.cboForeignKeyField.TabIndex = 3
        '
        'M4Label7
        '
        Me.M4Label7.BackColor = System.Drawing.Color.Transparent
        Me.M4Label7.IgnoreManageReadOnlyState = True
        Me.M4Label7.Location = New System.Drawing.Point(17, 25)
        Me.M4Label7.Margin = New System.Windows.Forms.Padding(3, 3, 3, 2)
        Me.M4Label7.Name = "M4Label7"
        Me.M4Label7.ParentContainer = Me
        Me.M4Label7.Size = New System.Drawing.Size(55, 15)
        Me.M4Label7.TabIndex = 0
        Me.M4Label7.Text = "Table: "
        Me.M4Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboForeignKeyTable
        '
        Me.cboForeignKeyTable.BindingField = "rl_ForeignKeyTable"
        Me.cboForeignKeyTable.BusinessObject = Me.DBERelationships
        Me.cboForeignKeyTable.BusinessObjectEvaluated = True
        Me.cboForeignKeyTable.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboForeignKeyTable.DropDownWidth = 250
        Me.cboForeignKeyTable.FormattingEnabled = True
        Me.cboForeignKeyTable.Location = New System.Drawing.Point(17, 41)
        Me.cboForeignKeyTable.Margin = New System.Windows.Forms.Padding(3, 3, 3, 1)
        Me.cboForeignKeyTable.Name = "cboForeignKeyTable"
        Me.cboForeignKeyTable.ParentContainer = Me
        ListPopulationSettings3.BusinessObjectType = "VelmeNex.ZennoRia.Business.DBETablesBO"
        ListPopulationSettings3.DisplayFieldNames.AddRange(New String() {"tbl_name", "tbl_schema"})
        ListPopulationSettings3.DropDownFormatString = ""
        ListPopulationSettings3.FormatString = "{1}.{0}"
        ListPopulationSettings3.MethodToExecute = "GetAll;System.Int32"
        ListPopulationSettings3.ValueMember = "tbl_pk"
        Me.cboForeignKeyTable.PopulationDataSourceSettings = ListPopulationSettings3
        Me.cboForeignKeyTable.PopulationType = VelmeNex.ZennoRia.UI.ListPopulationType.DataSource
        Me.cboForeignKeyTable.Size = New System.Drawing.Size(192, 21)
        Me.cboForeignKeyTable.TabIndex = 1
        '
        'chkEnforceRelationship
        '
        Me.chkEnforceRelationship.AutoSize = True
        Me.chkEnforceRelationship.BackColor = System.Drawing.Color.Transparent
        Me.chkEnforceRelationship.BindingField = "rl_EnforceInsertsUpdates"
        Me.chkEnforceRelationship.BusinessObject = Me.DBERelationships
        Me.chkEnforceRelationship.BusinessObjectEvaluated = True
        Me.chkEnforceRelationship.Location = New System.Drawing.Point(17, 61)
        Me.chkEnforceRelationship.Margin = New System.Windows.Forms.Padding(3, 3, 3, 1)
        Me.chkEnforceRelationship.Name = "chkEnforceRelationship"
        Me.chkEnforceRelationship.ParentContainer = Me
        Me.chkEnforceRelationship.Size = New System.Drawing.Size(255, 17)
        Me.chkEnforceRelationship.TabIndex = 2
        Me.chkEnforceRelationship.Text = "Enforce relationship for INSERTs and UPDATEs"
        Me.chkEnforceRelationship.UseVisualStyleBackColor = False
        '
        'M4GroupBox4
        '
        Me.M4GroupBox4.Controls.Add(Me.M4CheckBox2)
        Me.M4GroupBox4.Controls.Add(Me.M4CheckBox1)
        Me.M4GroupBox4.Controls.Add(Me.cboUpdateRules)
        Me.M4GroupBox4.Controls.Add(Me.M4Label10)
        Me.M4GroupBox4.Controls.Add(Me.cboDeleteRules)
        Me.M4GroupBox4.Controls.Add(Me.M4Label5)
        Me.M4GroupBox4.Controls.Add(Me.chkEnforceRelationship)
        Me.M4GroupBox4.FillBody = False
        Me.M4GroupBox4.Location = New System.Drawing.Point(21, 322)
        Me.M4GroupBox4.Name = "M4GroupBox4"
        Me.M4GroupBox4.ParentContainer = Me
        Me.M4GroupBox4.Size = New System.Drawing.Size(424, 147)
        Me.M4GroupBox4.TabIndex = 3
        Me.M4GroupBox4.TabStop = False
        Me.M4GroupBox4.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Body
        Me.M4GroupBox4.Title = "Enforce Relationship"
        Me.M4GroupBox4.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.Normal
        Me.M4GroupBox4.TransparentBackground = False
        '
        'M4CheckBox2
        '
        Me.M4CheckBox2.AutoSize = True
        Me.M4CheckBox2.BackColor = System.Drawing.Color.Transparent
        Me.M4CheckBox2.BindingField = "rl_enforcereplication"
        Me.M4CheckBox2.BusinessObject = Me.DBERelationships
        Me.M4CheckBox2.BusinessObjectEvaluated = True
        Me.M4CheckBox2.Location = New System.Drawing.Point(17, 40)
        Me.M4CheckBox2.Margin = New System.Windows.Forms.Padding(3, 3, 3, 1)
        Me.M4CheckBox2.Name = "M4CheckBox2"
        Me.M4CheckBox2.ParentContainer = Me
        Me.M4CheckBox2.Size = New System.Drawing.Size(134, 17)
        Me.M4CheckBox2.TabIndex = 1
        Me.M4CheckBox2.Text = "Enforce for Replication"
        Me.M4CheckBox2.UseVisualStyleBackColor = False
        '
        'M4CheckBox1
        '
        Me.M4CheckBox1.AutoSize = True
        Me.M4CheckBox1.BackColor = System.Drawing.Color.Transparent
        Me.M4CheckBox1.BindingField = "rl_checkexistingdata"
        Me.M4CheckBox1.BusinessObject = Me.DBERelationships
        Me.M4CheckBox1.BusinessObjectEvaluated = True
        Me.M4CheckBox1.Location = New System.Drawing.Point(17, 20)
        Me.M4CheckBox1.Margin = New System.Windows.Forms.Padding(3, 3, 3, 1)
        Me.M4CheckBox1.Name = "M4CheckBox1"
        Me.M4CheckBox1.ParentContainer = Me
        Me.M4CheckBox1.Size = New System.Drawing.Size(254, 17)
        Me.M4CheckBox1.TabIndex = 0
        Me.M4CheckBox1.Text = "Check Existing Data On Creation or Re-Enabling"
        Me.M4CheckBox1.UseVisualStyleBackColor = False
        '
        'cboUpdateRules
        '
        Me.cboUpdateRules.BindingField = "rl_CascadeUpdates"
        Me.cboUpdateRules.BusinessObject = Me.DBERelationships
        Me.cboUpdateRules.BusinessObjectEvaluated = True
        Me.cboUpdateRules.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUpdateRules.FormattingEnabled = True
        Me.cboUpdateRules.Location = New System.Drawing.Point(111, 112)
        Me.cboUpdateRules.Margin = New System.Windows.Forms.Padding(1, 3, 3, 3)
        Me.cboUpdateRules.Name = "cboUpdateRules"
        Me.cboUpdateRules.ParentContainer = Me
        Me.cboUpdateRules.PopulationEnumName = "Microsoft.SqlServer.Management.Smo.ForeignKeyAction"
        Me.cboUpdateRules.PopulationType = VelmeNex.ZennoRia.UI.ListPopulationType.Enum
        Me.cboUpdateRules.Size = New System.Drawing.Size(183, 21)
        Me.cboUpdateRules.TabIndex = 6
        '
        'M4Label10
        '
        Me.M4Label10.BackColor = System.Drawing.Color.Transparent
        Me.M4Label10.IgnoreManageReadOnlyState = True
        Me.M4Label10.Location = New System.Drawing.Point(17, 115)
        Me.M4Label10.Margin = New System.Windows.Forms.Padding(3, 3, 2, 1)
        Me.M4Label10.Name = "M4Label10"
        Me.M4Label10.ParentContainer = Me
        Me.M4Label10.Size = New System.Drawing.Size(91, 15)
        Me.M4Label10.TabIndex = 5
        Me.M4Label10.Text = "Update Rule:"
        Me.M4Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboDeleteRules
        '
        Me.cboDeleteRules.BindingField = "rl_CascadeDeletes"
        Me.cboDeleteRules.BusinessObject = Me.DBERelationships
        Me.cboDeleteRules.BusinessObjectEvaluated = True
        Me.cboDeleteRules.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDeleteRules.FormattingEnabled = True
        Me.cboDeleteRules.Location = New System.Drawing.Point(111, 83)
        Me.cboDeleteRules.Name = "cboDeleteRules"
        Me.cboDeleteRules.ParentContainer = Me
        Me.cboDeleteRules.PopulationEnumName = "Microsoft.SqlServer.Management.Smo.ForeignKeyAction"
        Me.cboDeleteRules.PopulationType = VelmeNex.ZennoRia.UI.ListPopulationType.Enum
        Me.cboDeleteRules.Size = New System.Drawing.Size(183, 21)
        Me.cboDeleteRules.TabIndex = 4
        '
        'M4Label5
        '
        Me.M4Label5.BackColor = System.Drawing.Color.Transparent
        Me.M4Label5.IgnoreManageReadOnlyState = True
        Me.M4Label5.Location = New System.Drawing.Point(32, 86)
        Me.M4Label5.Margin = New System.Windows.Forms.Padding(3, 3, 3, 1)
        Me.M4Label5.Name = "M4Label5"
        Me.M4Label5.ParentContainer = Me
        Me.M4Label5.Size = New System.Drawing.Size(76, 15)
        Me.M4Label5.TabIndex = 3
        Me.M4Label5.Text = "Delete Rule:"
        Me.M4Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GradientFormHeader1
        '
        Me.GradientFormHeader1.DetailText = "Maintain the relationship properties below."
        Me.GradientFormHeader1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GradientFormHeader1.HeaderImage = CType(resources.GetObject("GradientFormHeader1.HeaderImage"), System.Drawing.Image)
        Me.GradientFormHeader1.Location = New System.Drawing.Point(0, 0)
        Me.GradientFormHeader1.Name = "GradientFormHeader1"
        Me.GradientFormHeader1.ParentContainer = Me
        Me.GradientFormHeader1.PropertyToLocalize = "Title"
        Me.GradientFormHeader1.Size = New System.Drawing.Size(466, 60)
        Me.GradientFormHeader1.TabIndex = 6
        Me.GradientFormHeader1.TabStop = False
        Me.GradientFormHeader1.Title = "Relationship Properties"
        Me.GradientFormHeader1.UseAlternateThemeColors = True
        '
        'ThemedPanel1
        '
        Me.ThemedPanel1.Controls.Add(Me.M4GroupBox1)
        Me.ThemedPanel1.Controls.Add(Me.M4GroupBox3)
        Me.ThemedPanel1.Controls.Add(Me.M4GroupBox4)
        Me.ThemedPanel1.Controls.Add(Me.cmdSave)
        Me.ThemedPanel1.Controls.Add(Me.M4GroupBox2)
        Me.ThemedPanel1.Controls.Add(Me.cmdCancel)
        Me.ThemedPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ThemedPanel1.Location = New System.Drawing.Point(0, 0)
        Me.ThemedPanel1.Name = "ThemedPanel1"
        Me.ThemedPanel1.RenderAsSolidBackground = True
        Me.ThemedPanel1.Size = New System.Drawing.Size(466, 521)
        Me.ThemedPanel1.TabIndex = 7
        '
        'RelationshipProperties
        '
        Me.AcceptButton = Me.cmdSave
        Me.AutoShowSaveChangesMessage = False
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(466, 521)
        Me.ControlBox = False
        Me.Controls.Add(Me.GradientFormHeader1)
        Me.Controls.Add(Me.ThemedPanel1)
        Me.FocusControlOnAdd = Me.txtName
        Me.FocusControlOnEdit = Me.txtName
        Me.Name = "RelationshipProperties"
        Me.PrimaryBusinessObject = Me.DBERelationships
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = ChrW(160)
        CType(Me.M4GroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.M4GroupBox1.ResumeLayout(False)
        Me.M4GroupBox1.PerformLayout()
        CType(Me.M4GroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.M4GroupBox2.ResumeLayout(False)
        Me.M4GroupBox2.PerformLayout()
        CType(Me.M4GroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.M4GroupBox3.ResumeLayout(False)
        CType(Me.M4GroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.M4GroupBox4.ResumeLayout(False)
        Me.M4GroupBox4.PerformLayout()
        Me.ThemedPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents M4GroupBox1 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents txtTable As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents txtDescription As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents txtName As VelmeNex.ZennoRia.UI.Windows.Forms.Textbox
    Friend WithEvents M4Label2 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents M4Label1 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents cmdCancel As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents cmdSave As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents M4GroupBox2 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents M4Label6 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents M4GroupBox3 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents M4Label7 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents cboForeignKeyTable As VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
    Friend WithEvents M4Label8 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents cboPrimaryKeyField As VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
    Friend WithEvents M4Label9 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents cboForeignKeyField As VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
    Friend WithEvents chkEnforceRelationship As VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
    Friend WithEvents M4GroupBox4 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents M4Label5 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents cboDeleteRules As VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
    Friend WithEvents cboUpdateRules As VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
    Friend WithEvents M4Label10 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents M4CheckBox1 As VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
    Friend WithEvents M4CheckBox2 As VelmeNex.ZennoRia.UI.Windows.Forms.CheckBox
    Friend WithEvents GradientFormHeader1 As VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader
    Friend WithEvents DBERelationships As VelmeNex.ZennoRia.Business.DBERelationshipsBO
    Friend WithEvents ThemedPanel1 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel
End Class
