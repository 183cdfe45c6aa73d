' Edits one script record that belongs to a profile. The constructor either adds a new row linked
' to the profile, when the script key is -1, or loads an existing row by key and puts it into edit
' mode. The profile key also fills the database list's query parameter. The dialog closes only
' when save or undo succeeds, and the AfterSave handler raises the profile's script version
' number.
Imports VelmeNex.ZennoRia
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.UI
Imports VelmeNex.ZennoRia.UI.Windows.Forms
Imports VelmeNex.ZennoRia.DBEngine

Public Class ScriptProperties
  Dim _ProfilePK As Integer
  Dim _ScriptPk As Integer

  Public Sub New(ByVal profilePk As Integer)
    MyClass.New(profilePk, -1)
  End Sub

  Public Sub New(ByVal profilePk As Integer, ByVal scriptPk As Integer)
    MyBase.New()

    'This call is required by the Windows Form Designer.
    InitializeComponent()

    'Add any initialization after the InitializeComponent() call.
    _ProfilePK = profilePk
    _ScriptPk = scriptPk

    If _ScriptPk = -1 Then
      scripts.Add()
      scripts.sc_dbe_pk = _ProfilePK
    Else
      scripts.FillByPrimaryKey(_ScriptPk)
      scripts.Edit()
    End If
  End Sub

  Private Sub cboExecuteOnDatabase_ListPopulating(ByVal e As ZennoRia.UI.ListPopulatingEventArgs) Handles cboExecuteOnDatabase.ListPopulating
    ' The profile key goes into the list query's first parameter, so the lookup is scoped to that
    ' profile.
    e.Parameters(0).Value = _ProfilePK
  End Sub

  Private Sub ScriptProperties_AfterSave(ByVal e As UI.Windows.Forms.AfterSaveUndoByFormEventArgs) Handles MyBase.AfterSave
    ' update the version number of the profile when a script is updated
    DBEIncrementVersion(_ProfilePK, SQL.DBEObjectType.Script)

    Me.DialogResult = System.Windows.Forms.DialogResult.OK
  End Sub

  Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
    ' If the undo does not succeed, DialogResult stays unset and the form remains open.
    If Me.Undo() = SaveUndoResult.Success Then
      Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End If
  End Sub

  Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.Click
    If Me.Save() = SaveUndoResult.Success Then
      Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End If
  End Sub
End Class
