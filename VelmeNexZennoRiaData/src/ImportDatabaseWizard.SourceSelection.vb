' Runs the source-selection side of a three-panel import wizard. Step 1 picks and checks a source:
' a SQL Server, an Access .mdb, a VFP .dbc or a package file. Step 2 lists that source's tables
' with check boxes, and step 3 runs the import on the bwConvert background worker.
' ManageBackAndNext moves between panels and gates each forward move on VerifyDatabaseConnection
' or VerifyTablesSelected, which store the chosen type, server, credentials, data source and table
' names in form fields that ConnectSQL and the import routines read later. A second worker
' enumerates SQL Servers off the UI thread, and the import reports back through ProgressInfo
' objects passed to bwConvert_ProgressChanged.
#Region " Imports "

Imports System.ComponentModel
Imports System.IO
Imports System.Data.OleDb

Imports Microsoft.SqlServer.Management.Smo

Imports VelmeNex.ZennoRia.Messaging
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.Strings
Imports VelmeNex.ZennoRia.Collections
Imports VelmeNex.ZennoRia.IO.Compression
Imports VelmeNex.ZennoRia.DBEngine
#End Region

Partial Public Class ImportDatabaseWizard
    Inherits VelmeNex.ZennoRia.UI.Windows.Forms.StandardForm

#Region " Form Level Routines "

    '*******************************************************************************
    ' chkWindowsIntegrated_CheckedChanged
    '*******************************************************************************
    Private Sub chkWindowsIntegrated_CheckedChanged( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs _
    ) Handles chkWindowsIntegrated.CheckedChanged
        ' With Windows-integrated login the user name and password are not used, so both inputs
        ' and their labels are disabled together; ConnectSQL likewise passes empty credentials
        ' when _WindowsIntegrated is set.
        txtSQLUserName.Enabled = Not chkWindowsIntegrated.Checked
        txtSQLPassword.Enabled = Not chkWindowsIntegrated.Checked
        lblSQLUsername.Enabled = Not chkWindowsIntegrated.Checked
        lblSQLPassword.Enabled = Not chkWindowsIntegrated.Checked
    End Sub

    '*******************************************************************************
    ' cmdSelectAll_Click
    '*******************************************************************************
    Private Sub cmdSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectAll.Click
        ' VerifyTablesSelected builds _TableNames from these check marks, so this button and
        ' Select None directly decide which tables the import receives.
        For Each Table As ListViewItem In lvTables.Items
            Table.Checked = True
        Next
    End Sub

    '*******************************************************************************
    ' cmdSelectNone_Click
    '*******************************************************************************
    Private Sub cmdSelectNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectNone.Click
        For Each Table As ListViewItem In lvTables.Items
            Table.Checked = False
        Next
    End Sub

    '*******************************************************************************
    ' tmAutoStart_Tick
    '*******************************************************************************
    Private Sub tmAutoStart_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmAutoStart.Tick

        ' The timer is switched off first so that this auto-start runs StartConversion only once;
        ' if it stayed enabled, every later tick would start another conversion.
        tmAutoStart.Enabled = False

        ' No verification runs on this path, so _DatabaseType and the other source fields must
        ' already hold their values before the timer fires.
        pnlStep1.Visible = False
        pnlStep2.Visible = False
        pnlStep3.Visible = True

        StartConversion()
    End Sub

