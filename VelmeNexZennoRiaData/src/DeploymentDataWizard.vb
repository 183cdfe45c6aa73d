' Runs a wizard that builds deployment data packages for one profile. The user picks a source SQL
' Server connection, a data type (messaging or security), projects from the source database and a
' destination database. Finish hides the navigation buttons and starts a timer whose tick calls
' ProcessRecords. ProcessRecords loads the destination database and its tables, imports a
' framework package first when the required tables are missing, and then adds one package row per
' table through DbeDeploymentData. Each row holds the source connection settings and a WHERE
' clause built from the primary keys of the checked projects, which are kept in the list items'
' Tag; one Save follows before the completion page is shown.
Imports VelmeNex.ZennoRia
Imports VelmeNex.ZennoRia.DBEngine
Imports VelmeNex.ZennoRia.DBEngine.SQL
Imports VelmeNex.ZennoRia.UI
Imports VelmeNex.ZennoRia.UI.Windows.Forms
Imports VelmeNex.ZennoRia.Business
Imports System.Data.SqlClient
Imports VelmeNex.ZennoRia.Messaging

Public Class DeploymentDataWizard

#Region " Class Member Declarations "
    ''' <summary>
    ''' Profile key supplied by the constructor; it fills the list query parameters, the database
    ''' lookup, each package row and the import wizard.
    ''' </summary>
    Dim _ProfilePK As Integer = 0

#End Region

#Region "Constructor"
    ''' <summary>
    ''' The profile key is stored before InitializeComponent, so it is already set if any
    ''' designer-wired event fires during initialization.
    ''' </summary>
    Public Sub New(ByVal ProfilePK As Integer)
        MyBase.New()
        _ProfilePK = ProfilePK
        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

