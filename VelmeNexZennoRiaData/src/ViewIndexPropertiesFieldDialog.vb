''' <summary>
''' Dialog for editing one view index field: the constructor stores a view key, which is passed to
''' the field combo box when it fills its list. OK closes leaving edits in place; Cancel first
''' reverts the current index-field row, and the unsaved-changes check always reports cancel
''' selected.
''' </summary>
Public Class ViewIndexPropertiesFieldDialog

#Region " Members "
    Private _ViewPK As Integer = 0
#End Region

#Region " Contructors "
    Public Sub New(ByVal ViewPK As Integer)
        MyBase.New()

        _ViewPK = ViewPK
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub
#End Region

#Region " Event Handlers "
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        DialogResult = DialogResult.OK
    End Sub

    Private Sub cboField_ListPopulating(ByVal e As VelmeNex.ZennoRia.UI.ListPopulatingEventArgs) Handles cboField.ListPopulating
        ' The first list parameter takes the stored view key, so the choices depend on the
        ' constructor argument.
        e.Parameters(0).Value = _ViewPK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Only the current row is reverted; edits to other rows stay pending.
        DBEViewIndexFields.Undo(VelmeNex.ZennoRia.Business.BusinessUndoType.CurrentRowOnly)
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub ViewIndexPropertiesFieldDialog_UnsavedChangesExist(ByVal e As VelmeNex.ZennoRia.Business.UnsavedChangesExistEventArgs) Handles Me.UnsavedChangesExist
        ' making it return false all the time
        e.ExitStatus = Business.ExitStatus.CancelSelected
    End Sub

#End Region

End Class
