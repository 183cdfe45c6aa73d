' Dialog for editing a package's password. The constructor keeps the given PackageFile and fills
' the checkbox and both text boxes from it. Unchecking the box clears both fields. Saving requires
' the trimmed fields to match, then calls ChangePassword and closes with OK.
Imports VelmeNex.ZennoRia.Messaging
Imports VelmeNex.ZennoRia.IO.Compression

Public Class PackageOptions

    Public Sub New(ByRef PackageToUpdate As PackageFile)
        MyBase.New()

        ' Must be assigned before LoadFormOptions runs, because that method reads the package's
        ' password state.
        _PackageFile = PackageToUpdate

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Call LoadFormOptions()
    End Sub

#Region "Class Member Variables"
    Dim _PackageFile As PackageFile
#End Region

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' Compares the trimmed text, so "abc " matches "abc"; on a mismatch the dialog stays open.
        If txtPassword.Text.Trim.CompareTo(txtConfirm.Text.Trim) <> 0 Then
            InfoBox.ErrorBox("Password Verification", "The password and the confirmation password do not match.  Please correct and try again.")
            Return
        End If

        ' Set the package password.
        _PackageFile.ChangePassword(txtPassword.Text.Trim)

        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    Private Sub chkPassword_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPassword.CheckedChanged
        pnlPassword.Enabled = chkPassword.Checked

        ' Because these fields are cleared, saving with the box unchecked passes an empty string
        ' to ChangePassword.
        If Not chkPassword.Checked Then
            txtPassword.Text = ""
            txtConfirm.Text = ""
        End If
    End Sub

    Private Sub LoadFormOptions()
        If _PackageFile.HasPassword Then
            chkPassword.Checked = True
            txtPassword.Text = _PackageFile.GetPassword
            txtConfirm.Text = txtPassword.Text.Trim
        Else
            chkPassword.Checked = False
            txtPassword.Text = ""
            txtConfirm.Text = ""
        End If
    End Sub
End Class
