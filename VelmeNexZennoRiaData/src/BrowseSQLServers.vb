''' <summary>
''' Dialog that lets the user pick or type an SQL server name while the list of servers loads in the
''' background. On load, the combo box shows a placeholder and a worker starts, filling the shared
''' server list off the UI thread. When the worker completes, that list replaces the combo box items
''' and the first one is selected. OK stores the trimmed text and closes with an OK result.
''' </summary>
Public Class BrowseSQLServers

    Private _SelectedSQLServer As String = ""
    Private _Servers As List(Of DBEngine.SQL.SQLServerInfo)

    Public ReadOnly Property SelectedSQLServer() As String
        Get
            Return _SelectedSQLServer
        End Get
    End Property

    Private Sub LoadSQLServers()
        Me.cboSQLServers.Items.Clear()

        ' Runs from RunWorkerCompleted, after DoWork has assigned _Servers.
        For Each Server As DBEngine.SQL.SQLServerInfo In _Servers
            Me.cboSQLServers.Items.Add(Server.Name)
        Next

        If cboSQLServers.Items.Count > 0 Then
            cboSQLServers.SelectedIndex = 0
        End If
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Rejects blank text, and rejects the placeholder text while the worker is still running.
        If Me.cboSQLServers.Text.Trim.Length = 0 OrElse (bwLoadServers.IsBusy AndAlso Me.cboSQLServers.Text = "Loading servers...") Then
            Messaging.InfoBox.ErrorBox("Invalid SQL Server", "Please select or enter an SQL server.")
            Exit Sub
        Else
            ' Typed text is accepted as well as listed items.
            _SelectedSQLServer = Me.cboSQLServers.Text.Trim
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub BrowseSQLServers_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cboSQLServers.Items.Add("Loading servers...")
        cboSQLServers.SelectedIndex = 0
        bwLoadServers.RunWorkerAsync()
    End Sub

    Private Sub bwLoadServers_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwLoadServers.DoWork
        ' Runs on a worker thread, so it only fills the field; the combo box is updated later in
        ' RunWorkerCompleted.
        _Servers = New DBEngine.SQL.SQLServerSchema().LoadSQLServerList()
    End Sub

    Private Sub bwLoadServers_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoadServers.RunWorkerCompleted
        LoadSQLServers()
    End Sub
End Class
