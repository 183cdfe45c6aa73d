' Dialog for adding or editing one relationship record held in DBERelationships. The constructor
' either adds a new record tied to the given table or loads an existing one and puts it in edit
' mode. The combo boxes fill their lists by passing the database key, the table key or the chosen
' foreign-key table as the first query parameter. Save and Undo decide whether the dialog closes,
' and the stored foreign-key field is restored only when the form is first activated.
Imports VelmeNex.ZennoRia.UI
Imports VelmeNex.ZennoRia.Business

Public Class RelationshipProperties

    Private nDatabasePK As Integer = 0
    Private nTablePK As Integer = 0
    Private nProfilePK As Integer = 0
    Private nRelationshipPK As Integer = 0
    ''' <summary>
    ''' Foreign-key field read from an existing record. It is held here because changing the
    ''' foreign-key table resets the field combo to 0, so it is applied later in Activated.
    ''' </summary>
    Private _ForiegnKeyField As Integer = 0
    Private _ForiegnKeyFieldSet As Boolean = False


#Region " Constructors "
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal ProfilePK As Integer, ByVal DatabasePK As Integer, ByVal TableName As String, ByVal TablePK As Integer, Optional ByVal RelationshipPK As Integer = -1)
        nDatabasePK = DatabasePK
        nTablePK = TablePK
        nProfilePK = ProfilePK
        nRelationshipPK = RelationshipPK

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        txtTable.Text = TableName.Trim

        ' A RelationshipPK of -1 means a new record, with the primary-key table set to TablePK.
        ' Any other value loads that record and keeps its foreign-key field for Activated.
        If RelationshipPK = -1 Then
            DBERelationships.Add()
            DBERelationships.rl_tbl_pk = TablePK
            DBERelationships.rl_PrimaryKeyTable = TablePK
        Else
            Me.DBERelationships.FillByPrimaryKey(RelationshipPK)
            Me.DBERelationships.Edit()
            _ForiegnKeyField = Me.DBERelationships.rl_ForeignKeyField
        End If


    End Sub
#End Region

#Region " Form Events "
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' The dialog stays open unless Undo reports Success. The Save handler follows the same
        ' rule.
        If Undo() = SaveUndoResult.Success Then
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        If Save() = SaveUndoResult.Success Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub
#End Region

#Region " Control Events "

    Private Sub cboForeignKeyField_ListPopulating(ByVal e As VelmeNex.ZennoRia.UI.ListPopulatingEventArgs) Handles cboForeignKeyField.ListPopulating
        ' With no table chosen, or a key of 0 or less, the field list is queried with 0 instead.
        If cboForeignKeyTable.SelectedValue Is Nothing OrElse cboForeignKeyTable.SelectedValue <= 0 Then
            e.Parameters(0).Value = 0
        Else
            e.Parameters(0).Value = cboForeignKeyTable.SelectedValue
        End If
    End Sub

    Private Sub cboForeignKeyTable_ListPopulating(ByVal e As VelmeNex.ZennoRia.UI.ListPopulatingEventArgs) Handles cboForeignKeyTable.ListPopulating
        e.Parameters(0).Value = nDatabasePK
    End Sub

    Private Sub cboForeignKeyTable_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboForeignKeyTable.SelectedValueChanged
        Try
            ' If CInt fails, the empty Catch leaves the field combo untouched. A table value of 0
            ' requeries the field list, disables it and clears its selection.
            Dim nTestInteger As Integer = CInt(cboForeignKeyTable.SelectedValue)
            Me.cboForeignKeyField.Requery()
            cboForeignKeyField.Enabled = IIf(nTestInteger = 0, False, True)
            cboForeignKeyField.SelectedValue = 0
        Catch exErr As Exception

        End Try
    End Sub

    Private Sub chkEnforceRelationship_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEnforceRelationship.CheckedChanged, M4CheckBox1.CheckedChanged, M4CheckBox2.CheckedChanged
        ' This also runs for the other two checkboxes, but it reads only chkEnforceRelationship.
        ' Unchecking disables both rule combos and resets them to NoAction.
        If Me.DBERelationships.Count > 0 Then
            If chkEnforceRelationship.Checked = True Then
                Me.cboUpdateRules.Enabled = True
                Me.cboDeleteRules.Enabled = True
            Else
                Me.cboUpdateRules.Enabled = False
                Me.cboUpdateRules.SelectedValue = Microsoft.SqlServer.Management.Smo.ForeignKeyAction.NoAction
                Me.cboDeleteRules.Enabled = False
                Me.cboDeleteRules.SelectedValue = Microsoft.SqlServer.Management.Smo.ForeignKeyAction.NoAction
            End If
        End If
    End Sub

    Private Sub cboPrimaryKeyField_ListPopulating(ByVal e As VelmeNex.ZennoRia.UI.ListPopulatingEventArgs) Handles cboPrimaryKeyField.ListPopulating
        e.Parameters(0).Value = nTablePK
    End Sub

#End Region

    Private Sub RelationshipProperties_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Activated can fire many times, but the flag lets the saved field be applied only on the
        ' first activation.
        If Not _ForiegnKeyFieldSet AndAlso _ForiegnKeyField <> 0 Then
            cboForeignKeyField.SelectedValue = _ForiegnKeyField
        End If
        _ForiegnKeyFieldSet = True
    End Sub
End Class
