' Custom setup actions: after install it checks that a supported IDE is present and a valid
' license is loaded, after commit it fixes the add-in file, registers templates and deploys
' databases, and after uninstall it removes templates. Each setup event blocks the installer
' thread. That thread starts a progress window on its own thread, waits until the window handle
' exists, runs the work on a processing thread and polls _WaitForCompletion every 10 ms. Database
' deployment is a chain: each pass is started from the completion event of the previous one, and
' _InstallStage tells the handlers which pass just ended. Installer arguments such as deploydata
' and skiptemplates choose which stages run, and log entries go to a results file opened beside
' each package.
#Region " Imports "

Imports System.ComponentModel
Imports System.Configuration.Install
Imports System.IO
Imports System.Threading
Imports System.Windows.Forms
Imports VelmeNex.ZennoRia.DBEngine.SQL
Imports VelmeNex.ZennoRia.Win32
Imports VelmeNex.ZennoRia.Strings
Imports VelmeNex.ZennoRia.Extensibility

#End Region

''' <summary>
''' RunInstaller(True) lets the setup's installer host find and create this class. The handlers at
''' the end connect its AfterInstall, Committed and AfterUninstall events to the Start routines.
''' </summary>
<RunInstaller(True)> Public Class ZennoRiaInstaller
    Inherits System.Configuration.Install.Installer


#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
    End Sub
    <DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region

#Region " Member Variables "

    ''' <summary>
    ''' Holds the result of AskDeployDatabase; when it is False, StartDeployment is skipped and the
    ''' commit wait ends at once.
    ''' </summary>
    Private _DeployDatabase As Boolean = True
    Private _DialogThread As System.Threading.Thread
    Private _ErrorOccurred As Boolean = False
    ''' <summary>
    ''' Set only when the user confirms the connection dialog and installsampleprojects parses as 1.
    ''' Both completion handlers read it to decide whether a sample pass follows.
    ''' </summary>
    Private _IncludeSampleDatabase As Boolean = False
    ''' <summary>
    ''' Advances ZennoRiaMetaData, SampleMetaData, ZennoRiaDataDeploy, SampleDataDeploy. The
    ''' completion handlers read it to tell the framework pass from the sample pass.
    ''' </summary>
    Private _InstallStage As InstallStageIndicator = InstallStageIndicator.ZennoRiaMetaData
    Private _LicenseLoaderFailed As Boolean = False
    ''' <summary>
    ''' Opened by each metadata pass beside its package. The sample pass replaces both log fields,
    ''' so later entries go to the sample results log.
    ''' </summary>
    Private _LogFile As FileStream
    Private _LogFileWriter As StreamWriter
    Private _ProcessingThread As System.Threading.Thread
    ''' <summary>
    ''' Created on the dialog thread by DialogThread and Nothing until then, which is why the Start
    ''' routines poll for it before starting any work.
    ''' </summary>
    Private WithEvents _ProgressWindow As ProgressDetailDialog
    Private _SQLConnectionDialog As SQLConnectionDialog
    ''' <summary>
    ''' Declared WithEvents, so each new DatabaseMigrator assigned here gets the Handle routines
    ''' attached, and the previous one has them detached.
    ''' </summary>
    Private WithEvents _SQLManager As VelmeNex.ZennoRia.DBEngine.SQL.DatabaseMigrator
    Private _SyncObject As New TextBox
    ''' <summary>
    ''' Shared stop flag that the installer thread polls every 10 ms. It is cleared by the
    ''' completion chain, by the error paths or by the progress window closing.
    ''' </summary>
    Private _WaitForCompletion As Boolean = True

#End Region

#Region " Properties "

#End Region

