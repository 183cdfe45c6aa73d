' Checks a profile's object history for deleted databases, tables and fields that still appear
' active, and writes the findings to a log list in a dialog. Showing the form enables a timer, and
' its tick starts one background worker that loads the history. If that load finishes without
' error, a second worker walks the loaded entries. The second worker only reports integer progress
' codes with a payload, and the progress handler turns them into progress-bar changes or log
' lines. Every log line passes through AddMessage, which keeps the error and warning counts used
' by the final summary.
Imports VelmeNex.ZennoRia
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.UI.Windows.Forms
Imports VelmeNex.ZennoRia.DBEngine.SQL

Public Class ValidateProfileDialog
    Inherits StandardForm

#Region " Public Methods & Enumerations "

#Region " BuildTypes Enumeration "

    ''' <summary>
    ''' Kind of log line, which picks the image key in AddMessage. Error and Warning also raise the
    ''' counters behind the final summary.
    ''' </summary>
    Private Enum BuildTypes
        Success = 0
        [Error] = 1
        Warning = 2
        Cancel = 3
        Information = 4
        CompletionLine = 5
    End Enum

#End Region

    ''' <summary>
    ''' Stores the profile key that scopes both the history load and the database-name check.
    ''' </summary>
    Public Sub New(ByVal profilePk As Integer)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        _profilePk = profilePk

    End Sub

#End Region

#Region " Private Methods "

#Region " Object Members "

    Private _isComplete As Boolean = False
    ''' <summary>
    ''' Raised for every Error line, including a "Verification failed" message, so the summary
    ''' counts those too.
    ''' </summary>
    Private _errorCount As Integer = 0
    Private _profilePk As Integer = 0
    Dim _databases As New DBEDatabasesBO
    Dim _fields As New DBEFieldsBO
    Dim _tables As New DBETablesBO
    ''' <summary>
    ''' Set by any Error or Warning line, and chooses between the clean summary and the counted one.
    ''' </summary>
    Private _HadWarningOrError As Boolean = False
    Private _warningCount As Integer = 0

#End Region

#Region " Form Handlers "

#Region " tmStart_Tick(sender, e) "

    Private Sub tmStart_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmStart.Tick

        ' Turned off first so the start runs only once; otherwise each tick would launch the load
        ' worker again while it is busy.
        Me.tmStart.Enabled = False

        Me.AddMessage(BuildTypes.Information, "Verification started -> " & Date.Now.ToShortDateString & " " & Date.Now.ToShortTimeString)

        ' Let's get to work shall we?
        Me.bwLoadHistory.RunWorkerAsync()

    End Sub

#End Region

#Region " cmdHalt_Click(sender, e) "

    Private Sub cmdHalt_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdHalt.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

    End Sub

#End Region

#End Region

#Region " Background Worker Handlers "

#Region " DoWork "

    Private Sub bwWork_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwWork.DoWork

        Me.ProcessValidation()
        ' Marks the result as cancelled when a cancel was requested, so the completion handler
        ' skips the summary.
        e.Cancel = Me.bwWork.CancellationPending

    End Sub

#End Region

#Region " bwWork_ProgressChanged(sender, e) "

    Private Sub bwWork_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bwWork.ProgressChanged

        ' Progress codes from ValidateObjectNameHistory: 0 carries the entry count, 1 means one
        ' entry was processed, and 2 and 3 carry error and warning text. This handler runs on the
        ' UI thread, which is why the log and counters are touched only here and in the completion
        ' handlers.
        Select Case e.ProgressPercentage

            Case 0

                'We are starting the validation of an object
                Me.prgProgress.Style = ProgressBarStyle.Blocks
                Me.prgProgress.Value = 0
                ' For example, 40 history entries give a maximum of 40, and each code-1 report
                ' steps the bar toward it.
                Me.prgProgress.Maximum = CType(e.UserState, Integer)
                Me.GradientFormHeader1.Title = "Verifying object history, please wait..."

                Me.AddMessage(BuildTypes.Information, "Starting object name verification...")


            Case 1 ' Performed a step now, increment the counter
                Me.prgProgress.PerformStep()

            'Adding Output Messages to the screen
            Case 2 ' Error
                Me.AddMessage(BuildTypes.Error, CType(e.UserState, String))

            Case 3 ' Warning
                Me.AddMessage(BuildTypes.Warning, CType(e.UserState, String))

            Case Else
                ' Do nothing
        End Select

    End Sub

