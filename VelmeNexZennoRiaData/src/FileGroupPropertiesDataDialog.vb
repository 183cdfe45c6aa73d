' Lets the caller open a file-group properties dialog on either the file stream page or the
' details page. Changing the growth type sets the amount box's range, enabled state and unit
' label. Save closes with OK only after the data-file rules pass.
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.DBEngine
Imports VelmeNex.ZennoRia.DBEngine.SQL

Public Class FileGroupPropertiesDataDialog

    Public Sub New(ByVal isFileStream As Boolean)

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        If isFileStream Then
            pmOptions.SetActivePage(PageFileStream)
        Else
            pmOptions.SetActivePage(PageDetails)
        End If

    End Sub

    Private Sub cboGrowthType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboGrowthType.SelectedIndexChanged
        Try
            ' Any failure converting the selected value is swallowed, leaving the controls
            ' unchanged.
            Select Case (CType(CInt(cboGrowthType.SelectedValue), DBESQLGrowthType))
                Case DBESQLGrowthType.NEVER_GROW
                    ' Minimum drops to 0 before the value is set, so zero fits the range.
                    txtGrowthAmount.Minimum = 0
                    txtGrowthAmount.Value = 0
                    txtGrowthAmount.Enabled = False

                    lblSize.Text = ""

                Case DBESQLGrowthType.PERCENTAGE_GROWTH
                    txtGrowthAmount.Enabled = True

                    ' An out-of-range amount is reset first, so 250 becomes 1 before the 1 to 100
                    ' limits apply.
                    If txtGrowthAmount.Value < 1 OrElse txtGrowthAmount.Value > 100 Then
                        txtGrowthAmount.Value = 1
                    End If

                    txtGrowthAmount.Minimum = 1
                    txtGrowthAmount.Maximum = 100

                    lblSize.Text = "%"

                Case DBESQLGrowthType.VALUE_GROWTH
                    txtGrowthAmount.Enabled = True

                    txtGrowthAmount.Maximum = 99999999
                    txtGrowthAmount.Minimum = 1

                    lblSize.Text = "MB"
            End Select
        Catch ex As Exception
        End Try
    End Sub

    Private Sub M4ButtonCancel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M4ButtonCancel1.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub M4ButtonSave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M4ButtonSave1.Click
        ' If the rule check fails, no result is set and the dialog stays open.
        If DBEDataFiles.CheckRulesOnRow Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub FileGroupPropertiesDataDialog_UnsavedChangesExist(ByVal e As VelmeNex.ZennoRia.Business.UnsavedChangesExistEventArgs) Handles Me.UnsavedChangesExist
        e.ExitStatus = ExitStatus.Cancel
    End Sub
End Class