#Region " Control Events "

    ''' <summary>
    ''' The timer is switched off first so that each Finish leads to exactly one ProcessRecords run.
    ''' Running the work from a tick lets FinishClicked return and the package page appear before
    ''' processing starts.
    ''' </summary>
    Private Sub tmProcess_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmProcess.Tick
        tmProcess.Enabled = False

        ProcessRecords()
    End Sub

    ''' <summary>
    ''' Forward starts disabled on every visit and is enabled only by lstProjects_ItemChecked.
    ''' LoadProjects may send the user back to the source page if the connection fails.
    ''' </summary>
    Private Sub PageProjectSelection_PageActivated(ByVal e As VelmeNex.ZennoRia.UI.Windows.Forms.PageEventArgs) Handles PageProjectSelection.PageActivated
        WizardControl1.SetNavigationButtonStatus(VelmeNex.ZennoRia.UI.WizardNavigationButtons.Forward, VelmeNex.ZennoRia.UI.WizardNavigationButtonStatus.Disabled)
        LoadProjects()
    End Sub

    ''' <summary>
    ''' Forward is enabled only while at least one project is checked, so
    ''' GenerateWhereAndProjectList normally receives one or more checked items.
    ''' </summary>
    Private Sub lstProjects_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles lstProjects.ItemChecked
        If lstProjects.CheckedItems.Count > 0 Then
            WizardControl1.SetNavigationButtonStatus(VelmeNex.ZennoRia.UI.WizardNavigationButtons.Forward, VelmeNex.ZennoRia.UI.WizardNavigationButtonStatus.Enabled)
        Else
            WizardControl1.SetNavigationButtonStatus(VelmeNex.ZennoRia.UI.WizardNavigationButtons.Forward, VelmeNex.ZennoRia.UI.WizardNavigationButtonStatus.Disabled)
        End If
    End Sub

    ''' <summary>
    ''' Back, Next and Cancel are taken away while packages are created. ProcessRecords gives them
    ''' back on failure, and ShowCompletion re-enables Cancel as Close.
    ''' </summary>
    Private Sub WizardControl1_FinishClicked() Handles WizardControl1.FinishClicked
        WizardControl1.ShowBackButton = False
        WizardControl1.ShowNextButton = False
        WizardControl1.SetNavigationButtonStatus(VelmeNex.ZennoRia.UI.WizardNavigationButtons.Cancel, VelmeNex.ZennoRia.UI.WizardNavigationButtonStatus.Disabled)
        WizardControl1.SetActivePage(PageCreatePackages)

        tmProcess.Enabled = True
    End Sub

    ''' <summary>
    ''' Tells DbeDeploymentData to save its rows even when its business rules report problems.
    ''' </summary>
    Private Sub DbeDeploymentData_BusinessRulesChecked(ByVal e As BusinessRulesCheckedEventArgs) Handles DbeDeploymentData.BusinessRulesChecked
        e.IgnoreRulesAndForceSave = True
    End Sub

    ''' <summary>
    ''' The dialog is closed and disposed whichever button ended it; the server name is copied only
    ''' on OK.
    ''' </summary>
    Private Sub cmdServerOrFileName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdServerOrFileName.Click
        Dim frmBrowse As New BrowseSQLServers
        If frmBrowse.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            txtServerorFileName.Text = frmBrowse.SelectedSQLServer.Trim
        End If
        frmBrowse.Close()
        frmBrowse.Dispose()
    End Sub

    ''' <summary>
    ''' The profile key becomes the first parameter of the source database list's query.
    ''' </summary>
    Private Sub cboSourceDatabase_ListPopulating(ByVal e As ListPopulatingEventArgs) Handles cboSourceDatabase.ListPopulating
        e.Parameters(0).Value = _ProfilePK
    End Sub

    ''' <summary>
    ''' When Windows authentication is chosen, the SQL login panel is disabled and its fields are
    ''' emptied. BuildSourceConnectionString and CreateNewPackageRow therefore carry no stale
    ''' credentials.
    ''' </summary>
    Private Sub chkWindowsAuth_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkWindowsAuth.CheckedChanged
        pnlSQLLogin.Enabled = Not (chkWindowsAuth.Checked)
        If chkWindowsAuth.Checked Then
            txtUsername.Text = ""
            txtPassword.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Navigation is cancelled when a test connection fails, so the project page is only reached
    ''' with a working source.
    ''' </summary>
    Private Sub PageSourceConnection_NextClicked(ByVal e As VelmeNex.ZennoRia.UI.Windows.Forms.NextBackEventArgs) Handles PageSourceConnection.NextClicked
        If ValidateSourceConnection() = False Then
            e.CancelNavigation = True
        End If
    End Sub

    ''' <summary>
    ''' The connection is prefilled only while the server box is empty, so values the user has
    ''' entered survive when they return to this page.
    ''' </summary>
    Private Sub PageSourceConnection_PageActivated(ByVal e As VelmeNex.ZennoRia.UI.Windows.Forms.PageEventArgs) Handles PageSourceConnection.PageActivated
        If txtServerorFileName.Text.Length = 0 Then
            LoadCurrentSFConnection()
        End If
    End Sub

    Private Sub cboDestinationDB_ListPopulating(ByVal e As ListPopulatingEventArgs) Handles cboDestinationDB.ListPopulating
        e.Parameters(0).Value = _ProfilePK
    End Sub

#End Region

