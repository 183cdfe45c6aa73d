Imports VelmeNex.ZennoRia.UI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProfileOpen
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ProfileOpen))
        Me.grdHeader = New VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader(Me.components)
        Me.imgList = New System.Windows.Forms.ImageList(Me.components)
        Me.GroupBox1 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedGroupBox()
        Me.tvProfiles = New System.Windows.Forms.TreeView()
        Me.txtDesc = New VelmeNex.ZennoRia.UI.Windows.Forms.Textbox()
        Me.cmdOpen = New VelmeNex.ZennoRia.UI.Windows.Forms.Button()
        Me.cmdCancel = New VelmeNex.ZennoRia.UI.Windows.Forms.Button()
        Me.cmdNew = New VelmeNex.ZennoRia.UI.Windows.Forms.Button()
        Me.cmdEdit = New VelmeNex.ZennoRia.UI.Windows.Forms.Button()
        Me.cmdDelete = New VelmeNex.ZennoRia.UI.Windows.Forms.Button()
        Me.DbeProfile = New VelmeNex.ZennoRia.Business.DBEProfileBO(Me.components)
        Me.ThemedPanel1 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel()
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.ThemedPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'grdHeader
        '
        Me.grdHeader.DetailText = "Select a profile to open below."
        Me.grdHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.grdHeader.HeaderImage = CType(resources.GetObject("grdHeader.HeaderImage"), System.Drawing.Image)
        Me.grdHeader.Location = New System.Drawing.Point(0, 0)
        Me.grdHeader.Name = "grdHeader"
        Me.grdHeader.ParentContainer = Me
        Me.grdHeader.PropertyToLocalize = "Title"
        Me.grdHeader.Size = New System.Drawing.Size(517, 60)
        Me.grdHeader.TabIndex = 0
        Me.grdHeader.TabStop = False
        Me.grdHeader.Title = "Open Profile"
        Me.grdHeader.UseAlternateThemeColors = True
        '
        'imgList
        '
        Me.imgList.ImageStream = CType(resources.GetObject("imgList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgList.TransparentColor = System.Drawing.Color.Transparent
        Me.imgList.Images.SetKeyName(0, "component.png")
        Me.imgList.Images.SetKeyName(1, "folder.png")
        Me.imgList.Images.SetKeyName(2, "folder_closed.png")
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.tvProfiles)
        Me.GroupBox1.Controls.Add(Me.txtDesc)
        Me.GroupBox1.FillBody = False
        Me.GroupBox1.Location = New System.Drawing.Point(12, 66)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.ParentContainer = Me
        Me.GroupBox1.Size = New System.Drawing.Size(383, 379)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.ThemeSupport = Global.VelmeNex.ZennoRia.UI.Windows.Forms.ApplicationThemeSupport.ThemeBackgroundOnly
        Me.GroupBox1.Title = "Database Profiles"
        Me.GroupBox1.TitleStyle = VelmeNex.ZennoRia.UI.ThemedGroupBoxTitleType.NoTitle
        Me.GroupBox1.TransparentBackground = False
        '
        'tvProfiles
        '
        Me.tvProfiles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvProfiles.HideSelection = False
        Me.tvProfiles.ImageIndex = 2
        Me.tvProfiles.ImageList = Me.imgList
        Me.tvProfiles.Location = New System.Drawing.Point(2, 16)
        Me.tvProfiles.Name = "tvProfiles"
        Me.tvProfiles.SelectedImageIndex = 1
        Me.tvProfiles.Size = New System.Drawing.Size(379, 295)
        Me.tvProfiles.TabIndex = 2
        '
        'txtDesc
        '
        Me.txtDesc.BindingEditable = True
        Me.txtDesc.BusinessObjectEvaluated = True
        Me.txtDesc.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtDesc.Location = New System.Drawing.Point(2, 311)
        Me.txtDesc.Multiline = True
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.ReadOnly = True
        Me.txtDesc.Size = New System.Drawing.Size(379, 66)
        Me.txtDesc.TabIndex = 1
        '
        'cmdOpen
        '
        Me.cmdOpen.Location = New System.Drawing.Point(410, 66)
        Me.cmdOpen.Name = "cmdOpen"
        Me.cmdOpen.ParentContainer = Me
        Me.cmdOpen.Size = New System.Drawing.Size(95, 23)
        Me.cmdOpen.TabIndex = 2
        Me.cmdOpen.Text = "&Open"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(410, 417)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.ParentContainer = Me
        Me.cmdCancel.Size = New System.Drawing.Size(95, 23)
        Me.cmdCancel.TabIndex = 6
        Me.cmdCancel.Text = "&Cancel"
        '
        'cmdNew
        '
        Me.cmdNew.Location = New System.Drawing.Point(410, 95)
        Me.cmdNew.Name = "cmdNew"
        Me.cmdNew.ParentContainer = Me
        Me.cmdNew.Size = New System.Drawing.Size(95, 23)
        Me.cmdNew.TabIndex = 3
        Me.cmdNew.Text = "&New..."
        '
        'cmdEdit
        '
        Me.cmdEdit.Location = New System.Drawing.Point(410, 153)
        Me.cmdEdit.Name = "cmdEdit"
        Me.cmdEdit.ParentContainer = Me
        Me.cmdEdit.Size = New System.Drawing.Size(95, 23)
        Me.cmdEdit.TabIndex = 5
        Me.cmdEdit.Text = "&Properties..."
        '
        'cmdDelete
        '
        Me.cmdDelete.Location = New System.Drawing.Point(410, 124)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.ParentContainer = Me
        Me.cmdDelete.Size = New System.Drawing.Size(95, 23)
        Me.cmdDelete.TabIndex = 4
        Me.cmdDelete.Text = "&Delete"
        '
        'DbeProfile
        '
        Me.DbeProfile.ParentContainer = Me
        Me.DbeProfile.SynchronizingObject = Me
        Me.DbeProfile.UpdateConcurrencyType = ZennoRia.Data.ConcurrencyTypeOptions.None
        '
        'ThemedPanel1
        '
        Me.ThemedPanel1.Controls.Add(Me.cmdDelete)
        Me.ThemedPanel1.Controls.Add(Me.cmdOpen)
        Me.ThemedPanel1.Controls.Add(Me.cmdEdit)
        Me.ThemedPanel1.Controls.Add(Me.cmdCancel)
        Me.ThemedPanel1.Controls.Add(Me.cmdNew)
        Me.ThemedPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ThemedPanel1.Location = New System.Drawing.Point(0, 0)
        Me.ThemedPanel1.Name = "ThemedPanel1"
        Me.ThemedPanel1.RenderAsSolidBackground = True
        Me.ThemedPanel1.Size = New System.Drawing.Size(517, 460)
        Me.ThemedPanel1.TabIndex = 7
        '
        'ProfileOpen
        '
        Me.AutoDeleteMessage = "Are you sure you wish to delete the selected data profile?"
        Me.AutoDeleteTitle = "Delete Data Profile?"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(517, 460)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.grdHeader)
        Me.Controls.Add(Me.ThemedPanel1)
        Me.Name = "ProfileOpen"
        Me.PrimaryBusinessObject = Me.DbeProfile
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = ChrW(160)
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ThemedPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grdHeader As UI.Windows.Forms.GradientFormHeader
    Friend WithEvents GroupBox1 As UI.Windows.Forms.ThemedGroupBox
    Friend WithEvents cmdOpen As UI.Windows.Forms.Button
    Friend WithEvents cmdCancel As UI.Windows.Forms.Button
    Friend WithEvents cmdNew As UI.Windows.Forms.Button
    Friend WithEvents cmdEdit As UI.Windows.Forms.Button
    Friend WithEvents cmdDelete As UI.Windows.Forms.Button
    Friend WithEvents imgList As System.Windows.Forms.ImageList
    Friend WithEvents txtDesc As UI.Windows.Forms.Textbox
    Friend WithEvents DbeProfile As Business.DBEProfileBO
    Friend WithEvents tvProfiles As System.Windows.Forms.TreeView
    Friend WithEvents ThemedPanel1 As UI.Windows.Forms.ThemedPanel
End Class
