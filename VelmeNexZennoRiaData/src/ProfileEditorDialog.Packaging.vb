Imports System.IO
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.DBEngine.SQL
Imports VelmeNex.ZennoRia.IO.Compression
Imports VelmeNex.ZennoRia.Messaging
Imports VelmeNex.ZennoRia.Strings
Imports VelmeNex.ZennoRia.UI
Imports VelmeNex.ZennoRia.UI.Windows.Forms

Partial Public Class ProfileEditorDialog
    Inherits StandardForm

#Region " Types "

    ''' <summary>
    ''' The tool areas that the bottom panel of the editor can show.
    ''' </summary>
    Public Enum ToolAreaType
        SearchArea
    End Enum

#End Region

#Region " Public Members "

    ''' <summary>
    ''' The key of the profile this window edits; DatabaseMain finds an open window by it.
    ''' </summary>
    Public ReadOnly Property ProfilePrimaryKey() As Integer
        Get
            Return _ProfilePK
        End Get
    End Property

    ''' <summary>
    ''' Imports database structures (SQL Server, Access, Visual FoxPro or a package) into the
    ''' profile through the import wizard, then reloads the tree.
    ''' </summary>
    Public Sub ImportDatabase()
        Dim Wizard As New ImportDatabaseWizard(_ProfilePK)

        Wizard.ShowDialog()
        Wizard.Close()
        Wizard.Dispose()

        LoadTreeView()
    End Sub

    ''' <summary>
    ''' Imports the role-based security tables into a database of the profile.
    ''' </summary>
    Public Sub ImportSecurity()
        ImportSecurityTables()
    End Sub

    ''' <summary>
    ''' Imports the messaging and localization tables into a database of the profile.
    ''' </summary>
    Public Sub ImportMessaging()
        ImportMessagingTables()
    End Sub

#End Region

#Region " Window Events "

    ''' <summary>
    ''' Ctrl is read through the form's key preview, so that the detail menu can offer the
    ''' structure change without object history.
    ''' </summary>
    Private Sub ProfileEditorDialog_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        Me.KeyPreview = True
    End Sub

    Private Sub ProfileEditorDialog_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown, Me.KeyUp
        _CtrlDown = e.Control
    End Sub

    ''' <summary>
    ''' The main window offers the Import menu for the active profile window only.
    ''' </summary>
    Private Sub ProfileEditorDialog_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        If TypeOf Me.MdiParent Is DatabaseMain Then
            CType(Me.MdiParent, DatabaseMain).UpdateForProfileWindow(True, Me)
        End If
    End Sub

    Private Sub ProfileEditorDialog_Deactivate(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Deactivate
        If TypeOf Me.MdiParent Is DatabaseMain AndAlso CType(Me.MdiParent, DatabaseMain).ActiveMdiChild IsNot Me Then
            CType(Me.MdiParent, DatabaseMain).UpdateForProfileWindow(False, Nothing)
        End If
    End Sub

    Private Sub ProfileEditorDialog_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        SaveRegistry()
        If TypeOf Me.MdiParent Is DatabaseMain Then
            CType(Me.MdiParent, DatabaseMain).UpdateForProfileWindow(False, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' The window fills its parent's client area and follows it when the parent is resized.
    ''' </summary>
    Private Sub ProfileEditorDialog_ParentChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.ParentChanged
        If Me.Parent IsNot Nothing Then
            RemoveHandler Me.Parent.SizeChanged, AddressOf HandleParentSizeChanged
            AddHandler Me.Parent.SizeChanged, AddressOf HandleParentSizeChanged
        End If
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region

