Imports VelmeNex.ZennoRia.DBEngine.SQL
Imports VelmeNex.ZennoRia.Messaging

Namespace Global.VelmeNex.ZennoRia.DBEngine.Deployment

    ''' <summary>
    ''' Deploys a profile's package to a SQL Server: the server (typed or chosen through
    ''' BrowseSQLServers) and its login are asked for, then DatabaseMigrator builds the package's
    ''' databases on it and loads its deployment data sets, with the progress and every message
    ''' shown as they come.
    ''' </summary>
    Public Class MDDeployMain

        Private _PackageFile As String
        Private _PackagePassword As String
        ''' <summary>
        ''' WithEvents lets the Handles clauses below receive this migrator's events. When
        ''' cmdDeploy_Click assigns a new instance, the handlers follow it.
        ''' </summary>
        Private WithEvents _Migrator As DatabaseMigrator

        Public Sub New(ByVal PackageFile As String, ByVal PackagePassword As String)
            ' This call is required by the Windows Form Designer.
            InitializeComponent()
            _PackageFile = PackageFile
            _PackagePassword = PackagePassword
            txtPackage.Text = PackageFile
            ' Matches the login boxes to the check box's starting value, the same way each later
            ' check change does.
            SetLoginState()
        End Sub

#Region " Form Events "

        Private Sub cmdBrowseServers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowseServers.Click
            Using Browse As New Data.BrowseSQLServers()
                If Browse.ShowDialog() = DialogResult.OK Then
                    ' Only OK copies the chosen server; Cancel leaves whatever was typed.
                    txtServer.Text = Browse.SelectedSQLServer
                End If
            End Using
        End Sub

        Private Sub chkWindowsAuth_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkWindowsAuth.CheckedChanged
            SetLoginState()
        End Sub

        ''' <summary>
        ''' Builds the package's databases on the server; the deployment data follows when the
        ''' build is complete.
        ''' </summary>
        Private Sub cmdDeploy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeploy.Click
            ' A blank or whitespace-only server name stops here, before any control is changed, so
            ' there is nothing to undo.
            If txtServer.Text.Trim.Length = 0 Then
                InfoBox.ErrorBox("Invalid SQL Server", "Please select or enter an SQL server.")
                Exit Sub
            End If
            If Not System.IO.File.Exists(_PackageFile) Then
                InfoBox.ErrorBox("Package Not Found", "The package " & _PackageFile & " does not exist; package the profile first.")
                Exit Sub
            End If

            lstMessages.Items.Clear()
            prgDeploy.Value = 0
            ' From here the controls are unlocked only by DeploymentComplete or the Catch below.
            SetDeployingState(True)
            Try
                ' The server name is trimmed. The user name and password are passed even when
                ' Windows authentication is checked.
                _Migrator = New DatabaseMigrator(txtServer.Text.Trim, chkWindowsAuth.Checked, Me, txtUserName.Text, txtPassword.Text)
                ' Only the database build starts here. Loading the data sets is chained from the
                ' BuildComplete handler.
                _Migrator.DeployMetaData(_PackageFile, _PackagePassword)
            Catch ex As Exception
                ' Exceptions thrown while creating or starting the migrator end up here. The
                ' controls are unlocked so the user can try again.
                AddMessage("Error: " & ex.Message)
                SetDeployingState(False)
            End Try
        End Sub

        Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
            Me.Close()
        End Sub

#End Region

#Region " Deployment Events "

        Private Sub _Migrator_BuildComplete(ByVal e As SQLManagerEventArgs) Handles _Migrator.BuildComplete
            Dim DataSets As New List(Of Integer)

            ShowProgress(e)
            ' Collects the key of each deployment data set in the package. For example, data sets
            ' with keys 4, 7 and 9 send {4, 7, 9} to DeployData. With no data sets, deployment
            ' finishes as soon as the build is done.
            For Each DataSet As DeployDataInfo In DatabaseMigrator.EnumDeploymentPackages(_PackageFile, _PackagePassword)
                DataSets.Add(DataSet.PrimaryKey)
            Next
            If DataSets.Count > 0 Then
                _Migrator.DeployData(_PackageFile, _PackagePassword, DataSets.ToArray)
            Else
                DeploymentComplete()
            End If
        End Sub

        Private Sub _Migrator_DeployDataComplete(ByVal e As SQLManagerEventArgs) Handles _Migrator.DeployDataComplete
            ShowProgress(e)
            DeploymentComplete()
        End Sub

        Private Sub _Migrator_ErrorReached(ByVal e As SQLManagerEventArgs) Handles _Migrator.ErrorReached
            AddMessage("Error: " & e.Message & " " & e.Detail)
            ' Clamped as in ShowProgress. This handler does not call SetDeployingState, so the
            ' controls stay as they were.
            prgDeploy.Value = Math.Max(0, Math.Min(100, e.ProgressPercent))
        End Sub

        Private Sub _Migrator_WarningReached(ByVal e As SQLManagerEventArgs) Handles _Migrator.WarningReached
            AddMessage("Warning: " & e.Message & " " & e.Detail)
        End Sub

        ''' <summary>
        ''' One handler serves all three progress events.
        ''' </summary>
        Private Sub _Migrator_ProgressUpdate(ByVal e As SQLManagerEventArgs) Handles _Migrator.ProgressUpdate, _Migrator.DeployDataInitialProgress, _Migrator.DeployDataProgress
            ShowProgress(e)
        End Sub

#End Region

#Region " Methods "

        Private Sub ShowProgress(ByVal e As SQLManagerEventArgs)
            AddMessage(e.Message & " " & e.Detail)
            ' Keeps the value within 0 to 100, because assigning a value outside a ProgressBar's
            ' range throws. For example, 120 shows as 100 and -5 as 0.
            prgDeploy.Value = Math.Max(0, Math.Min(100, e.ProgressPercent))
        End Sub

        Private Sub AddMessage(ByVal Message As String)
            ' Trim drops the trailing space left when Detail is empty, so "Done " becomes "Done".
            lstMessages.Items.Add(Message.Trim)
            ' Scrolls the list so the newest message is visible.
            lstMessages.TopIndex = lstMessages.Items.Count - 1
        End Sub

        Private Sub DeploymentComplete()
            ' Forces the bar to 100 even if the last reported percent was lower.
            prgDeploy.Value = 100
            AddMessage("Deployment complete.")
            SetDeployingState(False)
        End Sub

        Private Sub SetDeployingState(ByVal Deploying As Boolean)
            grpServer.Enabled = Not Deploying
            cmdDeploy.Enabled = Not Deploying
            ' Close is locked as well, so the Close button cannot close the form while migrator
            ' events are still arriving.
            cmdClose.Enabled = Not Deploying
        End Sub

        Private Sub SetLoginState()
            txtUserName.Enabled = Not chkWindowsAuth.Checked
            txtPassword.Enabled = Not chkWindowsAuth.Checked
        End Sub

#End Region

    End Class

End Namespace
