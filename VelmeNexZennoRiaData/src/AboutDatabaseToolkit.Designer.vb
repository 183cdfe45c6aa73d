<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AboutDatabaseToolkit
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AboutDatabaseToolkit))
        Me.lblCopyright = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.lblVersion = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.Label2 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.Label1 = New VelmeNex.ZennoRia.UI.Windows.Forms.Label
        Me.cmdOK = New VelmeNex.ZennoRia.UI.Windows.Forms.Button
        Me.GradientFormHeader1 = New VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader(Me.components)
        Me.ThemedGroupBox1 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
        Me.ThemedPanel1 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel
        CType(Me.ThemedGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ThemedGroupBox1.SuspendLayout()
        Me.ThemedPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblCopyright
        '
        Me.lblCopyright.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCopyright.IgnoreManageReadOnlyState = True
        Me.lblCopyright.Location = New System.Drawing.Point(72, 40)
        Me.lblCopyright.Name = "lblCopyright"
        Me.lblCopyright.ParentContainer = Me
        Me.lblCopyright.Size = New System.Drawing.Size(309, 13)
        Me.lblCopyright.TabIndex = 3
        Me.lblCopyright.Text = "Copyright:"
        '
        'lblVersion
        '
        Me.lblVersion.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.IgnoreManageReadOnlyState = True
        Me.lblVersion.Location = New System.Drawing.Point(72, 16)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.ParentContainer = Me
        Me.lblVersion.Size = New System.Drawing.Size(309, 13)
        Me.lblVersion.TabIndex = 2
        Me.lblVersion.Text = "Version:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.IgnoreManageReadOnlyState = True
        Me.Label2.Location = New System.Drawing.Point(7, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.ParentContainer = Me
        Me.Label2.Size = New System.Drawing.Size(65, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Copyright:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.IgnoreManageReadOnlyState = True
        Me.Label1.Location = New System.Drawing.Point(18, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.ParentContainer = Me
        Me.Label1.Size = New System.Drawing.Size(52, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Version:"
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(174, 147)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.ParentContainer = Me
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "OK"
        '
        'GradientFormHeader1
        '
        Me.GradientFormHeader1.DetailText = "View the version information below."
        Me.GradientFormHeader1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GradientFormHeader1.HeaderImage = CType(resources.GetObject("GradientFormHeader1.HeaderImage"), System.Drawing.Image)
        Me.GradientFormHeader1.Location = New System.Drawing.Point(0, 0)
        Me.GradientFormHeader1.Name = "GradientFormHeader1"
        Me.GradientFormHeader1.ParentContainer = Me
        Me.GradientFormHeader1.PropertyToLocalize = "Title"
        Me.GradientFormHeader1.Size = New System.Drawing.Size(422, 60)
        Me.GradientFormHeader1.TabIndex = 0
        Me.GradientFormHeader1.TabStop = False
        Me.GradientFormHeader1.Title = "About Database Deployment Toolkit"
        '
        'ThemedGroupBox1
        '
        Me.ThemedGroupBox1.Controls.Add(Me.lblCopyright)
        Me.ThemedGroupBox1.Controls.Add(Me.Label1)
        Me.ThemedGroupBox1.Controls.Add(Me.lblVersion)
        Me.ThemedGroupBox1.Controls.Add(Me.Label2)
        Me.ThemedGroupBox1.FillBody = False
        Me.ThemedGroupBox1.Location = New System.Drawing.Point(12, 66)
        Me.ThemedGroupBox1.Name = "ThemedGroupBox1"
        Me.ThemedGroupBox1.ParentContainer = Me
        Me.ThemedGroupBox1.Size = New System.Drawing.Size(398, 66)
        Me.ThemedGroupBox1.TabIndex = 3
        Me.ThemedGroupBox1.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.UseGlobalTheme
        Me.ThemedGroupBox1.Title = "Detail"
        Me.ThemedGroupBox1.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.Normal
        Me.ThemedGroupBox1.TransparentBackground = False
        '
        'ThemedPanel1
        '
        Me.ThemedPanel1.Controls.Add(Me.ThemedGroupBox1)
        Me.ThemedPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ThemedPanel1.Location = New System.Drawing.Point(0, 0)
        Me.ThemedPanel1.Name = "ThemedPanel1"
        Me.ThemedPanel1.RenderAsSolidBackground = True
        Me.ThemedPanel1.Size = New System.Drawing.Size(422, 184)
        Me.ThemedPanel1.TabIndex = 4
        '
        'AboutDatabaseToolkit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(422, 184)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.GradientFormHeader1)
        Me.Controls.Add(Me.ThemedPanel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AboutDatabaseToolkit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = ChrW(160)
        CType(Me.ThemedGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ThemedGroupBox1.ResumeLayout(False)
        Me.ThemedGroupBox1.PerformLayout()
        Me.ThemedPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GradientFormHeader1 As VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader
    Friend WithEvents lblCopyright As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents lblVersion As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents Label2 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents Label1 As VelmeNex.ZennoRia.UI.Windows.Forms.Label
    Friend WithEvents cmdOK As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents ThemedGroupBox1 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents ThemedPanel1 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel
End Class
