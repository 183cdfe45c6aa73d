<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IndexPropertiesFieldDialog
#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal FieldsInUse As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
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
        Dim PopulationSettings1 As VelmeNex.ZennoRia.UI.ListPopulationSettings = New VelmeNex.ZennoRia.UI.ListPopulationSettings()
        Me.grpGeneral = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
        Me.cboOrder = New VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox()
        Me.DBEIndexFields = New VelmeNex.ZennoRia.Business.DBEIndexFieldsBO(Me.components)
        Me.cboField = New VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox()
        Me.M4Label2 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.M4Label1 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label()
        Me.cmdOK = New VelmeNex.ZennoRia.UI.Windows.Forms.Button()
        Me.cmdCancel = New VelmeNex.ZennoRia.UI.Windows.Forms.Button()
        Me.DBEIndexes = New VelmeNex.ZennoRia.Business.DBEIndexesBO(Me.components)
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
        Me.grpGeneral.Location = New System.Drawing.Point(14, 8)
        Me.grpGeneral.Name = "grpGeneral"
        Me.grpGeneral.ParentContainer = Me
        Me.grpGeneral.Size = New System.Drawing.Size(374, 90)
        Me.grpGeneral.TabIndex = 0
        Me.grpGeneral.TabStop = False
        Me.grpGeneral.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Forced
        Me.grpGeneral.Title = "General"
        Me.grpGeneral.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.Normal
        Me.grpGeneral.TransparentBackground = False
        '
        'cboOrder
        '
        Me.cboOrder.BindingField = "idf_direction"
        Me.cboOrder.BusinessObject = Me.DBEIndexFields
        Me.cboOrder.BusinessObjectEvaluated = True
        Me.cboOrder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOrder.FormattingEnabled = True
        Me.cboOrder.IgnoreManageReadOnlyState = True
        Me.cboOrder.Location = New System.Drawing.Point(71, 54)
        Me.cboOrder.Name = "cboOrder"
        Me.cboOrder.ParentContainer = Me
        Me.cboOrder.PopulationEnumName = "VelmeNex.ZennoRia.DBEngine.SQL.IndexOrder"
        Me.cboOrder.PopulationType = VelmeNex.ZennoRia.UI.ListPopulationType.Enum
        Me.cboOrder.Size = New System.Drawing.Size(289, 21)
        Me.cboOrder.TabIndex = 3
        '
        'DBEIndexFields
        '
        Me.DBEIndexFields.ManageUIReadOnlyState = False
        Me.DBEIndexFields.ParentContainer = Me
        Me.DBEIndexFields.SynchronizingObject = Me
        Me.DBEIndexFields.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.Optimistic
        '
        'cboField
        '
        Me.cboField.BindingField = "idf_fieldpk"
        Me.cboField.BusinessObject = Me.DBEIndexFields
        Me.cboField.BusinessObjectEvaluated = True
        Me.cboField.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboField.FormattingEnabled = True
        Me.cboField.IgnoreManageReadOnlyState = True
        Me.cboField.Location = New System.Drawing.Point(71, 20)
        Me.cboField.Name = "cboField"
        Me.cboField.ParentContainer = Me
        PopulationSettings1.BusinessObjectType = "VelmeNex.ZennoRia.Business.DBEFieldsBO"
        PopulationSettings1.DisplayFieldNames.AddRange(New String() {"fld_name"})
        PopulationSettings1.DropDownFormatString = ""
        PopulationSettings1.FormatString = "{0}"
        PopulationSettings1.MethodToExecute = "GetAll;System.Int32"
        PopulationSettings1.ValueMember = "fld_pk"
        Me.cboField.PopulationDataSourceSettings = PopulationSettings1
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
        Me.cmdOK.Location = New System.Drawing.Point(113, 112)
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
        Me.cmdCancel.Location = New System.Drawing.Point(216, 112)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.ParentContainer = Me
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "&Cancel"
        '
        'DBEIndexes
        '
        Me.DBEIndexes.ParentContainer = Me
        Me.DBEIndexes.SynchronizingObject = Me
        Me.DBEIndexes.UpdateConcurrencyType = VelmeNex.ZennoRia.Data.ConcurrencyTypeOptions.Optimistic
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
        'IndexPropertiesFieldDialog
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.AutoShowDeleteConfirmation = False
        Me.AutoShowSaveChangesMessage = False
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(402, 147)
        Me.ControlBox = False
        Me.Controls.Add(Me.ThemedPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "IndexPropertiesFieldDialog"
        Me.PrimaryBusinessObject = Me.DBEIndexFields
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Index Field Properties"
        CType(Me.grpGeneral, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpGeneral.ResumeLayout(False)
        Me.ThemedPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DBEIndexFields As VelmeNex.ZennoRia.Business.DBEIndexFieldsBO
    Friend WithEvents DBEIndexes As VelmeNex.ZennoRia.Business.DBEIndexesBO
    Friend WithEvents ThemedPanel1 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel
#End Region
End Class
