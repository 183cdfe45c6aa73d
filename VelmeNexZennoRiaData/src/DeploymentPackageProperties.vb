' Edits one deployment data record for a profile in a dialog. The constructor loads the profile's
' databases and tables, then either creates a new record or loads an existing one, and then fills
' the table list and the login panel. The combo boxes feed each other through their ListPopulating
' handlers, so the chosen database scopes the table list and the chosen table scopes the field
' list. Changing the table or the level rebuilds a list view showing that table and its related
' tables. Save and Cancel close the dialog only when Save or Undo returns Ok.
Imports System.Text
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.DBEngine.SQL
Imports VelmeNex.ZennoRia.Messaging
Imports VelmeNex.ZennoRia.UI


Public Class DeploymentPackageProperties
    Inherits VelmeNex.ZennoRia.UI.Windows.Forms.StandardForm

#Region " Member Variables "
    ''' <summary>
    ''' Profile key from the constructor, sent as the parameter for the database and source database
    ''' lists.
    ''' </summary>
    Private _ProfilePK As Integer = 0
#End Region

#Region " Constructors "
    Public Sub New(ByVal ProfilePK As Integer, Optional ByVal DeploymentPK As Integer = -1)
        MyBase.New()

        _ProfilePK = ProfilePK
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Loads this profile's databases before the combos requery, so DBEDatabases.Count and
        ' db_pk below refer to this profile.
        DBEDatabases.GetAll(_ProfilePK)

        cboDatabases.Requery()

        cboLevels.Requery()

        cboMergeType.Requery()

        DBETables.GetAllByProfilePK(ProfilePK)

        ' With no databases or no tables there is nothing to deploy, so the form sets Abort and
        ' returns before any record is created; the caller has to check DialogResult.
        If DBEDatabases.Count = 0 OrElse DBETables.Count = 0 Then
            MessageForm.ShowMessageByKey("DMTCreateDatabasesForDeployementData")
            Me.DialogResult = DialogResult.Abort
            Exit Sub
        End If

        ' -1 is the parameter's default and means a new record: it is added, tied to the profile
        ' and given the current database's key. Any other value loads that record and puts it into
        ' edit mode.
        If DeploymentPK = -1 Then
            DBEDeploymentData.Add()

            DBEDeploymentData.dd_dbe_pk = ProfilePK

            DBEDeploymentData.dd_database = DBEDatabases.db_pk
        Else

            DBEDeploymentData.FillByPrimaryKey(DeploymentPK)

            Edit()
        End If

        ' Runs after the record is set up, so the record's saved table can be selected again.
        LoadTables()

        SetupForm()

    End Sub

#End Region

