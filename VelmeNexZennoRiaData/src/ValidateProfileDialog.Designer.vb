<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ValidateProfileDialog
    Inherits VelmeNex.ZennoRia.UI.Windows.Forms.StandardForm

    'Form overrides dispose to clean up the component list.
    <Global.System.Diagnostics.DebuggerNonUserCode()> _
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
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ValidateProfileDialog))
        Me.ThemedPanel1 = New VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel
        Me.cmdHalt = New VelmeNex.ZennoRia.UI.Windows.Forms.Button
        Me.prgProgress = New System.Windows.Forms.ProgressBar
        Me.cmdCancel = New VelmeNex.ZennoRia.UI.Windows.Forms.Button
        Me.lstDetails = New VelmeNex.ZennoRia.UI.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.imgDetails = New System.Windows.Forms.ImageList(Me.components)
        Me.GradientFormHeader1 = New VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader(Me.components)
        Me.DBEHistory = New VelmeNex.ZennoRia.Business.DBEHistoryBO(Me.components)
        Me.bwWork = New System.ComponentModel.BackgroundWorker
        Me.bwLoadHistory = New System.ComponentModel.BackgroundWorker
        Me.tmStart = New System.Windows.Forms.Timer(Me.components)
        Me.ThemedPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ThemedPanel1
        '
        Me.ThemedPanel1.Controls.Add(Me.cmdHalt)
        Me.ThemedPanel1.Controls.Add(Me.prgProgress)
        Me.ThemedPanel1.Controls.Add(Me.cmdCancel)
        Me.ThemedPanel1.Controls.Add(Me.lstDetails)
        Me.ThemedPanel1.Controls.Add(Me.GradientFormHeader1)
        Me.ThemedPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ThemedPanel1.Location = New System.Drawing.Point(0, 0)
        Me.ThemedPanel1.Name = "ThemedPanel1"
        Me.ThemedPanel1.RenderAsSolidBackground = True
        Me.ThemedPanel1.Size = New System.Drawing.Size(707, 521)
        Me.ThemedPanel1.TabIndex = 0
        '
        'cmdHalt
        '
        Me.cmdHalt.Location = New System.Drawing.Point(539, 486)
        Me.cmdHalt.Name = "cmdHalt"
        Me.cmdHalt.ParentContainer = Me
        Me.cmdHalt.Size = New System.Drawing.Size(75, 23)
        Me.cmdHalt.TabIndex = 4
        Me.cmdHalt.Text = "&Halt Build"
        Me.cmdHalt.Visible = False
        '
        'prgProgress
        '
        Me.prgProgress.Location = New System.Drawing.Point(64, 33)
        Me.prgProgress.MarqueeAnimationSpeed = 80
        Me.prgProgress.Name = "prgProgress"
        Me.prgProgress.Size = New System.Drawing.Size(632, 18)
        Me.prgProgress.Step = 1
        Me.prgProgress.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.prgProgress.TabIndex = 3
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(620, 486)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.ParentContainer = Me
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "&Close"
        '
        'lstDetails
        '
        Me.lstDetails.CausesValidation = False
        Me.lstDetails.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.lstDetails.Dock = System.Windows.Forms.DockStyle.Top
        Me.lstDetails.FullRowSelect = True
        Me.lstDetails.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lstDetails.HideSelection = False
        Me.lstDetails.Location = New System.Drawing.Point(0, 60)
        Me.lstDetails.MultiSelect = False
        Me.lstDetails.Name = "lstDetails"
        Me.lstDetails.ParentContainer = Me
        Me.lstDetails.Size = New System.Drawing.Size(707, 414)
        Me.lstDetails.SmallImageList = Me.imgDetails
        Me.lstDetails.TabIndex = 1
        Me.lstDetails.UseCompatibleStateImageBehavior = False
        Me.lstDetails.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 24
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Details"
        Me.ColumnHeader2.Width = 1000
        '
        'imgDetails
        '
        Me.imgDetails.ImageStream = CType(resources.GetObject("imgDetails.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgDetails.TransparentColor = System.Drawing.Color.Transparent
        Me.imgDetails.Images.SetKeyName(0, "Info")
        Me.imgDetails.Images.SetKeyName(1, "Success")
        Me.imgDetails.Images.SetKeyName(2, "Error")
        Me.imgDetails.Images.SetKeyName(3, "Cancel")
        Me.imgDetails.Images.SetKeyName(4, "Warning")
        '
        'GradientFormHeader1
        '
        Me.GradientFormHeader1.DetailText = ""
        Me.GradientFormHeader1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GradientFormHeader1.HeaderImage = CType(resources.GetObject("GradientFormHeader1.HeaderImage"), System.Drawing.Image)
        Me.GradientFormHeader1.Location = New System.Drawing.Point(0, 0)
        Me.GradientFormHeader1.Name = "GradientFormHeader1"
        Me.GradientFormHeader1.ParentContainer = Me
        Me.GradientFormHeader1.PropertyToLocalize = "Title"
        Me.GradientFormHeader1.Size = New System.Drawing.Size(707, 60)
        Me.GradientFormHeader1.TabIndex = 0
        Me.GradientFormHeader1.Title = "Validating profile, please wait..."
        Me.GradientFormHeader1.UseAlternateThemeColors = True
        '
        'DBEHistory
        '
        Me.DBEHistory.ParentContainer = Me
        Me.DBEHistory.SynchronizingObject = Me
        '
        'bwWork
        '
        Me.bwWork.WorkerReportsProgress = True
        Me.bwWork.WorkerSupportsCancellation = True
        '
        'bwLoadHistory
        '
        Me.bwLoadHistory.WorkerReportsProgress = True
        Me.bwLoadHistory.WorkerSupportsCancellation = True
        '
        'tmStart
        '
        Me.tmStart.Interval = 1000
        '
        'ValidateProfileDialog
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(707, 521)
        Me.ControlBox = False
        Me.Controls.Add(Me.ThemedPanel1)
        Me.Name = "ValidateProfileDialog"
        Me.PrimaryBusinessObject = Me.DBEHistory
        Me.Text = ChrW(160)
        Me.ThemedPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ThemedPanel1 As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedPanel
    Friend WithEvents GradientFormHeader1 As VelmeNex.ZennoRia.UI.Windows.Forms.GradientFormHeader
    Friend WithEvents lstDetails As VelmeNex.ZennoRia.UI.Windows.Forms.ListView
    Friend WithEvents cmdCancel As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents prgProgress As System.Windows.Forms.ProgressBar
    Friend WithEvents DBEHistory As VelmeNex.ZennoRia.Business.DBEHistoryBO
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents imgDetails As System.Windows.Forms.ImageList
    Friend WithEvents cmdHalt As VelmeNex.ZennoRia.UI.Windows.Forms.Button
    Friend WithEvents bwWork As System.ComponentModel.BackgroundWorker
    Friend WithEvents bwLoadHistory As System.ComponentModel.BackgroundWorker
    Friend WithEvents tmStart As System.Windows.Forms.Timer

End Class