#Region " Database Events "

    ''' <summary>
    ''' Every BusinessRulesChecked handler below follows this pattern: LogBrokenRules records the
    ''' broken rules, and IgnoreRulesAndForceSave is then set so the import carries on.
    ''' ShowBrokenRulesIfNeeded presents the log once the worker completes.
    ''' </summary>
    Private Sub DBEViews_BusinessRulesChecked(ByVal e As VelmeNex.ZennoRia.Business.BusinessRulesCheckedEventArgs) Handles DBEViews.BusinessRulesChecked
        LogBrokenRules(e)
        e.IgnoreRulesAndForceSave = True
    End Sub

    Private Sub DBEDatabases_BusinessRulesChecked(ByVal e As VelmeNex.ZennoRia.Business.BusinessRulesCheckedEventArgs) Handles DBEDatabases.BusinessRulesChecked
        LogBrokenRules(e)
        e.IgnoreRulesAndForceSave = True
    End Sub

    Private Sub DBEFields_BusinessRulesChecked(ByVal e As VelmeNex.ZennoRia.Business.BusinessRulesCheckedEventArgs) Handles DBEFields.BusinessRulesChecked
        LogBrokenRules(e)
        e.IgnoreRulesAndForceSave = True
    End Sub

    Private Sub DBETables_BusinessRulesChecked(ByVal e As VelmeNex.ZennoRia.Business.BusinessRulesCheckedEventArgs) Handles DBETables.BusinessRulesChecked
        LogBrokenRules(e)
        e.IgnoreRulesAndForceSave = True
    End Sub

    Private Sub DBEIndexes_BusinessRulesChecked(ByVal e As VelmeNex.ZennoRia.Business.BusinessRulesCheckedEventArgs) Handles DBEIndexes.BusinessRulesChecked
        LogBrokenRules(e)
        e.IgnoreRulesAndForceSave = True
    End Sub

    Private Sub DBEDatafiles_BusinessRulesChecked(ByVal e As VelmeNex.ZennoRia.Business.BusinessRulesCheckedEventArgs) Handles DBEDatafiles.BusinessRulesChecked
        LogBrokenRules(e)
        e.IgnoreRulesAndForceSave = True
    End Sub

    Private Sub DBEFileGroups_BusinessRulesChecked(ByVal e As VelmeNex.ZennoRia.Business.BusinessRulesCheckedEventArgs) Handles DBEFileGroups.BusinessRulesChecked
        LogBrokenRules(e)
        e.IgnoreRulesAndForceSave = True
    End Sub

    Private Sub DBEIndexFields_BusinessRulesChecked(ByVal e As VelmeNex.ZennoRia.Business.BusinessRulesCheckedEventArgs) Handles DBEIndexFields.BusinessRulesChecked
        LogBrokenRules(e)
        e.IgnoreRulesAndForceSave = True
    End Sub

    Private Sub DBERelationships_BusinessRulesChecked(ByVal e As VelmeNex.ZennoRia.Business.BusinessRulesCheckedEventArgs) Handles DBERelationships.BusinessRulesChecked
        LogBrokenRules(e)
        e.IgnoreRulesAndForceSave = True
    End Sub

    Private Sub DBEViewIndexes_BusinessRulesChecked(ByVal e As VelmeNex.ZennoRia.Business.BusinessRulesCheckedEventArgs) Handles DBEViewIndexes.BusinessRulesChecked
        LogBrokenRules(e)
        e.IgnoreRulesAndForceSave = True
    End Sub

    Private Sub DBEViewIndexFields_BusinessRulesChecked(ByVal e As VelmeNex.ZennoRia.Business.BusinessRulesCheckedEventArgs) Handles DBEViewIndexFields.BusinessRulesChecked
        LogBrokenRules(e)
        e.IgnoreRulesAndForceSave = True
    End Sub

    Private Sub DBEAssemblies_BusinessRulesChecked(ByVal e As VelmeNex.ZennoRia.Business.BusinessRulesCheckedEventArgs) Handles DBEAssemblies.BusinessRulesChecked
        LogBrokenRules(e)
        e.IgnoreRulesAndForceSave = True
    End Sub

    Private Sub DBEProcedures_BusinessRulesChecked(ByVal e As VelmeNex.ZennoRia.Business.BusinessRulesCheckedEventArgs) Handles DBEProcedures.BusinessRulesChecked
        LogBrokenRules(e)
        e.IgnoreRulesAndForceSave = True
    End Sub

#End Region

#End Region

#Region " Private routines "

    '*******************************************************************************
    ' SetPanelsViaDatabaseType Method
    '*******************************************************************************
    Private Sub SetPanelsViaDatabaseType()
        ' All four panels are hidden first so that, at most, the one matching the selected type is
        ' visible; a type with no Case leaves every panel hidden.
        pnlSQLServer.Visible = False
        pnlAccessDatabase.Visible = False
        pnlVFP.Visible = False
        pnlPackage.Visible = False

        ' If the cast of SelectedValue throws, the empty Catch keeps every panel hidden instead of
        ' raising the error from a UI event.
        Try
            Select Case _
                CType( _
                    cboDatabaseTypes.SelectedValue, _
                    VelmeNex.ZennoRia.DBEngine.SQL.DatabaseType _
                )
                Case SQL.DatabaseType.SQLServerDatabase
                    pnlSQLServer.Visible = True
                Case SQL.DatabaseType.AccessDatabase
                    pnlAccessDatabase.Visible = True
                Case SQL.DatabaseType.VFPDatabase
                    pnlVFP.Visible = True
                Case SQL.DatabaseType.FDPackage
                    pnlPackage.Visible = True
            End Select
        Catch ex As Exception

        End Try
    End Sub

    '*******************************************************************************
    ' VerifyTablesSelected Method
    '  Verifies the user selected tables for processing.
    '*******************************************************************************
    Private Function VerifyTablesSelected() As Boolean
        Dim TableCount As Integer = 0
        Dim AnySelected As Boolean = False
        Dim Item As ListViewItem

        ' The list is rebuilt on every call, so it holds only the items checked right now. Package
        ' tables are stored with their "schema." prefix because AddTableToList puts that prefix
        ' into the item text.
        _TableNames = New System.Collections.Generic.List(Of String)

        For Each Item In lvTables.Items
            If Item.Checked Then
                TableCount = TableCount + 1
                _TableNames.Add(Item.Text.Trim)
            End If
        Next
        ' This returns True when at least one table is checked, which lets ManageBackAndNext
        ' advance. With nothing checked it returns False and the wizard stays on step 2.
        If (TableCount > 0) Then AnySelected = True

        Return AnySelected
    End Function

    '*******************************************************************************
    ' ManageBackAndNext Method
    '*******************************************************************************
    Private Sub ManageBackAndNext(ByVal MoveNext As Boolean)
        ' Forward moves validate the current step before switching panels. Back acts only from
        ' step 2, so it cannot leave step 3 while a conversion is running.
        Dim AllowChange As Boolean = True

        If MoveNext Then
            ' Next stays disabled while verification runs, which can take a while behind the wait
            ' window, so a second click cannot start another pass; it is re-enabled afterwards
            ' whatever the outcome.
            cmdNext.Enabled = False

            ' On step 3 neither check runs and no panel changes, so Next does nothing there.
            If pnlStep1.Visible Then
                AllowChange = VerifyDatabaseConnection()
            ElseIf pnlStep2.Visible Then
                AllowChange = VerifyTablesSelected()
            End If

            If AllowChange Then
                If pnlStep1.Visible Then
                    pnlStep1.Visible = False
                    pnlStep2.Visible = True
                    ' The button reads "Finish" on step 2 because the next forward press starts
                    ' the conversion instead of showing another panel.
                    cmdNext.Text = "Finish"
                    cmdBack.Visible = True
                ElseIf pnlStep2.Visible Then
                    pnlStep2.Visible = False
                    pnlStep3.Visible = True
                    ' The progress panel is made visible before StartConversion so that the
                    ' progress controls can be seen when the first reports arrive.
                    StartConversion()
                End If
            End If
            cmdNext.Enabled = True
        Else
            If pnlStep2.Visible Then
                pnlStep1.Visible = True
                pnlStep2.Visible = False
                cmdBack.Visible = False
                cmdNext.Text = "Next >"
            End If
        End If

    End Sub

    '*******************************************************************************
    ' VerifyDatabaseConnection Method
    '*******************************************************************************
    Private Function VerifyDatabaseConnection( _
        Optional ByVal TypeOfDatabase As DBEngine.SQL.DatabaseType = -1 _
        ) As Boolean
        ' Verified starts as True, so a type that matches no Case below reports success without
        ' checking anything.
        Dim Verified As Boolean = True

        ' The select buttons stay disabled until AddTableToList adds a row, so a failed or empty
        ' load leaves them off.
        cmdSelectAll.Enabled = False
        cmdSelectNone.Enabled = False

        ' -1 means "not supplied". Any other value overrides the combo box, so a caller can choose
        ' the source type without touching the UI selection.
        If TypeOfDatabase <> -1 Then
            _DatabaseType = TypeOfDatabase
        Else
            _DatabaseType = _
                CType( _
                    cboDatabaseTypes.SelectedValue, _
                    VelmeNex.ZennoRia.DBEngine.SQL.DatabaseType _
                )
        End If

        ' These values are copied into fields because ConnectSQL reads the fields, not the
        ' controls, when it reconnects later.
        _WindowsIntegrated = chkWindowsIntegrated.Checked
        _ServerName = cboServers.Text.Trim
        _UserName = txtSQLUserName.Text.Trim
        _Password = txtSQLPassword.Text.Trim

        ' Any earlier SQL session is closed before re-verifying, so changing the server or the
        ' type does not reuse an old connection.
        _SQLSchema.Disconnect()

        Select Case _DatabaseType

            Case SQL.DatabaseType.SQLServerDatabase
                MyWaitWindow.ShowWaitWindow( _
                    "Connecting...", "Attempting to connect to " & _
                    cboServers.Text.Trim & ", please wait..." _
                )
                If _SQLSchema.IsValidConnection( _
                    cboServers.Text.Trim, txtSQLUserName.Text.Trim, _
                    txtSQLPassword.Text.Trim) _
                Then
                    ' LoadSQLDatabases clears lvTables and fills cboDatabases with a placeholder
                    ' followed by the server's databases.
                    LoadSQLDatabases()
                Else
                    MessageForm.ShowMessageByKey("DMTInvalidLogin")
                    Verified = False
                End If

            Case SQL.DatabaseType.AccessDatabase
                MyWaitWindow.ShowWaitWindow( _
                    "Opening Access Database...", "Attempting to open " & _
                    txtAccessDatabase.Text.Trim & ", please wait..." _
                )
                ' The extension is upper-cased before the comparison, so "data.mdb" and "DATA.MDB"
                ' both pass, while any other extension is rejected before a connection is tried.
                If Not File.Exists(txtAccessDatabase.Text) OrElse _
                    Path.GetExtension(txtAccessDatabase.Text).ToUpper <> ".MDB" _
                Then
                    Verified = False
                Else
                    ' _DataSource has to be set first because GetAccessDatabaseConnectionString
                    ' builds the connection string from that field.
                    _DataSource = txtAccessDatabase.Text.Trim()
                    Verified = LoadOLEDBTables( _
                        txtAccessDatabase.Text.Trim(), GetAccessDatabaseConnectionString() _
                    )
                End If
                ' One message covers all three failures: a missing file, a wrong extension, and a
                ' file that would not open or list its tables.
                If Not Verified Then MessageForm.ShowMessageByKey("DMTInvalidAccessDatabase")

            Case SQL.DatabaseType.VFPDatabase
                MyWaitWindow.ShowWaitWindow( _
                    "Opening VFP Database...", "Attempting to open " & _
                    txtVFPDatabase.Text.Trim & ", please wait..." _
                )
                ' The same check as for Access, but for a .DBC extension.
                ' GetVFPDatabaseConnectionString also reads _DataSource, so it is set before the
                ' call.
                If Not File.Exists(txtVFPDatabase.Text) OrElse _
                    Path.GetExtension(txtVFPDatabase.Text).ToUpper <> ".DBC" _
                Then
                    Verified = False
                Else
                    _DataSource = txtVFPDatabase.Text.Trim
                    Verified = LoadOLEDBTables(txtVFPDatabase.Text.Trim(), GetVFPDatabaseConnectionString())
                End If
                If Not Verified Then MessageForm.ShowMessageByKey("DMTInvalidVFPDatabase")

            Case SQL.DatabaseType.FDPackage
                MyWaitWindow.ShowWaitWindow( _
                    "Opening Package...", _
                    "Attempting to open " & txtPackageFile.Text.Trim & ", please wait..." _
                )
                ' Only the file's existence is checked here; the password and the contents are
                ' tested when LoadPackageDatabases extracts the package, and that method shows its
                ' own messages.
                If File.Exists(txtPackageFile.Text) Then
                    _DataSource = txtPackageFile.Text.Trim
                    Verified = LoadPackageDatabases()
                Else
                    Verified = False
                    MessageForm.ShowMessageByKey( _
                        "DMTInvalidPackageFile", _
                        txtPackageFile.Text, "Specified package file could not be found." _
                    )
                End If
        End Select

        ' No Case returns early, so the wait window opened by whichever branch ran is closed here
        ' before the result is returned.
        MyWaitWindow.HideWaitWindow()

        Return Verified

    End Function

    ' Attempt to remove duplicate instance names
    '*******************************************************************************
    ' LoadSqlServerList Method
    '*******************************************************************************
    Private Function LoadSqlServerList() As List(Of VelmeNex.ZennoRia.DBEngine.SQL.SQLServerInfo)
        ' Each enumerated row becomes a SQLServerInfo in this list, which the background worker
        ' stores in _SQLServers for LoadSQLServers.
        Dim List As New List(Of VelmeNex.ZennoRia.DBEngine.SQL.SQLServerInfo)
        Dim i As Integer
        ' Passing False asks SMO to enumerate servers across the network, not just locally; this
        ' can be slow, which is why it runs on ThreadLoadSQLServers.
        Dim ServerTable As DataTable = SmoApplication.EnumAvailableSqlServers(False)

        If ServerTable.Rows.Count > 0 Then
            For i = 0 To ServerTable.Rows.Count - 1
                Dim Row As DataRow = ServerTable.Rows(i)
                Dim NewItem As VelmeNex.ZennoRia.DBEngine.SQL.SQLServerInfo
                Dim ValueFound As Boolean = False

                ' The row's name is compared with each stored Server, with both sides upper-cased,
                ' so "SRV1" and "srv1" count as the same entry and only the first row seen is
                ' kept.
                For Each NewItem In List
                    If NewItem.Server.ToUpper.CompareTo(CType(Row("name"), String).ToUpper) = 0 Then
                        ValueFound = True
                        Exit For
                    End If
                Next

                If Not ValueFound Then
                    ' The scan above leaves NewItem holding the last entry it visited, so it is
                    ' reset here so that no values carry over into the new entry.
                    NewItem = Nothing

                    NewItem.Server = CType(Row("Name"), String)
                    ' If the Instance or Version column cannot be cast to String, for example when
                    ' it holds DBNull, the Catch puts "" or "Unknown" in its place instead of
                    ' dropping the server.
                    Try
                        NewItem.InstanceName = CType(Row("Instance"), String)
                    Catch ex As Exception
                        NewItem.InstanceName = ""
                    End Try

                    NewItem.IsClustered = CType(Row("IsClustered"), Boolean)
                    NewItem.IsLocal = CType(Row("IsLocal"), Boolean)
                    Try
                        NewItem.Version = CType(Row("Version"), String)
                    Catch ex As Exception
                        NewItem.Version = "Unknown"
                    End Try
                    ' Name and Server are both filled from the same Name column.
                    NewItem.Name = CType(Row("Name"), String)

                    List.Add(NewItem)
                End If
            Next
        End If

        Return List
    End Function

#End Region

#Region " Background Worker Events "

    ''' <summary>
    ''' This runs on a pool thread, so it only assigns _SQLServers and touches no controls; the
    ''' combo box is filled in RunWorkerCompleted, which runs back on the UI thread.
    ''' </summary>
    Private Sub ThreadLoadSQLServers_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles ThreadLoadSQLServers.DoWork
        _SQLServers = LoadSqlServerList()
    End Sub

    Private Sub ThreadLoadSQLServers_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles ThreadLoadSQLServers.RunWorkerCompleted
        ' cboServers is enabled only after the list has loaded, so the user cannot pick a server
        ' from a half-filled list.
        LoadSQLServers()
        cboServers.Enabled = True
    End Sub

#End Region

#Region " Background Worker - Do Work "

    Private Sub bwConvert_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwConvert.DoWork
        ' _DatabaseType was set by VerifyDatabaseConnection; a type with no Case does no work, and
        ' the worker completes at once.
        Select Case _DatabaseType
            Case SQL.DatabaseType.SQLServerDatabase
                SQLImportDatabase()
            Case SQL.DatabaseType.AccessDatabase
                AccessImportDatabase()
            Case SQL.DatabaseType.VFPDatabase
                VFPImportDatabase()
            Case SQL.DatabaseType.FDPackage
                ' Index 0 is <All Databases>; any other entry imports that database alone.
                PackageImport(If(cboDatabases.SelectedIndex > 0, cboDatabases.Text.Trim(), ""))
        End Select
    End Sub

    Private Sub bwConvert_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bwConvert.ProgressChanged
        ' This runs on the UI thread. UserState carries a ProgressInfo; UpdateProgress sends
        ' Primary messages, and the other types drive the secondary field progress box.
        Dim Info As ProgressInfo = CType(e.UserState, ProgressInfo)

        Select Case Info.Type
            Case ProgressType.Primary
                SetProgressMessage(Info.Message, True)
            ' These phases share one group box, and the inner Select changes only its title.
            Case ProgressType.FieldSetup, ProgressType.IndexAndRelationships, ProgressType.StoredProcedures, _
                 ProgressType.UserDefinedFunctions

                Select Case Info.Type
                    Case ProgressType.FieldSetup
                        grpFieldProgress.Text = "Creating Fields"
                    Case ProgressType.IndexAndRelationships
                        grpFieldProgress.Text = "Creating Indexes and Relationships"
                    Case ProgressType.StoredProcedures
                        grpFieldProgress.Text = "Creating Stored Procedures"
                    Case ProgressType.UserDefinedFunctions
                        grpFieldProgress.Text = "Creating User-Defined Functions"
                    Case ProgressType.Views
                        grpFieldProgress.Text = "Creating Views"
                End Select

                ' A MaxValue of -1 hides the secondary box. Otherwise the bar is reset to 0 with
                ' MaxValue as its maximum, so a phase announced with 12 items expects FieldUpdate
                ' reports to move it through PerformStep.
                If Info.MaxValue = -1 Then
                    grpFieldProgress.Visible = False
                Else
                    prgFields.Value = 0
                    prgFields.Maximum = Info.MaxValue
                    lblFieldMsg.Text = "..."
                    grpFieldProgress.Visible = True
                    ' Refresh repaints the box now, so the new title shows before the next burst
                    ' of updates.
                    grpFieldProgress.Refresh()
                End If
            ' Each FieldUpdate shows its message as the current detail and moves the bar on by one
            ' Step.
            Case ProgressType.FieldUpdate
                lblFieldMsg.Text = Info.Message
                prgFields.PerformStep()
            Case ProgressType.Views
        End Select
    End Sub

    Private Sub bwConvert_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwConvert.RunWorkerCompleted
        ' On a worker exception the error is shown and the dialog ends with Abort, which skips the
        ' finalising steps and the broken-rules display.
        If e.Error IsNot Nothing Then
            System.Windows.Forms.MessageBox.Show(e.Error.Message, Me.Text, _
                System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            Return
        End If

        ' The label is refreshed straight away because the Sleep below blocks the UI thread and
        ' would otherwise stop "Finalizing..." from painting.
        SetProgressMessage("Finalizing...", False)
        lblProgress.Refresh()

        prgConvert.Value = prgConvert.Maximum
        ShowBrokenRulesIfNeeded()

        ' The one-second pause keeps the full bar on screen before setting DialogResult, which
        ' closes the form when it is shown modally.
        System.Threading.Thread.Sleep(1000)

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

#End Region

#Region " Common Support Routines "

    '*******************************************************************************
    ' UpdateProgress Method
    '*******************************************************************************
    Private Sub UpdateProgress(ByVal Message As String)
        ' The worker side calls this helper. ReportProgress sends Info to
        ' bwConvert_ProgressChanged on the UI thread, and the percentage of 0 is ignored there
        ' because only UserState is read.
        Dim Info As New ProgressInfo

        Info.Type = ProgressType.Primary
        Info.Message = Message

        bwConvert.ReportProgress(0, Info)
    End Sub

    '*******************************************************************************
    ' GetAccessDatabaseConnectionString Method
    '*******************************************************************************
    Private Function GetAccessDatabaseConnectionString() As String
        ' This uses the Jet 4.0 OLE DB provider, which matches the .MDB-only check in
        ' VerifyDatabaseConnection. The string is built from _DataSource, so that field must be
        ' set first.
        Return "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _DataSource & ";"
    End Function

    '*******************************************************************************
    ' GetVFPDatabaseConnectionString Method
    '*******************************************************************************
    Private Function GetVFPDatabaseConnectionString() As String
        ' The VFP OLE DB provider is given the .dbc path from _DataSource as its data source.
        Return "Provider=VFPOLEDB;Data Source=" & _DataSource
    End Function

    '*******************************************************************************
    ' GetOLEDBTables Method
    '*******************************************************************************
    Private Function GetOLEDBTables(ByVal Connection As OleDbConnection) As DataTable
        ' The restriction array is catalog, schema, table name and table type; Nothing means any
        ' value, and "TABLE" leaves out views and system tables.
        Return Connection.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})
    End Function

    '*******************************************************************************
    ' GetOLEDBColumns Method
    '*******************************************************************************
    Private Function GetOLEDBColumns( _
        ByVal Connection As OleDbConnection, _
        ByVal TableName As String _
    ) As DataTable
        ' This restricts the column schema to the single table named, with catalog, schema and
        ' column left open.
        Return Connection.GetOleDbSchemaTable(OleDbSchemaGuid.Columns, New Object() {Nothing, Nothing, TableName, Nothing})
    End Function

#End Region

#Region " Access/VFP Code "

#Region " Package Code "

    '*******************************************************************************
    ' LoadPackageDatabases Method
    '*******************************************************************************
    Private Function LoadPackageDatabases() As Boolean
        ' Each call gets its own temp folder named from the clock tick count, ending in a
        ' backslash so that file names such as "Databases.xml" can be appended directly.
        Dim TargetPath As String = StringBasics.AddBS(My.Computer.FileSystem.SpecialDirectories.Temp) & _
            "_PKG" & My.Computer.Clock.TickCount.ToString & "\"
        Dim Package As New PackageFile(txtPackageFile.Text, True, _
            False, txtPackagePassword.Text, CompressionType.Unknown)
        Dim Databases As New DataTable("DBEDatabases")
        Dim Results As PackageExtractionResultDetails
        Dim Database As DataRow
        Dim Result As Boolean = True

        If Not Directory.Exists(TargetPath) Then Directory.CreateDirectory(TargetPath)
        ' _PackageFolder is shared with LoadPackageTables, which reads Databases.xml and
        ' Tables.xml from it later.
        _PackageFolder = TargetPath

        Try
        ' Only the entries with an XML extension are extracted, because the database and table
        ' lists are read from those XML files.
        Results = Package.ExtractFiles( _
            Package.GetIndexesByFileExtension("XML"), PackageExtractionType.EntirePackage, _
            TargetPath, True)

        If Results.Results = PackageExtractionResult.Success Then
            cboDatabases.Enabled = True
            cboDatabases.Items.Clear()
            lvTables.Items.Clear()
            ' "<All Databases>" at index 0 is the marker that LoadPackageTables and
            ' bwConvert_DoWork test for when choosing between all databases and one.
            cboDatabases.Items.Add("<All Databases>")
            cboDatabases.SelectedIndex = 0

            Databases.ReadXml(_PackageFolder & "Databases.xml")

            If Databases.Rows.Count > 0 Then
                For Each Database In Databases.Rows
                    cboDatabases.Items.Add(CType(Database("db_name"), String))
                Next
            Else
                ' When extraction succeeds but Databases.xml has no rows, Results.Results is still
                ' Success, so none of the cases below match and the message is shown here.
                Result = False
                MessageForm.ShowMessageByKey( _
                    "DMTInvalidPackageFile", txtPackageFile.Text, _
                    "No databases were found in the package." _
                )
            End If
        Else
            Result = False
        End If

        ' Each failure code gets its own message. A failure code with no Case here shows nothing,
        ' although Result is still False.
        If Not Result Then
            Select Case Results.Results
                Case PackageExtractionResult.CRCError
                    MessageForm.ShowMessageByKey( _
                        "DMTInvalidPackageFile", txtPackageFile.Text, _
                        "CRC Error occurred when opening package." _
                    )
                Case PackageExtractionResult.FailedNoFiles
                    MessageForm.ShowMessageByKey( _
                        "DMTInvalidPackageFile", txtPackageFile.Text, _
                        "No files were extracted from the package." _
                    )
                Case PackageExtractionResult.FailedPasswordError
                    MessageForm.ShowMessageByKey( _
                        "DMTInvalidPackageFile", txtPackageFile.Text, _
                        "Password specified is invalid." _
                    )
                Case PackageExtractionResult.FailedUnresolved
                    MessageForm.ShowMessageByKey( _
                        "DMTInvalidPackageFile", txtPackageFile.Text, _
                        "The package file is intact but there were unresolved " & _
                        "errors when extracting certain files." _
                    )
            End Select
        Else
            ' Index 0 is selected at this point, so the table list is filled with the tables of
            ' every database in the package.
            LoadPackageTables()
        End If
        Finally
            ' The Finally disposes the package and the table even when extraction or the XML read
            ' throws.
            Package.Dispose()
            Databases.Dispose()
        End Try

        Return Result
    End Function

    '*******************************************************************************
    ' LoadPackageTables Method
    '*******************************************************************************
    Private Function LoadPackageTables() As Boolean
        Dim Tables As New DataTable("DBETables")
        Dim Databases As New DataTable("DBEDatabases")
        Dim Table As DataRow
        Dim Database As DataRow
        Dim i As Integer

        ' Both XML files are read again on every call, so the list always reflects the extracted
        ' files and the current combo selection.
        Databases.ReadXml(_PackageFolder & "Databases.xml")
        Tables.ReadXml(_PackageFolder & "Tables.xml")

        ' Apart from index 0, the view is filtered to the selected name, with single quotes
        ' doubled for the filter syntax; for example, O'Brien becomes db_name='O''Brien'.
        If cboDatabases.SelectedIndex <> 0 Then
            Databases.DefaultView.RowFilter = "db_name='" & cboDatabases.Text.Trim.Replace("'", "''") & "'"
        End If
        ' Sorting both views lists the tables grouped by database in name order, and by table name
        ' within each database.
        Databases.DefaultView.Sort = "db_name"
        Tables.DefaultView.Sort = "tbl_name"

        lvTables.Items.Clear()

        For i = 0 To Databases.DefaultView.Count - 1
            Database = Databases.DefaultView.Item(i).Row

            ' The tables view is re-filtered for each database by its key, which is converted to
            ' an integer string; for example, db_pk 7 gives tbl_db_pk='7'.
            Tables.DefaultView.RowFilter = "tbl_db_pk='" & CType(Database("db_pk"), Integer).ToString & "'"
            Dim j As Integer
            For j = 0 To Tables.DefaultView.Count - 1
                Table = Tables.DefaultView.Item(j).Row
                If cboDatabases.SelectedIndex = 0 Then
                    ' Package items show as "schema.table" and carry the database name as a
                    ' sub-item.
                    AddTableToList( _
                        CType(Table("tbl_name"), String), CType(Database("db_name"), String), _
                        CType(Table("tbl_schema"), String) _
                    )
                Else
                    AddTableToList( _
                        CType(Table("tbl_name"), String), CType(Database("db_name"), String), _
                        CType(Table("tbl_schema"), String) _
                    )
                End If

            Next

        Next

        Databases.Dispose()
        Tables.Dispose()

    End Function

#End Region

    '*******************************************************************************
    ' LoadOLEDBTables Method
    '*******************************************************************************
    Private Function LoadOLEDBTables( _
        ByVal DatabaseName As String, _
        ByVal ConnectionString As String _
    ) As Boolean
        Dim Result As Boolean = True
        Dim Table As DataRow
        Dim Tables As DataTable

        ' An Access or VFP file holds one database, so the combo box shows the file path as its
        ' only entry and is disabled.
        cboDatabases.Enabled = False
        cboDatabases.Items.Clear()
        cboDatabases.Items.Add(DatabaseName)
        cboDatabases.SelectedIndex = 0

        lvTables.Items.Clear()
        Try
            ' Any failure while opening the connection or reading the schema is caught, and the
            ' method returns False so that the caller shows its own message.
            Dim ActiveConnection As New OleDbConnection(ConnectionString)
            ActiveConnection.Open()

            Tables = GetOLEDBTables(ActiveConnection)
            For Each Table In Tables.Rows
                ' OLE DB tables are added without a schema or database name, so each item's text
                ' is just the trimmed table name.
                AddTableToList(CType(Table.Item("table_name"), String).Trim)
            Next
            ActiveConnection.Close()
            Tables.Dispose()
        Catch ex As Exception
            Result = False
        End Try

        Return Result
    End Function

    '*******************************************************************************
    ' AddTableToList Method
    '*******************************************************************************
    Private Sub AddTableToList( _
        ByVal TableName As String, Optional _
        ByVal DatabaseName As String = "", Optional _
        ByVal Schema As String = "" _
    )
        Dim Item As ListViewItem

        ' An empty schema gives the bare table name; otherwise the item text is "schema.table",
        ' and VerifyTablesSelected passes that text on unchanged.
        If Schema.Length = 0 Then
            Item = New ListViewItem(TableName)
        Else
            Item = New ListViewItem(Schema & "." & TableName)
        End If
        ' The select buttons are enabled here, so they turn on only once at least one table has
        ' been added.
        cmdSelectAll.Enabled = True
        cmdSelectNone.Enabled = True
        ' New items start checked, so Finish imports every listed table unless the user clears
        ' some of them.
        Item.Checked = True
        ' The database column is filled only for package tables, which are the only callers that
        ' pass a database name.
        If DatabaseName.Length > 0 Then
            Item.SubItems.Add(DatabaseName)
        End If
        lvTables.Items.Add(Item)

    End Sub
#End Region

#Region " SQL Code "

    '*******************************************************************************
    ' ConnectSQL Method
    '*******************************************************************************
    Private Sub ConnectSQL()
        ' Windows-integrated login sends empty user and password strings; otherwise the
        ' credentials captured by VerifyDatabaseConnection are used.
        If _WindowsIntegrated Then
            _SQLSchema.Connect(_ServerName, "", "", False)
        Else
            _SQLSchema.Connect(_ServerName, _UserName, _Password, False)
        End If
    End Sub

    '*******************************************************************************
    ' DisconnectSQL Method
    '*******************************************************************************
    Private Sub DisconnectSQL()
        _SQLSchema.Disconnect()
    End Sub

    '*******************************************************************************
    ' LoadSQLDatabases Method
    '*******************************************************************************
    Private Sub LoadSQLDatabases()
        ' A connection is opened only for as long as it takes to list the database names, and it
        ' is closed again before the method returns.
        Dim Database As Database

        ConnectSQL()

        cboDatabases.Enabled = True
        cboDatabases.Items.Clear()
        lvTables.Items.Clear()
        ' The placeholder sits at index 0, so the real databases start at index 1.
        cboDatabases.Items.Add("<Please select a database to load...>")
        cboDatabases.SelectedIndex = 0

        For Each Database In _SQLSchema.Databases
            cboDatabases.Items.Add(Database.Name.Trim)
        Next

        DisconnectSQL()
    End Sub

#End Region

End Class