#Region " List Loaders "

    ''' <summary>
    ''' Makes a database the current one; its name is looked up only when it changes.
    ''' </summary>
    Private Sub SetCurrentDatabase(ByVal DatabasePK As Integer)
        If _DatabasePK <> DatabasePK Then
            _DatabasePK = DatabasePK
            _CurrentDatabaseName = DBEDatabases.GetDatabaseName(_DatabasePK)
        End If
    End Sub

    ''' <summary>
    ''' Lists the file groups of the database whose File Groups folder is selected.
    ''' </summary>
    Private Sub Load_FileGroupDetails()
        Dim DBETVItemTag As DBETVItem
        Dim ListViewPopulationSettings As New ListViewPopulationSettings

        DBETVItemTag = CType(tvProfile.SelectedNode.Tag, DBETVItem)

        ' The folder node carries its database's key.
        SetCurrentDatabase(DBETVItemTag.PrimaryKey)

        'Setup the column specifications
        With lstDetail.Columns
            .Clear()
            .Add(String.Empty, 24, HorizontalAlignment.Left)
            .Add("File Group Name", 200, HorizontalAlignment.Left)
            .Add("Default", 60, HorizontalAlignment.Left)
            .Add("Read Only", 70, HorizontalAlignment.Left)
            .Add("Created", 140, HorizontalAlignment.Left)
        End With

        ' Default and Read Only are filled by RowPopulating.
        With ListViewPopulationSettings
            .BusinessObjectType = "VelmeNex.ZennoRia.Business.DBEFileGroupsBO"
            .DisplayFieldNames.AddRange(New String() {"fg_name", "fg_created"})
            .FormatString = String.Empty
            .FormatColumns.Add(String.Empty, ListViewColumnPopulationType.DisplayField)
            .FormatColumns.Add("{0}", ListViewColumnPopulationType.DisplayField)
            .FormatColumns.Add(String.Empty, ListViewColumnPopulationType.ImageKey)
            .FormatColumns.Add(String.Empty, ListViewColumnPopulationType.ImageKey)
            .FormatColumns.Add("{1}", ListViewColumnPopulationType.DisplayField)
            .MethodToExecute = "GetAll;System.Int32"
            .ValueMember = "fg_pk"
        End With

        'Define the list view using the specification
        lstDetail.PopulationDataSourceSettings = ListViewPopulationSettings

        'Finally, require a refresh of the list view
        lstDetail.Requery()
    End Sub

    ''' <summary>
    ''' Lists the deployment data sets of the profile.
    ''' </summary>
    Private Sub Load_DeploymentDataDetails()
        Dim ListViewPopulationSettings As New ListViewPopulationSettings

        'Setup the column specifications
        With lstDetail.Columns
            .Clear()
            .Add(String.Empty, 24, HorizontalAlignment.Left)
            .Add("Name", 200, HorizontalAlignment.Left)
            .Add("Type", 80, HorizontalAlignment.Left)
            .Add("Description", 300, HorizontalAlignment.Left)
            .Add("Created", 140, HorizontalAlignment.Left)
        End With

        ' Type is filled by RowPopulating.
        With ListViewPopulationSettings
            .BusinessObjectType = "VelmeNex.ZennoRia.Business.DBEDeploymentDataBO"
            .DisplayFieldNames.AddRange(New String() {"dd_name", "dd_desc", "dd_created"})
            .FormatString = String.Empty
            .FormatColumns.Add(String.Empty, ListViewColumnPopulationType.DisplayField)
            .FormatColumns.Add("{0}", ListViewColumnPopulationType.DisplayField)
            .FormatColumns.Add(String.Empty, ListViewColumnPopulationType.ImageKey)
            .FormatColumns.Add("{1}", ListViewColumnPopulationType.DisplayField)
            .FormatColumns.Add("{2}", ListViewColumnPopulationType.DisplayField)
            .MethodToExecute = "GetAll;System.Int32"
            .ValueMember = "dd_pk"
        End With

        'Define the list view using the specification
        lstDetail.PopulationDataSourceSettings = ListViewPopulationSettings

        'Finally, require a refresh of the list view
        lstDetail.Requery()
    End Sub

    ''' <summary>
    ''' Lists the stored procedures of the database, of one category on a category node, with
    ''' the automatically generated ones while they are shown. Priority is column 1 and the
    ''' name column 2, as in the views and functions lists.
    ''' </summary>
    Private Sub Load_StoredProceduresDetails()
        Dim DBETVItemTag As DBETVItem
        Dim ListViewPopulationSettings As New ListViewPopulationSettings

        DBETVItemTag = CType(tvProfile.SelectedNode.Tag, DBETVItem)

        ' The folder and its category nodes carry their database's key.
        SetCurrentDatabase(DBETVItemTag.PrimaryKey)

        'Setup the column specifications
        With lstDetail.Columns
            .Clear()
            .Add(String.Empty, 24, HorizontalAlignment.Left)
            .Add("Priority", 50, HorizontalAlignment.Left)
            .Add("Procedure Name", 300, HorizontalAlignment.Left)
            .Add("Description", 250, HorizontalAlignment.Left)
            .Add("Created", 140, HorizontalAlignment.Left)
        End With

        ' Parameters: database key, show the generated procedures, a category node and its
        ' category (set by ListPopulating).
        With ListViewPopulationSettings
            .BusinessObjectType = "VelmeNex.ZennoRia.Business.DBEProceduresBO"
            .DisplayFieldNames.AddRange(New String() {"sp_name", "sp_desc", "sp_created", "sp_schema", "sp_priority"})
            .FormatString = String.Empty
            .FormatColumns.Add(String.Empty, ListViewColumnPopulationType.DisplayField)
            .FormatColumns.Add("{4}", ListViewColumnPopulationType.DisplayField)
            .FormatColumns.Add("{3}.{0}", ListViewColumnPopulationType.DisplayField)
            .FormatColumns.Add("{1}", ListViewColumnPopulationType.DisplayField)
            .FormatColumns.Add("{2}", ListViewColumnPopulationType.DisplayField)
            .MethodToExecute = "GetAll;System.Int32,System.Boolean,System.Boolean,System.String"
            .ValueMember = "sp_pk"
        End With

        'Define the list view using the specification
        lstDetail.PopulationDataSourceSettings = ListViewPopulationSettings

        'Finally, require a refresh of the list view
        lstDetail.Requery()
    End Sub

    ''' <summary>
    ''' Lists the CLR assemblies of the database in deployment order. Name, version and folder
    ''' are filled by RowPopulating from the assembly file.
    ''' </summary>
    Private Sub Load_AssembliesDetails()
        Dim DBETVItemTag As DBETVItem
        Dim ListViewPopulationSettings As New ListViewPopulationSettings

        DBETVItemTag = CType(tvProfile.SelectedNode.Tag, DBETVItem)

        SetCurrentDatabase(DBETVItemTag.PrimaryKey)

        'Setup the column specifications
        With lstDetail.Columns
            .Clear()
            .Add(String.Empty, 24, HorizontalAlignment.Left)
            .Add("Assembly", 200, HorizontalAlignment.Left)
            .Add("Version", 100, HorizontalAlignment.Left)
            .Add("Folder", 350, HorizontalAlignment.Left)
        End With

        With ListViewPopulationSettings
            .BusinessObjectType = "VelmeNex.ZennoRia.Business.DBEAssembliesBO"
            .DisplayFieldNames.AddRange(New String() {"as_assemblypath"})
            .FormatString = String.Empty
            .FormatColumns.Add(String.Empty, ListViewColumnPopulationType.DisplayField)
            .FormatColumns.Add(String.Empty, ListViewColumnPopulationType.ImageKey)
            .FormatColumns.Add(String.Empty, ListViewColumnPopulationType.ImageKey)
            .FormatColumns.Add(String.Empty, ListViewColumnPopulationType.ImageKey)
            .MethodToExecute = "GetAll;System.Int32"
            .ValueMember = "as_pk"
        End With

        'Define the list view using the specification
        lstDetail.PopulationDataSourceSettings = ListViewPopulationSettings

        'Finally, require a refresh of the list view
        lstDetail.Requery()
    End Sub

    ''' <summary>
    ''' Lists the user-defined functions of the database; the name is column 2.
    ''' </summary>
    Private Sub Load_UserDefinedFunctionDetails()
        Dim DBETVItemTag As DBETVItem
        Dim ListViewPopulationSettings As New ListViewPopulationSettings

        DBETVItemTag = CType(tvProfile.SelectedNode.Tag, DBETVItem)

        SetCurrentDatabase(DBETVItemTag.PrimaryKey)

        'Setup the column specifications
        With lstDetail.Columns
            .Clear()
            .Add(String.Empty, 24, HorizontalAlignment.Left)
            .Add("Priority", 50, HorizontalAlignment.Left)
            .Add("Function Name", 300, HorizontalAlignment.Left)
            .Add("Description", 250, HorizontalAlignment.Left)
            .Add("Created", 140, HorizontalAlignment.Left)
        End With

        With ListViewPopulationSettings
            .BusinessObjectType = "VelmeNex.ZennoRia.Business.DBEFunctionsBO"
            .DisplayFieldNames.AddRange(New String() {"udf_Name", "udf_Description", "udf_CreatedAt", "udf_Schema", "udf_Priority"})
            .FormatString = String.Empty
            .FormatColumns.Add(String.Empty, ListViewColumnPopulationType.DisplayField)
            .FormatColumns.Add("{4}", ListViewColumnPopulationType.DisplayField)
            .FormatColumns.Add("{3}.{0}", ListViewColumnPopulationType.DisplayField)
            .FormatColumns.Add("{1}", ListViewColumnPopulationType.DisplayField)
            .FormatColumns.Add("{2}", ListViewColumnPopulationType.DisplayField)
            .MethodToExecute = "GetAll;System.Int32"
            .ValueMember = "udf_pk"
        End With

        'Define the list view using the specification
        lstDetail.PopulationDataSourceSettings = ListViewPopulationSettings

        'Finally, require a refresh of the list view
        lstDetail.Requery()
    End Sub

    ''' <summary>
    ''' Lists the triggers of the table whose Triggers folder is selected.
    ''' </summary>
    Private Sub Load_TriggersDetails()
        Dim DBETVItemTag As DBETVItem
        Dim ListViewPopulationSettings As New ListViewPopulationSettings

        DBETVItemTag = CType(tvProfile.SelectedNode.Tag, DBETVItem)

        ' The folder keeps its table in ParentPK and its database in DatabasePK.
        If _TablePK <> DBETVItemTag.ParentPK Then
            _TablePK = DBETVItemTag.ParentPK
            _CurrentTableName = DBETables.GetTableNameAndSchema(_TablePK)
        End If
        SetCurrentDatabase(DBETVItemTag.DatabasePK)

        'Setup the column specifications
        With lstDetail.Columns
            .Clear()
            .Add(String.Empty, 24, HorizontalAlignment.Left)
            .Add("Trigger Name", 200, HorizontalAlignment.Left)
            .Add("Description", 300, HorizontalAlignment.Left)
            .Add("Created", 140, HorizontalAlignment.Left)
        End With

        With ListViewPopulationSettings
            .BusinessObjectType = "VelmeNex.ZennoRia.Business.DBETriggersBO"
            .DisplayFieldNames.AddRange(New String() {"tr_Name", "tr_Description", "tr_CreatedAt"})
            .FormatString = String.Empty
            .FormatColumns.Add(String.Empty, ListViewColumnPopulationType.DisplayField)
            .FormatColumns.Add("{0}", ListViewColumnPopulationType.DisplayField)
            .FormatColumns.Add("{1}", ListViewColumnPopulationType.DisplayField)
            .FormatColumns.Add("{2}", ListViewColumnPopulationType.DisplayField)
            .MethodToExecute = "GetAll;System.Int32"
            .ValueMember = "tr_pk"
        End With

        'Define the list view using the specification
        lstDetail.PopulationDataSourceSettings = ListViewPopulationSettings

        'Finally, require a refresh of the list view
        lstDetail.Requery()
    End Sub

