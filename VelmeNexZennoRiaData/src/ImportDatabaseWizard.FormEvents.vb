' Drives the import wizard's form events. On load it either prepares interactive mode, filling the
' database-type list and starting a background worker that searches for SQL Servers, or, when a
' package path was supplied, fills the package fields and enables an auto-start timer once the
' package connection verifies. A wait window stays up until the server combo is enabled again.
' Selection changes route to table-loading or panel-switching helpers, and Back and Next share
' ManageBackAndNext with a direction flag. Business-rule checks on the form and on DBETriggers,
' DBEHistory and DBEFunctions are all overridden so saves go ahead.
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.DBEngine.SQL
Partial Public Class ImportDatabaseWizard
    Inherits ZennoRia.UI.Windows.Forms.StandardForm

#Region " Form Methods "

    Private Sub LoadSQLServers()
        ' Clearing also removes the "Searching..." placeholder that the Load handler put in the
        ' list.
        Me.cboServers.Items.Clear()
        Dim server As SQLServerInfo
        Try
            For Each server In _SQLServers
                Me.cboServers.Items.Add(server.Server)
            Next
        Catch ex As Exception
            ' If enumeration throws partway through, servers already added stay in the list and
            ' "(local)" is appended to them.
            Me.cboServers.Items.Add("(local)")
        End Try


        ' Sorting is switched on after filling, so index 0 below is the alphabetically first
        ' entry, not the first server enumerated.
        Me.cboServers.Sorted = True

        If Me.cboServers.Items.Count > 0 Then
            Me.cboServers.SelectedIndex = 0
        End If
    End Sub

    Private Sub LoadDatabaseTypes()
        ' Rows pair a display text with the DatabaseType as an Int32, so SelectedValue can be cast
        ' back to DatabaseType elsewhere.
        Dim dt As New DataTable("DatabaseTypes")
        dt.Columns.Add("Desc", System.Type.GetType("System.String"))
        dt.Columns.Add("Value", System.Type.GetType("System.Int32"))
        Dim row As DataRow = dt.NewRow
        row("Desc") = "SQL Server Database"
        ' DataRow column lookup falls back to a case-insensitive match, so "value" resolves to the
        ' "Value" column.
        row("value") = DatabaseType.SQLServer
        dt.Rows.Add(row)

        row = dt.NewRow
        row("Desc") = "Microsoft Access Database"
        row("value") = DatabaseType.Access
        dt.Rows.Add(row)

        row = dt.NewRow
        row("Desc") = "Visual FoxPro Database"
        row("value") = DatabaseType.VisualFoxPro
        dt.Rows.Add(row)

        row = dt.NewRow
        row("Desc") = "Database Deployment Package"
        row("value") = DatabaseType.Package
        dt.Rows.Add(row)

        Me.cboDatabaseTypes.DataSource = dt
        Me.cboDatabaseTypes.DisplayMember = "Desc"
        Me.cboDatabaseTypes.ValueMember = "Value"
        ' Binding and selecting can raise SelectedValueChanged, which calls
        ' SetPanelsViaDatabaseType to show the matching panel.
        Me.cboDatabaseTypes.SelectedValue = DatabaseType.SQLServer
    End Sub

    Private Sub ImportDatabaseWizard_BusinessRulesChecked(ByVal e As VelmeNex.ZennoRia.Business.BusinessRulesCheckedEventArgs) Handles Me.BusinessRulesChecked
        ' Forcing the save means rule violations never block the wizard's own save.
        e.IgnoreRulesAndForceSave = True
    End Sub

    Private Sub ImportDatabaseWizard_ErrorSaving(ByVal e As VelmeNex.ZennoRia.Business.ErrorSavingByFormEventArgs) Handles Me.ErrorSaving
        MsgBox("Error saving...")
    End Sub

    Private Sub DBEImportDatabase_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' An empty _PackageToImport selects interactive mode; a non-empty one skips the server
        ' search entirely.
        If Me._PackageToImport.Length = 0 Then
            Me.LoadDatabaseTypes()
            Me.cboServers.Items.Add("Searching for SQL Servers, please wait...")
            Me.cboServers.SelectedIndex = 0
            MyWaitWindow.ShowWaitWindow("Searching...", "Searching for SQL Servers, please wait...")
            ' The search runs off the UI thread; the placeholder and wait window cover the time
            ' until results arrive.
            Me.ThreadLoadSQLServers.RunWorkerAsync()
        Else
            Me.txtPackageFile.Text = Me._PackageToImport
            Me.txtPackagePassword.Text = Me._PackagePassword

            ' The timer is enabled only when the package connection check succeeds; otherwise the
            ' form simply waits for the user.
            If VerifyDatabaseConnection(DatabaseType.Package) Then
                Me.tmAutoStart.Enabled = True
            End If
        End If

    End Sub

    Private Sub chkIndexes_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkIndexes.CheckedChanged
        ' The unique-index option only applies when indexes are imported.
        Me.chkUniqueIndexAsPrimary.Enabled = Me.chkIndexes.Checked
    End Sub

    Private Sub DBETriggers_BusinessRulesChecked(ByVal e As VelmeNex.ZennoRia.Business.BusinessRulesCheckedEventArgs) Handles DBETriggers.BusinessRulesChecked
        e.IgnoreRulesAndForceSave = True
    End Sub

    Private Sub DBEHistory_BusinessRulesChecked(ByVal e As VelmeNex.ZennoRia.Business.BusinessRulesCheckedEventArgs) Handles DBEHistory.BusinessRulesChecked
        e.IgnoreRulesAndForceSave = True
    End Sub

    Private Sub DBEFunctions_BusinessRulesChecked(ByVal e As VelmeNex.ZennoRia.Business.BusinessRulesCheckedEventArgs) Handles DBEFunctions.BusinessRulesChecked
        e.IgnoreRulesAndForceSave = True
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Me.fPackage.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.txtPackageFile.Text = Me.fPackage.FileName
        End If
    End Sub

    Private Sub cboServers_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboServers.EnabledChanged
        If Me.cboServers.Enabled Then
            ' Enabling the server combo is the signal that the search finished, so the wait window
            ' is hidden here.
            MyWaitWindow.HideWaitWindow()
        End If
    End Sub

    Private Sub cboDatabases_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDatabases.SelectedIndexChanged
        Try
            Select Case CType(Me.cboDatabaseTypes.SelectedValue, DatabaseType)
                Case DatabaseType.SQLServer
                    ' For SQL Server, index 0 never loads tables; only later entries do. For a
                    ' package, every selection loads its tables.
                    If Me.cboDatabases.SelectedIndex > 0 Then
                        Me.LoadSQLTables()
                    End If
                Case DatabaseType.Package
                    Me.LoadPackageTables()
            End Select
        Catch ex As Exception
            ' Loading failures are shown to the user instead of escaping the event handler.
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub cmdBrowseAccess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowseAccess.Click
        If Me.fAccess.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.txtAccessDatabase.Text = Me.fAccess.FileName.Trim
        End If
    End Sub

    Private Sub cmdBrowseVFP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowseVFP.Click
        If Me.fVFP.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.txtVFPDatabase.Text = Me.fVFP.FileName.Trim
        End If
    End Sub

    Private Sub cmdBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        ManageBackAndNext(False)
    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        ManageBackAndNext(True)
    End Sub

    Private Sub cboDatabaseTypes_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDatabaseTypes.SelectedValueChanged
        Me.SetPanelsViaDatabaseType()
    End Sub

#End Region

End Class
