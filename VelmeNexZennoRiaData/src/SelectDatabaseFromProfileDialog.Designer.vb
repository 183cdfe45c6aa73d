Imports VelmeNex.ZennoRia.UI.Windows.Forms

Partial Class SelectDatabaseFromProfileDialog
    Inherits VelmeNex.ZennoRia.UI.Windows.Forms.StandardForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents grpDatabase As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents cboDatabase As VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
    Friend WithEvents cmdOK As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents cmdCancel As VelmeNex.ZennoRia.UI.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim ListPopulationSettings1 As VelmeNex.ZennoRia.UI.ListPopulationSettings = New VelmeNex.ZennoRia.UI.ListPopulationSettings()
        Dim ListPopulationSettings2 As VelmeNex.ZennoRia.UI.ListPopulationSettings = New VelmeNex.ZennoRia.UI.ListPopulationSettings()
        Me.grpDatabase = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
        Me.cboDatabase = New VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox()
        Me.cmdOK = New VelmeNex.ZennoRia.UI.Windows.Forms.Button()
        Me.cmdCancel = New VelmeNex.ZennoRia.UI.Windows.Forms.Button()
        Me.grpProfile = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
        Me.cboProfile = New VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox()
        Me.ThemedPanel1 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel()
        CType(Me.grpDatabase, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDatabase.SuspendLayout()
        CType(Me.grpProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpProfile.SuspendLayout()
        Me.ThemedPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpDatabase
        '
        Me.grpDatabase.Controls.Add(Me.cboDatabase)
        Me.grpDatabase.FillBody = False
        Me.grpDatabase.Location = New System.Drawing.Point(12, 72)
        Me.grpDatabase.Name = "grpDatabase"
        Me.grpDatabase.ParentContainer = Me
        Me.grpDatabase.Size = New System.Drawing.Size(374, 58)
        Me.grpDatabase.TabIndex = 0
        Me.grpDatabase.TabStop = False
        Me.grpDatabase.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Framework
        Me.grpDatabase.Title = "Database"
        Me.grpDatabase.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.HalfTransparentDarkText
        Me.grpDatabase.TransparentBackground = False
        '
        'cboDatabase
        '
        Me.cboDatabase.BusinessObjectEvaluated = True
        Me.cboDatabase.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDatabase.FormattingEnabled = True
        Me.cboDatabase.IgnoreManageReadOnlyState = True
        Me.cboDatabase.InitializationPriority = 26
        Me.cboDatabase.Location = New System.Drawing.Point(11, 23)
        Me.cboDatabase.Name = "cboDatabase"
        Me.cboDatabase.ParentContainer = Me
        ListPopulationSettings1.BusinessObjectType = "VelmeNex.ZennoRia.Business.DBEDatabasesBO"
        ListPopulationSettings1.DisplayFieldNames.AddRange(New String() {"db_name"})
        ListPopulationSettings1.DropDownFormatString = ""
        ListPopulationSettings1.FormatString = "{0}"
        ListPopulationSettings1.MethodToExecute = "GetAllByProfilePK;System.Int32"
        ListPopulationSettings1.ValueMember = "db_pk"
        Me.cboDatabase.PopulationDataSourceSettings = ListPopulationSettings1
        Me.cboDatabase.PopulationType = VelmeNex.ZennoRia.UI.ListPopulationType.DataSource
        Me.cboDatabase.Size = New System.Drawing.Size(353, 21)
        Me.cboDatabase.TabIndex = 2
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdOK.Location = New System.Drawing.Point(230, 143)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.ParentContainer = Me
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Location = New System.Drawing.Point(311, 143)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.ParentContainer = Me
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "&Cancel"
        '
        'grpProfile
        '
        Me.grpProfile.Controls.Add(Me.cboProfile)
        Me.grpProfile.FillBody = False
        Me.grpProfile.Location = New System.Drawing.Point(13, 10)
        Me.grpProfile.Name = "grpProfile"
        Me.grpProfile.ParentContainer = Me
        Me.grpProfile.Size = New System.Drawing.Size(374, 58)
        Me.grpProfile.TabIndex = 3
        Me.grpProfile.TabStop = False
        Me.grpProfile.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.Framework
        Me.grpProfile.Title = "Profile"
        Me.grpProfile.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.HalfTransparentDarkText
        Me.grpProfile.TransparentBackground = False
        '
        'cboProfile
        '
        Me.cboProfile.BusinessObjectEvaluated = True
        Me.cboProfile.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProfile.FormattingEnabled = True
        Me.cboProfile.IgnoreManageReadOnlyState = True
        Me.cboProfile.Location = New System.Drawing.Point(11, 23)
        Me.cboProfile.Name = "cboProfile"
        Me.cboProfile.ParentContainer = Me
        ListPopulationSettings2.BusinessObjectType = "VelmeNex.ZennoRia.Business.DBEProfileBO"
        ListPopulationSettings2.DisplayFieldNames.AddRange(New String() {"dbe_title"})
        ListPopulationSettings2.DropDownFormatString = ""
        ListPopulationSettings2.FormatString = "{0}"
        ListPopulationSettings2.MethodToExecute = "GetAll;"
        ListPopulationSettings2.ValueMember = "dbe_pk"
        Me.cboProfile.PopulationDataSourceSettings = ListPopulationSettings2
        Me.cboProfile.PopulationType = VelmeNex.ZennoRia.UI.ListPopulationType.DataSource
        Me.cboProfile.Size = New System.Drawing.Size(353, 21)
        Me.cboProfile.TabIndex = 2
        '
        'ThemedPanel1
        '
        Me.ThemedPanel1.Controls.Add(Me.grpProfile)
        Me.ThemedPanel1.Controls.Add(Me.cmdCancel)
        Me.ThemedPanel1.Controls.Add(Me.grpDatabase)
        Me.ThemedPanel1.Controls.Add(Me.cmdOK)
        Me.ThemedPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ThemedPanel1.Location = New System.Drawing.Point(0, 0)
        Me.ThemedPanel1.Name = "ThemedPanel1"
        Me.ThemedPanel1.RenderAsSolidBackground = True
        Me.ThemedPanel1.Size = New System.Drawing.Size(402, 176)
        Me.ThemedPanel1.TabIndex = 4
        '
        'SelectDatabaseFromProfileDialog
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoShowDeleteConfirmation = False
        Me.AutoShowSaveChangesMessage = False
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(402, 176)
        Me.ControlBox = False
        Me.Controls.Add(Me.ThemedPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "SelectDatabaseFromProfileDialog"
        Me.Text = "Select Database"
        CType(Me.grpDatabase, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDatabase.ResumeLayout(False)
        CType(Me.grpProfile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpProfile.ResumeLayout(False)
        Me.ThemedPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpProfile As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents cboProfile As VelmeNex.ZennoRia.UI.Windows.Forms.ComboBox
    Friend WithEvents ThemedPanel1 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel

End Class