#Region " Source Connection Procedures "

    ''' <summary>
    ''' Copies the first data source's connection string into the source controls. Windows
    ''' authentication is checked only when both user ID and password are empty. The text boxes are
    ''' filled after Checked is set, so the handler's clearing cannot overwrite them.
    ''' </summary>
    Private Sub LoadCurrentSFConnection()
        Dim csbSF As New SqlConnectionStringBuilder(DataBasics.DataSources(0).ConnectionString)
        txtServerorFileName.Text = csbSF.DataSource
        chkWindowsAuth.Checked = ((csbSF.UserID.Length = 0) AndAlso (csbSF.Password.Length = 0))
        txtUsername.Text = csbSF.UserID
        txtPassword.Text = csbSF.Password
        cboSourceDatabase.Text = csbSF.InitialCatalog
    End Sub

    ''' <summary>
    ''' Opens and closes a connection as a test. Any exception makes the result False and shows a
    ''' warning box; the error detail is not shown.
    ''' </summary>
    Private Function ValidateSourceConnection() As Boolean

        Dim cnConnection As New SqlClient.SqlConnection(BuildSourceConnectionString())
        ValidateSourceConnection = True
        Try
            cnConnection.Open()
            cnConnection.Close()
        Catch ex As Exception
            ValidateSourceConnection = False
            InfoBox.ErrorBox("Invalid Connection", "The source connection provided could not be established.", Me, Nothing, MessagingCardinalPosition.Center, MessagingIcon.Warning)
        End Try

    End Function

    ''' <summary>
    ''' Uses integrated security when Windows authentication is checked, and otherwise the typed
    ''' user ID and password; the catalog comes from the combo box text.
    ''' </summary>
    Private Function BuildSourceConnectionString() As String
        Dim csbSource As New SqlConnectionStringBuilder
        csbSource.DataSource = txtServerorFileName.Text
        If chkWindowsAuth.Checked = True Then
            csbSource.IntegratedSecurity = True
        Else
            csbSource.UserID = txtUsername.Text
            csbSource.Password = txtPassword.Text
        End If
        csbSource.InitialCatalog = cboSourceDatabase.Text
        BuildSourceConnectionString = csbSource.ConnectionString
    End Function

#End Region

#Region " Project Selection Procedures "

    ''' <summary>
    ''' Fills lstProjects from the source database. Data type 1 reads MessageProjects titles and
    ''' data type 2 reads SFSProjects names. Each item's Tag holds the project key that later feeds
    ''' the package WHERE clauses.
    ''' </summary>
    Private Sub LoadProjects()

        Dim cnConnection As New SqlClient.SqlConnection(BuildSourceConnectionString())
        Dim daProjects As SqlClient.SqlDataAdapter = Nothing
        Dim drRow As DataRow
        Dim dtProjects As New DataTable
        Dim cmdProjects As New SqlCommand
        Dim strField As String = ""
        Dim strPKField As String = ""
        Dim lvItem As ListViewItem

        ' A second connection test before opening. On failure the wizard returns to the connection
        ' page and the list keeps its previous items.
        If ValidateSourceConnection() = False Then
            WizardControl1.SetActivePage(PageSourceConnection)
            Return
        End If

        Try
        cnConnection.Open()
        cmdProjects.Connection = cnConnection

        Select Case opgDataType.Value
            Case 1
                cmdProjects.CommandText = "SELECT * FROM MessageProjects ORDER BY prj_type, prj_title"
                strField = "prj_title"
                strPKField = "prj_pk"
            Case 2
                cmdProjects.CommandText = "SELECT * FROM SFSProjects ORDER BY sproj_name"
                strField = "sproj_name"
                strPKField = "sproj_pk"
        End Select

        daProjects = New SqlClient.SqlDataAdapter(cmdProjects)
        daProjects.Fill(dtProjects)

        lstProjects.Items.Clear()

        For Each drRow In dtProjects.Rows
            lvItem = New ListViewItem(CStr(drRow(strField)))
            lvItem.Tag = CInt(drRow(strPKField))

            ' Messaging projects get image 1 when prj_type is 1 and image 0 otherwise; every
            ' security project gets image 2.
            Select Case opgDataType.Value
                Case 1
                    If CInt(drRow("prj_type")) = 1 Then
                        lvItem.ImageIndex = 1
                    Else
                        lvItem.ImageIndex = 0
                    End If
                Case 2
                    lvItem.ImageIndex = 2
            End Select
            lstProjects.Items.Add(lvItem)
        Next

        Finally
        ' Runs even when the query or the row conversion throws. Any exception still propagates
        ' after the connection is closed and the objects are disposed.
        cnConnection.Close()

        If daProjects IsNot Nothing Then daProjects.Dispose()
        dtProjects.Dispose()
        cmdProjects.Dispose()
        End Try

    End Sub

#End Region