#End Region

#Region " RunWorkerCompleted "

    Private Sub bwWork_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwWork.RunWorkerCompleted

        ' A cancelled run leaves the log unchanged, since the dialog is already closing with
        ' Cancel.
        If e.Cancelled Then Exit Sub

        If e.Error IsNot Nothing Then
            ' Logged as an Error, so it also sets the flag and raises the error count shown in the
            ' summary below.
            Me.AddMessage(BuildTypes.Error, "Verification failed: " & e.Error.Message)
        End If

        Me.AddMessage(BuildTypes.Information, "Verification completed -> " & Date.Now.ToShortDateString & " " & Date.Now.ToShortTimeString)

        Me.AddMessage(BuildTypes.CompletionLine, "")


        If Me._HadWarningOrError Then
            Me.cmdHalt.Visible = True
            If Me._errorCount > 0 Then
                ' The counts are read into the text before this line's own AddMessage raises them.
                ' For example, 2 errors and 1 warning give "2 errors, 1 warnings" with the error
                ' icon.
                Me.AddMessage(BuildTypes.Error, "Verification completed: " & Me._errorCount.ToString("n0") & " errors, " & Me._warningCount.ToString("n0") & " warnings")
            Else
                Me.AddMessage(BuildTypes.Warning, "Verification completed: " & Me._errorCount.ToString("n0") & " errors, " & Me._warningCount.ToString("n0") & " warnings")
            End If
        Else
            Me.AddMessage(BuildTypes.Success, "Verification completed: 0 errors, 0 warnings")
            ' After a clean run the cancel button becomes the accept button, matching
            ' CancelValidation returning OK once the run is complete.
            Me.cmdCancel.Text = "&OK"
        End If


        Me.GradientFormHeader1.Title = "Verification complete, review log for more details..."

        ' With no history entries the maximum stays 0; raising it to 1 lets the bar show as full.
        If Me.prgProgress.Maximum = 0 Then Me.prgProgress.Maximum = 1
        Me.prgProgress.Value = Me.prgProgress.Maximum

        Me._isComplete = True


    End Sub

#End Region

#Region " bwLoadHistory_RunWorkerCompleted(sender, e) "

    Private Sub bwLoadHistory_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoadHistory.RunWorkerCompleted

        ' Stops the chain if a cancel was already requested on the validation worker before it
        ' started.
        If Me.bwWork.CancellationPending Then Exit Sub

        If e.Error IsNot Nothing Then
            Me.AddMessage(BuildTypes.Error, "Loading history failed: " & e.Error.Message)
            Me.GradientFormHeader1.Title = "Loading history failed, review log for more details..."
            ' The validation worker is not started, so a failed load gets no completion summary.
            Exit Sub
        End If

        'Now that the history is loaded, start the verification
        Me.bwWork.RunWorkerAsync()

    End Sub

#End Region

#Region " bwLoadHistory_DoWork(sender, e) "

    Private Sub bwLoadHistory_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwLoadHistory.DoWork

        ' Fills the history collection that the validation loop reads later, running off the UI
        ' thread.
        Me.DBEHistory.GetAll(Me._profilePk)

    End Sub

#End Region

#End Region

#Region " Form Control Handlers "

#Region " Form Buttons "

#Region " cmdCancel_Click(sender, e) "

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

        CancelValidation()


    End Sub

#End Region


#End Region

