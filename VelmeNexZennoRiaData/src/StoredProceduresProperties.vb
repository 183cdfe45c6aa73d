' Provides a dialog for creating or editing one stored-procedure record through the DBEProcedures
' binding object. The constructor opens it in add mode when the key is -1, and otherwise loads and
' edits the existing row. Save and Cancel close the dialog only when the base Save or Undo
' succeeds. After the dialog closes, callers can read Category and IsCategoryChanged. While the
' user types, the group title mirrors the schema and name text boxes.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports ActiproSoftware.SyntaxEditor
Imports System.Windows.Forms

Public Class StoredProceduresProperties
    Inherits UI.Windows.Forms.StandardForm

    ''' <summary>
    ''' Set in cmdSave_Click before saving, cleared by a successful cancel, and exposed through
    ''' IsCategoryChanged.
    ''' </summary>
    Private _IsCategoryChanged As Boolean = False

    ''' <summary>
    ''' The default StoredProcedurePK of -1 selects add mode; any other value is loaded as an
    ''' existing row's key.
    ''' </summary>
    Public Sub New(ByVal ProfilePK As Integer, ByVal DatabasePK As Integer, Optional ByVal StoredProcedurePK As Integer = -1)

        MyBase.New()

        InitializeComponent()

        ' Later handlers read these keys: cboCategory_ListPopulating uses the database key and
        ' AfterSave uses the profile key.
        _ProfilePK = ProfilePK
        _SPPK = StoredProcedurePK
        _DatabasePK = DatabasePK
        ' The version list is bound before the record is added or filled.
        Me.InitializeSQLComboBox()

        If (_SPPK = -1) Then
            ' The new row gets the database key so it belongs to the database the form was opened
            ' for.
            Me.DBEProcedures.Add()
            Me.DBEProcedures.sp_db_pk = DatabasePK
        Else
            ' The row is loaded first and then put into edit mode, so Save and Undo act on it.
            Me.DBEProcedures.FillByPrimaryKey(_SPPK)
            Me.DBEProcedures.Edit()
        End If

    End Sub

    ''' <summary>
    ''' Runs after a successful base save; besides recording the update, it closes the dialog with
    ''' OK.
    ''' </summary>
    Private Sub StoredProceduresProperties_AfterSave(ByVal e As AfterSaveUndoByFormEventArgs) Handles MyBase.AfterSave

        ' Increment the version so that we know an update has been made in the
        ' database and we can determine to update or not.
        DBEIncrementVersion(_ProfilePK, DBEngine.SQL.DBEObjectType.StoredProcedure)

        Me.DialogResult = System.Windows.Forms.DialogResult.OK

    End Sub

    ''' <summary>
    ''' Rebuilds the title from both trimmed text boxes, e.g. "dbo" and " GetOrders " give "CREATE
    ''' PROCEDURE [dbo].[GetOrders]".
    ''' </summary>
    Private Sub SetCreateHeaderText()

        Dim strCreateLine As String = "CREATE PROCEDURE ["

        strCreateLine &= Me.Textbox1.Text.Trim

        strCreateLine &= "].["

        strCreateLine &= Me.txtName.Text.Trim & "]"

        Me.grpProcedure.Title = strCreateLine

    End Sub

    ''' <summary>
    ''' Filters the category list by database, passing the key as the first query parameter.
    ''' </summary>
    Private Sub cboCategory_ListPopulating(ByVal e As UI.ListPopulatingEventArgs) Handles cboCategory.ListPopulating
        e.Parameters.Item(0).Value = _DatabasePK
    End Sub

    Private Sub txtName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        SetCreateHeaderText()
    End Sub

    Private Sub Textbox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Textbox1.TextChanged
        SetCreateHeaderText()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' If the undo does not succeed, the dialog stays open and the flag keeps its value.
        If Me.Undo = SaveUndoResult.Success Then
            _IsCategoryChanged = False
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If

    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        'determine if the category is changed.
        If Me.DBEProcedures.CurrentRow.RowState = DataRowState.Added Then
            _IsCategoryChanged = True
        Else
            ' A new row always counts as changed. An existing row compares its current sp_Category
            ' with the original, so retyping the same value counts as unchanged.
            _IsCategoryChanged = Not Me.DBEProcedures.CurrentRow("sp_Category", System.Data.DataRowVersion.Current).Equals(Me.DBEProcedures.CurrentRow("sp_Category", System.Data.DataRowVersion.Original))
        End If

        ' The DialogResult is set only on success; on failure the form stays open.
        If Me.Save = SaveUndoResult.Success Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If

    End Sub

    Public ReadOnly Property Category() As String
        Get
            Return Me.DBEProcedures.sp_Category
        End Get
    End Property

    Public ReadOnly Property IsCategoryChanged() As Boolean
        Get
            Return _IsCategoryChanged
        End Get
    End Property

    ''' <summary>
    ''' Unchecking only hides the version controls; the selected value is not cleared.
    ''' </summary>
    Private Sub chkVersionRequired_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkVersionRequired.CheckedChanged
        Me.lblMajorVersionLabel.Visible = Me.chkVersionRequired.Checked
        Me.cboSQLVersion.Visible = Me.chkVersionRequired.Checked
    End Sub

    ''' <summary>
    ''' Builds an in-memory table whose display column is shown in the combo box and whose integer
    ''' value column is what the selection returns; row order is list order.
    ''' </summary>
    Private Sub InitializeSQLComboBox()
        Dim dt As New DataTable           'create datatable object
        dt.Columns.Add("display", GetType(System.String)) 'add string column to datatable for display values (SQL version)
        dt.Columns.Add("value", GetType(System.Int32)) 'add int column to datatable for actual version value

        Dim myrow As DataRow    'create object of type datarow
        myrow = dt.NewRow
        myrow("display") = "SQL Server 2005"
        myrow("value") = 9
        dt.Rows.Add(myrow)

        myrow = dt.NewRow
        myrow("display") = "SQL Server 2008"
        myrow("value") = 10
        dt.Rows.Add(myrow)

        myrow = dt.NewRow
        myrow("display") = "SQL Server 2012"
        myrow("value") = 11
        dt.Rows.Add(myrow)

        myrow = dt.NewRow
        myrow("display") = "SQL Server 2014"
        myrow("value") = 12
        dt.Rows.Add(myrow)

        myrow = dt.NewRow
        myrow("display") = "SQL Server 2016"
        myrow("value") = 13
        dt.Rows.Add(myrow)

        myrow = dt.NewRow
        myrow("display") = "SQL Server 2017"
        myrow("value") = 14
        dt.Rows.Add(myrow)

        myrow = dt.NewRow
        myrow("display") = "SQL Server 2019"
        myrow("value") = 15
        dt.Rows.Add(myrow)

        myrow = dt.NewRow
        myrow("display") = "SQL Server 2020"
        myrow("value") = 16
        dt.Rows.Add(myrow)

        Me.cboSQLVersion.DataSource = dt
        Me.cboSQLVersion.DisplayMember = "display"
        Me.cboSQLVersion.ValueMember = "value"
        Me.RefreshBusinessObjects()
    End Sub

    ''' <summary>
    ''' Set once in the constructor; _SPPK stays -1 in add mode.
    ''' </summary>
    Private _ProfilePK As Integer
    Private _DatabasePK As Integer
    Private _SPPK As Integer

End Class
