Namespace Global.VelmeNex.ZennoRia.DBEngine.Deployment

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class MDDeployMain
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
            Me.lblPackage = New System.Windows.Forms.Label()
            Me.txtPackage = New System.Windows.Forms.TextBox()
            Me.lblServer = New System.Windows.Forms.Label()
            Me.txtServer = New System.Windows.Forms.TextBox()
            Me.cmdBrowseServers = New System.Windows.Forms.Button()
            Me.chkWindowsAuth = New System.Windows.Forms.CheckBox()
            Me.lblUserName = New System.Windows.Forms.Label()
            Me.txtUserName = New System.Windows.Forms.TextBox()
            Me.lblPassword = New System.Windows.Forms.Label()
            Me.txtPassword = New System.Windows.Forms.TextBox()
            Me.grpServer = New System.Windows.Forms.GroupBox()
            Me.prgDeploy = New System.Windows.Forms.ProgressBar()
            Me.lstMessages = New System.Windows.Forms.ListBox()
            Me.cmdDeploy = New System.Windows.Forms.Button()
            Me.cmdClose = New System.Windows.Forms.Button()
            Me.grpServer.SuspendLayout()
            Me.SuspendLayout()
            '
            'lblPackage
            '
            Me.lblPackage.AutoSize = True
            Me.lblPackage.Location = New System.Drawing.Point(12, 15)
            Me.lblPackage.Name = "lblPackage"
            Me.lblPackage.TabIndex = 0
            Me.lblPackage.Text = "Package:"
            '
            'txtPackage
            '
            Me.txtPackage.Location = New System.Drawing.Point(90, 12)
            Me.txtPackage.ReadOnly = True
            Me.txtPackage.Name = "txtPackage"
            Me.txtPackage.Size = New System.Drawing.Size(378, 20)
            Me.txtPackage.TabIndex = 1
            '
            'lblServer
            '
            Me.lblServer.AutoSize = True
            Me.lblServer.Location = New System.Drawing.Point(8, 25)
            Me.lblServer.Name = "lblServer"
            Me.lblServer.TabIndex = 0
            Me.lblServer.Text = "SQL Server:"
            '
            'txtServer
            '
            Me.txtServer.Location = New System.Drawing.Point(86, 22)
            Me.txtServer.Name = "txtServer"
            Me.txtServer.Size = New System.Drawing.Size(330, 20)
            Me.txtServer.TabIndex = 1
            '
            'cmdBrowseServers
            '
            Me.cmdBrowseServers.Location = New System.Drawing.Point(422, 20)
            Me.cmdBrowseServers.Name = "cmdBrowseServers"
            Me.cmdBrowseServers.Size = New System.Drawing.Size(26, 23)
            Me.cmdBrowseServers.TabIndex = 2
            Me.cmdBrowseServers.Text = "..."
            Me.cmdBrowseServers.UseVisualStyleBackColor = True
            '
            'chkWindowsAuth
            '
            Me.chkWindowsAuth.AutoSize = True
            Me.chkWindowsAuth.Location = New System.Drawing.Point(86, 48)
            Me.chkWindowsAuth.Name = "chkWindowsAuth"
            Me.chkWindowsAuth.TabIndex = 3
            Me.chkWindowsAuth.Text = "Windows Authentication"
            Me.chkWindowsAuth.UseVisualStyleBackColor = True
            '
            'lblUserName
            '
            Me.lblUserName.AutoSize = True
            Me.lblUserName.Location = New System.Drawing.Point(8, 75)
            Me.lblUserName.Name = "lblUserName"
            Me.lblUserName.TabIndex = 4
            Me.lblUserName.Text = "User Name:"
            '
            'txtUserName
            '
            Me.txtUserName.Location = New System.Drawing.Point(86, 72)
            Me.txtUserName.Name = "txtUserName"
            Me.txtUserName.Size = New System.Drawing.Size(200, 20)
            Me.txtUserName.TabIndex = 5
            '
            'lblPassword
            '
            Me.lblPassword.AutoSize = True
            Me.lblPassword.Location = New System.Drawing.Point(8, 101)
            Me.lblPassword.Name = "lblPassword"
            Me.lblPassword.TabIndex = 6
            Me.lblPassword.Text = "Password:"
            '
            'txtPassword
            '
            Me.txtPassword.Location = New System.Drawing.Point(86, 98)
            Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
            Me.txtPassword.Name = "txtPassword"
            Me.txtPassword.Size = New System.Drawing.Size(200, 20)
            Me.txtPassword.TabIndex = 7
            '
            'grpServer
            '
            Me.grpServer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.grpServer.Controls.Add(Me.lblServer)
            Me.grpServer.Controls.Add(Me.txtServer)
            Me.grpServer.Controls.Add(Me.cmdBrowseServers)
            Me.grpServer.Controls.Add(Me.chkWindowsAuth)
            Me.grpServer.Controls.Add(Me.lblUserName)
            Me.grpServer.Controls.Add(Me.txtUserName)
            Me.grpServer.Controls.Add(Me.lblPassword)
            Me.grpServer.Controls.Add(Me.txtPassword)
            Me.grpServer.Location = New System.Drawing.Point(12, 40)
            Me.grpServer.Name = "grpServer"
            Me.grpServer.Size = New System.Drawing.Size(456, 132)
            Me.grpServer.TabIndex = 2
            Me.grpServer.TabStop = False
            Me.grpServer.Text = "Server"
            '
            'prgDeploy
            '
            Me.prgDeploy.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.prgDeploy.Location = New System.Drawing.Point(12, 180)
            Me.prgDeploy.Name = "prgDeploy"
            Me.prgDeploy.Size = New System.Drawing.Size(456, 18)
            Me.prgDeploy.TabIndex = 3
            '
            'lstMessages
            '
            Me.lstMessages.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.lstMessages.HorizontalScrollbar = True
            Me.lstMessages.IntegralHeight = False
            Me.lstMessages.Location = New System.Drawing.Point(12, 206)
            Me.lstMessages.Name = "lstMessages"
            Me.lstMessages.Size = New System.Drawing.Size(456, 170)
            Me.lstMessages.TabIndex = 4
            '
            'cmdDeploy
            '
            Me.cmdDeploy.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.cmdDeploy.Location = New System.Drawing.Point(312, 386)
            Me.cmdDeploy.Name = "cmdDeploy"
            Me.cmdDeploy.Size = New System.Drawing.Size(75, 23)
            Me.cmdDeploy.TabIndex = 5
            Me.cmdDeploy.Text = "&Deploy"
            Me.cmdDeploy.UseVisualStyleBackColor = True
            '
            'cmdClose
            '
            Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.cmdClose.Location = New System.Drawing.Point(393, 386)
            Me.cmdClose.Name = "cmdClose"
            Me.cmdClose.Size = New System.Drawing.Size(75, 23)
            Me.cmdClose.TabIndex = 6
            Me.cmdClose.Text = "&Close"
            Me.cmdClose.UseVisualStyleBackColor = True
            '
            'MDDeployMain
            '
            Me.AcceptButton = Me.cmdDeploy
            Me.ClientSize = New System.Drawing.Size(480, 421)
            Me.Controls.Add(Me.cmdClose)
            Me.Controls.Add(Me.cmdDeploy)
            Me.Controls.Add(Me.lstMessages)
            Me.Controls.Add(Me.prgDeploy)
            Me.Controls.Add(Me.grpServer)
            Me.Controls.Add(Me.txtPackage)
            Me.Controls.Add(Me.lblPackage)
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.MinimumSize = New System.Drawing.Size(496, 400)
            Me.Name = "MDDeployMain"
            Me.ShowInTaskbar = False
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
            Me.Text = "Deploy to Server"
            Me.grpServer.ResumeLayout(False)
            Me.grpServer.PerformLayout()
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub
        Friend WithEvents lblPackage As System.Windows.Forms.Label
        Friend WithEvents txtPackage As System.Windows.Forms.TextBox
        Friend WithEvents lblServer As System.Windows.Forms.Label
        Friend WithEvents txtServer As System.Windows.Forms.TextBox
        Friend WithEvents cmdBrowseServers As System.Windows.Forms.Button
        Friend WithEvents chkWindowsAuth As System.Windows.Forms.CheckBox
        Friend WithEvents lblUserName As System.Windows.Forms.Label
        Friend WithEvents txtUserName As System.Windows.Forms.TextBox
        Friend WithEvents lblPassword As System.Windows.Forms.Label
        Friend WithEvents txtPassword As System.Windows.Forms.TextBox
        Friend WithEvents grpServer As System.Windows.Forms.GroupBox
        Friend WithEvents prgDeploy As System.Windows.Forms.ProgressBar
        Friend WithEvents lstMessages As System.Windows.Forms.ListBox
        Friend WithEvents cmdDeploy As System.Windows.Forms.Button
        Friend WithEvents cmdClose As System.Windows.Forms.Button

    End Class

End Namespace
