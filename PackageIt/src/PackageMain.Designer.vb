<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PackageMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PackageMain))
        Me.mnuMain = New System.Windows.Forms.MenuStrip
        Me.imgRightClick = New System.Windows.Forms.ImageList(Me.components)
        Me.mhFile = New System.Windows.Forms.ToolStripMenuItem
        Me.msi_new = New System.Windows.Forms.ToolStripMenuItem
        Me.msi_Open = New System.Windows.Forms.ToolStripMenuItem
        Me.msi_Properties = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.msi_Exit = New System.Windows.Forms.ToolStripMenuItem
        Me.mhHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.tsMain = New System.Windows.Forms.ToolStrip
        Me.imgToolbar = New System.Windows.Forms.ImageList(Me.components)
        Me.cmdNewPackage = New System.Windows.Forms.ToolStripButton
        Me.cmdOpenPackage = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.cmdAddItem = New System.Windows.Forms.ToolStripButton
        Me.cmdDelete = New System.Windows.Forms.ToolStripButton
        Me.cmdExtract = New System.Windows.Forms.ToolStripButton
        Me.StatusMain = New System.Windows.Forms.StatusStrip
        Me.imgStatusBar = New System.Windows.Forms.ImageList(Me.components)
        Me.ssStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.ssTotalFiles = New System.Windows.Forms.ToolStripStatusLabel
        Me.ssTotalSize = New System.Windows.Forms.ToolStripStatusLabel
        Me.ssCompressedSize = New System.Windows.Forms.ToolStripStatusLabel
        Me.ssEncryptIcon = New System.Windows.Forms.ToolStripStatusLabel
        Me.prgLoad = New System.Windows.Forms.ToolStripProgressBar
        Me.lvDetails = New System.Windows.Forms.ListView
        Me.colFileName = New System.Windows.Forms.ColumnHeader
        Me.colType = New System.Windows.Forms.ColumnHeader
        Me.colSize = New System.Windows.Forms.ColumnHeader
        Me.colRatio = New System.Windows.Forms.ColumnHeader
        Me.colPacked = New System.Windows.Forms.ColumnHeader
        Me.colPath = New System.Windows.Forms.ColumnHeader
        Me.mnuRightClick = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmi_Extract = New System.Windows.Forms.ToolStripMenuItem
        Me.cmi_Delete = New System.Windows.Forms.ToolStripMenuItem
        Me.imgList = New System.Windows.Forms.ImageList(Me.components)
        Me.OpenPackageFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.SelectFilesDialog = New System.Windows.Forms.OpenFileDialog
        Me.tsContainer = New System.Windows.Forms.ToolStripContainer
        Me.mnuMain.SuspendLayout()
        Me.tsMain.SuspendLayout()
        Me.StatusMain.SuspendLayout()
        Me.mnuRightClick.SuspendLayout()
        Me.tsContainer.ContentPanel.SuspendLayout()
        Me.tsContainer.TopToolStripPanel.SuspendLayout()
        Me.tsContainer.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuMain
        '
        Me.mnuMain.Dock = System.Windows.Forms.DockStyle.None
        Me.mnuMain.ImageList = Me.imgRightClick
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mhFile, Me.mhHelp})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(676, 24)
        Me.mnuMain.TabIndex = 0
        Me.mnuMain.Text = "MenuStrip1"
        '
        'imgRightClick
        '
        Me.imgRightClick.ImageStream = CType(resources.GetObject("imgRightClick.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgRightClick.Images.SetKeyName(0, "document_delete.ico")
        Me.imgRightClick.Images.SetKeyName(1, "folder_out.ico")
        Me.imgRightClick.Images.SetKeyName(2, "package_view.ico")
        Me.imgRightClick.Images.SetKeyName(3, "package_new.ico")
        Me.imgRightClick.Images.SetKeyName(4, "preferences.ico")
        '
        'mhFile
        '
        Me.mhFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.msi_new, Me.msi_Open, Me.msi_Properties, Me.ToolStripSeparator2, Me.msi_Exit})
        Me.mhFile.Name = "mhFile"
        Me.mhFile.Text = "&File"
        '
        'msi_new
        '
        Me.msi_new.Name = "msi_new"
        Me.msi_new.Text = "New Package..."
        '
        'msi_Open
        '
        Me.msi_Open.Name = "msi_Open"
        Me.msi_Open.Text = "Open Package..."
        '
        'msi_Properties
        '
        Me.msi_Properties.Name = "msi_Properties"
        Me.msi_Properties.Text = "Package &Properties..."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        '
        'msi_Exit
        '
        Me.msi_Exit.Name = "msi_Exit"
        Me.msi_Exit.Text = "E&xit"
        '
        'mhHelp
        '
        Me.mhHelp.Name = "mhHelp"
        Me.mhHelp.Text = "&Help"
        '
        'tsMain
        '
        Me.tsMain.Dock = System.Windows.Forms.DockStyle.None
        Me.tsMain.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsMain.ImageList = Me.imgToolbar
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmdNewPackage, Me.cmdOpenPackage, Me.ToolStripSeparator1, Me.cmdAddItem, Me.cmdDelete, Me.cmdExtract})
        Me.tsMain.Location = New System.Drawing.Point(0, 24)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.Size = New System.Drawing.Size(676, 25)
        Me.tsMain.Stretch = True
        Me.tsMain.TabIndex = 1
        '
        'imgToolbar
        '
        Me.imgToolbar.ImageStream = CType(resources.GetObject("imgToolbar.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgToolbar.Images.SetKeyName(0, "document_into.ico")
        Me.imgToolbar.Images.SetKeyName(1, "folder_out.ico")
        Me.imgToolbar.Images.SetKeyName(2, "package_view.ico")
        Me.imgToolbar.Images.SetKeyName(3, "package_new.ico")
        Me.imgToolbar.Images.SetKeyName(4, "document_delete.ico")
        '
        'cmdNewPackage
        '
        Me.cmdNewPackage.ImageKey = "package_new.ico"
        Me.cmdNewPackage.Name = "cmdNewPackage"
        Me.cmdNewPackage.Text = "New"
        Me.cmdNewPackage.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdNewPackage.ToolTipText = "Create a new package file"
        '
        'cmdOpenPackage
        '
        Me.cmdOpenPackage.ImageKey = "package_view.ico"
        Me.cmdOpenPackage.Name = "cmdOpenPackage"
        Me.cmdOpenPackage.Text = "Open"
        Me.cmdOpenPackage.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdOpenPackage.ToolTipText = "Open an existing package file"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'cmdAddItem
        '
        Me.cmdAddItem.Enabled = False
        Me.cmdAddItem.ImageKey = "document_into.ico"
        Me.cmdAddItem.Name = "cmdAddItem"
        Me.cmdAddItem.Text = "Add"
        Me.cmdAddItem.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdAddItem.ToolTipText = "Add files to current package"
        '
        'cmdDelete
        '
        Me.cmdDelete.Enabled = False
        Me.cmdDelete.ImageKey = "document_delete.ico"
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Text = "Delete"
        Me.cmdDelete.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdDelete.ToolTipText = "Delete files from the package"
        '
        'cmdExtract
        '
        Me.cmdExtract.Enabled = False
        Me.cmdExtract.ImageKey = "folder_out.ico"
        Me.cmdExtract.Name = "cmdExtract"
        Me.cmdExtract.Text = "Extract"
        Me.cmdExtract.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdExtract.ToolTipText = "Extract files from package"
        '
        'StatusMain
        '
        Me.StatusMain.ImageList = Me.imgStatusBar
        Me.StatusMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ssStatus, Me.ssTotalFiles, Me.ssTotalSize, Me.ssCompressedSize, Me.ssEncryptIcon, Me.prgLoad})
        Me.StatusMain.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Table
        Me.StatusMain.Location = New System.Drawing.Point(0, 0)
        Me.StatusMain.Name = "StatusMain"
        Me.StatusMain.Padding = New System.Windows.Forms.Padding(0, 0, 12, 0)
        Me.StatusMain.Size = New System.Drawing.Size(676, 23)
        Me.StatusMain.TabIndex = 0
        '
        'imgStatusBar
        '
        Me.imgStatusBar.ImageStream = CType(resources.GetObject("imgStatusBar.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgStatusBar.Images.SetKeyName(0, "lock_open.ico")
        Me.imgStatusBar.Images.SetKeyName(1, "lock.ico")
        '
        'ssStatus
        '
        Me.ssStatus.BorderStyle = System.Windows.Forms.Border3DStyle.Adjust
        Me.ssStatus.Name = "ssStatus"
        Me.ssStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ssTotalFiles
        '
        Me.ssTotalFiles.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.ssTotalFiles.Name = "ssTotalFiles"
        Me.ssTotalFiles.Text = ChrW(160) & "Files: 0"
        Me.ssTotalFiles.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ssTotalFiles.Visible = False
        '
        'ssTotalSize
        '
        Me.ssTotalSize.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.ssTotalSize.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ssTotalSize.Name = "ssTotalSize"
        Me.ssTotalSize.Text = ChrW(160) & "Size: 0 bytes"
        Me.ssTotalSize.Visible = False
        '
        'ssCompressedSize
        '
        Me.ssCompressedSize.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.ssCompressedSize.Name = "ssCompressedSize"
        Me.ssCompressedSize.Text = ChrW(160) & "Compressed: 0 bytes"
        Me.ssCompressedSize.Visible = False
        '
        'ssEncryptIcon
        '
        Me.ssEncryptIcon.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ssEncryptIcon.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.ssEncryptIcon.ImageKey = "lock.ico"
        Me.ssEncryptIcon.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ssEncryptIcon.IsLink = True
        Me.ssEncryptIcon.Name = "ssEncryptIcon"
        '
        'prgLoad
        '
        Me.prgLoad.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.prgLoad.AutoSize = False
        Me.prgLoad.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.ImageAndText
        Me.prgLoad.Name = "prgLoad"
        Me.prgLoad.Size = New System.Drawing.Size(100, 23)
        Me.prgLoad.ToolTipText = "Load Progress"
        Me.prgLoad.Visible = False
        '
        'lvDetails
        '
        Me.lvDetails.AllowDrop = True
        Me.lvDetails.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colFileName, Me.colType, Me.colSize, Me.colRatio, Me.colPacked, Me.colPath})
        Me.lvDetails.ContextMenuStrip = Me.mnuRightClick
        Me.lvDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvDetails.FullRowSelect = True
        Me.lvDetails.HideSelection = False
        Me.lvDetails.Location = New System.Drawing.Point(0, 0)
        Me.lvDetails.Name = "lvDetails"
        Me.lvDetails.Size = New System.Drawing.Size(676, 423)
        Me.lvDetails.SmallImageList = Me.imgList
        Me.lvDetails.TabIndex = 4
        Me.lvDetails.View = System.Windows.Forms.View.Details
        '
        'colFileName
        '
        Me.colFileName.Text = "File Name"
        Me.colFileName.Width = 150
        '
        'colType
        '
        Me.colType.Text = "Type"
        Me.colType.Width = 90
        '
        'colSize
        '
        Me.colSize.Text = "Size"
        Me.colSize.Width = 100
        '
        'colRatio
        '
        Me.colRatio.Text = "Ratio"
        '
        'colPacked
        '
        Me.colPacked.Text = "Packed"
        Me.colPacked.Width = 100
        '
        'colPath
        '
        Me.colPath.Text = "Path"
        Me.colPath.Width = 150
        '
        'mnuRightClick
        '
        Me.mnuRightClick.AllowDrop = True
        Me.mnuRightClick.Enabled = True
        Me.mnuRightClick.GripMargin = New System.Windows.Forms.Padding(2)
        Me.mnuRightClick.ImageList = Me.imgRightClick
        Me.mnuRightClick.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmi_Extract, Me.cmi_Delete})
        Me.mnuRightClick.Location = New System.Drawing.Point(23, 61)
        Me.mnuRightClick.Name = "mnuRightClick"
        Me.mnuRightClick.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.mnuRightClick.Size = New System.Drawing.Size(118, 48)
        '
        'cmi_Extract
        '
        Me.cmi_Extract.ImageKey = "folder_out.ico"
        Me.cmi_Extract.Name = "cmi_Extract"
        Me.cmi_Extract.Text = "E&xtract..."
        '
        'cmi_Delete
        '
        Me.cmi_Delete.ImageKey = "document_delete.ico"
        Me.cmi_Delete.Name = "cmi_Delete"
        Me.cmi_Delete.Text = "&Delete"
        '
        'imgList
        '
        Me.imgList.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imgList.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgList.TransparentColor = System.Drawing.Color.Transparent
        '
        'OpenPackageFileDialog
        '
        Me.OpenPackageFileDialog.CheckFileExists = False
        Me.OpenPackageFileDialog.DefaultExt = "pkg"
        Me.OpenPackageFileDialog.Filter = "Package-It File|*.pkg"
        Me.OpenPackageFileDialog.Title = "New Package-It File"
        '
        'SelectFilesDialog
        '
        Me.SelectFilesDialog.Filter = "All Files|*.*"
        Me.SelectFilesDialog.Multiselect = True
        '
        'tsContainer
        '
        '
        'tsContainer.ContentPanel
        '
        Me.tsContainer.ContentPanel.Controls.Add(Me.lvDetails)
        Me.tsContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tsContainer.Location = New System.Drawing.Point(0, 0)
        Me.tsContainer.Name = "tsContainer"
        Me.tsContainer.Size = New System.Drawing.Size(676, 497)
        Me.tsContainer.TabIndex = 5
        Me.tsContainer.Text = "ToolStripContainer1"
        '
        'tsContainer.TopToolStripPanel
        '
        Me.tsContainer.TopToolStripPanel.Controls.Add(Me.mnuMain)
        Me.tsContainer.TopToolStripPanel.Controls.Add(Me.tsMain)
        '
        'tsContainer.BottomToolStripPanel
        '
        Me.tsContainer.BottomToolStripPanel.Controls.Add(Me.StatusMain)
        '
        'PackageMain
        '
        Me.ClientSize = New System.Drawing.Size(676, 497)
        Me.Controls.Add(Me.tsContainer)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "PackageMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "VelmeNex Package-It!"
        Me.mnuMain.ResumeLayout(False)
        Me.tsMain.ResumeLayout(False)
        Me.StatusMain.ResumeLayout(False)
        Me.mnuRightClick.ResumeLayout(False)
        Me.tsContainer.ContentPanel.ResumeLayout(False)
        Me.tsContainer.TopToolStripPanel.ResumeLayout(False)
        Me.tsContainer.TopToolStripPanel.PerformLayout()
        Me.tsContainer.ResumeLayout(False)
        Me.tsContainer.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents mnuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents mhFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mhHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msi_Exit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMain As System.Windows.Forms.ToolStrip
    Friend WithEvents imgToolbar As System.Windows.Forms.ImageList
    Friend WithEvents cmdAddItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdNewPackage As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdOpenPackage As System.Windows.Forms.ToolStripButton
    Friend WithEvents StatusMain As System.Windows.Forms.StatusStrip
    Friend WithEvents ssStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lvDetails As System.Windows.Forms.ListView
    Friend WithEvents colFileName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSize As System.Windows.Forms.ColumnHeader
    Friend WithEvents colRatio As System.Windows.Forms.ColumnHeader
    Friend WithEvents colPacked As System.Windows.Forms.ColumnHeader
    Friend WithEvents colPath As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdExtract As System.Windows.Forms.ToolStripButton
    Friend WithEvents OpenPackageFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents imgStatusBar As System.Windows.Forms.ImageList
    Friend WithEvents ssEncryptIcon As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents SelectFilesDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents imgList As System.Windows.Forms.ImageList
    Friend WithEvents colType As System.Windows.Forms.ColumnHeader
    Friend WithEvents prgLoad As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents ssTotalFiles As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ssTotalSize As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents cmdDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents msi_Properties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuRightClick As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents imgRightClick As System.Windows.Forms.ImageList
    Friend WithEvents cmi_Delete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmi_Extract As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msi_new As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msi_Open As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ssCompressedSize As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsContainer As System.Windows.Forms.ToolStripContainer

End Class
