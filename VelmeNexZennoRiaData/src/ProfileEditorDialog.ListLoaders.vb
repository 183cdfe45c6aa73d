' Loaders that switch the shared detail list view, lstDetail, to show what the selected tvProfile
' node stands for: a database's tables, a view's fields, a folder's views, a table's fields,
' indexes, relationships, profile scripts or change history. Each Load_*Details method reads the
' DBETVItem kept in the selected node's Tag, and most update the dialog's cached context fields
' (_DatabasePK, _TablePK, _ViewPK and the matching names) when the relevant key differs. Each then
' rebuilds lstDetail's columns, builds a ListViewPopulationSettings naming the business object,
' method and fields that feed those columns, assigns it and calls Requery. The history members
' work together: Load_HistoryCombos fills the two filter combos, Load_HistoryFilter turns their
' selections into a filter expression, and Load_HistoryItemDetail resolves one history record into
' names and an image key.
Imports System.IO
Imports VelmeNex.ZennoRia.DBEngine
Imports VelmeNex.ZennoRia.DBEngine.SQL
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.UI
Imports VelmeNex.ZennoRia.UI.Windows.Forms
Imports Microsoft.SqlServer.Management.Smo
Imports VelmeNex.ZennoRia.CodeGenerator

Partial Public Class ProfileEditorDialog
    Inherits StandardForm

    ''' <summary>
    ''' Lists the tables of a database, and runs both when the database node itself is selected and
    ''' when its tables folder is selected.
    ''' </summary>
    Private Sub Load_DatabaseDetails()
        Dim DBETVItemTag As DBETVItem
        Dim ListViewPopulationSettings As New ListViewPopulationSettings
        Dim DBETVItemParentTag As DBETVItem

        ' The selected node must carry a DBETVItem in its Tag, or the cast fails before any state
        ' is touched.
        DBETVItemTag = CType(tvProfile.SelectedNode.Tag, DBETVItem)

        ' Node types other than Database and TablesFolder leave the cached database context as it
        ' is and only rebuild the list.
        Select Case DBETVItemTag.Type

            ' A database node supplies its own key and display text, so no lookup is needed and
            ' the cache is overwritten unconditionally.
            Case DBEObjectType.Database

                _DatabasePK = DBETVItemTag.PrimaryKey
                _CurrentDatabaseName = DBETVItemTag.Text

            Case DBEObjectType.TablesFolder

                'Get primary key of the database (if it is different from the last primary key - OR if the last primary key is blank)
                DBETVItemParentTag = CType(tvProfile.Nodes(tvProfile.Nodes.IndexOf(tvProfile.SelectedNode.Parent)).Tag, DBETVItem)

                ' The parent is found among the tree's top-level nodes, so the folder is expected
                ' to sit directly under a root database node; the name lookup runs only when the
                ' key changes, so repeated clicks within one database skip it.
                If _DatabasePK <> DBETVItemParentTag.PrimaryKey Then
                    _DatabasePK = DBETVItemParentTag.PrimaryKey
                    _CurrentDatabaseName = DBEDatabases.GetDatabaseName(_DatabasePK)
                End If

        End Select

        'Setup the column specifications
        With lstDetail.Columns
            ' Clearing first lets each loader define its own column layout; the 24-pixel unnamed
            ' first column is shared by every loader in this file.
            .Clear()
            .Add(String.Empty, 24, HorizontalAlignment.Left)
            .Add("Table Name", 180, HorizontalAlignment.Left)
            .Add("File Group", 120, HorizontalAlignment.Left)
            .Add("Description", 250, HorizontalAlignment.Left)
        End With

        ' FormatColumns holds four entries for the four columns added above, and every loader here
        ' keeps that count equal to its column count.
        With ListViewPopulationSettings
            .BusinessObjectType = "VelmeNex.ZennoRia.Business.DBETablesBO"
            ' The order of these names sets the placeholder indexes used below: {0} is tbl_name,
            ' {1} tbl_desc, {2} tbl_schema.
            .DisplayFieldNames.AddRange(New String() {"tbl_name", "tbl_desc", "tbl_schema"})
            .FormatString = String.Empty
            .FormatColumns.Add(String.Empty, ListViewColumnPopulationType.DisplayField)
            ' With tbl_schema "dbo" and tbl_name "Orders" this column shows "dbo.Orders".
            .FormatColumns.Add("{2}.{0}", ListViewColumnPopulationType.DisplayField)
            ' An ImageKey entry has no format string and references no display field, so the File
            ' Group text does not come from DisplayFieldNames.
            .FormatColumns.Add(String.Empty, ListViewColumnPopulationType.ImageKey)
            .FormatColumns.Add("{1}", ListViewColumnPopulationType.DisplayField)
            ' The text before the semicolon names the business-object method and the text after it
            ' lists its parameter types, here a single Int32.
            .MethodToExecute = "GetAll;System.Int32"
            .ValueMember = "tbl_pk"
        End With

        'Set MultiSelect for multiple table processing
        lstDetail.MultiSelect = True

        'Define the list view using the specification
        lstDetail.PopulationDataSourceSettings = ListViewPopulationSettings

        'Finally, require a refresh of the list view
        lstDetail.Requery()
    End Sub

    ''' <summary>
    ''' Lists the fields of one view together with their source tables, and makes that view the
    ''' current view context.
    ''' </summary>
    Private Sub Load_ViewDetails()
        Dim DBETVItemTag As DBETVItem
        Dim ListViewPopulationSettings As New ListViewPopulationSettings

        DBETVItemTag = CType(tvProfile.SelectedNode.Tag, DBETVItem)

        ' A view item's ParentPK is its database key, so the database context follows the view and
        ' is looked up only when it changes.
        If _DatabasePK <> DBETVItemTag.ParentPK Then
            _DatabasePK = DBETVItemTag.ParentPK
            _CurrentDatabaseName = DBEDatabases.GetDatabaseName(_DatabasePK)
        End If

        ' The view key and name are taken straight from the node, unlike the database name, which
        ' needs a lookup.
        _ViewPK = DBETVItemTag.PrimaryKey
        _CurrentViewName = DBETVItemTag.Text


        'Setup the column specifications
        With lstDetail.Columns
            .Clear()
            .Add(String.Empty, 24, HorizontalAlignment.Left)
            .Add("Field Name", 400, HorizontalAlignment.Left)
            .Add("Table Name", 200, HorizontalAlignment.Left)
            .Add("Created", 140, HorizontalAlignment.Left)
        End With

        With ListViewPopulationSettings
            .BusinessObjectType = "VelmeNex.ZennoRia.Business.DBEViewsBO"
            .DisplayFieldNames.AddRange(New String() {"vw_fieldname", "vw_tablename", "vw_created"})
            .FormatString = String.Empty
            .FormatColumns.Add(String.Empty, ListViewColumnPopulationType.DisplayField)
            .FormatColumns.Add("{0}", ListViewColumnPopulationType.DisplayField)
            .FormatColumns.Add("{1}", ListViewColumnPopulationType.DisplayField)
            .FormatColumns.Add("{2}", ListViewColumnPopulationType.DisplayField)
            ' Uses FillWithFieldsAndTables rather than GetAll, so rows are the view's field/table
            ' pairs, not view records.
            .MethodToExecute = "FillWithFieldsAndTables;System.Int32"
            .ValueMember = "vw_pk"
        End With

        'Define the list view using the specification
        lstDetail.PopulationDataSourceSettings = ListViewPopulationSettings

        'Finally, require a refresh of the list view
        lstDetail.Requery()
    End Sub

    ''' <summary>
    ''' Lists every view of a database when a views folder node is selected; the folder's own tag is
    ''' read but only the parent tag drives the query context.
    ''' </summary>
    Private Sub Load_ViewFolderDetails()
        Dim DBETVItemTag As DBETVItem
        Dim ListViewPopulationSettings As New ListViewPopulationSettings
        Dim DBETVItemParentTag As DBETVItem

        DBETVItemTag = CType(tvProfile.SelectedNode.Tag, DBETVItem)

        'Get primary key of the database (if it is different from the last primary key - OR if the last primary key is blank)
        DBETVItemParentTag = CType(tvProfile.Nodes(tvProfile.Nodes.IndexOf(tvProfile.SelectedNode.Parent)).Tag, DBETVItem)

        ' Same top-level-parent lookup and change check as the tables folder case in
        ' Load_DatabaseDetails.
        If _DatabasePK <> DBETVItemParentTag.PrimaryKey Then
            _DatabasePK = DBETVItemParentTag.PrimaryKey
            _CurrentDatabaseName = DBEDatabases.GetDatabaseName(_DatabasePK)
        End If

        'Setup the column specifications
        With lstDetail.Columns
            .Clear()
            .Add(String.Empty, 24, HorizontalAlignment.Left)
            .Add("Priority", 50, HorizontalAlignment.Left)
            .Add("View Name", 400, HorizontalAlignment.Left)
            .Add("Description", 220, HorizontalAlignment.Left)
            .Add("Created", 140, HorizontalAlignment.Left)
        End With

        With ListViewPopulationSettings
            .BusinessObjectType = "VelmeNex.ZennoRia.Business.DBEViewsBO"
            ' Five display fields feed five columns; vw_priority is last in this list but shown in
            ' the first data column through {4}.
            .DisplayFieldNames.AddRange(New String() {"vw_name", "vw_desc", "vw_created", "vw_schema", "vw_priority"})
            .FormatString = String.Empty
            .FormatColumns.Add(String.Empty, ListViewColumnPopulationType.DisplayField)
            .FormatColumns.Add("{4}", ListViewColumnPopulationType.DisplayField)
            ' Prefixes the view name with its schema, e.g. vw_schema "sales" and vw_name "Totals"
            ' give "sales.Totals".
            .FormatColumns.Add("{3}.{0}", ListViewColumnPopulationType.DisplayField)
            .FormatColumns.Add("{1}", ListViewColumnPopulationType.DisplayField)
            .FormatColumns.Add("{2}", ListViewColumnPopulationType.DisplayField)
            .MethodToExecute = "GetAll;System.Int32"
            .ValueMember = "vw_pk"
        End With

        'Define the list view using the specification
        lstDetail.PopulationDataSourceSettings = ListViewPopulationSettings

        'Finally, require a refresh of the list view
        lstDetail.Requery()
    End Sub

    ''' <summary>
    ''' Lists the fields of one table and makes that table the current table context.
    ''' </summary>
    Private Sub Load_TableDetails()
        Dim DBETVItemTag As DBETVItem
        Dim ListViewPopulationSettings As New ListViewPopulationSettings

        DBETVItemTag = CType(tvProfile.SelectedNode.Tag, DBETVItem)

        ' A table item's ParentPK is its database key; the database name is looked up only when
        ' that key changes.
        If _DatabasePK <> DBETVItemTag.ParentPK Then
            _DatabasePK = DBETVItemTag.ParentPK
            _CurrentDatabaseName = DBEDatabases.GetDatabaseName(_DatabasePK)
        End If

        _TablePK = DBETVItemTag.PrimaryKey
        _CurrentTableName = DBETVItemTag.Text

        'Setup the column specifications
        With lstDetail.Columns
            .Clear()
            .Add(String.Empty, 24, HorizontalAlignment.Left)
            .Add("Field Name", 150, HorizontalAlignment.Left)
            .Add("Description", 200, HorizontalAlignment.Left)
            .Add("Type", 80, HorizontalAlignment.Left)
            .Add("Size", 60, HorizontalAlignment.Left)
            .Add("Created", 140, HorizontalAlignment.Left)
        End With

        With ListViewPopulationSettings
            .BusinessObjectType = "VelmeNex.ZennoRia.Business.DBEFieldsBO"
            .DisplayFieldNames.AddRange(New String() {"fld_name", "fld_desc", "fld_timestamp"})
            .FormatString = String.Empty
            .FormatColumns.Add(String.Empty, ListViewColumnPopulationType.DisplayField)
            .FormatColumns.Add("{0}", ListViewColumnPopulationType.DisplayField)
            .FormatColumns.Add("{1}", ListViewColumnPopulationType.DisplayField)
            ' Type and Size are ImageKey entries, so only name, description and timestamp come
            ' from DisplayFieldNames.
            .FormatColumns.Add(String.Empty, ListViewColumnPopulationType.ImageKey)
            .FormatColumns.Add(String.Empty, ListViewColumnPopulationType.ImageKey)
            .FormatColumns.Add("{2}", ListViewColumnPopulationType.DisplayField)
            .MethodToExecute = "GetAll;System.Int32"
            .ValueMember = "fld_pk"
        End With

        'Define the list view using the specification
        lstDetail.PopulationDataSourceSettings = ListViewPopulationSettings

        'Finally, require a refresh of the list view
        lstDetail.Requery()
    End Sub

    ''' <summary>
    ''' Lists a table's indexes; the index item's ParentPK is a table key, and the database context
    ''' is left unchanged.
    ''' </summary>
    Private Sub Load_IndexDetails()
        Dim DBETVItemTag As DBETVItem
        Dim ListViewPopulationSettings As New ListViewPopulationSettings

        DBETVItemTag = CType(tvProfile.SelectedNode.Tag, DBETVItem)

        ' Stores the name with its schema via GetTableNameAndSchema, whereas Load_TableDetails
        ' stores the node text.
        If _TablePK <> DBETVItemTag.ParentPK Then
            _TablePK = DBETVItemTag.ParentPK
            _CurrentTableName = DBETables.GetTableNameAndSchema(_TablePK)
        End If

        'Setup the column specifications
        With lstDetail.Columns
            .Clear()
            .Add(String.Empty, 24, HorizontalAlignment.Left)
            .Add("Index Name", 210, HorizontalAlignment.Left)
            .Add("Type", 80, HorizontalAlignment.Left)
            .Add("Created", 140, HorizontalAlignment.Left)
        End With

        With ListViewPopulationSettings
            .BusinessObjectType = "VelmeNex.ZennoRia.Business.DBEIndexesBO"
            .DisplayFieldNames.AddRange(New String() {"idx_name", "idx_timestamp"})
            .FormatString = String.Empty
            .FormatColumns.Add(String.Empty, ListViewColumnPopulationType.DisplayField)
            .FormatColumns.Add("{0}", ListViewColumnPopulationType.DisplayField)
            .FormatColumns.Add(String.Empty, ListViewColumnPopulationType.ImageKey)
            .FormatColumns.Add("{1}", ListViewColumnPopulationType.DisplayField)
            .MethodToExecute = "GetAll;System.Int32"
            .ValueMember = "idx_pk"
        End With

        'Define the list view using the specification
        lstDetail.PopulationDataSourceSettings = ListViewPopulationSettings

        'Finally, require a refresh of the list view
        lstDetail.Requery()
    End Sub

    ''' <summary>
    ''' Lists the indexes of a view, using a separate business object from table indexes.
    ''' </summary>
    Private Sub Load_ViewIndexDetails()
        Dim DBETVItemTag As DBETVItem
        Dim ListViewPopulationSettings As New ListViewPopulationSettings

        DBETVItemTag = CType(tvProfile.SelectedNode.Tag, DBETVItem)

        ' The item's ParentPK is the owning view's key; the view name is looked up only when it
        ' differs from the cached view.
        If _ViewPK <> DBETVItemTag.ParentPK Then
            _ViewPK = DBETVItemTag.ParentPK
            _CurrentViewName = DBEViews.GetViewName(_ViewPK)
        End If

        'Setup the column specifications
        With lstDetail.Columns
            .Clear()
            .Add(String.Empty, 24, HorizontalAlignment.Left)
            .Add("Index Name", 210, HorizontalAlignment.Left)
            .Add("Type", 120, HorizontalAlignment.Left)
            .Add("Created", 140, HorizontalAlignment.Left)
        End With

        With ListViewPopulationSettings
            .BusinessObjectType = "VelmeNex.ZennoRia.Business.DBEViewIndexesBO"
            .DisplayFieldNames.AddRange(New String() {"vidx_name", "vidx_timestamp"})
            .FormatString = String.Empty
            .FormatColumns.Add(String.Empty, ListViewColumnPopulationType.DisplayField)
            .FormatColumns.Add("{0}", ListViewColumnPopulationType.DisplayField)
            .FormatColumns.Add(String.Empty, ListViewColumnPopulationType.ImageKey)
            .FormatColumns.Add("{1}", ListViewColumnPopulationType.DisplayField)
            .MethodToExecute = "GetAll;System.Int32"
            .ValueMember = "vidx_pk"
        End With

        'Define the list view using the specification
        lstDetail.PopulationDataSourceSettings = ListViewPopulationSettings

        'Finally, require a refresh of the list view
        lstDetail.Requery()
    End Sub

    ''' <summary>
    ''' Lists the profile's scripts; it changes no cached database, table or view context.
    ''' </summary>
    Private Sub Load_ProfileScriptDetails()
        Dim DBSCItemTag As DBETVItem
        Dim ListViewPopulationSettings As New ListViewPopulationSettings

        DBSCItemTag = CType(tvProfile.SelectedNode.Tag, DBETVItem)

        'setup the column specification
        With lstDetail.Columns
            .Clear()
            .Add(String.Empty, 24, HorizontalAlignment.Left)
            .Add("Priority", 50, HorizontalAlignment.Left)
            .Add("Created", 140, HorizontalAlignment.Left)
            .Add("Description", 500, HorizontalAlignment.Left)
        End With

        With ListViewPopulationSettings
            .BusinessObjectType = "VelmeNex.ZennoRia.Business.DBEScriptsBO"
            .DisplayFieldNames.AddRange(New String() {"sc_Priority", "sc_CreatedAt", "sc_Description"})
            .FormatString = String.Empty
            .FormatColumns.Add(String.Empty, ListViewColumnPopulationType.DisplayField)
            .FormatColumns.Add("{0}", ListViewColumnPopulationType.DisplayField)
            .FormatColumns.Add("{1}", ListViewColumnPopulationType.DisplayField)
            .FormatColumns.Add("{2}", ListViewColumnPopulationType.DisplayField)
            ' FillAllByProfile takes a single Int32, and the settings carry no other key.
            .MethodToExecute = "FillAllByProfile;System.Int32"
            .ValueMember = "sc_pk"
        End With

        'Define the list view using the specification
        lstDetail.PopulationDataSourceSettings = ListViewPopulationSettings

        'Finally, require a refresh of the list view
        lstDetail.Requery()
    End Sub

    ''' <summary>
    ''' Lists a table's relationships and brings both the table and the database context into line
    ''' with the selected item.
    ''' </summary>
    Private Sub Load_RelationshipDetails()
        Dim DBETVItemTag As DBETVItem
        Dim ListViewPopulationSettings As New ListViewPopulationSettings
        Dim parentTablePK As Integer

        DBETVItemTag = CType(tvProfile.SelectedNode.Tag, DBETVItem)

        ' The relationship item's ParentPK is a table key; the schema-qualified table name is
        ' looked up only when that key changes.
        If _TablePK <> DBETVItemTag.ParentPK Then
            _TablePK = DBETVItemTag.ParentPK
            _CurrentTableName = DBETables.GetTableNameAndSchema(_TablePK)
        End If

        ' Resolves the owning database from the table each time, even when the table key was
        ' unchanged, so the database context can be corrected in both cases.
        parentTablePK = DBETables.GetTableParentPK(_TablePK)

        If _DatabasePK <> parentTablePK Then
            _DatabasePK = parentTablePK
            _CurrentDatabaseName = DBEDatabases.GetDatabaseName(parentTablePK)
        End If

        'Setup the column specifications
        With lstDetail.Columns
            .Clear()
            .Add(String.Empty, 24, HorizontalAlignment.Left)
            .Add("Relationship Name", 130, HorizontalAlignment.Left)
            .Add("Primary Key", 140, HorizontalAlignment.Left)
            .Add("Foreign Key", 140, HorizontalAlignment.Left)
            .Add("Parent Table", 100, HorizontalAlignment.Left)
            .Add("Created", 140, HorizontalAlignment.Left)
        End With

        With ListViewPopulationSettings
            .BusinessObjectType = "VelmeNex.ZennoRia.Business.DBERelationshipsBO"
            .DisplayFieldNames.AddRange(New String() {"rl_name", "rl_timestamp"})
            .FormatString = String.Empty
            .FormatColumns.Add(String.Empty, ListViewColumnPopulationType.DisplayField)
            .FormatColumns.Add("{0}", ListViewColumnPopulationType.DisplayField)
            ' Primary Key, Foreign Key and Parent Table are ImageKey entries; only rl_name and
            ' rl_timestamp come from DisplayFieldNames.
            .FormatColumns.Add(String.Empty, ListViewColumnPopulationType.ImageKey)
            .FormatColumns.Add(String.Empty, ListViewColumnPopulationType.ImageKey)
            .FormatColumns.Add(String.Empty, ListViewColumnPopulationType.ImageKey)
            .FormatColumns.Add("{1}", ListViewColumnPopulationType.DisplayField)
            .MethodToExecute = "GetAllByTableReference;System.Int32"
            .ValueMember = "rl_pk"
        End With

        'Define the list view using the specification
        lstDetail.PopulationDataSourceSettings = ListViewPopulationSettings
        'Finally, require a refresh of the list view
        lstDetail.Requery()

    End Sub

    ''' <summary>
    ''' Refills both history filter combos while keeping the user's current choice by index.
    ''' </summary>
    Private Sub Load_HistoryCombos()
        Dim tagIndex As Integer
        Dim statusIndex As Integer

        ' SelectedIndex is -1 when nothing is chosen (first load), which falls back to 0, the "<
        ' All >" entry.
        If cboHistoryObjectType.SelectedIndex > -1 Then
            tagIndex = cboHistoryObjectType.SelectedIndex
        Else
            tagIndex = 0
        End If

        If cboHistoryFilterStatus.SelectedIndex > -1 Then
            statusIndex = cboHistoryFilterStatus.SelectedIndex
        Else
            statusIndex = 0
        End If

        ' The item texts must stay equal to the strings Load_HistoryFilter compares against; the
        ' enum ToString values give "Database", "Table" and "Field".
        With Me.cboHistoryObjectType
            .Items.Clear()
            .Items.Add("< All >")
            .Items.Add(SQL.DBEObjectType.Database.ToString)
            .Items.Add(SQL.DBEObjectType.Table.ToString)
            .Items.Add(SQL.DBEObjectType.Field.ToString)
            ' Restoring by index holds only while the item order stays fixed, since a reordered
            ' list would map the old index to a different entry.
            .SelectedIndex = tagIndex
        End With
        ' "Deleted" and "Renamed" are matched literally in Load_HistoryFilter, so renaming them
        ' here changes the filter.
        With Me.cboHistoryFilterStatus
            .Items.Clear()
            .Items.Add("< All >")
            .Items.Add("Deleted")
            .Items.Add("Renamed")
            .SelectedIndex = statusIndex
        End With

        ' Called last so the history toolbar items appear once both combos have a selection.
        ShowHistoryToolbarItems(True)
    End Sub

    ''' <summary>
    ''' Builds a filter expression from the two history combos; with both on "&lt; All &gt;" it
    ''' returns an empty string.
    ''' </summary>
    Private Function Load_HistoryFilter() As String
        Dim filter As String = String.Empty

        'TYPE
        Select Case cboHistoryObjectType.SelectedItem
            ' Concatenating the enum with & appends its numeric value, so the clause compares
            ' dbh_type to a number.
            Case DBEObjectType.Database.ToString
                filter &= "dbh_type = " & DBEObjectType.Database
            Case DBEObjectType.Table.ToString
                filter &= "dbh_type = " & DBEObjectType.Table
            Case DBEObjectType.Field.ToString
                filter &= "dbh_type = " & DBEObjectType.Field
        End Select

        'HISTORY TYPE
        If filter.Length > 0 AndAlso Not cboHistoryFilterStatus.SelectedItem.ToString.Equals("< All >", StringComparison.OrdinalIgnoreCase) Then
            ' AND is added only when a type clause exists and the status is not "< All >"
            ' (case-insensitive), e.g. Table plus Deleted gives "dbh_type = <Table> AND
            ' dbh_historytype = <Deleted>", while All plus Renamed gives just the history-type
            ' clause.
            filter &= " AND "
        End If
        ' Reads SelectedItem without a null check, so both combos need a selection, which
        ' Load_HistoryCombos provides.
        Select Case cboHistoryFilterStatus.SelectedItem
            Case "Deleted"
                filter &= "dbh_historytype = " & SQL.DBEHistoryType.Deleted
            Case "Renamed"
                filter &= "dbh_historytype = " & SQL.DBEHistoryType.Renamed
        End Select

        Return filter
    End Function

    ''' <summary>
    ''' Turns one history record into display data: an image key, the object's current name and its
    ''' owner's name, with "N/A" in place of any name that cannot be found.
    ''' </summary>
    Private Function Load_HistoryItemDetail(ByVal HistoryBO As DBEHistoryBO) As DBEHistoryDetail
        Dim result As New DBEHistoryDetail
        With HistoryBO
            Try
                ' Types other than Database, Table and Field match no case, so the names stay
                ' empty and become "N/A" in the Finally block.
                Select Case .dbh_type
                    Case DBEObjectType.Database
                        ' Renamed records get the plain icon and every other history type gets the
                        ' delete icon.
                        result.ImageKey = IIf(.dbh_historytype = DBEHistoryType.Renamed, "data.png", "data_delete.png")
                        result.CurrentName = DBEDatabases.GetDatabaseName(.dbh_typepk)
                        ' A database's owner is the profile title, a table's owner is its database
                        ' and a field's owner is its table, each found through dbh_typeparentpk.
                        result.OwnerName = DBEProfile.dbe_title
                    Case DBEObjectType.Table
                        result.ImageKey = IIf(.dbh_historytype = DBEHistoryType.Renamed, "table_sql.png", "table_sql_delete.png")
                        result.CurrentName = DBETables.GetTableNameAndSchema(.dbh_typepk)
                        result.OwnerName = DBEDatabases.GetDatabaseName(.dbh_typeparentpk)
                    Case DBEObjectType.Field
                        result.ImageKey = IIf(.dbh_historytype = DBEHistoryType.Renamed, "element.png", "element_delete.png")
                        result.CurrentName = DBEFields.GetFieldName(.dbh_typepk)
                        result.OwnerName = DBETables.GetTableName(.dbh_typeparentpk)
                End Select
            Catch ex As Exception
                ' Any failure in a lookup marks both names unavailable instead of stopping the
                ' list from filling.
                result.CurrentName = "N/A"
                result.OwnerName = "N/A"
            Finally
                ' Runs after both success and failure, so blank or missing names from a lookup
                ' also show as "N/A".
                If result.CurrentName Is Nothing OrElse result.CurrentName.Length = 0 Then
                    result.CurrentName = "N/A"
                End If
                If result.OwnerName Is Nothing OrElse result.OwnerName.Length = 0 Then
                    result.OwnerName = "N/A"
                End If
                ' Type and history type are copied in the Finally block so they are set even when
                ' a lookup threw.
                result.ObjectType = .dbh_type
                result.HistoryType = .dbh_historytype
            End Try
        End With
        Return result
    End Function


    ''' <summary>
    ''' Lists the profile's change history in seven columns and allows several rows to be selected.
    ''' </summary>
    Private Sub Load_HistoryDetails()
        Dim DBETVItemTag As DBETVItem
        Dim ListViewPopulationSettings As New ListViewPopulationSettings

        DBETVItemTag = CType(tvProfile.SelectedNode.Tag, DBETVItem)

        'setup the column specification
        With lstDetail.Columns
            .Clear()
            .Add(String.Empty, 24, HorizontalAlignment.Left)
            .Add("Type", 80, HorizontalAlignment.Left)
            .Add("Status", 80, HorizontalAlignment.Left)
            .Add("Prior Name", 140, HorizontalAlignment.Left)
            .Add("Current Name", 140, HorizontalAlignment.Left)
            .Add("Owner Name", 140, HorizontalAlignment.Left)
            .Add("Modified", 140, HorizontalAlignment.Left)
        End With

        With ListViewPopulationSettings
            .BusinessObjectType = "VelmeNex.ZennoRia.Business.DBEHistoryBO"
            ' Only the old name and timestamp come from the record fields; Type, Status, Current
            ' Name and Owner Name are ImageKey entries.
            .DisplayFieldNames.AddRange(New String() {"dbh_oldname", "dbh_timestamp"})
            .FormatString = String.Empty
            .FormatColumns.Add(String.Empty, ListViewColumnPopulationType.DisplayField)
            .FormatColumns.Add(String.Empty, ListViewColumnPopulationType.ImageKey)
            .FormatColumns.Add(String.Empty, ListViewColumnPopulationType.ImageKey)
            .FormatColumns.Add("{0}", ListViewColumnPopulationType.DisplayField)
            .FormatColumns.Add(String.Empty, ListViewColumnPopulationType.ImageKey)
            .FormatColumns.Add(String.Empty, ListViewColumnPopulationType.ImageKey)
            .FormatColumns.Add("{1}", ListViewColumnPopulationType.DisplayField)
            ' GetAllFiltered's signature takes an Int32 and then a String, unlike the single-Int32
            ' methods used by the other loaders.
            .MethodToExecute = "GetAllFiltered;System.Int32,System.String"
            .ValueMember = "dbh_pk"
        End With

        'Set MultiSelect for multiple table processing
        lstDetail.MultiSelect = True

        'Define the list view using the specification
        lstDetail.PopulationDataSourceSettings = ListViewPopulationSettings

        'Finally, require a refresh of the list view
        lstDetail.Requery()

    End Sub
End Class
