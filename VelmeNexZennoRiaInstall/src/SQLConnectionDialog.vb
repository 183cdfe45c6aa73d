' Collects SQL Server connection settings in a dialog and checks them before closing. The first
' drop-down of the server box starts a background search; the names it finds are put into the box
' on the form's thread when the search completes. Next tries a connection with the entered values
' and then disconnects. Only if that connection succeeds does it store the trimmed values, which
' the read-only properties expose, and close with OK; until then the properties return empty
' strings and True.
Imports System.Collections.Generic
Imports VelmeNex.ZennoRia.DBEngine
Imports VelmeNex.ZennoRia.DBEngine.SQL
Imports VelmeNex.ZennoRia.Messaging

Public Class SQLConnectionDialog
    Private _SQLServer As String = ""
    Private _WindowsAuthentication As Boolean = True
    Private _UserName As String = ""
    Private _Password As String = ""
    ''' <summary>
    ''' Set on the worker thread only after a search returns without an exception, so a failed
    ''' search is retried on the next drop-down.
    ''' </summary>
    Private _LoadedSQL As Boolean = False

    Private Sub cboSQLServer_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSQLServer.DropDown
        ' The IsBusy check keeps a second drop-down from calling RunWorkerAsync while a search is
        ' already running, which BackgroundWorker rejects with an exception.
        If _LoadedSQL = False AndAlso Not sqlServerLoader.IsBusy Then
            sqlServerLoader.RunWorkerAsync()
        End If
    End Sub

    Private Sub sqlServerLoader_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles sqlServerLoader.DoWork
        Try
            ' Runs off the form's thread, so it only builds the list; the combo box is filled in
            ' RunWorkerCompleted.
            e.Result = LoadSQLServers()

            _LoadedSQL = True
        Catch
        End Try
    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        ' On failure the message is already shown, nothing is stored and the dialog stays open.
        If ValidateServerInformation() = True Then
            _SQLServer = cboSQLServer.Text.Trim
            _WindowsAuthentication = opgWindows.Checked
            _UserName = txtUsername.Text.Trim
            ' The stored values are trimmed the same way as the ones validation connected with, so
            ' they match what was tested.
            _Password = txtPassword.Text.Trim
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub opgWindows_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opgWindows.CheckedChanged
        If opgWindows.Checked = True Then
            ' Clearing here means that switching back to SQL login starts with empty credential
            ' fields.
            txtUsername.Text = ""
            txtPassword.Text = ""
            grpLogin.Enabled = False
        End If
    End Sub

    Private Sub opgSQL_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opgSQL.CheckedChanged
        If opgSQL.Checked = True Then
            grpLogin.Enabled = True
        End If
    End Sub

    Public ReadOnly Property SQLServer() As String
        Get
            Return (_SQLServer)
        End Get
    End Property

    Public ReadOnly Property WindowsAuthentication() As Boolean
        Get
            Return (_WindowsAuthentication)
        End Get
    End Property

    Public ReadOnly Property UserName() As String
        Get
            Return (_UserName)
        End Get
    End Property

    Public ReadOnly Property Password() As String
        Get
            Return (_Password)
        End Get
    End Property

#Region " Helper Functions "
    Private Function ValidateServerInformation() As Boolean
        Dim schema As New SQL.SQLServerSchema
        Dim success As Boolean = True

        ' This wait window is always hidden below, because both the connect and disconnect
        ' exceptions are caught.
        MyWaitWindow.ShowWaitWindow("Validating SQL Connection...", "Attempting to connect to " & cboSQLServer.Text.Trim & "...")

        Try
            If opgWindows.Checked = True Then
                ' Windows authentication passes empty user name and password strings.
                success = schema.Connect(cboSQLServer.Text.Trim, "", "", False)
            Else
                success = schema.Connect(cboSQLServer.Text.Trim, txtUsername.Text.Trim, txtPassword.Text.Trim, False)
            End If
        Catch ex As Exception
            success = False
        End Try

        Try
            ' Disconnect is attempted whatever the outcome, and its errors are ignored so they
            ' cannot change the result.
            schema.Disconnect()
        Catch ex As Exception

        End Try

        MyWaitWindow.HideWaitWindow()

        If success = False Then
            MessageForm.ShowMessage("Connection Failed", "A connection to the specified SQL server could not be established.  Please adjust settings and try again.", "1104", MessageFunction.AcknowledgeOK, MessagingIcon.ERROR, MessagingSounds.ERROR)
        End If

        Return (success)
    End Function

    Private Function LoadSQLServers() As List(Of String)
        Dim schema As New SQL.SQLServerSchema

        ' Raises ProgressChanged on the form's thread, where value 1 shows the search wait window.
        sqlServerLoader.ReportProgress(1)

        Dim names As New List(Of String)

        For Each server As SQL.SQLServerInfo In schema.LoadSQLServerList()
            names.Add(server.Name)
        Next

        Return names
    End Function

    Private Sub FillSQLServerList(ByVal names As List(Of String))
        ' Clearing first keeps repeated fills from adding duplicate entries.
        cboSQLServer.Items.Clear()

        For Each name As String In names
            cboSQLServer.Items.Add(name)
        Next

        If cboSQLServer.Items.Count > 0 Then
            ' Selecting index 0 puts the first server found into the box text, so Next can be
            ' pressed without choosing one.
            cboSQLServer.SelectedIndex = 0
        End If
    End Sub

    Private Sub sqlServerLoader_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles sqlServerLoader.ProgressChanged
        If e.ProgressPercentage = 1 Then
            MyWaitWindow.ShowWaitWindow("Searching...", "Looking for available SQL servers, please wait...")
        End If
    End Sub

    Private Sub sqlServerLoader_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles sqlServerLoader.RunWorkerCompleted
        ' The wait window is hidden even when the search threw and returned no result.
        MyWaitWindow.HideWaitWindow()
        ' The list is filled here, on the thread that owns the form; a failed search left no result.
        If e.Result IsNot Nothing Then FillSQLServerList(CType(e.Result, List(Of String)))
    End Sub
#End Region

End Class
