<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ViewIndexPropertiesFieldDialog
    Inherits VelmeNex.ZennoRia.UI.Windows.Forms.StandardForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents grpGeneral As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents cboField As VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
    Friend WithEvents M4Label2 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents M4Label1 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents cboOrder As VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
    Friend WithEvents cmdOK As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents cmdCancel As VelmeNex.ZennoRia.UI.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim cboFieldPopulationSettings1 As VelmeNex.ZennoRia.UI.ListPopulationSettings = New VelmeNex.ZennoRia.UI.ListPopulationSettings()
        Me.grpGeneral = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
        Me.cboOrder = New VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox()
        Me.DBEViewIndexFields = New VelmeNex.ZennoRia.Business.DBEViewIndexFieldsBO(Me.components)
        Me.cboField = New VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox()
        Me.M4Label2 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.M4Label1 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.cmdOK = New VelmeNex.ZennoRia.UI.Windows.Forms.Button()
        Me.cmdCancel = New VelmeNex.ZennoRia.UI.Windows.Forms.Button()
        Me.ThemedPanel1 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel()
        CType(Me.grpGeneral, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpGeneral.SuspendLayout()
        Me.ThemedPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpGeneral
        '
        Me.grpGeneral.Controls.Add(Me.cboOrder)
        Me.grpGeneral.Controls.Add(Me.cboField)
        Me.grpGeneral.Controls.Add(Me.M4Label2)
        Me.grpGeneral.Controls.Add(Me.M4Label1)
        Me.grpGeneral.FillBody = False
        Me.grpGeneral.Location = New System.Drawing.Point(15, 9)
        Me.grpGeneral.Name = "grpGeneral"
        Me.grpGeneral.ParentContainer = Me
        Me.grpGeneral.Size = New System.Drawing.Size(374, 90)
        Me.grpGeneral.TabIndex = 0
        Me.grpGeneral.TabStop = False
        Me.grpGeneral.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Disabled
        Me.grpGeneral.Title = "General"
        Me.grpGeneral.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.Text
        Me.grpGeneral.TransparentBackground = False
        '
        'cboOrder
        '
        Me.cboOrder.BindingField = "idf_direction"
        Me.cboOrder.BusinessObject = Me.DBEViewIndexFields
        Me.cboOrder.BusinessObjectEvaluated = True
        Me.cboOrder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOrder.FormattingEnabled = True
        Me.cboOrder.IgnoreManageReadOnlyState = True
        Me.cboOrder.Location = New System.Drawing.Point(71, 54)
        Me.cboOrder.Name = "cboOrder"
        Me.cboOrder.ParentContainer = Me
        Me.cboOrder.PopulationEnumName = "VelmeNex.ZennoRia.DBEngine.SQL.IndexOrder"
        Me.cboOrder.PopulationType = VelmeNex.ZennoRia.UI.ListPopulationType.Enumeration
        Me.cboOrder.Size = New System.Drawing.Size(289, 21)
        Me.cboOrder.TabIndex = 3
        '
        'DBEViewIndexFields
        '
        Me.DBEViewIndexFields.ParentContainer = Me
        Me.DBEViewIndexFields.SynchronizingObject = Me
        Me.DBEViewIndexFields.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.OptimisticAllFields
        '
        'cboField
        '
        Me.cboField.BindingField = "idf_fieldname"
        Me.cboField.BindingProperty = "Text"
        Me.cboField.BusinessObject = Me.DBEViewIndexFields
        Me.cboField.BusinessObjectEvaluated = True
        Me.cboField.FormattingEnabled = True
        Me.cboField.IgnoreManageReadOnlyState = True
        Me.cboField.Location = New System.Drawing.Point(71, 20)
        Me.cboField.Name = "cboField"
        Me.cboField.ParentContainer = Me
        cboFieldPopulationSettings1.BusinessObjectType = "VelmeNex.ZennoRia.Business.DBEViewsBO"
        cboFieldPopulationSettings1.DisplayFieldNames.AddRange(New String() {"vw_fieldname"})
        cboFieldPopulationSettings1.DropDownFormatString = ""
        cboFieldPopulationSettings1.FormatString = "{0}"
        cboFieldPopulationSettings1.MethodToExecute = "FillWithFieldsAndTables;System.Int32"
        cboFieldPopulationSettings1.ValueMember = "vw_fieldname"
        Me.cboField.PopulationDataSourceSettings = cboFieldPopulationSettings1
        Me.cboField.PopulationType = VelmeNex.ZennoRia.UI.ListPopulationType.DataSource
        Me.cboField.Size = New System.Drawing.Size(289, 21)
        Me.cboField.TabIndex = 2
        '
        'M4Label2
        '
        Me.M4Label2.BackColor = System.Drawing.Color.Transparent
        Me.M4Label2.IgnoreManageReadOnlyState = True
        Me.M4Label2.Location = New System.Drawing.Point(28, 57)
        Me.M4Label2.Name = "M4Label2"
        Me.M4Label2.ParentContainer = Me
        Me.M4Label2.Size = New System.Drawing.Size(36, 14)
        Me.M4Label2.TabIndex = 1
        Me.M4Label2.Text = "Order:"
        Me.M4Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'M4Label1
        '
        Me.M4Label1.BackColor = System.Drawing.Color.Transparent
        Me.M4Label1.IgnoreManageReadOnlyState = True
        Me.M4Label1.Location = New System.Drawing.Point(32, 23)
        Me.M4Label1.Name = "M4Label1"
        Me.M4Label1.ParentContainer = Me
        Me.M4Label1.Size = New System.Drawing.Size(32, 14)
        Me.M4Label1.TabIndex = 0
        Me.M4Label1.Text = "Field:"
        Me.M4Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdOK
        '
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdOK.Location = New System.Drawing.Point(114, 113)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.ParentContainer = Me
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Location = New System.Drawing.Point(217, 113)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.ParentContainer = Me
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "&Cancel"
        '
        'ThemedPanel1
        '
        Me.ThemedPanel1.Controls.Add(Me.cmdCancel)
        Me.ThemedPanel1.Controls.Add(Me.grpGeneral)
        Me.ThemedPanel1.Controls.Add(Me.cmdOK)
        Me.ThemedPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ThemedPanel1.Location = New System.Drawing.Point(0, 0)
        Me.ThemedPanel1.Name = "ThemedPanel1"
        Me.ThemedPanel1.RenderAsSolidBackground = True
        Me.ThemedPanel1.Size = New System.Drawing.Size(402, 147)
        Me.ThemedPanel1.TabIndex = 3
        '
        'ViewIndexPropertiesFieldDialog
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoShowDeleteConfirmation = False
        Me.AutoShowSaveChangesMessage = False
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(402, 147)
        Me.ControlBox = False
        Me.Controls.Add(Me.ThemedPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "ViewIndexPropertiesFieldDialog"
        Me.PrimaryBusinessObject = Me.DBEViewIndexFields
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Index Field Properties"
        CType(Me.grpGeneral, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpGeneral.ResumeLayout(False)
        Me.ThemedPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DBEViewIndexFields As VelmeNex.ZennoRia.Business.DBEViewIndexFieldsBO
    Friend WithEvents ThemedPanel1 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel
End Class
