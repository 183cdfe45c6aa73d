Imports VelmeNex.ZennoRia.Messaging
Imports VelmeNex.ZennoRia.IO.Compression

Public Class PasswordVerification

    Public Sub New(ByRef PackageToUpdate As PackageFile)
        MyBase.New()

        _PackageFile = PackageToUpdate

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region "Class Member Variables"
    Dim _PackageFile As PackageFile
#End Region

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' The dialog returns OK only after the package accepts the password. A wrong one leaves it
        ' open for another try, and Cancel closes it.
        If Not _PackageFile.UnlockPackage(txtPassword.Text.Trim) Then
            InfoBox.ErrorBox("Invalid Password", "The specified password is invalid.  Please try again.")
            Return
        End If

        Me.DialogResult = System.Windows.Forms.DialogResult.OK

    End Sub
End Class
