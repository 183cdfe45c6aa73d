' A dialog for creating or editing one trigger row of a table. The constructor looks up the
' table's name and schema, then either adds a new DBETriggers record tied to the table or loads
' the existing trigger and puts it in edit mode. Edits to the name rebuild a CREATE TRIGGER header
' shown on grpProcedure. Save and Cancel close the dialog only when the base save or undo
' succeeds.
Imports VelmeNex.ZennoRia.Business

Public Class TriggerProperties

#Region " Private Variables "
    Private _DatabasePK As Integer
    Private _ProfilePK As Integer
    Private _TablePK As Integer
    Private _TableNameAndSchema As String = ""
    Private _TriggerPK As Integer
#End Region

#Region " Constructors "

    Public Sub New(ByVal ProfilePK As Integer, ByVal DatabasePK As Integer, ByVal tablePk As Integer, Optional ByVal triggerPk As Integer = -1)

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()
        _ProfilePK = ProfilePK
        _TriggerPK = triggerPk
        _DatabasePK = DatabasePK
        _TablePK = tablePk

        'Set the table name and schema..
        Using oTable As New DBETablesBO
            _TableNameAndSchema = oTable.GetTableNameAndSchema(_TablePK)
        End Using

        ' Add any initialization after the InitializeComponent() call.
        If _TriggerPK = -1 Then
            Me.DBETriggers.Add()
            Me.DBETriggers.tr_tbl_pk = tablePk
        Else
            Me.DBETriggers.FillByPrimaryKey(_TriggerPK)
            Me.DBETriggers.Edit()
        End If

    End Sub

#End Region

    Private Sub txtName_TextChanged(sender As Object, e As EventArgs) Handles txtName.TextChanged
        SetCreateHeaderText()
    End Sub

    Private Sub Textbox1_TextChanged(sender As Object, e As EventArgs)
        SetCreateHeaderText()
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        ' If the undo fails, DialogResult is left unset, so the dialog stays open.
        If Me.Undo = SaveUndoResult.Success Then
            DialogResult = DialogResult.Cancel
        End If
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        If Me.Save = SaveUndoResult.Success Then
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' Any successful save raised by the base form closes the dialog with OK.
    ''' </summary>
    Private Sub TriggerProperties_AfterSave(ByVal e As AfterSaveUndoByFormEventArgs) Handles MyBase.AfterSave
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub SetCreateHeaderText()
        Dim sHeader = "CREATE TRIGGER ["
        ' The part before the first dot becomes the schema. For "dbo.Orders" and name "Audit", the
        ' header is "CREATE TRIGGER [dbo].[Audit] ON dbo.Orders". This needs at least one
        ' non-empty segment.
        sHeader &= _TableNameAndSchema.Split(New Char() {"."c}, StringSplitOptions.RemoveEmptyEntries)(0)
        sHeader &= "].["
        sHeader &= Me.txtName.Text.Trim() & "]"
        sHeader &= " ON " & _TableNameAndSchema
        grpProcedure.Title = sHeader
    End Sub
End Class
