' Lets the user pick a license DLL, checks it by loading the file's bytes as an assembly and
' creating the VelmeNex.ZennoRia.Licensing.StrataLicense type from it, and exposes the accepted
' path through LicenseFile. Browse only fills the text box. OK stores the path and closes the
' dialog only after validation passes.
Imports System.IO
Imports System.Reflection

Public Class LicenseLoaderDialog

    ''' <summary>
    ''' Stays empty unless OK passes validation, so callers should read LicenseFile only after a
    ''' DialogResult of OK.
    ''' </summary>
    Private _LicenseFile As String = ""
    Public ReadOnly Property LicenseFile() As String
        Get
            Return _LicenseFile
        End Get
    End Property

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        'error out if it isn't a valid license file
        If Not ValidateLicenseFile() Then
            VelmeNex.ZennoRia.Messaging.InfoBox.ErrorBox("Invalid License", "The specified file is an invalid license file.")
            Return
        End If

        _LicenseFile = txtLicenseFile.Text
        ' Setting DialogResult closes a modal dialog.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click
        Dim FileName As String

        'show the license file selector
        FileName = VelmeNex.ZennoRia.Win32.ApiCalls.ComDlg32.GetOpenFileName("Select License File", "ZennoRia License" & Chr(0) & "VelmeNex ZennoRia License.dll" & Chr(0) & Chr(0), Me.Handle)

        ' An empty result means no file was chosen, so the current text is kept.
        If FileName.Length > 0 Then
            txtLicenseFile.Text = FileName
        End If
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Function ValidateLicenseFile() As Boolean
        Dim Valid As Boolean = True

        If txtLicenseFile.Text.Length > 0 Then
            If File.Exists(txtLicenseFile.Text) Then
                Try
                    Dim fstream As FileStream = New FileStream(txtLicenseFile.Text, FileMode.Open, FileAccess.Read)
                    ' The upper bound is Length - 1, so the buffer holds exactly the file's bytes.
                    Dim buffer(fstream.Length - 1) As Byte
                    fstream.Read(buffer, 0, fstream.Length)
                    fstream.Close()

                    'try to create the object
                    'this tests whether it is truly loading a license file or not
                    Dim assem As System.Reflection.Assembly = System.Reflection.Assembly.Load(buffer)
                    ' With throwOnError False, GetType returns Nothing for a missing type, and
                    ' CreateInstance then throws into the Catch. The type name match ignores case.
                    Dim lic As Object = Activator.CreateInstance(assem.GetType("VelmeNex.ZennoRia.Licensing.StrataLicense", False, True))
                Catch
                    ' Any failure here marks the file invalid.
                    Valid = False
                End Try
            Else
                Valid = False
            End If
        Else
            Valid = False
        End If

        Return Valid
    End Function
End Class
