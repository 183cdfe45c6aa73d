Imports System.Data.SqlClient
Imports System.Reflection

Public Class AboutDatabaseToolkit

    Private Sub AboutDatabaseToolkit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim fvi As FileVersionInfo
        ' Reads the version resource of the executing assembly's file on disk.
        fvi = FileVersionInfo.GetVersionInfo(Assembly.GetExecutingAssembly.Location)
        Me.lblVersion.Text = String.Format("{0}", fvi.FileVersion)

        Me.lblCopyright.Text = My.Application.Info.Copyright

    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub
End Class