#End Region

    ''' <summary>
    ''' The row's first column is left empty and the text goes into a sub item, so the text sits in
    ''' the second column beside the icon.
    ''' </summary>
    Private Sub AddMessage(ByVal messageType As BuildTypes, ByVal detailText As String)

        Dim item As New ListViewItem

        ' Add a sub item to the primary
        If messageType <> BuildTypes.CompletionLine Then
            item.SubItems.Add(detailText)
        Else

            ' CompletionLine ignores its text and writes a separator row with no image.
            item.SubItems.Add("======================================================================================================")

        End If

        ' Look at the message type
        Select Case messageType
            Case BuildTypes.Cancel
                item.ImageKey = "Cancel"

            Case BuildTypes.Error
                item.ImageKey = "Error"
                _HadWarningOrError = True
                _errorCount += 1

            Case BuildTypes.Information
                item.ImageKey = "Info"

            Case BuildTypes.Success
                item.ImageKey = "Success"

            Case BuildTypes.Warning
                item.ImageKey = "Warning"
                _HadWarningOrError = True
                _warningCount += 1

            Case BuildTypes.CompletionLine

            Case Else
                item.ImageKey = "Info"

        End Select

        ' Add the item to the list
        Me.lstDetails.Items.Add(item)

        'Ensure item is visible
        Me.lstDetails.EnsureVisible(Me.lstDetails.Items.IndexOf(item))

    End Sub


#Region " Cancel Validation "

    Private Sub CancelValidation()

        ' Before completion, it requests cancellation of the validation worker and then sets
        ' DialogResult, which closes the modal dialog with Cancel. After completion, it closes
        ' with OK.
        If Me._isComplete = False Then
            ' Kill working thread => Do this first so it is not waiting to complete when we specify a result for the form
            Me.bwWork.CancelAsync()

            Me.DialogResult = DialogResult.Cancel
        Else
            Me.DialogResult = DialogResult.OK

        End If

    End Sub

#End Region

#Region " Process Validation "

    Private Sub ProcessValidation()

        Me.ValidateObjectNameHistory()

    End Sub


#Region " Validate Object History "

    Private Sub ValidateObjectNameHistory()

        ' Sends the entry count first so the bar's maximum is set before any step arrives.
        bwWork.ReportProgress(0, Me.DBEHistory.Count)

        For Each currentObjectHistory As DBEHistoryBO In Me.DBEHistory.GetEnumerable

            ' Cancellation is checked once per entry, so a cancel takes effect before the next
            ' entry.
            If bwWork.CancellationPending Then Exit For

            bwWork.ReportProgress(1, "")

            ' Only deletion entries are checked; entries of any other history type just advance
            ' the bar.
            If currentObjectHistory.dbh_historytype = DBEHistoryType.ObjectDeletion Then
                If currentObjectHistory.dbh_type = DBEObjectType.Database Then
                    'Check if we have a created database.
                    If _databases.IsDatabaseNameInUse(Me._profilePk, currentObjectHistory.dbh_oldname) = 0 Then
                    Else
                        ' A nonzero result means a database with the deleted name is still in the
                        ' profile, which is reported as code 2, an error.
                        bwWork.ReportProgress(2, "Database [" & currentObjectHistory.dbh_oldname & "] exists as a deletion in the object history and a profile database.  The deletion overrides the creation of a database.")
                    End If
                ElseIf currentObjectHistory.dbh_type = DBEObjectType.Table Then
                    'Check the the parent database is not active

                    If _tables.HasTable(Me.DBEHistory.dbh_typeparentpk, Me.DBEHistory.dbh_oldname) Then
                        ' A table still found under the parent database is reported as code 3, a
                        ' warning, not an error.
                        bwWork.ReportProgress(3, "Table [" & currentObjectHistory.dbh_oldname & "] exists as a deletion in the object history and belongs to active database [" & _databases.GetDatabaseName(Me.DBEHistory.dbh_typeparentpk) & "].")

                    End If

                ElseIf currentObjectHistory.dbh_type = DBEObjectType.Field Then
                    'Check the the parent table is not active
                    If _fields.IsFieldNameInUse(Me.DBEHistory.dbh_typeparentpk, Me.DBEHistory.dbh_oldname) Then
                        ' A field name still in use under the parent table is likewise a warning.
                        bwWork.ReportProgress(3, "Field [" & currentObjectHistory.dbh_oldname & "] exists as a deletion in the object history and belongs to active table [" & _tables.GetTableName(Me.DBEHistory.dbh_typeparentpk) & "].")
                    End If
                End If
            End If
        Next


    End Sub

#End Region

#End Region

    Protected Overrides Sub OnShown(ByVal e As System.EventArgs)

        MyBase.OnShown(e)

        Me.GradientFormHeader1.Title = "Loading history, please wait..."

        ' The timer defers the start until its first tick, after the shown event has returned.
        Me.tmStart.Enabled = True

    End Sub

#End Region

End Class