#End Region

#Region " Package for Install "

    ''' <summary>
    ''' Writes the profile's deployment package, dbe_packagename in dbe_packagelocation,
    ''' protected by dbe_packagepassword: one XML file (with its schema) a metadata table, as the
    ''' import wizard and the deployment read them, and the assembly and static data files they
    ''' name. The stored procedures file also holds the insert, update and delete procedures
    ''' generated for the tables that ask for them and the procedures of the SQLCLR methods of the
    ''' assemblies that ask for them; each procedure's text is a whole script that drops and
    ''' creates it. Unattended (the /Build switch) it shows nothing; otherwise the profile is
    ''' validated first and the outcome is shown. Returns whether the package was written.
    ''' </summary>
    Private Function PackageProfileForInstall(ByVal unattended As Boolean) As Boolean
        Dim PackagePath As String = ""
        Dim WorkFolder As String = AddBS(Path.GetTempPath()) & "_DBEPKG" & Environment.TickCount.ToString() & Path.DirectorySeparatorChar
        Dim Tables As New Dictionary(Of String, DataTable)
        Dim Files As New List(Of String)

        If Not unattended Then
            Using Validation As New ValidateProfileDialog(_ProfilePK)
                If Validation.ShowDialog() <> DialogResult.OK Then
                    Return False
                End If
            End Using
        End If

        Try
            If DBEProfile.dbe_packagelocation.Trim.Length = 0 OrElse DBEProfile.dbe_packagename.Trim.Length = 0 Then
                Throw New InvalidOperationException("The profile names no package location and file name (Profile Properties).")
            End If
            PackagePath = AddBS(DBEProfile.dbe_packagelocation) & DBEProfile.dbe_packagename

            Using boDatabases As New DBEDatabasesBO, boFileGroups As New DBEFileGroupsBO, boDataFiles As New DBEDataFilesBO, _
                  boTables As New DBETablesBO, boFields As New DBEFieldsBO, boIndexes As New DBEIndexesBO, _
                  boIndexFields As New DBEIndexFieldsBO, boRelationships As New DBERelationshipsBO, boTriggers As New DBETriggersBO, _
                  boViews As New DBEViewsBO, boViewIndexes As New DBEViewIndexesBO, boViewIndexFields As New DBEViewIndexFieldsBO, _
                  boAssemblies As New DBEAssembliesBO, boProcedures As New DBEProceduresBO, boFunctions As New DBEFunctionsBO, _
                  boScripts As New DBEScriptsBO, boDeploymentData As New DBEDeploymentDataBO, boHistory As New DBEHistoryBO

                boDatabases.GetAll(_ProfilePK)
                AddPackageRows(Tables, "Databases.xml", "DBEDatabases", boDatabases)
                For Each Database As DataRow In boDatabases.CurrentDataTable.Select()
                    Dim DatabasePK As Integer = CInt(Database("db_pk"))

                    ' The database's own procedures come first; the generated ones follow.
                    boProcedures.FillByParentPrimaryKey(DatabasePK)
                    AddPackageRows(Tables, "StoredProcedures.xml", "DBEProcedures", boProcedures)

                    boFileGroups.GetAll(DatabasePK)
                    AddPackageRows(Tables, "FileGroups.xml", "DBEFileGroups", boFileGroups)
                    For Each FileGroup As DataRow In boFileGroups.CurrentDataTable.Select()
                        boDataFiles.GetAll(CInt(FileGroup("fg_pk")))
                        AddPackageRows(Tables, "DataFiles.xml", "DBEDataFiles", boDataFiles)
                    Next

                    boTables.GetAll(DatabasePK)
                    AddPackageRows(Tables, "Tables.xml", "DBETables", boTables)
                    If boTables.MoveFirst() Then
                        Do
                            boFields.GetAll(boTables.tbl_pk)
                            AddPackageRows(Tables, "Fields.xml", "DBEFields", boFields)
                            AddGeneratedProcedures(Tables("StoredProcedures.xml"), boTables, boFields)

                            boIndexes.GetAll(boTables.tbl_pk)
                            AddPackageRows(Tables, "Indexes.xml", "DBEIndexes", boIndexes)
                            For Each Index As DataRow In boIndexes.CurrentDataTable.Select()
                                boIndexFields.GetAll(CInt(Index("idx_pk")))
                                AddPackageRows(Tables, "IndexFields.xml", "DBEIndexFields", boIndexFields)
                            Next

                            boRelationships.FillByParentPrimaryKey(boTables.tbl_pk)
                            AddPackageRows(Tables, "Relationships.xml", "DBERelationships", boRelationships)
                            boTriggers.GetAll(boTables.tbl_pk)
                            AddPackageRows(Tables, "Triggers.xml", "DBETriggers", boTriggers)
                        Loop While boTables.MoveNext()
                    End If

                    boViews.GetAll(DatabasePK)
                    AddPackageRows(Tables, "Views.xml", "DBEViews", boViews)
                    For Each View As DataRow In boViews.CurrentDataTable.Select()
                        boViewIndexes.GetAll(CInt(View("vw_pk")))
                        AddPackageRows(Tables, "ViewIndexes.xml", "DBEViewIndexes", boViewIndexes)
                        For Each ViewIndex As DataRow In boViewIndexes.CurrentDataTable.Select()
                            boViewIndexFields.FillByParentPrimaryKey(CInt(ViewIndex("vidx_pk")))
                            AddPackageRows(Tables, "ViewIndexFields.xml", "DBEViewIndexFields", boViewIndexFields)
                        Next
                    Next

                    boAssemblies.GetAll(DatabasePK)
                    AddPackageRows(Tables, "Assemblies.xml", "DBEAssemblies", boAssemblies)
                    AddAssemblyProcedures(Tables("StoredProcedures.xml"), boAssemblies, WorkFolder)

                    boFunctions.GetAll(DatabasePK)
                    AddPackageRows(Tables, "UserDefinedFunctions.xml", "DBEFunctions", boFunctions)
                Next

                ' A profile without databases still writes every file the import reads.
                For Each Item As KeyValuePair(Of String, BusinessLayer) In New Dictionary(Of String, BusinessLayer) From { _
                        {"FileGroups.xml", boFileGroups}, {"DataFiles.xml", boDataFiles}, {"Tables.xml", boTables}, {"Fields.xml", boFields}, _
                        {"Indexes.xml", boIndexes}, {"IndexFields.xml", boIndexFields}, {"Relationships.xml", boRelationships}, _
                        {"Triggers.xml", boTriggers}, {"Views.xml", boViews}, {"ViewIndexes.xml", boViewIndexes}, _
                        {"ViewIndexFields.xml", boViewIndexFields}, {"Assemblies.xml", boAssemblies}, {"StoredProcedures.xml", boProcedures}, _
                        {"UserDefinedFunctions.xml", boFunctions}}
                    AddPackageRows(Tables, Item.Key, Item.Value.TableName, Item.Value, False)
                Next
                For Each Row As DataRow In Tables("StoredProcedures.xml").Select("sp_pk > 0")
                    Row("sp_procedure") = CreateProcedureScript("PROCEDURE", CStr(Row("sp_schema")), CStr(Row("sp_name")), NzString(Row("sp_precreate")), CStr(Row("sp_procedure")))
                Next
                For Each Row As DataRow In Tables("UserDefinedFunctions.xml").Rows
                    Row("udf_Procedure") = CreateProcedureScript("FUNCTION", CStr(Row("udf_Schema")), CStr(Row("udf_Name")), NzString(Row("udf_PreCreate")), CStr(Row("udf_Procedure")))
                Next

                boScripts.FillAllByProfile(_ProfilePK)
                AddPackageRows(Tables, "ProfileScripts.xml", "DBEScripts", boScripts)
                boDeploymentData.GetAll(_ProfilePK)
                AddPackageRows(Tables, "DeploymentData.xml", "DBEDeploymentData", boDeploymentData)
                boHistory.GetAll(_ProfilePK)
                AddPackageRows(Tables, "History.xml", "DBEHistory", boHistory)
            End Using

            Directory.CreateDirectory(WorkFolder)
            For Each Item As KeyValuePair(Of String, DataTable) In Tables
                ' Line breaks are written as character references, so that the scripts keep their
                ' CR LF when the file is read back.
                Using Writer As System.Xml.XmlWriter = System.Xml.XmlWriter.Create(WorkFolder & Item.Key, New System.Xml.XmlWriterSettings With {.NewLineHandling = System.Xml.NewLineHandling.Entitize})
                    Item.Value.WriteXml(Writer, XmlWriteMode.WriteSchema)
                End Using
                Files.Add(WorkFolder & Item.Key)
            Next

            ' The files the tables name go along: the assemblies and the static data files.
            For Each Row As DataRow In Tables("Assemblies.xml").Rows
                If File.Exists(CStr(Row("as_assemblypath"))) Then Files.Add(CStr(Row("as_assemblypath")))
            Next
            For Each Row As DataRow In Tables("DeploymentData.xml").Select("dd_type = " & CInt(DBEDeploymentType.StaticData).ToString())
                If File.Exists(NzString(Row("dd_serverorfilename"))) Then Files.Add(CStr(Row("dd_serverorfilename")))
            Next

            If Not Directory.Exists(DBEProfile.dbe_packagelocation) Then
                Directory.CreateDirectory(DBEProfile.dbe_packagelocation)
            End If
            Using Package As New PackageFile(PackagePath, DBEProfile.dbe_packagepassword.Length > 0, True, DBEProfile.dbe_packagepassword, CompressionType.Unknown)
                Package.AddFiles(Files.ToArray())
            End Using
        Catch ex As Exception
            If Not unattended Then
                InfoBox.ErrorBox("Package Not Created", ex.Message)
            Else
                Console.Error.WriteLine(ex.ToString())
            End If
            Return False
        Finally
            If Directory.Exists(WorkFolder) Then
                Directory.Delete(WorkFolder, True)
            End If
        End Try

        If Not unattended Then
            MessageForm.ShowMessage("Package Created", "The deployment package was written to " & PackagePath & ".", "", MessageFunction.OKOnly, MessagingIcon.Success, MessagingSounds.Success)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Adds the rows of a business object to the package table of a file (made as a copy of the
    ''' object's columns, under the table name the import reads), each key once.
    ''' </summary>
    Private Sub AddPackageRows(ByVal Tables As Dictionary(Of String, DataTable), ByVal FileName As String, ByVal TableName As String, _
                               ByVal Source As BusinessLayer, Optional ByVal AddRows As Boolean = True)
        Dim Target As DataTable = Nothing
        Dim KeyField As String = Source.PrimaryKeyFields(0)

        If Not Tables.TryGetValue(FileName, Target) Then
            Target = Source.CurrentDataTable.Clone()
            Target.TableName = TableName
            Target.PrimaryKey = New DataColumn() {}
            Tables.Add(FileName, Target)
        End If

        If AddRows Then
            For Each Row As DataRow In Source.CurrentDataTable.Select()
                If Target.Select("[" & KeyField & "] = " & CInt(Row(KeyField)).ToString()).Length = 0 Then
                    Target.ImportRow(Row)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Adds the insert, update and delete procedures that SprocGenerator writes for a table
    ''' whose flags ask for them, as generated procedures (key 0 and below, which the import
    ''' skips) of the table's database.
    ''' </summary>
    Private Sub AddGeneratedProcedures(ByVal Procedures As DataTable, ByVal Table As DBETablesBO, ByVal Fields As DBEFieldsBO)
        If Table.tbl_insertsproc Then
            AddProcedureRow(Procedures, Table.tbl_db_pk, Table.tbl_schema, Table.tbl_insertsprocname, "Insert procedure of " & Table.tbl_name, SprocGenerator.CreateInsertSproc(Table, Fields))
        End If
        If Table.tbl_updatesproc Then
            AddProcedureRow(Procedures, Table.tbl_db_pk, Table.tbl_schema, Table.tbl_updatesprocname, "Update procedure of " & Table.tbl_name, SprocGenerator.CreateUpdateSproc(Table, Fields))
        End If
        If Table.tbl_deletesproc Then
            AddProcedureRow(Procedures, Table.tbl_db_pk, Table.tbl_schema, Table.tbl_deletesprocname, "Delete procedure of " & Table.tbl_name, SprocGenerator.CreateDeleteSproc(Table, Fields))
        End If
    End Sub

    ''' <summary>
    ''' Adds a procedure for each SQLCLR procedure method of the assemblies whose
    ''' as_createsps is set, as ClrAssemblyEnumerator lists them (named by as_spnametype, in the
    ''' schema as_autosprocschema).
    ''' </summary>
    Private Sub AddAssemblyProcedures(ByVal Procedures As DataTable, ByVal Assemblies As DBEAssembliesBO, ByVal WorkFolder As String)
        For Each Assembly As DataRow In Assemblies.CurrentDataTable.Select()
            If CBool(Assembly("as_createsps")) Then
                Dim Schema As String = NzString(Assembly("as_autosprocschema"))
                Dim Enumerator As New ProcessStartInfo(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ClrAssemblyEnumerator.exe"))

                If Schema.Length = 0 Then Schema = "dbo"
                Directory.CreateDirectory(WorkFolder)
                Enumerator.Arguments = """" & CStr(Assembly("as_assemblypath")) & """ " & CInt(Assembly("as_spnametype")).ToString() & " " & Schema
                Enumerator.WorkingDirectory = WorkFolder
                Enumerator.UseShellExecute = False
                Enumerator.CreateNoWindow = True
                Using Run As Process = Process.Start(Enumerator)
                    Run.WaitForExit()
                End Using
                If File.Exists(WorkFolder & "exception.dat") Then
                    Throw New InvalidOperationException("The SQLCLR methods of " & CStr(Assembly("as_assemblypath")) & " could not be listed: " & File.ReadAllText(WorkFolder & "exception.dat"))
                End If

                Using Methods As FileStream = File.OpenRead(WorkFolder & "ClrMethods.dat")
                    For Each Item As KeyValuePair(Of String, ClrAssemblyEnumerator.AssemblyInfo) In ClrAssemblyEnumerator.AssemblyInfo.ReadFromStream(Methods)
                        For Each Sproc As KeyValuePair(Of String, String) In Item.Value.Sprocs
                            AddProcedureRow(Procedures, CInt(Assembly("as_db_pk")), Schema, Sproc.Key, "SQLCLR procedure of " & Item.Key, Sproc.Value)
                        Next
                    Next
                End Using
                File.Delete(WorkFolder & "ClrMethods.dat")
            End If
        Next
    End Sub

    ''' <summary>
    ''' Adds a generated procedure: its key is 0 or below, so that an import leaves it out.
    ''' </summary>
    Private Sub AddProcedureRow(ByVal Procedures As DataTable, ByVal DatabasePK As Integer, ByVal Schema As String, ByVal Name As String, ByVal Description As String, ByVal Body As String)
        Dim Row As DataRow = Procedures.NewRow()
        Dim LowestKey As Integer = 1

        For Each Procedure As DataRow In Procedures.Rows
            LowestKey = Math.Min(LowestKey, CInt(Procedure("sp_pk")))
        Next
        For Each Column As DataColumn In Procedures.Columns
            If Not Column.AllowDBNull AndAlso Column.DataType Is GetType(String) Then Row(Column) = ""
        Next
        Row("sp_pk") = LowestKey - 1
        Row("sp_db_pk") = DatabasePK
        Row("sp_schema") = Schema
        Row("sp_name") = Name
        Row("sp_desc") = Description
        Row("sp_Category") = ""
        Row("sp_procedure") = CreateProcedureScript("PROCEDURE", Schema, Name, "", Body)
        Procedures.Rows.Add(Row)
    End Sub

    ''' <summary>
    ''' The whole script of a procedure or function as a package holds it: drop it when it
    ''' exists, its pre-create code, then CREATE with its body (the import takes the body back
    ''' out).
    ''' </summary>
    Private Shared Function CreateProcedureScript(ByVal ObjectType As String, ByVal Schema As String, ByVal Name As String, ByVal PreCreate As String, ByVal Body As String) As String
        Dim Script As New System.Text.StringBuilder

        Script.Append("IF EXISTS (SELECT * FROM sys.objects WHERE object_id = OBJECT_ID(N'[").Append(Schema).Append("].[").Append(Name).Append("]'))").Append(vbCrLf)
        Script.Append("DROP ").Append(ObjectType).Append(" [").Append(Schema).Append("].[").Append(Name).Append("]").Append(vbCrLf)
        Script.Append("GO").Append(vbCrLf)
        Script.Append(PreCreate).Append(vbCrLf)
        Script.Append("GO").Append(vbCrLf)
        Script.Append("CREATE ").Append(ObjectType).Append(" [").Append(Schema).Append("].[").Append(Name).Append("]").Append(vbCrLf)
        Script.Append(Body)
        Return Script.ToString()
    End Function

#End Region

End Class