#Region " Private Routines "

    ''' <summary>
    ''' Runs on the processing thread. It returns True only when deploydata is 1 and the connection
    ''' dialog is not cancelled; the dialog's settings then feed every DatabaseMigrator built later.
    ''' On False all four database stages are marked Warning. The log writer is not open yet at this
    ''' point, so WriteNewLogEntry drops both lines.
    ''' </summary>
    Private Function AskDeployDatabase() As Boolean
        Dim Response As Boolean = IsDeployDataSelected()
        If Response Then
            _SQLConnectionDialog = New SQLConnectionDialog
            If _SQLConnectionDialog.ShowDialog = DialogResult.Cancel Then
                Response = False
            End If
        End If

        If Response Then
            _IncludeSampleDatabase = IsSampleDataSelected()
        Else
            _ProgressWindow.SetDetailState(InstallStage.DeployData, InstallState.Warning)
            _ProgressWindow.SetDetailState(InstallStage.InstallDatabases, InstallState.Warning)
            Me.WriteNewLogEntry("User cancelled ZennoRia database deployment...", False)
            _ProgressWindow.SetDetailState(InstallStage.DeploySampleData, InstallState.Warning)
            _ProgressWindow.SetDetailState(InstallStage.InstallSampleDatabases, InstallState.Warning)
            Me.WriteNewLogEntry("User cancelled sample database deployment...", False)
        End If

        Return Response
    End Function

    ''' <summary>
    ''' Uninstall step. It reads InstallDir from the 8.0 IDE key, deletes every SF_*.zip under its
    ''' ItemTemplates and ProjectTemplates trees, then removes both ZennoRia project template
    ''' folders. Folder names are appended directly to InstallDir, so that value must end in a
    ''' backslash. A missing key leaves Key as Nothing, and the whole routine then ends in the
    ''' message box.
    ''' </summary>
    Private Sub DeleteTemplates()
        Dim Folder As String
        Dim FileName As String
        Dim Key As Microsoft.Win32.RegistryKey

        Try
            'Find the Visual Studio install directory
            Key = My.Computer.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\VisualStudio\8.0", False)
            Folder = CType(Key.GetValue("InstallDir", ""), String)
            Key.Close()
            Key = Nothing

            For Each FileName In Directory.GetFiles(Folder & "ItemTemplates", "SF_*.zip", SearchOption.AllDirectories)
                ' A file that cannot be deleted is skipped so that the remaining files are still
                ' removed.
                Try
                    File.Delete(FileName)
                Catch
                End Try
            Next
            For Each FileName In Directory.GetFiles(Folder & "ProjectTemplates", "SF_*.zip", SearchOption.AllDirectories)
                Try
                    File.Delete(FileName)
                Catch
                End Try
            Next

            If Directory.Exists(Folder & "ProjectTemplates\VisualBasic\ZennoRia") Then
                Directory.Delete(Folder & "ProjectTemplates\VisualBasic\ZennoRia", True)
            End If
            If Directory.Exists(Folder & "ProjectTemplates\CSharp\ZennoRia") Then
                Directory.Delete(Folder & "ProjectTemplates\CSharp\ZennoRia", True)
            End If

        Catch ex As Exception
            MsgBox("Error occurred when removing templates..." & vbCrLf & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' First data pass. Primary keys are read from the package itself and all of them are passed
    ''' back to DeployData, so every package in the file is deployed. Completion arrives later
    ''' through HandleDataComplete.
    ''' </summary>
    Private Sub DeployData()
        Dim Package As DeployDataInfo
        Dim PackageIDs As New List(Of Integer)

        Try
            _ProgressWindow.SetDetailState(InstallStage.DeployData, InstallState.Executing)

            For Each Package In DatabaseMigrator.EnumDeploymentPackages(Me.GetPackagePath, Me.GetPackagePassword)
                PackageIDs.Add(Package.PrimaryKey)
            Next

            _SQLManager = New DatabaseMigrator(_SQLConnectionDialog.SQLServer, _SQLConnectionDialog.WindowsAuthentication, _ProgressWindow, _SQLConnectionDialog.UserName, _SQLConnectionDialog.Password)
            _SQLManager.DeployData(Me.GetPackagePath, Me.GetPackagePassword, PackageIDs.ToArray)
        Catch ex As Exception
            ' No DeployDataComplete will come, so the wait in StartAfterCommit ends here.
            WriteNewLogEntry(ex.Message, True)
            _WaitForCompletion = False
        End Try
    End Sub

    ''' <summary>
    ''' Sample data pass, started from HandleDataComplete, which has already marked DeploySampleData
    ''' as Executing. It collects keys the same way as DeployData, but over the sample package, and
    ''' still uses GetPackagePassword.
    ''' </summary>
    Private Sub DeploySampleData()
        Dim Package As DeployDataInfo
        Dim PackageIDs As New List(Of Integer)

        Try
            For Each Package In DatabaseMigrator.EnumDeploymentPackages(Me.GetSamplePackagePath, GetPackagePassword)
                PackageIDs.Add(Package.PrimaryKey)
            Next

            _SQLManager = New DatabaseMigrator(_SQLConnectionDialog.SQLServer, _SQLConnectionDialog.WindowsAuthentication, _ProgressWindow, _SQLConnectionDialog.UserName, _SQLConnectionDialog.Password)
            _SQLManager.DeployData(Me.GetSamplePackagePath, Me.GetPackagePassword, PackageIDs.ToArray)
        Catch ex As Exception
            WriteNewLogEntry(ex.Message, True)
            _WaitForCompletion = False
        End Try

    End Sub

    ''' <summary>
    ''' First metadata pass, called from StartDeployment, which catches its exceptions. It opens the
    ''' results log beside ZennoRia.pkg before the build, so later log entries have a target. The
    ''' chain continues only through HandleBuildComplete.
    ''' </summary>
    Private Sub DeployZennoRiaMetaData()
        Dim LogFilePath As String
        Dim LogFileName As String
        Dim Attempts As Integer

        _ProgressWindow.SetDetailState(InstallStage.InstallDatabases, InstallState.Executing)

        LogFilePath = System.IO.Path.GetDirectoryName(GetPackagePath) & "\"
        LogFileName = System.IO.Path.GetFileNameWithoutExtension(GetPackagePath) & "_results.log"

        If File.Exists(LogFilePath & LogFileName) Then
            ' If ZennoRia_results.log exists, this tries ZennoRia_results1.log, then 2, and
            ' so on up to 10000. If all are taken, the 10000 name is used and FileMode.Create
            ' overwrites it.
            For Attempts = 1 To 10000
                LogFileName = System.IO.Path.GetFileNameWithoutExtension(GetPackagePath) & "_results" & Attempts.ToString & ".log"
                If Not File.Exists(LogFilePath & LogFileName) Then
                    Exit For
                End If
            Next
        End If

        ' FileMode.Create truncates an existing file of this name, which happens only when all
        ' 10000 numbered names are already taken.
        _LogFile = New FileStream(LogFilePath & LogFileName, FileMode.Create, FileAccess.ReadWrite)
        _LogFileWriter = New StreamWriter(_LogFile)

        _SQLManager = New DatabaseMigrator(_SQLConnectionDialog.SQLServer, _SQLConnectionDialog.WindowsAuthentication, _ProgressWindow, _SQLConnectionDialog.UserName, _SQLConnectionDialog.Password)
        _SQLManager.DeployMetaData(Me.GetPackagePath, Me.GetPackagePassword)

    End Sub

    ''' <summary>
    ''' Second metadata pass, run from HandleBuildComplete with no catch in this routine. It names
    ''' the log the same way as the first pass: if ZennoRiaSample_results.log exists, the first free
    ''' name among ZennoRiaSample_results1.log, 2 and so on is used.
    ''' </summary>
    Private Sub DeployZennoRiaSampleMetaData()
        Dim LogFilePath As String
        Dim LogFileName As String
        Dim Attempts As Integer

        LogFilePath = System.IO.Path.GetDirectoryName(GetSamplePackagePath) & "\"
        LogFileName = System.IO.Path.GetFileNameWithoutExtension(GetSamplePackagePath) & "_results.log"

        If File.Exists(LogFilePath & LogFileName) Then
            For Attempts = 1 To 10000
                LogFileName = System.IO.Path.GetFileNameWithoutExtension(GetSamplePackagePath) & "_results" & Attempts.ToString & ".log"
                If Not File.Exists(LogFilePath & LogFileName) Then
                    Exit For
                End If
            Next
        End If

        _LogFile = New FileStream(LogFilePath & LogFileName, FileMode.Create, FileAccess.ReadWrite)
        _LogFileWriter = New StreamWriter(_LogFile)

        _SQLManager = New DatabaseMigrator(_SQLConnectionDialog.SQLServer, _SQLConnectionDialog.WindowsAuthentication, _ProgressWindow, _SQLConnectionDialog.UserName, _SQLConnectionDialog.Password)
        _SQLManager.DeployMetaData(Me.GetSamplePackagePath, Me.GetPackagePassword)

    End Sub

    ''' <summary>
    ''' Thread entry for the progress window. The stage flags arrive boxed as Object because
    ''' Thread.Start passes one object argument. ShowDialog keeps this thread in the window's
    ''' message loop until CloseWindow runs or the user closes the window. An exception simply ends
    ''' the thread, and IsAlive then also ends the Start routines' startup wait.
    ''' </summary>
    Private Sub DialogThread(ByVal InstallStages As Object)
        Try
            _ProgressWindow = New ProgressDetailDialog(_SyncObject, CType(InstallStages, InstallStage))
            _ProgressWindow.ShowDialog()

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The packages and the readme sit in a ZennoRia folder under the common program files folder,
    ''' and the results logs are written beside the packages.
    ''' </summary>
    Private Function GetPackagePath() As String
        Dim Path As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonProgramFiles)

        Path += "\VelmeNex\ZennoRia"
        Path += "\ZennoRia.pkg"

        Return Path
    End Function

    Private Function GetPackagePassword() As String

        Return "framework"

    End Function

    Private Function GetSamplePackagePath() As String
        Dim Path As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonProgramFiles)

        Path += "\VelmeNex\ZennoRia"
        Path += "\ZennoRiaSample.pkg"

        Return Path
    End Function

    Private Function GetSQLSMOInstallerPath() As String
        Dim Path As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonProgramFiles)

        Path += "\VelmeNex\ZennoRia"
        Path += "\SQLSMOInstaller.msi"

        Return Path
    End Function

    ''' <summary>
    ''' Runs after each metadata pass. With samples selected, the first call moves _InstallStage
    ''' from ZennoRiaMetaData to SampleMetaData and starts the sample build. The second call, or the
    ''' only call when there are no samples, moves to ZennoRiaDataDeploy and starts DeployData. Full
    ''' order with samples: build, sample build, data, sample data, done.
    ''' </summary>
    Private Sub HandleBuildComplete(ByVal e As SQLManagerEventArgs) Handles _SQLManager.BuildComplete
        _ProgressWindow.SetMessage(e.Message)
        _ProgressWindow.SetProgress(e.ProgressPercent)
        Me.WriteNewLogEntry(e.Message & e.Detail, False)

        ' Marked Complete on both passes; the sample stage gets its own state below.
        _ProgressWindow.SetDetailState(InstallStage.InstallDatabases, InstallState.Complete)

        If _IncludeSampleDatabase AndAlso
           _InstallStage = InstallStageIndicator.ZennoRiaMetaData Then
            'Deploy sample meta data
            _ProgressWindow.SetDetailState(InstallStage.InstallSampleDatabases, InstallState.Executing)
            _InstallStage = InstallStageIndicator.SampleMetaData
            DeployZennoRiaSampleMetaData()
        Else
            If _IncludeSampleDatabase Then
                _ProgressWindow.SetDetailState(InstallStage.InstallSampleDatabases, InstallState.Complete)
            End If
            _InstallStage = InstallStageIndicator.ZennoRiaDataDeploy
            Me.DeployData()
        End If
    End Sub

    ''' <summary>
    ''' Runs after each data pass and mirrors HandleBuildComplete. With samples, the first call
    ''' starts DeploySampleData; any other call ends the commit wait. Without samples, one call is
    ''' enough to finish.
    ''' </summary>
    Private Sub HandleDataComplete(ByVal e As SQLManagerEventArgs) Handles _SQLManager.DeployDataComplete
        _ProgressWindow.SetMessage("ZennoRia Database Deployment Complete...")
        _ProgressWindow.SetProgress(e.ProgressPercent)
        Me.WriteNewLogEntry(e.Message & e.Detail, False)

        _ProgressWindow.SetDetailState(InstallStage.DeployData, InstallState.Complete)

        If _IncludeSampleDatabase AndAlso
           _InstallStage = InstallStageIndicator.ZennoRiaDataDeploy Then
            _ProgressWindow.SetDetailState(InstallStage.DeploySampleData, InstallState.Executing)
            _InstallStage = InstallStageIndicator.SampleDataDeploy
            Me.DeploySampleData()
        Else
            If _IncludeSampleDatabase Then
                _ProgressWindow.SetDetailState(InstallStage.DeploySampleData, InstallState.Complete)
            End If
            'Signal that the process is complete
            _WaitForCompletion = False
        End If

    End Sub

    ''' <summary>
    ''' Logs the failure as an error entry but neither advances _InstallStage nor clears
    ''' _WaitForCompletion. The commit wait therefore ends only through a completion event or the
    ''' window closing.
    ''' </summary>
    Private Sub HandleDeployError(ByVal e As SQLManagerEventArgs) Handles _SQLManager.ErrorReached
        _ProgressWindow.SetMessage(e.Message)
        _ProgressWindow.SetProgress(e.ProgressPercent)
        Me.WriteNewLogEntry(e.Message & e.Detail, True)
    End Sub

    ''' <summary>
    ''' Shared handler for the progress-type events: the message and percentage go to the window,
    ''' and the message plus detail go to the log.
    ''' </summary>
    Private Sub HandleDeploymentEvent(ByVal e As SQLManagerEventArgs) Handles _SQLManager.DeployDataInitialProgress, _SQLManager.DeployDataProgress, _SQLManager.WarningReached, _SQLManager.ProgressUpdate
        _ProgressWindow.SetMessage(e.Message)
        _ProgressWindow.SetProgress(e.ProgressPercent)
        Me.WriteNewLogEntry(e.Message & e.Detail, False)
    End Sub

    ''' <summary>
    ''' Called from StartAfterInstall. It throws InstallException when no supported IDE is found,
    ''' and a license check that throws counts as invalid. With an invalid key the loader dialog is
    ''' shown; on OK the old license assembly is removed from the GAC and the chosen file is
    ''' installed with Force. Cancel or any exception sets _LicenseLoaderFailed, which
    ''' StartAfterInstall reads instead of the return value.
    ''' </summary>
    Private Function InstallLicenseFile() As Boolean
        Dim LicenseIsValid As Boolean
        Dim InstallReference As New Fusion.InstallReference(Fusion.InstallReferenceGuid.OpaqueGuid, "ZennoRia License", "ZennoRia License")
        Dim LicenseLoader As New LicenseLoaderDialog

        LicenseIsValid = False

        'Make sure Visual Studio is installed so the user doesn't get deployed without templates
        If Me.IsVisualStudioInstalled = False Then
            MsgBox("Visual Studio must be installed before the installation can continue.")
            Throw New InstallException("Visual Studio must be installed before the installation can continue.")
        End If

        Try
            LicenseIsValid = LicenseAuthentication.IsLicenseKeyValid
        Catch ex As Exception
            LicenseIsValid = False
        End Try

        Try
            'Get the license file if they do not already have one
            If LicenseIsValid = False Then
                If LicenseLoader.ShowDialog = DialogResult.OK Then
                    'Delete any current license files from the GAC
                    Fusion.AssemblyCache.UninstallAssembly("VelmeNex ZennoRia License", InstallReference, Fusion.AssemblyCacheUninstallDisposition.Uninstalled)

                    'Install the new license to the GAC
                    Fusion.AssemblyCache.InstallAssembly(LicenseLoader.LicenseFile, InstallReference, Fusion.AssemblyCommitFlags.Force)
                Else
                    _LicenseLoaderFailed = True
                End If
            End If
        Catch ex As Exception
            _LicenseLoaderFailed = True
        End Try

        Return Not _LicenseLoaderFailed
    End Function

    ''' <summary>
    ''' Runs devenv.exe /setup from the IDE's InstallDir with no window and waits for it to exit, so
    ''' the template changes are in place before the next step. RemoveTemplates only chooses which
    ''' stage and message the window shows; the command is the same either way.
    ''' </summary>
    Private Sub InstallTemplates(Optional ByVal RemoveTemplates As Boolean = False)
        Dim VSInstallDir As String
        Dim VSProcess As New Process
        Dim VSStartInfo As ProcessStartInfo
        Dim Key As Microsoft.Win32.RegistryKey

        Try
            If RemoveTemplates = False Then
                _ProgressWindow.SetMessage("Configuring ZennoRia templates, please wait...")
                _ProgressWindow.SetDetailState(InstallStage.InstallTemplates, InstallState.Executing)
            Else
                _ProgressWindow.SetMessage("Removing ZennoRia templates, please wait...")
                _ProgressWindow.SetDetailState(InstallStage.RemoveTemplates, InstallState.Executing)
            End If

            'There's probably a better way to do this, MS just doesn't want you messing with it.
            Key = My.Computer.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\VisualStudio\8.0", False)
            VSInstallDir = CType(Key.GetValue("InstallDir", ""), String)
            Key.Close()
            Key = Nothing

            VSStartInfo = New ProcessStartInfo(VSInstallDir & "devenv.exe", "/setup")
            VSStartInfo.CreateNoWindow = True
            VSStartInfo.UseShellExecute = False
            VSStartInfo.WindowStyle = ProcessWindowStyle.Hidden
            VSStartInfo.WorkingDirectory = VSInstallDir
            VSProcess.StartInfo = VSStartInfo
            VSProcess.Start()
            VSProcess.WaitForExit()
        Catch ex As Exception
            Me.WriteNewLogEntry(ex.Message, True)
        End Try

        ' Reached even when the Try failed, so the stage shows Complete and the failure appears
        ' only in the log.
        If RemoveTemplates = False Then
            _ProgressWindow.SetDetailState(InstallStage.InstallTemplates, InstallState.Complete)
        Else
            _ProgressWindow.SetDetailState(InstallStage.RemoveTemplates, InstallState.Complete)
        End If
    End Sub

    ''' <summary>
    ''' Reads the deploydata installer argument; only a value that parses to 1 counts. "1", " 1" and
    ''' "01" give True, while "0", "yes" or a missing argument (Parse throws on Nothing) give False.
    ''' </summary>
    Private Function IsDeployDataSelected() As Boolean
        Dim Response As Boolean = False
        Try
            Response = Int32.Parse(Me.Context.Parameters("deploydata")) = 1
        Catch ex As Exception
            Response = False
        End Try
        Return Response
    End Function

    ''' <summary>
    ''' Uses the same parse rule for installsampleprojects and is consulted only when data
    ''' deployment is selected.
    ''' </summary>
    Private Function IsSampleDataSelected() As Boolean
        Dim Response As Boolean = False
        Try
            Response = Int32.Parse(Me.Context.Parameters("installsampleprojects")) = 1
        Catch ex As Exception
            Response = False
        End Try
        Return Response
    End Function

    ''' <summary>
    ''' Uses the same parse rule for readme and is checked only after the progress window has
    ''' closed.
    ''' </summary>
    Private Function IsShowReadMeSelected() As Boolean
        Dim Response As Boolean = False
        Try
            Response = Int32.Parse(Me.Context.Parameters("readme")) = 1
        Catch ex As Exception
            Response = False
        End Try
        Return Response
    End Function

    ''' <summary>
    ''' Uses the same parse rule for skiptemplates; a missing or unparsable value means templates
    ''' are installed.
    ''' </summary>
    Private Function IsSkipTemplatesSelected() As Boolean
        Dim Response As Boolean = False
        Try
            Response = Int32.Parse(Me.Context.Parameters("skiptemplates")) = 1
        Catch ex As Exception
            Response = False
        End Try
        Return Response
    End Function

    ''' <summary>
    ''' Runs activate.exe from the InstallDir value of the product's machine key. Only an exact "1"
    ''' in launchactivation starts it, so unlike the Is*Selected routines, " 1" or "01" does not. A
    ''' missing key returns without doing anything, and the Committed handler passes False so setup
    ''' does not wait for the program.
    ''' </summary>
    Private Sub LaunchActivation(ByVal WaitForExit As Boolean)
        Dim ActivateFileName As String
        Dim ActivateProcess As New Process
        Dim ActivateStartInfo As New ProcessStartInfo
        Dim Key As Microsoft.Win32.RegistryKey

        If "1".Equals(Context.Parameters("launchactivation"), StringComparison.OrdinalIgnoreCase) Then
            Key = My.Computer.Registry.LocalMachine.OpenSubKey("Software\VelmeNex", False)
            If Key Is Nothing Then Return
            ActivateFileName = CType(Key.GetValue("InstallDir", ""), String)
            Key.Close()
            Key = Nothing

            ActivateFileName = StringBasics.AddBS(ActivateFileName) & "activate.exe"

            ActivateStartInfo.FileName = ActivateFileName
            ActivateStartInfo.UseShellExecute = False
            ActivateProcess.StartInfo = ActivateStartInfo
            ActivateProcess.Start()
            If WaitForExit Then
                ActivateProcess.WaitForExit()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rewrites the current user's ZennoRia.AddIn file so that its
    ''' &lt;Assembly&gt;0&lt;/Assembly&gt; placeholder points at the add-in DLL under the common
    ''' program files folder. If the placeholder is absent, the text is written back unchanged. Any
    ''' failure only shows a message box, and StartAfterCommit carries on.
    ''' </summary>
    Private Sub LocalizeAddIns()
        Dim AddInAssemblyFileName As String
        Dim AddedAddInFileName As String = ""
        Dim AddInFile As String

        Try
            AddedAddInFileName = StringBasics.AddBS(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)) & "Microsoft\MSEnvShared\Addins\ZennoRia.AddIn"
            AddInFile = System.IO.File.ReadAllText(AddedAddInFileName)

            AddInAssemblyFileName = StringBasics.AddBS(Environment.GetFolderPath(Environment.SpecialFolder.CommonProgramFiles)) & "VelmeNex\ZennoRia\VelmeNex ZennoRia AddIns.dll"
            AddInFile = AddInFile.Replace("<Assembly>0</Assembly>", "<Assembly>" & AddInAssemblyFileName & "</Assembly>")

            System.IO.File.WriteAllText(AddedAddInFileName, AddInFile, System.Text.Encoding.UTF8)
        Catch ex As Exception
            MsgBox(AddedAddInFileName & vbCrLf & ex.Message & vbCrLf & vbCrLf & "The .AddIns file must be manually deployed.")
        End Try

    End Sub

#End Region

#Region " Private Modules "

    ''' <summary>
    ''' Processing thread for Commit, where the order matters: the connection dialog is answered
    ''' first, then devenv /setup runs, then the metadata chain starts. Once deployment starts,
    ''' _WaitForCompletion stays True here and is cleared later by HandleDataComplete or an error
    ''' path.
    ''' </summary>
    Private Sub ProcessAfterCommitThread()
        _DeployDatabase = AskDeployDatabase()

        _ProgressWindow.SetMessage("Processing, please wait...")

        If IsSkipTemplatesSelected = False Then
            Me.InstallTemplates()
        End If

        If _DeployDatabase Then
            Me.StartDeployment()
        Else
            _WaitForCompletion = False
        End If

    End Sub

    ''' <summary>
    ''' Clears the wait flag after the license step, whatever its result.
    ''' </summary>
    Private Sub ProcessAfterInstallThread()
        Me.InstallLicenseFile()

        _WaitForCompletion = False
    End Sub

    ''' <summary>
    ''' The Finally block clears the wait flag even if template removal throws, so
    ''' StartAfterUninstall always leaves its wait loop.
    ''' </summary>
    Private Sub ProcessAfterUninstallThread()
        Try
            DeleteTemplates()
            ' Halfway mark between deleting the files and the devenv /setup run.
            _ProgressWindow.SetProgress(50)
            InstallTemplates(True)
        Catch ex As Exception
        Finally
            _WaitForCompletion = False
        End Try
    End Sub

    ''' <summary>
    ''' Uninstall counterpart of StartAfterCommit, with only the RemoveTemplates stage shown. It
    ''' starts the window thread, waits for the window, starts the processing thread, then polls
    ''' _WaitForCompletion every 10 ms. CloseWindow sits in Finally so the window closes even if the
    ''' final messages throw.
    ''' </summary>
    Private Sub StartAfterUninstall()
        Try
            _DialogThread = New Thread(AddressOf Me.DialogThread)
            _DialogThread.Start(InstallStage.RemoveTemplates)
        Catch ex As Exception
        End Try
        'Allow the threads to establish themselves
        While _DialogThread.IsAlive AndAlso (_ProgressWindow Is Nothing OrElse Not _ProgressWindow.IsHandleCreated)
            Thread.Sleep(10)
        End While

        Try
            _ProcessingThread = New Thread(AddressOf Me.ProcessAfterUninstallThread)
            _ProcessingThread.Start()
        Catch ex As Exception
        End Try

        Try
            While _WaitForCompletion
                Thread.Sleep(10)
            End While
            _ProgressWindow.SetMessage("Successfully Uninstalled...")
            _ProgressWindow.SetProgress(100)

            'Allow them to view the results for 2 seconds
            Thread.Sleep(2000)
        Catch ex As Exception
        Finally
            _ProgressWindow.CloseWindow()
        End Try
    End Sub

    ''' <summary>
    ''' Only the first metadata pass is started here; the later passes are started from the
    ''' completion handlers.
    ''' </summary>
    Private Sub StartDeployment()
        Try
            Me.DeployZennoRiaMetaData()
        Catch ex As Exception
            ' A missing package or folder ends the deployment (and the wait) with its error logged.
            WriteNewLogEntry(ex.Message, True)
            _WaitForCompletion = False
        End Try
    End Sub

