<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProgressDetailDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ProgressDetailDialog))
        Me.imgIcon = New System.Windows.Forms.PictureBox
        Me.prgOverall = New System.Windows.Forms.ProgressBar
        Me.lblDetail = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lstProgress = New System.Windows.Forms.ListView
        Me.colIcon = New System.Windows.Forms.ColumnHeader
        Me.colDescription = New System.Windows.Forms.ColumnHeader
        Me.imgIcons = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.imgIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'imgIcon
        '
        Me.imgIcon.Image = CType(resources.GetObject("imgIcon.Image"), System.Drawing.Image)
        Me.imgIcon.Location = New System.Drawing.Point(12, 12)
        Me.imgIcon.Name = "imgIcon"
        Me.imgIcon.Size = New System.Drawing.Size(48, 48)
        Me.imgIcon.TabIndex = 0
        Me.imgIcon.TabStop = False
        '
        'prgOverall
        '
        Me.prgOverall.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.prgOverall.Location = New System.Drawing.Point(66, 37)
        Me.prgOverall.Name = "prgOverall"
        Me.prgOverall.Size = New System.Drawing.Size(387, 18)
        Me.prgOverall.Step = 1
        Me.prgOverall.TabIndex = 1
        '
        'lblDetail
        '
        Me.lblDetail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDetail.Location = New System.Drawing.Point(66, 17)
        Me.lblDetail.Name = "lblDetail"
        Me.lblDetail.Size = New System.Drawing.Size(387, 17)
        Me.lblDetail.TabIndex = 2
        Me.lblDetail.Text = "Processing..."
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(8, 68)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(450, 7)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        '
        'lstProgress
        '
        Me.lstProgress.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colIcon, Me.colDescription})
        Me.lstProgress.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lstProgress.Location = New System.Drawing.Point(8, 85)
        Me.lstProgress.MultiSelect = False
        Me.lstProgress.Name = "lstProgress"
        Me.lstProgress.Size = New System.Drawing.Size(450, 172)
        Me.lstProgress.SmallImageList = Me.imgIcons
        Me.lstProgress.TabIndex = 4
        Me.lstProgress.UseCompatibleStateImageBehavior = False
        Me.lstProgress.View = System.Windows.Forms.View.Details
        '
        'colIcon
        '
        Me.colIcon.Text = ""
        Me.colIcon.Width = 24
        '
        'colDescription
        '
        Me.colDescription.Text = ""
        Me.colDescription.Width = 385
        '
        'imgIcons
        '
        Me.imgIcons.ImageStream = CType(resources.GetObject("imgIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.imgIcons.Images.SetKeyName(0, "check.png")
        Me.imgIcons.Images.SetKeyName(1, "error.png")
        Me.imgIcons.Images.SetKeyName(2, "warning.png")
        Me.imgIcons.Images.SetKeyName(3, "arrow_right_blue.png")
        '
        'ProgressDetailDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(465, 265)
        Me.ControlBox = False
        Me.Controls.Add(Me.lstProgress)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lblDetail)
        Me.Controls.Add(Me.prgOverall)
        Me.Controls.Add(Me.imgIcon)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "ProgressDetailDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ChrW(160)
        Me.TopMost = True
        CType(Me.imgIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents imgIcon As System.Windows.Forms.PictureBox
    Friend WithEvents prgOverall As System.Windows.Forms.ProgressBar
    Friend WithEvents lblDetail As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lstProgress As System.Windows.Forms.ListView
    Friend WithEvents colIcon As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDescription As System.Windows.Forms.ColumnHeader
    Friend WithEvents imgIcons As System.Windows.Forms.ImageList
End Class
