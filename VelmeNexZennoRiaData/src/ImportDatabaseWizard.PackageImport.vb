#Region " Imports "

Imports System.ComponentModel
Imports System.IO
Imports System.Net.Mail
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports ActiproSoftware.Text
Imports Microsoft.SqlServer.Management.Smo
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.DBEngine.SQL
Imports VelmeNex.ZennoRia.UI.Windows.Forms

#End Region

Partial Public Class ImportDatabaseWizard : Inherits StandardForm

#Region " Methods "

	''' <summary>
	''' Dump all of the tables into the list so that the user can choose which ones to
	''' import.
	''' </summary>
	Private Sub LoadSQLTables()

		Dim objTable As Table
		Dim objTables As TableCollection
		' True when a connection is already open. The method then neither connects nor
		' disconnects, leaving the connection as it found it.
		Dim blnShouldDisconnect As Boolean = _SQLSchema.IsConnected

		MyWaitWindow.ShowWaitWindow("Loading...", "Loading the available tables from the database " & Me.cboDatabases.Text.Trim() & ", please wait...")

		'Connect
		If blnShouldDisconnect = False Then
			ConnectSQL()
		End If

		'Remove all previous items
		Me.lvTables.BeginUpdate()
		Me.lvTables.Items.Clear()

		objTables = _SQLSchema.Databases(Me.cboDatabases.Text.Trim()).Tables

		For Each objTable In objTables
			If objTable.IsSystemObject = False Then
				' The "schema.name" text is the same form that is later checked against the
				' selected table list.
				AddTableToList(objTable.Schema & "." & objTable.Name.Trim(), "", "")
			End If
		Next

		Me.lvTables.EndUpdate()

		'Disconnect
		If blnShouldDisconnect = False Then
			DisconnectSQL()
		End If

		MyWaitWindow.HideWaitWindow()

	End Sub

	''' <summary>
	''' Dumps the broken rules to an HTML file and opens the file
	''' </summary>
	Private Sub ShowBrokenRulesIfNeeded()

		' GetRandomFileName only builds a name and creates no file on disk. The report is written
		' under that name with .html so Process.Start opens it with the default HTML handler.
		Dim strReportFilename As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

		If _BrokenRulesHTML.Length <> 0 Then

			strReportFilename = Path.ChangeExtension(strReportFilename, ".html")

			_BrokenRulesHTML.AppendLine("</table></body></html>")

			File.WriteAllText(strReportFilename, _BrokenRulesHTML.ToString())

			Try
				Process.Start(strReportFilename)
			Catch ex As System.ComponentModel.Win32Exception
				' No program opens the page (Mono finds none for a file), so its place is shown.
				Messaging.InfoBox.ErrorBox("Broken Rules", "The broken rules of the import are listed in " & strReportFilename & ".")
			End Try

		End If

	End Sub

	''' <summary>
	''' Add Brokern Rules To HTML Variable which will be used to dump the information
	''' to an HTML File so the user can read the errors and issues that occured
	''' during import.
	''' </summary>
	Private Sub LogBrokenRules(ByVal Rules As BusinessRulesCheckedEventArgs)

		If Rules.CountOfBrokenRulesTotal = 0 Then
			Exit Sub
		End If

		' The header is written only once, before the first broken rule is logged. The closing
		' tags are added when the report is shown.
		If _BrokenRulesHTML.Length = 0 Then
			_BrokenRulesHTML.AppendLine("<html><body style='font-family: Arial, Verdana;font-size: 9pt;background-color: #ffffff;'>")
			_BrokenRulesHTML.AppendLine("<table cellpadding='2' cellspacing='0' border='0'>")
		End If


		' ToArray takes a snapshot, so the list is not enumerated while it might change.
		For Each objBusinessRules As BrokenRule In Rules.AllBrokenRules.Item(Rules.BusinessObject).ToArray()
			AddBrokenRuleToHTML(Rules.BusinessObject, objBusinessRules)
		Next

	End Sub

	Private Sub AddBrokenRuleToHTML(ByVal ParentBO As BusinessLayer, ByVal Rule As BrokenRule)
		_BrokenRulesHTML.AppendLine("<tr><td>")
		_BrokenRulesHTML.AppendLine(ParentBO.GetFieldDescription(Rule.FieldName))
		_BrokenRulesHTML.AppendLine(": </td><td>")
		_BrokenRulesHTML.AppendLine(Rule.Description)
		_BrokenRulesHTML.AppendLine("</td></tr>")
	End Sub

	''' <summary>
	''' Takes all of the information from the user and begins exporting their physical database
	''' schema into a data dictionary profile
	''' </summary>
	Private Sub StartConversion()

		Dim intTotalTasks As Integer = 0

		Me.cmdBack.Visible = False
		Me.cmdNext.Visible = False
		Me.cmdCancel.Enabled = False

		If _DatabaseType <> DatabaseType.SaveFile Then

			'Get the database name
			_Databasename = Path.GetFileNameWithoutExtension(Me.cboDatabases.Text.Trim())

			If _DatabaseType <> DatabaseType.Database Then
				'Get the server name
				_ServerName = Me.cboDatabases.Text.Trim()
			End If

			intTotalTasks = 1

			'Add the selected table counts
			intTotalTasks += _TableNames.Count

		Else

			'Get all of the database names
			'The one with 'All Databases' will be skipped
			If Me.cboDatabases.SelectedIndex = 0 Then
				' Index 0 is the 'All Databases' entry, so it is not counted. For example, 4
				' items means 3 databases.
				intTotalTasks = Me.cboDatabases.Items.Count - 1
			Else
				intTotalTasks = 1
			End If

			'This one includes the server name
			intTotalTasks = intTotalTasks * 2

			'One for the databases table
			intTotalTasks += 2

			'Add the selected table counts
			intTotalTasks += lvTables.CheckedItems.Count * 2

		End If

		'Add 2 tasks for each selected object that the user wants to convert
		If _DatabaseType = DatabaseType.Database Then
			intTotalTasks += 4

			If chkStoredProcedures.Checked = True Then
				intTotalTasks += 2
			End If
			If chkIndexes.Checked = True Then
				intTotalTasks += 2
			End If
			If chkViews.Checked = True Then
				intTotalTasks += 2
			End If
		End If

		'Initialize the progress UI
		prgConvert.Value = 0
		' This total is raised again in PackageImport by the number of views, assemblies and
		' stored procedures.
		prgConvert.Maximum = intTotalTasks
		prgConvert.Step = 1
		SetProgressMessage("Generating import script, please wait...", False)

		bwConvert.RunWorkerAsync()

	End Sub

	''' <summary>
	''' Sets the progress status message
	''' </summary>
	''' <param name="Message"></param>
	''' <remarks></remarks>
	Private Sub SetProgressMessage(ByVal Message As String, ByVal Increment As Boolean)
		Me.lblProgress.Text = Message
		' With Increment False only the message text changes and the progress bar stays where
		' it is.
		If Increment = True Then
			prgConvert.PerformStep()
		End If

	End Sub

#End Region

	Private Function CommonAddDatabase(ByVal Description As String, Optional ByVal SkipSave As Boolean = False) As Integer

		Dim intAddCount As Integer = 0
		Dim strDatabaseName As String

		UpdateProgress("Creating database...")

		strDatabaseName = _Databasename.Trim()
		' Each candidate is rebuilt from the base name. For example, if Sales and Sales_1
		' exist, the result is Sales_2.
		Do While DBEDatabases.GetDatabaseNameCount(_ProfilePK, strDatabaseName) > 0
			intAddCount += 1
			strDatabaseName = _Databasename.Trim() & "_" & intAddCount.ToString()
		Loop

		DBEDatabases.NewRow()

		With DBEDatabases
			.db_dbe_pk = _ProfilePK
			.db_name = strDatabaseName
			.db_desc = Description

			If SkipSave = False Then
				.Save()
			End If

		End With

		' With SkipSave the row is not saved, so the key returned is whatever the new row
		' holds before saving.
		Return DBEDatabases.db_pk

	End Function

	Private Sub PackageImport(Optional ByVal DatabaseName As String = "")

		Dim intLoopCounter As Integer = 0
		Dim dr As DataRow
		Dim intNewDatabasePK As Integer = 0
		Dim slTableNames As Specialized.StringCollection
		Dim blnUserDefinedFunctionsExists As Boolean = False
		Dim blnTriggersExists As Boolean = False

		' _PackageFolder is joined directly to the file names, so it must end with a path
		' separator. These files are required, while functions and triggers are optional.
		_Databases.ReadXml(_PackageFolder & "Databases.xml")
		_Tables.ReadXml(_PackageFolder & "Tables.xml")
		_Fields.ReadXml(_PackageFolder & "Fields.xml")
		_FileGroups.ReadXml(_PackageFolder & "FileGroups.xml")
		_DataFiles.ReadXml(_PackageFolder & "DataFiles.xml")
		_Indexes.ReadXml(_PackageFolder & "Indexes.xml")
		_IndexFields.ReadXml(_PackageFolder & "IndexFields.xml")
		_Relationships.ReadXml(_PackageFolder & "Relationships.xml")
		_Views.ReadXml(_PackageFolder & "Views.xml")
		_ViewIndexes.ReadXml(_PackageFolder & "ViewIndexes.xml")
		_ViewIndexFields.ReadXml(_PackageFolder & "ViewIndexFields.xml")
		_Assemblies.ReadXml(_PackageFolder & "Assemblies.xml")
		_Procedures.ReadXml(_PackageFolder & "StoredProcedures.xml")
		_Scripts.ReadXml(_PackageFolder & "ProfileScripts.xml")
		_DeploymentData.ReadXml(_PackageFolder & "DeploymentData.xml")
		If File.Exists(_PackageFolder & "UserDefinedFunctions.xml") Then
			_Functions.ReadXml(_PackageFolder & "UserDefinedFunctions.xml")
			blnUserDefinedFunctionsExists = True
		End If
		If File.Exists(_PackageFolder & "Triggers.xml") Then
			_Triggers.ReadXml(_PackageFolder & "Triggers.xml")
			blnTriggersExists = True
		End If
		If chkPackageIncludeHistory.Checked = True Then
			_History.ReadXml(_PackageFolder & "History.xml")
		End If

		For Each dr In _Procedures.Rows
			' Everything from the first IF EXISTS through the CREATE PROCEDURE [schema].[name]
			' line is removed, so only the body after that header is stored. Singleline lets
			' the dot span lines, and the lazy quantifiers stop at the first match of each
			' part. A script whose header line does not end in CR LF does not match and is
			' kept unchanged.
			dr.Item("sp_procedure") = Regex.Replace(CStr(dr.Item("sp_procedure")), "IF EXISTS.*?DROP PROCEDURE.*?GO.*?GO.*?CREATE PROCEDURE \[.*?\]\.\[.*?\]\r\n", String.Empty, RegexOptions.Singleline Or RegexOptions.IgnoreCase)
		Next
		For Each dr In _Functions.Rows
			dr.Item("udf_procedure") = Regex.Replace(CStr(dr.Item("udf_procedure")), "IF EXISTS.*?DROP FUNCTION.*?GO.*?GO.*?CREATE FUNCTION \[.*?\]\.\[.*?\]\r\n", String.Empty, RegexOptions.Singleline Or RegexOptions.IgnoreCase)
		Next

		prgConvert.Maximum += _Views.Rows.Count
		prgConvert.Maximum += _Assemblies.Rows.Count
		' Only rows with a positive sp_pk are counted, matching the rows
		' PackageImportProcedures actually adds. PackageImportProcedures later replaces this
		' filter.
		_Procedures.DefaultView.RowFilter = "sp_pk > 0"
		prgConvert.Maximum += _Procedures.DefaultView.Count

		DBEDatabases.SkipFileGroupVerification = True

		If DatabaseName.Length > 0 Then
			' Apostrophes are doubled so a name such as O'Brien stays valid inside the
			' DataView filter string.
			_Databases.DefaultView.RowFilter = "db_name='" & DatabaseName.Replace("'", "''") & "'"
		End If

		'This will force the save process on table.Save() down below to save the temp deplyment
		'data records to the primary key so that we can update them when the database is imported
		'with the new primary keys from the tables.
		DBEDeploymentData.RegisterForeignKey(DBETables, "tbl_pk")

		For intLoopCounter = 0 To _Databases.DefaultView.Count - 1

			dr = _Databases.DefaultView.Item(intLoopCounter).Row

			' 0 means every package database becomes a new database. Any other value merges
			' everything into that existing database, and file groups are then not imported.
			If _DatabasePKToImportInto = 0 Then
				_Databasename = CType(dr.Item("db_name"), String).Trim

				intNewDatabasePK = CommonAddDatabase(CType(dr.Item("db_desc"), String), SkipSave:=False)
			Else
				DBEDatabases.FillByPrimaryKey(_DatabasePKToImportInto)
				intNewDatabasePK = DBEDatabases.db_pk
				_Databasename = CType(dr.Item("db_name"), String).Trim
			End If

			' Dictionary.Add throws on a repeated key, so each package database must appear only
			' once in the package. When merging, every one is listed under the same new pk.
			If _ConvertDatabasePks.ContainsKey(intNewDatabasePK) = False Then _ConvertDatabasePks.Add(intNewDatabasePK, New List(Of Integer))
			_ConvertDatabasePks.Item(intNewDatabasePK).Add(CType(dr.Item("db_pk"), Integer))
			_DatabasePksNewByOld.Add(CInt(dr.Item("db_pk")), intNewDatabasePK)
			UpdateProgress(_Databasename & " successfully created...")

			If _DatabasePKToImportInto = 0 Then
				PackageImportFileGroups(CInt(dr.Item("db_pk")))
			End If
			PackageImportTables(CInt(dr.Item("db_pk")), intNewDatabasePK)
			PackageImportViews(CInt(dr.Item("db_pk")), intNewDatabasePK)
			PackageImportAssemblies(CInt(dr.Item("db_pk")))
			PackageImportProcedures(CInt(dr.Item("db_pk")))
			If blnUserDefinedFunctionsExists = True Then
				PackageImportFunctions(CInt(dr.Item("db_pk")))
			End If
		Next

		PackageImportScripts()
		PackageImportDeploymentData()

		UpdateProgress("Saving changes, please wait...")

		' Tables are saved before deployment data so the registered foreign key can update
		' dd_table. It is unregistered only after DBEDeploymentData.Save.
		DBETables.Save()
		DBEFields.Save()
		DBEViews.Save()
		DBEViewIndexes.Save()
		DBEViewIndexFields.Save()
		DBEAssemblies.Save()
		DBEProcedures.Save()
		DBEScripts.Save()
		DBEDeploymentData.Save()
		DBEDeploymentData.UnregisterForeignKey(DBETables)

		If chkPackageIncludeHistory.Checked Then
			BuildTableConversionList(intNewDatabasePK, DBEDatabases.db_pk)
			PackageImportHistory()
			DBEHistory.Save()
		End If

		' Functions are saved only if something was added, since the functions file may be
		' missing from the package.
		If DBEFunctions.IsDirty Then
			DBEFunctions.Save()
		End If

		' Indexes, relationships and triggers are added only after tables and fields have been
		' saved, so the saved table rows can be found by name and schema.
		If DBEDatabases.MoveFirst Then
			Do
				'Each package database that was imported into this one, several when merging
				For Each intNewDatabasePK In _ConvertDatabasePks.Item(DBEDatabases.db_pk)
					BuildTableConversionList(intNewDatabasePK, DBEDatabases.db_pk)

					' The list names each table's database as the package does, before a _N was added.
					slTableNames = BuildListOfSelectedTables(CStr(_Databases.Select("db_pk = " & intNewDatabasePK.ToString())(0)("db_name")))

					' Despite its name, intNewDatabasePK now holds the package's original db_pk,
					' because _ConvertDatabasePks maps new to old. That is the value tbl_db_pk
					' holds in _Tables.
					_Tables.DefaultView.RowFilter = "tbl_db_pk='" & intNewDatabasePK.ToString() & "'"

					For intLoopCounter = 0 To _Tables.DefaultView.Count - 1

						dr = _Tables.DefaultView.Item(intLoopCounter).Row

						' When merging into an existing database every table is processed.
						' Otherwise only tables selected in the list are processed, matched as
						' "schema.name".
						If _DatabasePKToImportInto <> 0 OrElse slTableNames.Contains(CStr(dr.Item("tbl_schema") & "." & dr.Item("tbl_name"))) Then

							UpdateProgress(CStr("Creating indexes, relationships, and triggers for " & dr.Item("tbl_schema") & "." & dr.Item("tbl_name") & " ..."))

							If DBETables.MoveByTableNameAndSchema(DBEDatabases.db_pk, CType(dr.Item("tbl_name"), String), CType(dr.Item("tbl_Schema"), String)) = True Then
								PackageImportIndexes(CInt(dr.Item("tbl_pk")))
								PackageImportRelationships(CInt(dr.Item("tbl_pk")))
								If blnTriggersExists = True Then
									PackageImportTriggers(CInt(dr.Item("tbl_pk")))
								End If
							End If

						End If
					Next
				Next

			Loop While DBEDatabases.MoveNext
		End If

		DBEIndexes.Save()
		DBEIndexFields.Save()
		DBERelationships.Save()
		DBETriggers.Save()

	End Sub

	Private Sub PackageImportScripts()

		Dim bo As DBEScriptsBO

		'Loop through the scripts and add them
		Using objList As New DBEScriptsBO
			objList.CopyDataFrom(_Scripts, BusinessCloneDataType.ClearAndFillFromCompleteTable)

			For Each bo In objList.GetEnumerable()

				' Scripts for a database not imported in this run are skipped.
				If bo.sc_db_ToExecuteOn <> 0 AndAlso _DatabasePksNewByOld.ContainsKey(bo.sc_db_ToExecuteOn) = False Then Continue For

				DBEScripts.NewRow()
				DBEScripts.sc_CreatedAt = Date.Now
				' 0 means no specific target database and stays 0.
				DBEScripts.sc_db_ToExecuteOn = If(bo.sc_db_ToExecuteOn = 0, 0, _DatabasePksNewByOld.Item(bo.sc_db_ToExecuteOn))
				DBEScripts.sc_dbe_pk = _ProfilePK
				DBEScripts.sc_Description = bo.sc_Description
				DBEScripts.sc_Priority = bo.sc_Priority
				DBEScripts.sc_Sql = bo.sc_Sql
				DBEScripts.sc_Type = bo.sc_Type
				' Imported scripts start again at version 0.
				DBEScripts.sc_Version = 0

			Next

		End Using

	End Sub

	Private Sub PackageImportDeploymentData()

		Dim bo As DBEDeploymentDataBO

		'Loop through the deployment data items and add them
		Using objList As New DBEDeploymentDataBO
			objList.CopyDataFrom(_DeploymentData, BusinessCloneDataType.ClearAndFillFromCompleteTable)

			For Each bo In objList.GetEnumerable()

				' Items that belong to a database not imported in this run are skipped.
				If _DatabasePksNewByOld.ContainsKey(bo.dd_database) = False Then Continue For

				DBEDeploymentData.NewRow()
				DBEDeploymentData.dd_childlevels = bo.dd_childlevels
				DBEDeploymentData.dd_created = Date.Now
				DBEDeploymentData.dd_database = _DatabasePksNewByOld.Item(bo.dd_database)
				DBEDeploymentData.dd_dbe_pk = _ProfilePK
				DBEDeploymentData.dd_desc = bo.dd_desc
				' An IfExists field that is not in the map becomes 0 instead of throwing.
				DBEDeploymentData.dd_fld_IfExistsField = If(_FieldPksAfterSaveNewByOld.ContainsKey(bo.dd_fld_IfExistsField), _FieldPksAfterSaveNewByOld.Item(bo.dd_fld_IfExistsField), 0)
				DBEDeploymentData.dd_mergetype = bo.dd_mergetype
				DBEDeploymentData.dd_name = bo.dd_name
				DBEDeploymentData.dd_password = bo.dd_password
				DBEDeploymentData.dd_selectioncriteria = bo.dd_selectioncriteria
				DBEDeploymentData.dd_serverorfilename = bo.dd_serverorfilename
				DBEDeploymentData.dd_sourcedatabase = bo.dd_sourcedatabase
				' Item throws if the package's table is missing from _TablePksAfterSaveByOld.
				' The foreign key registered above carries the real key into this row when
				' tables are saved.
				DBEDeploymentData.dd_table = _TablePksAfterSaveByOld.Item(bo.dd_table)
				DBEDeploymentData.dd_type = bo.dd_type
				DBEDeploymentData.dd_username = bo.dd_username
				DBEDeploymentData.dd_windowsauth = bo.dd_windowsauth

			Next

		End Using

	End Sub

	Private Sub PackageImportAssemblies(ByVal OriginalDatabasePK As Integer)

		Dim dr As DataRow
		Dim intLoopCounter As Integer
		Dim dc As DataColumn

		'Run the database filter
		_Assemblies.DefaultView.RowFilter = "as_db_pk='" & OriginalDatabasePK.ToString() & "'"

		For intLoopCounter = 0 To _Assemblies.DefaultView.Count - 1

			dr = _Assemblies.DefaultView.Item(intLoopCounter).Row

			UpdateProgress("Adding assemby " & Path.GetFileNameWithoutExtension(CStr(dr.Item("as_assemblypath"))) & "...")

			DBEAssemblies.NewRow()

			For Each dc In _Assemblies.Columns
				' The package's own key and database key are not copied, so they do not carry
				' over into the new row.
				If dc.ColumnName.Equals("as_pk", StringComparison.OrdinalIgnoreCase) = False AndAlso dc.ColumnName.Equals("as_db_pk", StringComparison.OrdinalIgnoreCase) = False Then
					DBEAssemblies.Item(dc.ColumnName) = dr.Item(dc.ColumnName)
				End If
			Next

			DBEAssemblies.as_created = DateTime.Now
		Next

	End Sub

	Private Sub PackageImportProcedures(ByVal OriginalDatabasePK As Integer)

		Dim dr As DataRow
		Dim intLoopCounter As Integer
		Dim dc As DataColumn

		'Run the database filter
		_Procedures.DefaultView.RowFilter = "sp_db_pk='" & OriginalDatabasePK.ToString() & "'"

		For intLoopCounter = 0 To _Procedures.DefaultView.Count - 1

			dr = _Procedures.DefaultView.Item(intLoopCounter).Row

			' Rows with a non-positive sp_pk are skipped. The progress count above leaves them
			' out too.
			If CInt(dr.Item("sp_pk")) > 0 Then

				UpdateProgress(CStr("Adding stored procedure " & dr("sp_name") & "..."))

				DBEProcedures.NewRow()
				For Each dc In _Procedures.Columns
					If dc.ColumnName.Equals("sp_pk", StringComparison.OrdinalIgnoreCase) = False AndAlso dc.ColumnName.Equals("sp_db_pk", StringComparison.OrdinalIgnoreCase) = False Then
						DBEProcedures.Item(dc.ColumnName) = dr.Item(dc.ColumnName)
					End If
				Next

				DBEProcedures.sp_created = DateTime.Now

			End If

		Next

	End Sub

	Private Sub PackageImportHistory()

		UpdateProgress("Adding history items...")

		Dim dr As DataRow
		Dim intLoopCounter As Integer
		Dim intConvertPk As Integer
		Dim objTransferedPKs As Object

		For intLoopCounter = 0 To _History.DefaultView.Count - 1

			dr = _History.DefaultView.Item(intLoopCounter).Row

			'Add the table
			DBEHistory.NewRow()

			DBEHistory.dbh_dbe_pk = _ProfilePK
			DBEHistory.dbh_historytype = CType(CInt(dr.Item("dbh_historytype")), DBEHistoryType)
			DBEHistory.dbh_type = CType(CInt(dr.Item("dbh_type")), DBEObjectType)

			Select Case DBEHistory.dbh_type
				Case DBEObjectType.Database
					' A database history row's parent is the profile itself.
					DBEHistory.dbh_typeparentpk = _ProfilePK
					If _DatabasePksNewByOld.TryGetValue(CInt(dr.Item("dbh_typepk")), intConvertPk) Then
						DBEHistory.dbh_typepk = intConvertPk
					End If
				Case DBEObjectType.Field
					If _TablePksNewByOld.TryGetValue(CInt(dr.Item("dbh_typeparentpk")), intConvertPk) Then
						' _TablePksNewByOld gives the key the table had before saving.
						' GetPostSavePrimaryKeyValue turns it into the saved key, which is why
						' history is imported only after DBETables.Save.
						objTransferedPKs = DBETables.GetPostSavePrimaryKeyValue(intConvertPk)
						If objTransferedPKs IsNot Nothing Then
							DBEHistory.dbh_typeparentpk = CInt(objTransferedPKs)
						End If
					End If
					If _FieldPksNewByOld.TryGetValue(CInt(dr.Item("dbh_typepk")), intConvertPk) Then
						objTransferedPKs = DBEFields.GetPostSavePrimaryKeyValue(intConvertPk)
						If objTransferedPKs IsNot Nothing Then
							DBEHistory.dbh_typepk = CInt(objTransferedPKs)
						End If
					End If
				Case DBEObjectType.Table
					If _DatabasePksNewByOld.TryGetValue(CInt(dr.Item("dbh_typeparentpk")), intConvertPk) Then
						DBEHistory.dbh_typeparentpk = intConvertPk
					End If
					If _TablePksNewByOld.TryGetValue(CInt(dr.Item("dbh_typepk")), intConvertPk) Then
						objTransferedPKs = DBETables.GetPostSavePrimaryKeyValue(intConvertPk)
						If objTransferedPKs IsNot Nothing Then
							DBEHistory.dbh_typepk = CInt(objTransferedPKs)
						End If
					End If
			End Select

			' When no mapping was found, the package's original key is kept as it is.
			If DBEHistory.dbh_typeparentpk = 0 Then
				DBEHistory.dbh_typeparentpk = CInt(dr.Item("dbh_typeparentpk"))
			End If
			If DBEHistory.dbh_typepk = 0 Then
				DBEHistory.dbh_typepk = CInt(dr.Item("dbh_typepk"))
			End If

			DBEHistory.dbh_oldname = CStr(dr.Item("dbh_oldname"))
			DBEHistory.dbh_timestamp = CDate(dr.Item("dbh_timestamp"))

		Next

	End Sub

	Private Sub PackageImportFunctions(ByVal OriginalDatabasePK As Integer)

		Dim dr As DataRow
		Dim intLoopCounter As Integer
		Dim dc As DataColumn

		'Run the database filter
		_Functions.DefaultView.RowFilter = "udf_db_pk='" & OriginalDatabasePK.ToString() & "'"

		For intLoopCounter = 0 To _Functions.DefaultView.Count - 1

			dr = _Functions.DefaultView.Item(intLoopCounter).Row

			If CInt(dr.Item("udf_pk")) > 0 Then

				UpdateProgress(CStr("Adding function " & dr("udf_name") & "..."))

				DBEFunctions.NewRow()
				For Each dc In _Functions.Columns
					If dc.ColumnName.Equals("udf_pk", StringComparison.OrdinalIgnoreCase) = False AndAlso dc.ColumnName.Equals("udf_db_pk", StringComparison.OrdinalIgnoreCase) = False Then
						DBEFunctions.Item(dc.ColumnName) = dr.Item(dc.ColumnName)
					End If
				Next

				DBEFunctions.udf_CreatedAt = DateTime.Now

			End If

		Next

	End Sub

End Class
