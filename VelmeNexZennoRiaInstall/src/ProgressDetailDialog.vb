' Shows a setup run's progress in a dialog: a list of the selected install stages with status
' icons, a detail message and an overall progress bar. Worker code calls the public setters, and
' each one hands its work through Invoke to a private ViaInvoke method that runs on the dialog's
' thread. The stage rows are built once in the constructor from a bitmask, and each row is tagged
' with its stage so later status updates can find it. If the user closes the dialog before
' CloseWindow sets DialogResult to OK, an InstallException is raised through the sync TextBox's
' Invoke.
Imports System.Configuration.Install
Imports System.Windows.Forms

Public Class ProgressDetailDialog
    'Delegate for invokes (see the invokes below)
    Public Delegate Sub Deleg_SetMessage(ByVal Message As String)
    Public Delegate Sub Deleg_SetProgress(ByVal Percent As Integer)
    Public Delegate Sub Deleg_NoParmsSub()
    Public Delegate Sub Deleg_SetDetailState(ByVal Stage As InstallStage, ByVal State As InstallState)

    ''' <summary>
    ''' Cast from the constructor's argument, so anything other than a TextBox (or Nothing) fails at
    ''' construction; it is used only to Invoke ThrowException on an abort.
    ''' </summary>
    Private _SyncObject As TextBox

    ''' <summary>
    ''' The installation stages to display in the list.  Should be a bitwise mask of the InstallStages constant.
    ''' </summary>
    ''' <remarks></remarks>
    Private _InstallStages As InstallStage = InstallStage.None


    Public Sub SetMessage(ByVal Message As String)
        ' Invoke blocks the calling thread until the dialog's thread has run the delegate, and it
        ' needs the form's handle to exist already.
        Me.Invoke(New Deleg_SetMessage(AddressOf SetMessageViaInvoke), New Object() {Message})
    End Sub


    Public Sub SetDetailState(ByVal Stage As InstallStage, ByVal State As InstallState)
        Me.Invoke(New Deleg_SetDetailState(AddressOf SetDetailStateViaInvoke), New Object() {Stage, State})
    End Sub


    ''' <summary>
    ''' Rows are matched by the Tag that AddStage set; a stage left out of the mask has no row, so
    ''' the call changes nothing. For example, DeployData with Complete gives that row the check.png
    ''' icon.
    ''' </summary>
    Private Sub SetDetailStateViaInvoke(ByVal Stage As InstallStage, ByVal State As InstallState)
        For Each ListItem As ListViewItem In lstProgress.Items
            If CInt(ListItem.Tag) = Stage Then
                Select Case State
                    Case InstallState.Complete
                        ListItem.ImageKey = "check.png"
                    Case InstallState.Executing
                        ListItem.ImageKey = "arrow_right_blue.png"
                    Case InstallState.Warning
                        ListItem.ImageKey = "warning.png"
                    Case InstallState.Error
                End Select
                ' break out of loop now that we found what we were looking for
                Exit Sub
            End If
        Next
    End Sub


    Private Sub SetMessageViaInvoke(ByVal Message As String)
        lblDetail.Text = Message
        lblDetail.Invalidate() ' made necessary due to copy processing
    End Sub


    Public Sub SetProgress(ByVal Percent As Integer)
        Me.Invoke(New Deleg_SetProgress(AddressOf SetProgressViaInvoke), New Object() {Percent})
    End Sub


    ''' <summary>
    ''' ProgressBar.Value throws ArgumentOutOfRangeException for a value outside Minimum to Maximum,
    ''' so callers must keep Percent in that range.
    ''' </summary>
    Private Sub SetProgressViaInvoke(ByVal Percent As Integer)
        prgOverall.Value = Percent
        prgOverall.Invalidate()
    End Sub


    Public Sub SetInError()
        Me.Invoke(New Deleg_NoParmsSub(AddressOf SetInErrorViaInvoke))
    End Sub


    ''' <summary>
    ''' Showing the control box lets the user close the dialog; that close arrives in FormClosing as
    ''' UserClosing with DialogResult not OK, so it raises the abort exception.
    ''' </summary>
    Private Sub SetInErrorViaInvoke()
        imgIcon.Image = My.Resources.errorIcon
        Me.ControlBox = True
        Me.Invalidate()
        imgIcon.Invalidate()
    End Sub


    Public Sub CloseWindow()
        Me.Invoke(New Deleg_NoParmsSub(AddressOf CloseWindowViaInvoke))
    End Sub


    ''' <summary>
    ''' Setting DialogResult on a modal form closes it, and the OK value tells FormClosing that this
    ''' close is not a user abort.
    ''' </summary>
    Private Sub CloseWindowViaInvoke()
        Me.DialogResult = DialogResult.OK
    End Sub


    Private Sub ProgressDetailDialog_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' CloseWindow's close (DialogResult OK) is no abort, though Mono reports it as UserClosing.
        If e.CloseReason = CloseReason.UserClosing AndAlso Me.DialogResult <> DialogResult.OK Then
            _SyncObject.Invoke(New Deleg_NoParmsSub(AddressOf ThrowException))
        End If
    End Sub


    Private Sub ThrowException()
        Throw New InstallException("Installation terminated by user before setup completed.  Aborting setup.")
    End Sub


    ''' <summary>
    ''' LoadInstallStages must run after InitializeComponent, because lstProgress is created there.
    ''' </summary>
    Public Sub New(ByVal SyncObject As Object, ByVal InstallStages As InstallStage)
        _SyncObject = CType(SyncObject, TextBox)
        _InstallStages = InstallStages

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent call.
        LoadInstallStages()
    End Sub


    ''' <summary>
    ''' The row order is fixed here, whatever the bit order: a mask of DeployData Or
    ''' InstallDatabases lists InstallDatabases first, then DeployData.
    ''' </summary>
    Private Sub LoadInstallStages()
        If (_InstallStages And InstallStage.InstallTemplates) <> 0 Then AddStage(InstallStage.InstallTemplates)
        If (_InstallStages And InstallStage.InstallDatabases) <> 0 Then AddStage(InstallStage.InstallDatabases)
        If (_InstallStages And InstallStage.DeployData) <> 0 Then AddStage(InstallStage.DeployData)
        If (_InstallStages And InstallStage.InstallSampleDatabases) <> 0 Then AddStage(InstallStage.InstallSampleDatabases)
        If (_InstallStages And InstallStage.DeploySampleData) <> 0 Then AddStage(InstallStage.DeploySampleData)
        If (_InstallStages And InstallStage.RemoveTemplates) <> 0 Then AddStage(InstallStage.RemoveTemplates)
    End Sub


    Private Sub AddStage(ByVal Stage As InstallStage)
        ' The first column has empty text and shows only the state icon set through ImageKey; the
        ' stage label goes in the added sub item.
        Dim NewItem As New ListViewItem("")

        Select Case Stage
            Case InstallStage.InstallTemplates
                NewItem.SubItems.Add("Install Visual Studio Templates")
            Case InstallStage.InstallDatabases
                NewItem.SubItems.Add("Build ZennoRia Databases")
            Case InstallStage.DeployData
                NewItem.SubItems.Add("Deploy ZennoRia Data")
            Case InstallStage.InstallSampleDatabases
                NewItem.SubItems.Add("Build Sample Databases")
            Case InstallStage.DeploySampleData
                NewItem.SubItems.Add("Deploy Sample Data")
            Case InstallStage.RemoveTemplates
                NewItem.SubItems.Add("Uninstall Visual Studio Templates")
        End Select

        ' add tag and add item to list
        NewItem.Tag = Stage
        lstProgress.Items.Add(NewItem)
    End Sub
End Class