#Region " Generating Data Package Procedures "

    ''' <summary>
    ''' Every Package_ method follows one pattern. It builds the filter first, starts a fresh row
    ''' and names it, then sets the criteria, appends the project list to the description header,
    ''' and resolves the table key in the destination database.
    ''' </summary>
    Private Sub Package_MessageItems()

        Dim wapi As WhereAndProjectItem = GenerateWhereAndProjectList("msg_prj_pk")

        CreateNewPackageRow()
        DbeDeploymentData.dd_name = "Localization (Messages)"

        Dim mergeDataPackage As DBEDeploymentDataBO = DbeDeploymentData
        mergeDataPackage.dd_selectioncriteria = wapi.WhereText
        mergeDataPackage.dd_desc &= wapi.ProjectText
        mergeDataPackage.dd_table = DbeTables.GetTablePK(DbeDatabases.db_pk, "MessageItems")

    End Sub

    Private Sub Package_MessageLanguages()

        Dim wapi As WhereAndProjectItem = GenerateWhereAndProjectList("lng_prj_pk")

        CreateNewPackageRow()
        DbeDeploymentData.dd_name = "Localization (Languages)"

        Dim mergeDataPackage As DBEDeploymentDataBO = DbeDeploymentData
        mergeDataPackage.dd_selectioncriteria = wapi.WhereText
        mergeDataPackage.dd_desc &= wapi.ProjectText
        mergeDataPackage.dd_table = DbeTables.GetTablePK(DbeDatabases.db_pk, "MessageLanguages")

    End Sub

    Private Sub Package_SecurityRoles()

        Dim wapi As WhereAndProjectItem = GenerateWhereAndProjectList("rl_sproj_pk")

        CreateNewPackageRow()
        DbeDeploymentData.dd_name = "Security Roles"

        Dim mergeDataPackage As DBEDeploymentDataBO = DbeDeploymentData
        mergeDataPackage.dd_selectioncriteria = wapi.WhereText
        mergeDataPackage.dd_desc &= wapi.ProjectText
        mergeDataPackage.dd_table = DbeTables.GetTablePK(DbeDatabases.db_pk, "SFSRoles")

    End Sub

    ''' <summary>
    ''' Permissions and Users also set child levels to None; the other packages leave that field as
    ''' NewRow left it.
    ''' </summary>
    Private Sub Package_SecurityPermissions()

        Dim wapi As WhereAndProjectItem = GenerateWhereAndProjectList("pm_sproj_pk")

        CreateNewPackageRow()
        DbeDeploymentData.dd_name = "Security Permissions"
        DbeDeploymentData.dd_childlevels = DBEDeploymentChildrenLevels.None

        Dim mergeDataPackage As DBEDeploymentDataBO = DbeDeploymentData
        mergeDataPackage.dd_selectioncriteria = wapi.WhereText
        mergeDataPackage.dd_desc &= wapi.ProjectText
        mergeDataPackage.dd_table = DbeTables.GetTablePK(DbeDatabases.db_pk, "SFSPermissions")

    End Sub

    Private Sub Package_SecurityUsers()

        Dim wapi As WhereAndProjectItem = GenerateWhereAndProjectList("us_sproj_pk")

        CreateNewPackageRow()
        DbeDeploymentData.dd_name = "Security Users"
        DbeDeploymentData.dd_childlevels = DBEDeploymentChildrenLevels.None

        Dim mergeDataPackage As DBEDeploymentDataBO = DbeDeploymentData
        mergeDataPackage.dd_selectioncriteria = wapi.WhereText
        mergeDataPackage.dd_desc &= wapi.ProjectText
        mergeDataPackage.dd_table = DbeTables.GetTablePK(DbeDatabases.db_pk, "SFSUsers")

    End Sub

    ''' <summary>
    ''' Passes a full condition instead of a column name, because the filter reaches the project
    ''' through the permissions table. The text already contains "=", so no "={0}" is added. For key
    ''' 3 the clause becomes "(up_pm_pk IN (SELECT pm_pk FROM sfspermissions WHERE pm_sproj_pk =
    ''' 3))".
    ''' </summary>
    Private Sub Package_SecurityUsersXPermissions()

        Dim wapi As WhereAndProjectItem = GenerateWhereAndProjectList("up_pm_pk IN (SELECT pm_pk FROM sfspermissions WHERE pm_sproj_pk = {0})")

        CreateNewPackageRow()
        DbeDeploymentData.dd_name = "Security Users XPermissions"

        Dim mergeDataPackage As DBEDeploymentDataBO = DbeDeploymentData
        mergeDataPackage.dd_selectioncriteria = wapi.WhereText
        mergeDataPackage.dd_desc &= wapi.ProjectText
        mergeDataPackage.dd_table = DbeTables.GetTablePK(DbeDatabases.db_pk, "SFSUsersXPermissions")

    End Sub

    Private Sub Package_SecurityPreferences()

        Dim wapi As WhereAndProjectItem = GenerateWhereAndProjectList("sp_sproj_pk")

        CreateNewPackageRow()
        DbeDeploymentData.dd_name = "Security Preferences"

        Dim mergeDataPackage As DBEDeploymentDataBO = DbeDeploymentData
        mergeDataPackage.dd_selectioncriteria = wapi.WhereText
        mergeDataPackage.dd_desc &= wapi.ProjectText
        mergeDataPackage.dd_table = DbeTables.GetTablePK(DbeDatabases.db_pk, "SFSPreferences")

    End Sub

    Private Sub Package_SecurityRestrictions()

        Dim wapi As WhereAndProjectItem = GenerateWhereAndProjectList("rs_sproj_pk")

        CreateNewPackageRow()
        DbeDeploymentData.dd_name = "Security Context Restrictions"

        Dim mergeDataPackage As DBEDeploymentDataBO = DbeDeploymentData
        mergeDataPackage.dd_selectioncriteria = wapi.WhereText
        mergeDataPackage.dd_desc &= wapi.ProjectText
        mergeDataPackage.dd_table = DbeTables.GetTablePK(DbeDatabases.db_pk, "SFSRestrictions")

    End Sub

    ''' <summary>
    ''' Must run before each package's own assignments. It starts a new row and resets dd_desc to
    ''' the header, and the caller's &amp;= then appends the project list to that header rather than
    ''' to the previous row. The source connection settings, including the password text, are copied
    ''' from the connection page.
    ''' </summary>
    Private Sub CreateNewPackageRow()

        DbeDeploymentData.NewRow()

        With DbeDeploymentData
            .dd_dbe_pk = _ProfilePK
            .dd_database = DbeDatabases.db_pk
            .dd_desc = "Created through the Deployment Package Wizard and includes the following projects:" & Chr(13) & Chr(10) & Chr(13) & Chr(10)
            .dd_mergetype = DBEDeploymentMergeType.MergeDelete
            .dd_password = txtPassword.Text
            .dd_serverorfilename = txtServerorFileName.Text
            .dd_sourcedatabase = cboSourceDatabase.Text
            .dd_username = txtUsername.Text
            .dd_windowsauth = chkWindowsAuth.Checked
        End With

    End Sub

    Private Structure WhereAndProjectItem
        Public WhereText As String
        Public ProjectText As String
    End Structure

    ''' <summary>
    ''' Builds an OR-joined clause with one parenthesised term per checked project, plus a readable
    ''' list. Example: "msg_prj_pk" becomes "msg_prj_pk={0}", and checked keys 3 and 7 give
    ''' "(msg_prj_pk=3) OR (msg_prj_pk=7)". ProjectText becomes "- Title (3)" and "- Other (7)",
    ''' each ending in CR LF. With nothing checked, both strings are empty.
    ''' </summary>
    Private Function GenerateWhereAndProjectList(ByVal WhereFieldTest As String) As WhereAndProjectItem

        Dim wapi As New WhereAndProjectItem
        Dim lvItem As ListViewItem
        Dim strWhere As String = ""
        Dim strGatheredProjects As String = ""

        ' Any text that already contains "=" is treated as a complete format pattern and used as
        ' it is.
        If Not WhereFieldTest.Contains("=") Then
            WhereFieldTest &= "={0}"
        End If

        For Each lvItem In lstProjects.CheckedItems
            If strWhere.Length > 0 Then strWhere &= " OR "
            strWhere &= "(" & String.Format(WhereFieldTest, CInt(lvItem.Tag).ToString) & ")"
            strGatheredProjects &= "- " & lvItem.SubItems(0).Text & " (" & CInt(lvItem.Tag).ToString & ")" & Chr(13) & Chr(10)
        Next

        wapi.ProjectText = strGatheredProjects
        wapi.WhereText = strWhere

        Return wapi

    End Function

#End Region

#Region " Processing Procedures "
    ''' <summary>
    ''' If the destination has no MessageItems table yet, the messaging package is imported through
    ''' ImportDatabaseWizard before the two localization rows are created.
    ''' </summary>
    Private Sub ProcessMessaging()
        If DbeTables.HasTable(DbeDatabases.db_pk, "MessageItems") = False Then
            Dim frmImport As New ImportDatabaseWizard(_ProfilePK, DBEMod.GetCommonFolder() & "ZennoRiaMessaging.pkg", "framework", DbeDatabases.db_pk)
            frmImport.ShowDialog()
            frmImport.Close()
            frmImport.Dispose()
            ' The imported tables are read again, so that GetTablePK finds them.
            DbeTables.FillByParentPrimaryKey(DbeDatabases.db_pk)
        End If

        Package_MessageItems()
        Package_MessageLanguages()

        ' One Save is made after both rows are created.
        DbeDeploymentData.Save()
        ShowCompletion()
    End Sub

    ''' <summary>
    ''' Loads the profile's databases and seeks the one chosen as destination. If that fails,
    ''' navigation is restored, the destination page is shown and nothing is created.
    ''' </summary>
    Private Sub ProcessRecords()
        DbeDatabases.GetAll(_ProfilePK)
        If DbeDatabases.SeekToPrimaryKey(cboDestinationDB.SelectedValue) = False Then
            WizardControl1.ShowBackButton = True
            WizardControl1.ShowNextButton = True
            WizardControl1.SetNavigationButtonStatus(VelmeNex.ZennoRia.UI.WizardNavigationButtons.Cancel, VelmeNex.ZennoRia.UI.WizardNavigationButtonStatus.Enabled)
            WizardControl1.SetActivePage(PageDestinationDatabase)
            InfoBox.ErrorBox("Invalid Database", "Database could not be loaded.  Please select a valid database and try again.", Me, Nothing, MessagingCardinalPosition.Center, MessagingIcon.Error)
            Exit Sub
        End If

        ' Loads the destination's table list, which HasTable and GetTablePK read in the Process
        ' and Package_ methods.
        DbeTables.FillByParentPrimaryKey(DbeDatabases.db_pk)

        Select Case opgDataType.Value
            Case 1
                ProcessMessaging()
            Case 2
                ProcessSecurity()
        End Select

    End Sub

    ''' <summary>
    ''' SFSPermissions alone decides whether the security package must be imported first. The six
    ''' rows are then created in a fixed order and saved together.
    ''' </summary>
    Private Sub ProcessSecurity()

        If DbeTables.HasTable(DbeDatabases.db_pk, "SFSPermissions") = False Then
            Dim frmImport As New ImportDatabaseWizard(_ProfilePK, DBEMod.GetCommonFolder() & "Security.pkg", "framework", DbeDatabases.db_pk)
            frmImport.ShowDialog()
            frmImport.Close()
            frmImport.Dispose()
            ' The imported tables are read again, so that GetTablePK finds them.
            DbeTables.FillByParentPrimaryKey(DbeDatabases.db_pk)
        End If

        Package_SecurityRoles()
        Package_SecurityPermissions()
        Package_SecurityUsers()
        Package_SecurityUsersXPermissions()
        Package_SecurityPreferences()
        Package_SecurityRestrictions()

        DbeDeploymentData.Save()
        ShowCompletion()

    End Sub

#End Region

#Region " Completion Procedures "

    ''' <summary>
    ''' Cancel is relabelled Close and re-enabled, since FinishClicked disabled it for the duration
    ''' of the processing.
    ''' </summary>
    Private Sub ShowCompletion()
        WizardControl1.SetActivePage(PageComplete)
        WizardControl1.CancelButtonSettings.ButtonText = "&Close"
        WizardControl1.SetNavigationButtonStatus(WizardNavigationButtons.Cancel, WizardNavigationButtonStatus.Enabled)
    End Sub

#End Region

End Class
