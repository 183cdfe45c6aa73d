<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SQLConnectionDialog
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SQLConnectionDialog))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdNext = New System.Windows.Forms.Button
        Me.brwPackage = New System.Windows.Forms.OpenFileDialog
        Me.pnl1 = New System.Windows.Forms.Panel
        Me.grpLogin = New System.Windows.Forms.GroupBox
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.txtUsername = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.opgSQL = New System.Windows.Forms.RadioButton
        Me.opgWindows = New System.Windows.Forms.RadioButton
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.cboSQLServer = New System.Windows.Forms.ComboBox
        Me.imgIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.GradientFormHeader1 = New VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader(Me.components)
        Me.MyWaitWindow = New VelmeNex.ZennoRia.Messaging.WaitWindow(Me.components)
        Me.sqlServerLoader = New System.ComponentModel.BackgroundWorker
        Me.pnl1.SuspendLayout()
        Me.grpLogin.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 280)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(344, 7)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(285, 296)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(66, 23)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "Cancel"
        '
        'cmdNext
        '
        Me.cmdNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdNext.Location = New System.Drawing.Point(213, 296)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Size = New System.Drawing.Size(66, 23)
        Me.cmdNext.TabIndex = 4
        Me.cmdNext.Text = "&OK"
        '
        'brwPackage
        '
        Me.brwPackage.Filter = "Meta-Data Package|*.pkg"
        Me.brwPackage.Title = "Select a Meta-Data Deployment Package"
        '
        'pnl1
        '
        Me.pnl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnl1.Controls.Add(Me.grpLogin)
        Me.pnl1.Controls.Add(Me.GroupBox5)
        Me.pnl1.Controls.Add(Me.GroupBox4)
        Me.pnl1.Location = New System.Drawing.Point(3, 63)
        Me.pnl1.Name = "pnl1"
        Me.pnl1.Size = New System.Drawing.Size(345, 222)
        Me.pnl1.TabIndex = 6
        '
        'grpLogin
        '
        Me.grpLogin.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpLogin.Controls.Add(Me.txtPassword)
        Me.grpLogin.Controls.Add(Me.txtUsername)
        Me.grpLogin.Controls.Add(Me.Label3)
        Me.grpLogin.Controls.Add(Me.Label2)
        Me.grpLogin.Location = New System.Drawing.Point(7, 139)
        Me.grpLogin.Name = "grpLogin"
        Me.grpLogin.Size = New System.Drawing.Size(334, 74)
        Me.grpLogin.TabIndex = 3
        Me.grpLogin.TabStop = False
        Me.grpLogin.Text = "Login Information"
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(77, 45)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9679)
        Me.txtPassword.Size = New System.Drawing.Size(178, 20)
        Me.txtPassword.TabIndex = 3
        Me.txtPassword.UseSystemPasswordChar = True
        '
        'txtUsername
        '
        Me.txtUsername.Location = New System.Drawing.Point(77, 20)
        Me.txtUsername.Name = "txtUsername"
        Me.txtUsername.Size = New System.Drawing.Size(178, 20)
        Me.txtUsername.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(13, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Password:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 23)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(61, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "User name:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox5
        '
        Me.GroupBox5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox5.Controls.Add(Me.opgSQL)
        Me.GroupBox5.Controls.Add(Me.opgWindows)
        Me.GroupBox5.Location = New System.Drawing.Point(7, 69)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(334, 65)
        Me.GroupBox5.TabIndex = 2
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Authentication Type"
        '
        'opgSQL
        '
        Me.opgSQL.AutoSize = True
        Me.opgSQL.Location = New System.Drawing.Point(13, 40)
        Me.opgSQL.Name = "opgSQL"
        Me.opgSQL.Size = New System.Drawing.Size(121, 17)
        Me.opgSQL.TabIndex = 1
        Me.opgSQL.Text = "SQL Server Security"
        '
        'opgWindows
        '
        Me.opgWindows.AutoSize = True
        Me.opgWindows.Checked = True
        Me.opgWindows.Location = New System.Drawing.Point(13, 17)
        Me.opgWindows.Name = "opgWindows"
        Me.opgWindows.Size = New System.Drawing.Size(161, 17)
        Me.opgWindows.TabIndex = 0
        Me.opgWindows.TabStop = True
        Me.opgWindows.Text = "Windows Integrated Security"
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.cboSQLServer)
        Me.GroupBox4.Location = New System.Drawing.Point(7, 6)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(334, 59)
        Me.GroupBox4.TabIndex = 1
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Select SQL Server"
        '
        'cboSQLServer
        '
        Me.cboSQLServer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboSQLServer.FormattingEnabled = True
        Me.cboSQLServer.Location = New System.Drawing.Point(13, 23)
        Me.cboSQLServer.Name = "cboSQLServer"
        Me.cboSQLServer.Size = New System.Drawing.Size(308, 21)
        Me.cboSQLServer.TabIndex = 0
        '
        'imgIcons
        '
        Me.imgIcons.ImageStream = CType(resources.GetObject("imgIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.imgIcons.Images.SetKeyName(0, "check.ico")
        Me.imgIcons.Images.SetKeyName(1, "warning.ico")
        Me.imgIcons.Images.SetKeyName(2, "error.ico")
        Me.imgIcons.Images.SetKeyName(3, "check2.ico")
        Me.imgIcons.Images.SetKeyName(4, "table_sql_check.ico")
        Me.imgIcons.Images.SetKeyName(5, "table_sql_delete.ico")
        Me.imgIcons.Images.SetKeyName(6, "data_error.ico")
        Me.imgIcons.Images.SetKeyName(7, "data_ok.ico")
        Me.imgIcons.Images.SetKeyName(8, "data_warning.ico")
        Me.imgIcons.Images.SetKeyName(9, "element_ok.ico")
        Me.imgIcons.Images.SetKeyName(10, "element_delete.ico")
        Me.imgIcons.Images.SetKeyName(11, "cube_green.ico")
        '
        'GradientFormHeader1
        '
        Me.GradientFormHeader1.DetailText = "Enter the SQL server connection information below."
        Me.GradientFormHeader1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GradientFormHeader1.HeaderImage = CType(resources.GetObject("GradientFormHeader1.HeaderImage"), System.Drawing.Image)
        Me.GradientFormHeader1.Location = New System.Drawing.Point(0, 0)
        Me.GradientFormHeader1.Margin = New System.Windows.Forms.Padding(3, 3, 3, 1)
        Me.GradientFormHeader1.Name = "GradientFormHeader1"
        Me.GradientFormHeader1.PropertyToLocalize = "Title"
        Me.GradientFormHeader1.Size = New System.Drawing.Size(356, 60)
        Me.GradientFormHeader1.TabIndex = 10
        Me.GradientFormHeader1.Title = "SQL Server Connection"
        '
        'MyWaitWindow
        '
        Me.MyWaitWindow.AutoSizeForm = True
        Me.MyWaitWindow.DisplayTitle = True
        Me.MyWaitWindow.Message = ""
        Me.MyWaitWindow.MessageFont = New System.Drawing.Font("Arial", 9.0!)
        Me.MyWaitWindow.ShowInScreen = False
        Me.MyWaitWindow.SynchronizingObject = Me
        Me.MyWaitWindow.Title = ""
        Me.MyWaitWindow.TitleFont = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.MyWaitWindow.WaitWindowLocation = VelmeNex.ZennoRia.Messaging.MessagingCardinalPosition.Middle
        '
        'sqlServerLoader
        '
        Me.sqlServerLoader.WorkerReportsProgress = True
        Me.sqlServerLoader.WorkerSupportsCancellation = True
        '
        'SQLConnectionDialog
        '
        Me.AcceptButton = Me.cmdNext
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(356, 331)
        Me.ControlBox = False
        Me.Controls.Add(Me.GradientFormHeader1)
        Me.Controls.Add(Me.cmdNext)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.pnl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "SQLConnectionDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = Global.Microsoft.VisualBasic.ChrW(160)
        Me.TopMost = True
        Me.pnl1.ResumeLayout(False)
        Me.grpLogin.ResumeLayout(False)
        Me.grpLogin.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdNext As System.Windows.Forms.Button
    Friend WithEvents brwPackage As System.Windows.Forms.OpenFileDialog
    Friend WithEvents pnl1 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents cboSQLServer As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents opgWindows As System.Windows.Forms.RadioButton
    Friend WithEvents opgSQL As System.Windows.Forms.RadioButton
    Friend WithEvents grpLogin As System.Windows.Forms.GroupBox
    Friend WithEvents txtUsername As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents imgIcons As System.Windows.Forms.ImageList
    Friend WithEvents GradientFormHeader1 As VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader
    Friend WithEvents MyWaitWindow As VelmeNex.ZennoRia.Messaging.WaitWindow
    Friend WithEvents sqlServerLoader As System.ComponentModel.BackgroundWorker

End Class
