<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DatabaseMain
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
        Me.components = New System.ComponentModel.Container()
        Dim ThemedLinkMenuItem1 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedLinkMenuItem = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedLinkMenuItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DatabaseMain))
        Dim ThemedLinkMenuItem2 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedLinkMenuItem = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedLinkMenuItem()
        Dim ThemedLinkMenuItem3 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedLinkMenuItem = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedLinkMenuItem()
        Dim ThemedLinkMenuItem4 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedLinkMenuItem = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedLinkMenuItem()
        Dim ThemedLinkMenuItem5 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedLinkMenuItem = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedLinkMenuItem()
        Dim ThemedLinkMenuItem6 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedLinkMenuItem = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedLinkMenuItem()
        Me.tmShowOpenDialog = New System.Windows.Forms.Timer(Me.components)
        Me.DefaultApplicationTheme1 = New VelmeNex.ZennoRia.UI.Windows.Forms.DefaultApplicationTheme(Me.components)
        Me.ssMain = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedStatusStrip()
        Me.ThemedPanel1 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.tcActions = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedContainer()
        Me.tlmActions = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedLinkMenu()
        Me.tcProfiles = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedContainer()
        Me.tlmOpenProfiles = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedLinkMenu()
        Me.cmsSetup = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedContextMenuStrip(Me.components)
        Me.mi_Setup_DatabaseConnection = New System.Windows.Forms.ToolStripMenuItem()
        Me.mi_Setup_About = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsProfileOptions = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedContextMenuStrip(Me.components)
        Me.mi_Profile_ImportDatabase = New System.Windows.Forms.ToolStripMenuItem()
        Me.mi_Profile_ImportSecurityTables = New System.Windows.Forms.ToolStripMenuItem()
        Me.mi_Profile_ImportMessaging = New System.Windows.Forms.ToolStripMenuItem()
        Me.MainHeader = New MainHeaderControl()
        Me.ThemedPanel1.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        CType(Me.tcActions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcActions.SuspendLayout()
        CType(Me.tcProfiles, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcProfiles.SuspendLayout()
        Me.cmsSetup.SuspendLayout()
        Me.cmsProfileOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'tmShowOpenDialog
        '
        Me.tmShowOpenDialog.Interval = 250
        '
        'DefaultApplicationTheme1
        '
        Me.DefaultApplicationTheme1.SynchronizingObject = Me
        Me.DefaultApplicationTheme1.Theme = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeName.Office2007
        '
        'ssMain
        '
        Me.ssMain.Location = New System.Drawing.Point(0, 678)
        Me.ssMain.Name = "ssMain"
        Me.ssMain.Size = New System.Drawing.Size(937, 22)
        Me.ssMain.TabIndex = 3
        Me.ssMain.Text = "ThemedStatusStrip1"
        '
        'ThemedPanel1
        '
        Me.ThemedPanel1.Controls.Add(Me.FlowLayoutPanel1)
        Me.ThemedPanel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.ThemedPanel1.Location = New System.Drawing.Point(0, 68)
        Me.ThemedPanel1.Name = "ThemedPanel1"
        Me.ThemedPanel1.RenderAsSolidBackground = True
        Me.ThemedPanel1.Size = New System.Drawing.Size(197, 610)
        Me.ThemedPanel1.TabIndex = 4
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.FlowLayoutPanel1.Controls.Add(Me.tcActions)
        Me.FlowLayoutPanel1.Controls.Add(Me.tcProfiles)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(197, 610)
        Me.FlowLayoutPanel1.TabIndex = 5
        '
        'tcActions
        '
        Me.tcActions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tcActions.CloseButtonStyle = VelmeNex.ZennoRia.UI.CloseButtonType.None
        Me.tcActions.Controls.Add(Me.tlmActions)
        Me.tcActions.Location = New System.Drawing.Point(3, 3)
        Me.tcActions.Name = "tcActions"
        Me.tcActions.ParentContainer = Me
        Me.tcActions.Size = New System.Drawing.Size(190, 226)
        Me.tcActions.TabIndex = 5
        Me.tcActions.Title = "Actions"
        '
        'tlmActions
        '
        Me.tlmActions.BorderColor = System.Drawing.Color.White
        Me.tlmActions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlmActions.GradientBegin = System.Drawing.Color.White
        Me.tlmActions.GradientEnd = System.Drawing.Color.White
        ThemedLinkMenuItem1.ItemImage = CType(resources.GetObject("ThemedLinkMenuItem1.ItemImage"), System.Drawing.Image)
        ThemedLinkMenuItem1.Key = "NewProfile"
        ThemedLinkMenuItem1.Title = "New Profile"
        ThemedLinkMenuItem2.ItemImage = CType(resources.GetObject("ThemedLinkMenuItem2.ItemImage"), System.Drawing.Image)
        ThemedLinkMenuItem2.Key = "OpenProfile"
        ThemedLinkMenuItem2.Title = "Open Profile"
        ThemedLinkMenuItem3.ItemType = VelmeNex.ZennoRia.UI.Windows.Forms.LinkMenuItemType.Separator
        ThemedLinkMenuItem3.Key = "Profile_Sep"
        ThemedLinkMenuItem3.Title = ""
        ThemedLinkMenuItem3.Visible = False
        ThemedLinkMenuItem4.ItemImage = CType(resources.GetObject("ThemedLinkMenuItem4.ItemImage"), System.Drawing.Image)
        ThemedLinkMenuItem4.Key = "ProfileOptions"
        ThemedLinkMenuItem4.RightGlyph = VelmeNex.ZennoRia.UI.Windows.Forms.ThemedLinkMenuGlyph.RightArrow
        ThemedLinkMenuItem4.Title = "Import..."
        ThemedLinkMenuItem4.Visible = False
        ThemedLinkMenuItem5.ItemType = VelmeNex.ZennoRia.UI.Windows.Forms.LinkMenuItemType.Separator
        ThemedLinkMenuItem5.Key = "Options_Sep"
        ThemedLinkMenuItem5.Title = ""
        ThemedLinkMenuItem6.ItemImage = CType(resources.GetObject("ThemedLinkMenuItem6.ItemImage"), System.Drawing.Image)
        ThemedLinkMenuItem6.Key = "Setup"
        ThemedLinkMenuItem6.RightGlyph = VelmeNex.ZennoRia.UI.Windows.Forms.ThemedLinkMenuGlyph.RightArrow
        ThemedLinkMenuItem6.Title = "Setup"
        Me.tlmActions.ItemCollection.AddRange(New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedLinkMenuItem() {ThemedLinkMenuItem1, ThemedLinkMenuItem2, ThemedLinkMenuItem3, ThemedLinkMenuItem4, ThemedLinkMenuItem5, ThemedLinkMenuItem6})
        Me.tlmActions.ItemHeight = 20
        Me.tlmActions.ItemTextDownColor = System.Drawing.Color.Purple
        Me.tlmActions.ItemTextHoverColor = System.Drawing.Color.Blue
        Me.tlmActions.ItemTextNormalColor = System.Drawing.Color.Blue
        Me.tlmActions.LinkedPanelManager = Nothing
        Me.tlmActions.LinkItemBehavior = VelmeNex.ZennoRia.UI.Windows.Forms.LinkMenuItemBehavior.Default
        Me.tlmActions.Location = New System.Drawing.Point(2, 27)
        Me.tlmActions.Name = "tlmActions"
        Me.tlmActions.NoItemsText = "No actions available..."
        Me.tlmActions.ShowNoItemsText = True
        Me.tlmActions.Size = New System.Drawing.Size(186, 197)
        Me.tlmActions.SubItemBackgroundGradientEnd = System.Drawing.SystemColors.GradientInactiveCaption
        Me.tlmActions.TabIndex = 2
        Me.tlmActions.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.None
        '
        'tcProfiles
        '
        Me.tcProfiles.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tcProfiles.CloseButtonStyle = VelmeNex.ZennoRia.UI.CloseButtonType.None
        Me.tcProfiles.Controls.Add(Me.tlmOpenProfiles)
        Me.tcProfiles.Location = New System.Drawing.Point(3, 235)
        Me.tcProfiles.Name = "tcProfiles"
        Me.tcProfiles.ParentContainer = Me
        Me.tcProfiles.Size = New System.Drawing.Size(190, 158)
        Me.tcProfiles.TabIndex = 6
        Me.tcProfiles.Title = "Open Windows"
        '
        'tlmOpenProfiles
        '
        Me.tlmOpenProfiles.BorderColor = System.Drawing.Color.White
        Me.tlmOpenProfiles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlmOpenProfiles.GradientBegin = System.Drawing.Color.White
        Me.tlmOpenProfiles.GradientEnd = System.Drawing.Color.White
        Me.tlmOpenProfiles.ItemHeight = 20
        Me.tlmOpenProfiles.ItemTextDownColor = System.Drawing.Color.Purple
        Me.tlmOpenProfiles.ItemTextHoverColor = System.Drawing.Color.Blue
        Me.tlmOpenProfiles.ItemTextNormalColor = System.Drawing.Color.Blue
        Me.tlmOpenProfiles.LinkedPanelManager = Nothing
        Me.tlmOpenProfiles.LinkItemBehavior = VelmeNex.ZennoRia.UI.Windows.Forms.LinkMenuItemBehavior.Default
        Me.tlmOpenProfiles.Location = New System.Drawing.Point(2, 27)
        Me.tlmOpenProfiles.Name = "tlmOpenProfiles"
        Me.tlmOpenProfiles.NoItemsText = "No windows open..."
        Me.tlmOpenProfiles.ShowNoItemsText = True
        Me.tlmOpenProfiles.Size = New System.Drawing.Size(186, 129)
        Me.tlmOpenProfiles.SubItemBackgroundGradientEnd = System.Drawing.SystemColors.GradientInactiveCaption
        Me.tlmOpenProfiles.TabIndex = 2
        Me.tlmOpenProfiles.ThemeSupport = VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.None
        '
        'cmsSetup
        '
        Me.cmsSetup.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mi_Setup_DatabaseConnection, Me.mi_Setup_About})
        Me.cmsSetup.Name = "cmsSetup"
        Me.cmsSetup.Size = New System.Drawing.Size(188, 48)
        '
        'mi_Setup_DatabaseConnection
        '
        Me.mi_Setup_DatabaseConnection.Image = CType(resources.GetObject("mi_Setup_DatabaseConnection.Image"), System.Drawing.Image)
        Me.mi_Setup_DatabaseConnection.Name = "mi_Setup_DatabaseConnection"
        Me.mi_Setup_DatabaseConnection.Size = New System.Drawing.Size(187, 22)
        Me.mi_Setup_DatabaseConnection.Text = "Database Connection"
        '
        'mi_Setup_About
        '
        Me.mi_Setup_About.Image = CType(resources.GetObject("mi_Setup_About.Image"), System.Drawing.Image)
        Me.mi_Setup_About.Name = "mi_Setup_About"
        Me.mi_Setup_About.Size = New System.Drawing.Size(187, 22)
        Me.mi_Setup_About.Text = "About"
        '
        'cmsProfileOptions
        '
        Me.cmsProfileOptions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mi_Profile_ImportDatabase, Me.mi_Profile_ImportSecurityTables, Me.mi_Profile_ImportMessaging})
        Me.cmsProfileOptions.Name = "cmsSetup"
        Me.cmsProfileOptions.Size = New System.Drawing.Size(179, 70)
        '
        'mi_Profile_ImportDatabase
        '
        Me.mi_Profile_ImportDatabase.Image = CType(resources.GetObject("mi_Profile_ImportDatabase.Image"), System.Drawing.Image)
        Me.mi_Profile_ImportDatabase.Name = "mi_Profile_ImportDatabase"
        Me.mi_Profile_ImportDatabase.Size = New System.Drawing.Size(178, 22)
        Me.mi_Profile_ImportDatabase.Text = "Database Structures"
        '
        'mi_Profile_ImportSecurityTables
        '
        Me.mi_Profile_ImportSecurityTables.Image = CType(resources.GetObject("mi_Profile_ImportSecurityTables.Image"), System.Drawing.Image)
        Me.mi_Profile_ImportSecurityTables.Name = "mi_Profile_ImportSecurityTables"
        Me.mi_Profile_ImportSecurityTables.Size = New System.Drawing.Size(178, 22)
        Me.mi_Profile_ImportSecurityTables.Text = "Security Tables"
        '
        'mi_Profile_ImportMessaging
        '
        Me.mi_Profile_ImportMessaging.Image = CType(resources.GetObject("mi_Profile_ImportMessaging.Image"), System.Drawing.Image)
        Me.mi_Profile_ImportMessaging.Name = "mi_Profile_ImportMessaging"
        Me.mi_Profile_ImportMessaging.Size = New System.Drawing.Size(178, 22)
        Me.mi_Profile_ImportMessaging.Text = "Messaging Tables"
        '
        'MainHeader
        '
        Me.MainHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.MainHeader.Location = New System.Drawing.Point(0, 0)
        Me.MainHeader.Name = "MainHeader"
        Me.MainHeader.Size = New System.Drawing.Size(937, 68)
        Me.MainHeader.TabIndex = 6
        '
        'DatabaseMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(937, 700)
        Me.Controls.Add(Me.ThemedPanel1)
        Me.Controls.Add(Me.ssMain)
        Me.Controls.Add(Me.MainHeader)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(800, 600)
        Me.Name = "DatabaseMain"
        Me.RegistryRepositoryKey = "HKEY_LOCAL_MACHINE\SOFTWARE\VelmeNex\MetaData"
        Me.ShowInTaskbar = True
        Me.Text = "Database Deployment Toolkit"
        Me.ThemedPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        CType(Me.tcActions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcActions.ResumeLayout(False)
        CType(Me.tcProfiles, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcProfiles.ResumeLayout(False)
        Me.cmsSetup.ResumeLayout(False)
        Me.cmsProfileOptions.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tmShowOpenDialog As System.Windows.Forms.Timer
    Friend WithEvents DefaultApplicationTheme1 As VelmeNex.ZennoRia.UI.Windows.Forms.DefaultApplicationTheme
    Friend WithEvents ssMain As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedStatusStrip
    Friend WithEvents ThemedPanel1 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel
    Friend WithEvents tcActions As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedContainer
    Friend WithEvents tlmActions As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedLinkMenu
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents tcProfiles As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedContainer
    Friend WithEvents tlmOpenProfiles As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedLinkMenu
    Friend WithEvents MainHeader As MainHeaderControl
    Friend WithEvents cmsSetup As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedContextMenuStrip
    Friend WithEvents mi_Setup_DatabaseConnection As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mi_Setup_About As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsProfileOptions As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedContextMenuStrip
    Friend WithEvents mi_Profile_ImportDatabase As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mi_Profile_ImportSecurityTables As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mi_Profile_ImportMessaging As System.Windows.Forms.ToolStripMenuItem
End Class