#End Region

#Region " Public Routines "

    ''' <summary>
    ''' Returns True if any of the checked 8.0 setup keys has a non-empty ProductDir. A missing key
    ''' makes Registry.GetValue return the Nothing default, which IsNullOrEmpty treats as not
    ''' installed. The checks keep running after a match, which does not change the result.
    ''' </summary>
    Private Function IsVisualStudioInstalled() As Boolean
        Dim Response As Boolean = False
        Dim ProdDir As String = String.Empty

        'Check for Visual Basic Express
        ProdDir = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\Microsoft\VBExpress\8.0\Setup\VS", "ProductDir", String.Empty), String)
        If String.IsNullOrEmpty(ProdDir) = False Then Response = True

        'Check for Visual C# Express
        ProdDir = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\Microsoft\VCSExpress\8.0\Setup\VS", "ProductDir", String.Empty), String)
        If String.IsNullOrEmpty(ProdDir) = False Then Response = True

        'Check Visual Basic 2005 Standard
        ProdDir = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\VisualStudio\8.0\Setup\VS\Std", "ProductDir", String.Empty), String)
        If String.IsNullOrEmpty(ProdDir) = False Then Response = True

        'Check Visual Basic 2005 Enterprise
        ProdDir = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\VisualStudio\8.0\Setup\VS\Pro", "ProductDir", String.Empty), String)
        If String.IsNullOrEmpty(ProdDir) = False Then Response = True

        'Check Visual Basic 2005 Tools for Applications
        ProdDir = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\VisualStudio\8.0\Setup\VS\VSTA", "ProductDir", String.Empty), String)
        If String.IsNullOrEmpty(ProdDir) = False Then Response = True

        'Check Visual Basic 2005 Tools for Testers
        ProdDir = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\VisualStudio\8.0\Setup\VS\VSTT", "ProductDir", String.Empty), String)
        If String.IsNullOrEmpty(ProdDir) = False Then Response = True

        'Check Visual Basic 2005 Tools for Database
        ProdDir = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\VisualStudio\8.0\Setup\VS\VSTD", "ProductDir", String.Empty), String)
        If String.IsNullOrEmpty(ProdDir) = False Then Response = True

        'Check Visual Basic 2005 Tools for Developers(VSTS)
        ProdDir = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\VisualStudio\8.0\Setup\VS\VSTS", "ProductDir", String.Empty), String)
        If String.IsNullOrEmpty(ProdDir) = False Then Response = True

        'Check Visual Basic 2005
        ProdDir = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\VisualStudio\8.0\Setup\VS\IDE", "ProductDir", String.Empty), String)
        If String.IsNullOrEmpty(ProdDir) = False Then Response = True

        Return Response
    End Function

#End Region

#Region " Public Modules "

    ''' <summary>
    ''' Each entry starts with X for an error or a bullet otherwise, then the local short date and
    ''' long time, a tab, "-&gt; " and the text. The writer is flushed after every line so the file
    ''' stays complete if setup stops. Before a metadata pass opens the writer it is Nothing, so the
    ''' call throws, the catch keeps the message in Result and the entry is lost.
    ''' </summary>
    Private Overloads Sub WriteNewLogEntry(ByVal TextToWrite As String, ByVal IsError As Boolean)
        Dim LogLine As String
        Dim Result As String

        If IsError Then
            LogLine = "X "
        Else
            LogLine = "• "
        End If
        LogLine += Date.Now.ToShortDateString & " " & Date.Now.ToLongTimeString

        Try
            _LogFileWriter.WriteLine(LogLine & vbTab & "-> " & TextToWrite)
            _LogFileWriter.Flush()
        Catch ex As Exception
            Result = ex.Message
        End Try
    End Sub

#End Region

#Region " Public Functions "

    ''' <summary>
    ''' Commit entry point, which blocks setup until the work ends. Example: skiptemplates=0,
    ''' deploydata=1 and installsampleprojects=0 give InstallTemplates Or DeployData Or
    ''' InstallDatabases, so the window lists those three stages. The add-in file is fixed before
    ''' any window appears.
    ''' </summary>
    Public Sub StartAfterCommit()
        Dim Stages As InstallStage = InstallStage.None

        LocalizeAddIns()

        ' Reset before the threads start so that the poll below cannot exit early.
        _WaitForCompletion = True

        If IsSkipTemplatesSelected() = False Then
            Stages = InstallStage.InstallTemplates
        End If

        If IsDeployDataSelected() Then
            Stages = Stages Or InstallStage.DeployData Or InstallStage.InstallDatabases
            If IsSampleDataSelected() Then
                Stages = Stages Or InstallStage.DeploySampleData Or InstallStage.InstallSampleDatabases
            End If
        End If

        ' ShowDialog blocks, so the window runs on its own thread. The wait lets that thread
        ' assign _ProgressWindow and show it before the processing thread starts calling it.
        _DialogThread = New Thread(AddressOf Me.DialogThread)
        _DialogThread.Start(Stages)

        'Allow the threads to establish themselves
        While _DialogThread.IsAlive AndAlso (_ProgressWindow Is Nothing OrElse Not _ProgressWindow.IsHandleCreated)
            Thread.Sleep(10)
        End While

        _ProcessingThread = New Thread(AddressOf Me.ProcessAfterCommitThread)
        _ProcessingThread.Start()

        ' Ends when the completion chain, an error path or the window closing clears the flag.
        While _WaitForCompletion
            Thread.Sleep(10)
        End While

        ' Shown whichever way the wait ended; failures appear only in the log.
        _ProgressWindow.SetMessage("Completed Successfully...")
        _ProgressWindow.SetProgress(100)

        'Allow them to view the results for 2 seconds
        Thread.Sleep(2000)

        _ProgressWindow.CloseWindow()

        ' The readme opens only after the progress window has been closed.
        If IsShowReadMeSelected() Then
            System.Diagnostics.Process.Start(StringBasics.AddBS(Environment.GetFolderPath(Environment.SpecialFolder.CommonProgramFiles)) & "VelmeNex\ZennoRia\ReadMe.html")
        End If

    End Sub

    ''' <summary>
    ''' Install entry point. Throwing InstallException here makes the install fail with this message
    ''' when no valid license was loaded; a missing IDE throws from InstallLicenseFile before this
    ''' point.
    ''' </summary>
    Public Sub StartAfterInstall()

        Me.InstallLicenseFile()

        If _LicenseLoaderFailed Then
            Throw New System.Configuration.Install.InstallException("A valid license file must be supplied before ZennoRia can be installed on your computer.  Aborting setup.")
        End If
    End Sub