#Region " Methods "

    Private Sub cboMergeType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMergeType.SelectedIndexChanged
        ' The field combo is used only by the IfExistsUseField merge type; every other type
        ' disables it.
        Dim meType As DBEDeploymentMergeType = CInt(cboMergeType.SelectedValue)
        If meType = DBEDeploymentMergeType.IfExistsUseField Then
            cboFields.Enabled = True
        Else
            cboFields.Enabled = False
        End If
    End Sub


    Private Sub cboFields_ListPopulating(ByVal e As VelmeNex.ZennoRia.UI.ListPopulatingEventArgs) Handles cboFields.ListPopulating
        Try
            ' Scopes the field list to the selected table. If the selected value cannot be
            ' converted, 0 is sent instead.
            e.Parameters(0).Value = CInt(cboTables.SelectedValue)

        Catch
            e.Parameters(0).Value = 0
        End Try
    End Sub

    Private Sub cboSourceDatabase_ListPopulating(ByVal e As VelmeNex.ZennoRia.UI.ListPopulatingEventArgs) Handles cboSourceDatabase.ListPopulating
        e.Parameters(0).Value = _ProfilePK
    End Sub

    Private Sub M4ButtonSave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M4ButtonSave1.Click

        ' When Save does not return Ok, the dialog stays open.
        If Save() = SaveUndoResult.Ok Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If

    End Sub

    Private Sub cboTables_ListPopulating(ByVal e As VelmeNex.ZennoRia.UI.ListPopulatingEventArgs) Handles cboTables.ListPopulating
        ' Scopes the table list to the selected database, or sends 0 when none is selected.
        If Not cboDatabases.SelectedValue Is Nothing Then
            e.Parameters(0).Value = cboDatabases.SelectedValue
        Else
            e.Parameters(0).Value = 0
        End If
    End Sub

    Private Sub cboDatabases_ListPopulating(ByVal e As VelmeNex.ZennoRia.UI.ListPopulatingEventArgs) Handles cboDatabases.ListPopulating
        e.Parameters(0).Value = _ProfilePK
    End Sub

    Private Sub cboLevels_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboLevels.SelectedIndexChanged
        ' Any error while rebuilding the hierarchy is ignored, which can leave the list view empty
        ' or partly filled.
        Try
            LoadTableHierarchy()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub cboDatabases_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDatabases.SelectedIndexChanged
        Try
            LoadTables()
        Catch ex As Exception

        End Try
    End Sub


    Private Sub cmdServerOrFileName_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdServerOrFileName.Click
        ' Any import type other than FromLiveSQLServer browses for an XML file instead of a server.
        If CInt(cboImportType.SelectedValue) = DBEDeploymentDataImportType.FromLiveSQLServer Then
            ' The browser is closed and disposed only after the chosen server name has been
            ' copied.
            Dim bs As New BrowseSQLServers
            If bs.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                txtServerorFileName.Text = bs.SelectedSQLServer.Trim()
            End If

            bs.Close()
            bs.Dispose()
        Else
            If brwXML.ShowDialog() = DialogResult.OK Then
                txtServerorFileName.Text = brwXML.FileName.Trim()
            End If
        End If

    End Sub

    Private Sub chkWindowsAuth_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkWindowsAuth.CheckedChanged

        ' Windows authentication makes the SQL username and password unnecessary.
        pnlSQLLogin.Enabled = Not chkWindowsAuth.Checked

        If chkWindowsAuth.Enabled Then
            'If you got here and it's enabled then the user is doing something to change it so clear the username and password
            txtUsername.Text = ""
            txtPassword.Text = ""
        End If
    End Sub

    Private Sub cboImportType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboImportType.SelectedIndexChanged
        Try
            lblServer.Visible = False
            lblFileName.Visible = False
            ' Only FromStaticXMLFile disables the SQL group and shows the file name label.
            ' FromLiveSQLServer and every other type use the server layout.
            Dim iType As DBEDeploymentDataImportType = CInt(cboImportType.SelectedValue)
            Select Case iType
                Case DBEDeploymentDataImportType.FromStaticXMLFile
                    grpSQL.Enabled = False
                    lblFileName.Visible = True
                Case DBEDeploymentDataImportType.FromLiveSQLServer
                    grpSQL.Enabled = True
                    lblServer.Visible = True
                Case Else  'Which is from a live DBE Data Connection
                    grpSQL.Enabled = True
                    lblServer.Visible = True
            End Select

        Catch ex As Exception
            ' If the import type cannot be read, the form falls back to the server layout.
            grpSQL.Enabled = True
            lblServer.Visible = True
        End Try

    End Sub

    Private Sub M4ButtonCancel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M4ButtonCancel1.Click
        ' Undo must return Ok before the dialog closes with Cancel.
        If Undo() = SaveUndoResult.Ok Then
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If
    End Sub

    Private Sub cboTables_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTables.SelectedIndexChanged
        Try
            ' Shows the query shape for the chosen table, or a placeholder if this step fails.
            Me.grpSELECT.Title = "SELECT * FROM " & cboTables.Text & " WHERE"
            LoadTableHierarchy()
        Catch ex As Exception
            Me.grpSELECT.Title = "SELECT * FROM [table] WHERE"
        End Try
        ' Runs outside the Try, so the field list follows the chosen table even when the hierarchy
        ' fails to load.
        Me.cboFields.Requery()

    End Sub

#Region " Methods "
    Private Sub SetupForm()
        ' The initial panel state follows the record's stored Windows authentication flag.
        pnlSQLLogin.Enabled = Not DBEDeploymentData.dd_windowsauth
    End Sub

    Private Sub LoadTables()
        Try
            ' The saved table key is read before the requery so it can be selected again once the
            ' list is rebuilt; if that fails, 0 is selected.
            Dim dd_table As Integer = DBEDeploymentData.dd_table
            cboTables.Requery()

            cboTables.SelectedValue = dd_table
        Catch ex As Exception
            cboTables.SelectedValue = 0
        End Try
    End Sub

    Private Sub LoadTableHierarchy()

        ' Row 0 is taken as the root table and every later row as a related table; the selected
        ' level is passed as the second argument. If the table has no rows, the Rows(0) access
        ' throws.
        Dim dt As DataTable = DBEDeploymentData.GetAllChildTables(CInt(cboTables.SelectedValue), CInt(cboLevels.SelectedValue))


        lvData.Items.Clear()
        Dim dr As DataRow
        Dim item As ListViewItem
        Dim text As StringBuilder
        'Add the root table node
        item = New ListViewItem("")


        dr = dt.Rows(0)
        item.SubItems.Add(dr("tbl_name"))
        item.SubItems.Add("N/A")
        item.ImageKey = "Table_sql.ico"

        lvData.Items.Add(item)


        For j As Integer = 1 To dt.Rows.Count - 1
            dr = dt.Rows(j)
            item = New ListViewItem("")

            text = New StringBuilder
            item.SubItems.Add(dr("tbl_name").ToString())

            ' Builds the link column. For example, a row with Orders, CustomerID, Customers and ID
            ' reads "Orders.CustomerID -> Customers.ID".
            text.Append(dr("tbl_name").ToString())
            text.Append(".")
            text.Append(dr("rl_foreignkeyfield").ToString())

            text.Append(" -> ")
            text.Append(dr("rl_primarykeytable").ToString())
            text.Append(".")
            text.Append(dr("rl_primarykeyfield").ToString())

            item.ImageKey = "Table_sql_create.ico"
            item.SubItems.Add(text.ToString())

            lvData.Items.Add(item)
        Next

        ' The table is disposed once its values have been copied into the list view items.
        dt.Dispose()

    End Sub

#End Region

#End Region

End Class
