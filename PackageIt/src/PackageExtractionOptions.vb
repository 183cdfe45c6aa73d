' A modal dialog that collects package extraction settings: a target folder, how folder structure
' is recreated, whether to overwrite existing files, and whether to extract all files or only the
' selected ones. The caller says whether a selection exists. The Extract button copies the control
' states into a PackageExtractionInfo and sets DialogResult to OK. The caller then reads
' ExtractInfo and ExtractAllFiles. If the dialog is closed another way, both properties keep their
' defaults.
Imports VelmeNex.ZennoRia.IO.Compression
Imports VelmeNex.ZennoRia.Strings

Public Class PackageExtractionOptions

    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal HasSelected As Boolean)
        MyBase.New()

        _ShowSelected = HasSelected

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' The option buttons exist only after InitializeComponent, so this must follow it. Without
        ' a selection, the Selected option is disabled and All Files is checked instead.
        If _ShowSelected Then
            opgSelected.Enabled = True
            opgSelected.Checked = True
        Else
            opgSelected.Enabled = False
            opgAllFiles.Checked = True
        End If

    End Sub

#End Region

    Private _ExtractInfo As New PackageExtractionInfo()
    Private _ShowSelected As Boolean = False
    Private _ExtractAllFiles As Boolean = True

#Region " Public Properites "

    Public ReadOnly Property ExtractInfo() As PackageExtractionInfo
        Get
            Return _ExtractInfo
        End Get
    End Property

    Public ReadOnly Property ExtractAllFiles() As Boolean
        Get
            Return _ExtractAllFiles
        End Get
    End Property

#End Region

#Region " Events "

    Private Sub txtExtractTo_TextChanged( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs _
            ) Handles txtExtractTo.TextChanged

        ' Runs on every text change, so Extract is enabled only while the text names an existing
        ' folder.
        If IO.Directory.Exists(txtExtractTo.Text) Then
            cmdExtract.Enabled = True
        Else
            cmdExtract.Enabled = False
        End If

    End Sub

    Private Sub cmdExtractTo_Click( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs _
            ) Handles cmdExtractTo.Click

        If fldExport.ShowDialog() <> System.Windows.Forms.DialogResult.OK _
                Then Exit Sub

        ' Setting the text raises TextChanged, which re-evaluates the Extract button for the
        ' chosen folder.
        txtExtractTo.Text = StringBasics.AddBS(fldExport.SelectedPath.Trim())

    End Sub

    Private Sub cmdExtract_Click( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs _
            ) Handles cmdExtract.Click

        _ExtractInfo.ExtractPath = txtExtractTo.Text.Trim()

        ' If none of these three options is checked, ExtractType keeps the value it already had.
        If opgAbsolute.Checked Then
            _ExtractInfo.ExtractType = PackageExtractionType.AbsoluteFolders
        ElseIf opgRelative.Checked Then
            _ExtractInfo.ExtractType = PackageExtractionType.RelativeFolders
        ElseIf opgSameFolder.Checked Then
            _ExtractInfo.ExtractType = PackageExtractionType.SingleFolder
        End If

        _ExtractInfo.OverwriteFiles = chkOverwrite.Checked

        _ExtractAllFiles = opgAllFiles.Checked

        Me.DialogResult = System.Windows.Forms.DialogResult.OK

    End Sub

#End Region


End Class