#End Region

#Region " Event Handlers "

    Private Sub DatabaseDeployInstaller_AfterInstall(ByVal sender As Object, ByVal e As System.Configuration.Install.InstallEventArgs) Handles Me.AfterInstall
        Me.StartAfterInstall()
    End Sub

    Private Sub DatabaseDeployInstaller_AfterUninstall(ByVal sender As Object, ByVal e As System.Configuration.Install.InstallEventArgs) Handles Me.AfterUninstall
        Me.StartAfterUninstall()
    End Sub

    ''' <summary>
    ''' Activation starts only after the commit work and the window are finished, and setup does not
    ''' wait for it.
    ''' </summary>
    Private Sub DatabaseDeployInstaller_Committed(ByVal sender As Object, ByVal e As System.Configuration.Install.InstallEventArgs) Handles Me.Committed
        Me.StartAfterCommit()
        Me.LaunchActivation(False)
    End Sub

    ''' <summary>
    ''' Closing the window, whether by the user or by CloseWindow, clears the wait flag. A user
    ''' close therefore ends the Start routines' wait even while the processing thread may still be
    ''' running.
    ''' </summary>
    Private Sub _ProgressWindow_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles _ProgressWindow.FormClosed
        _WaitForCompletion = False
    End Sub

#End Region

End Class
