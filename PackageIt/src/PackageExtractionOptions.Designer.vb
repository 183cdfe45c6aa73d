<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PackageExtractionOptions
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
        Me.grpType = New System.Windows.Forms.GroupBox()
        Me.opgSameFolder = New System.Windows.Forms.RadioButton()
        Me.opgRelative = New System.Windows.Forms.RadioButton()
        Me.opgAbsolute = New System.Windows.Forms.RadioButton()
        Me.fldExport = New System.Windows.Forms.FolderBrowserDialog()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkOverwrite = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.cmdExtractTo = New System.Windows.Forms.Button()
        Me.txtExtractTo = New System.Windows.Forms.TextBox()
        Me.cmdExtract = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.opgAllFiles = New System.Windows.Forms.RadioButton()
        Me.opgSelected = New System.Windows.Forms.RadioButton()
        Me.grpType.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpType
        '
        Me.grpType.Controls.Add(Me.opgSameFolder)
        Me.grpType.Controls.Add(Me.opgRelative)
        Me.grpType.Controls.Add(Me.opgAbsolute)
        Me.grpType.Location = New System.Drawing.Point(10, 141)
        Me.grpType.Name = "grpType"
        Me.grpType.Size = New System.Drawing.Size(208, 100)
        Me.grpType.TabIndex = 1
        Me.grpType.TabStop = False
        Me.grpType.Text = "Folder Extraction Type"
        '
        'opgSameFolder
        '
        Me.opgSameFolder.AutoSize = True
        Me.opgSameFolder.Location = New System.Drawing.Point(15, 68)
        Me.opgSameFolder.Name = "opgSameFolder"
        Me.opgSameFolder.Size = New System.Drawing.Size(166, 17)
        Me.opgSameFolder.TabIndex = 2
        Me.opgSameFolder.Text = "Extract All Files to Same Folder"
        '
        'opgRelative
        '
        Me.opgRelative.AutoSize = True
        Me.opgRelative.Checked = True
        Me.opgRelative.Location = New System.Drawing.Point(15, 44)
        Me.opgRelative.Name = "opgRelative"
        Me.opgRelative.Size = New System.Drawing.Size(181, 17)
        Me.opgRelative.TabIndex = 1
        Me.opgRelative.TabStop = True
        Me.opgRelative.Text = "Restore Relative to Imported Path"
        '
        'opgAbsolute
        '
        Me.opgAbsolute.AutoSize = True
        Me.opgAbsolute.Location = New System.Drawing.Point(15, 20)
        Me.opgAbsolute.Name = "opgAbsolute"
        Me.opgAbsolute.Size = New System.Drawing.Size(176, 17)
        Me.opgAbsolute.TabIndex = 0
        Me.opgAbsolute.Text = "Retain Absolute Folder Heirarchy"
        '
        'fldExport
        '
        Me.fldExport.RootFolder = System.Environment.SpecialFolder.MyComputer
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkOverwrite)
        Me.GroupBox1.Location = New System.Drawing.Point(227, 141)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(208, 100)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Options"
        '
        'chkOverwrite
        '
        Me.chkOverwrite.AutoSize = True
        Me.chkOverwrite.Location = New System.Drawing.Point(17, 20)
        Me.chkOverwrite.Name = "chkOverwrite"
        Me.chkOverwrite.Size = New System.Drawing.Size(130, 17)
        Me.chkOverwrite.TabIndex = 0
        Me.chkOverwrite.Text = "Overwrite Existing Files"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cmdExtractTo)
        Me.GroupBox2.Controls.Add(Me.txtExtractTo)
        Me.GroupBox2.Location = New System.Drawing.Point(10, 74)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(425, 60)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Extract To..."
        '
        'cmdExtractTo
        '
        Me.cmdExtractTo.Location = New System.Drawing.Point(389, 23)
        Me.cmdExtractTo.Name = "cmdExtractTo"
        Me.cmdExtractTo.Size = New System.Drawing.Size(24, 23)
        Me.cmdExtractTo.TabIndex = 1
        Me.cmdExtractTo.Text = ChrW(160) & "..."
        '
        'txtExtractTo
        '
        Me.txtExtractTo.HideSelection = False
        Me.txtExtractTo.Location = New System.Drawing.Point(15, 24)
        Me.txtExtractTo.Name = "txtExtractTo"
        Me.txtExtractTo.ReadOnly = True
        Me.txtExtractTo.Size = New System.Drawing.Size(368, 20)
        Me.txtExtractTo.TabIndex = 0
        '
        'cmdExtract
        '
        Me.cmdExtract.Enabled = False
        Me.cmdExtract.Location = New System.Drawing.Point(140, 262)
        Me.cmdExtract.Name = "cmdExtract"
        Me.cmdExtract.TabIndex = 3
        Me.cmdExtract.Text = "E&xtract"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(234, 262)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "&Cancel"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.opgSelected)
        Me.GroupBox3.Controls.Add(Me.opgAllFiles)
        Me.GroupBox3.Location = New System.Drawing.Point(10, 8)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(425, 48)
        Me.GroupBox3.TabIndex = 5
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Extract..."
        '
        'opgAllFiles
        '
        Me.opgAllFiles.AutoSize = True
        Me.opgAllFiles.Checked = True
        Me.opgAllFiles.Location = New System.Drawing.Point(15, 19)
        Me.opgAllFiles.Name = "opgAllFiles"
        Me.opgAllFiles.Size = New System.Drawing.Size(113, 17)
        Me.opgAllFiles.TabIndex = 0
        Me.opgAllFiles.Text = "All Files in Package"
        '
        'opgSelected
        '
        Me.opgSelected.AutoSize = True
        Me.opgSelected.Location = New System.Drawing.Point(217, 19)
        Me.opgSelected.Name = "opgSelected"
        Me.opgSelected.Size = New System.Drawing.Size(111, 17)
        Me.opgSelected.TabIndex = 1
        Me.opgSelected.Text = "Only Selected Files"
        '
        'PackageExtractionOptions
        '
        Me.AcceptButton = Me.cmdExtract
        Me.AutoScaleDimensions = New System.Drawing.SizeF(5.0!, 13.0!)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(448, 302)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdExtract)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.grpType)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "PackageExtractionOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Package Extraction Options"
        Me.grpType.ResumeLayout(False)
        Me.grpType.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpType As System.Windows.Forms.GroupBox
    Friend WithEvents opgAbsolute As System.Windows.Forms.RadioButton
    Friend WithEvents opgRelative As System.Windows.Forms.RadioButton
    Friend WithEvents opgSameFolder As System.Windows.Forms.RadioButton
    Friend WithEvents fldExport As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkOverwrite As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdExtractTo As System.Windows.Forms.Button
    Friend WithEvents txtExtractTo As System.Windows.Forms.TextBox
    Friend WithEvents cmdExtract As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents opgAllFiles As System.Windows.Forms.RadioButton
    Friend WithEvents opgSelected As System.Windows.Forms.RadioButton
End Class
