Imports System.Configuration.Install
Imports System.IO
Imports VelmeNex.ZennoRia.Install

''' <summary>
''' One test a step of setup, each run through the installer's own handlers as the host example
''' raises them, the dialogs answered as a user would.
''' </summary>
Public Class InstallerStepTests

    ''' <summary>
    ''' Setup reads InstallDir under VSKey to find the Visual Studio folder; the uninstall test
    ''' points it at a scratch folder under Root and clears it afterwards.
    ''' </summary>
    Private Const VSKey As String = "SOFTWARE\Microsoft\VisualStudio\8.0"
    ''' <summary>
    ''' ProductDir under IDEKey decides whether Visual Studio counts as installed; each test that
    ''' sets it clears it again so the next test starts without it.
    ''' </summary>
    Private Const IDEKey As String = "SOFTWARE\Microsoft\VisualStudio\8.0\Setup\VS\IDE"

    <Fact>
    Public Sub InstallStopsWhenVisualStudioIsMissing()
        ' With ProductDir cleared, the install step shows one message box, closed here, and then
        ' fails; RunStep hands back that exception instead of letting it escape.
        SetupDriver.SetMachineValue(IDEKey, "ProductDir", Nothing)
        Using driver As New SetupDriver()
            driver.Expect(Function(frm) frm.GetType().Name = "MessageBoxForm", SetupDriver.CloseIt())

            Dim ex As Exception = SetupDriver.RunStep("install")

            Assert.IsType(Of InstallException)(ex)
            Assert.StartsWith("Visual Studio must be installed", ex.Message)
            ' Zero pending means every answer queued through Expect was used, so no expected
            ' dialog was skipped.
            Assert.Equal(0, driver.Pending())
        End Using
    End Sub

    <Fact>
    Public Sub InstallAsksForTheLicenceRefusesAnInvalidFileAndEndsSetupOnCancel()
        ' Pointing ProductDir at Root gets the install step past the Visual Studio check to the
        ' licence prompt; the Finally clears it even when an assertion fails.
        SetupDriver.SetMachineValue(IDEKey, "ProductDir", SetupDriver.Root)
        Try
            Using driver As New SetupDriver()
                driver.Expect(SetupDriver.IsForm(Of LicenseLoaderDialog)(), _
                              Sub(frm)
                                  ' The test assembly itself is offered as a licence file, which
                                  ' setup rejects with the Invalid License message before showing
                                  ' the loader again.
                                  SetupDriver.Find(Of TextBox)(frm, "txtLicenseFile").Text = GetType(SetupDriver).Assembly.Location
                                  SetupDriver.Find(Of Button)(frm, "cmdOK").PerformClick()
                              End Sub)
                driver.Expect(SetupDriver.Titled("Invalid License"), SetupDriver.CloseIt())
                ' Answers are consumed in the order queued: the second loader dialog is cancelled,
                ' and the cancel is what ends setup with the exception checked below.
                driver.Expect(SetupDriver.IsForm(Of LicenseLoaderDialog)(), SetupDriver.Click("cmdCancel"))

                Dim ex As Exception = SetupDriver.RunStep("install")

                Assert.IsType(Of InstallException)(ex)
                Assert.StartsWith("A valid license file must be supplied", ex.Message)
                ' Seen records each answered dialog by its type name or title, in the order they
                ' appeared.
                Assert.Equal({"LicenseLoaderDialog", "Invalid License", "LicenseLoaderDialog"}, driver.Seen)
            End Using
        Finally
            SetupDriver.SetMachineValue(IDEKey, "ProductDir", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Two logs of the first package's name are there already, so its log takes the next number.
    ''' </summary>
    <Fact>
    Public Sub CommitFixesTheAddInAndDeploysBothPackagesToTheServerTheDialogNames()
        Dim addIn As String = Path.Combine(SetupDriver.AppData, "Microsoft", "MSEnvShared", "Addins", "ZennoRia.AddIn")
        Dim folder As String = SetupDriver.SetupFolder
        ' Every file the test writes or the commit step creates; any of them already in the setup
        ' folder is moved to a .kept copy first and put back in the Finally.
        Dim made As String() = {"ZennoRia.pkg", "ZennoRiaSample.pkg", "ZennoRia_results.log", "ZennoRia_results1.log", "ZennoRia_results2.log", "ZennoRiaSample_results.log"}

        Directory.CreateDirectory(Path.GetDirectoryName(addIn))
        File.WriteAllText(addIn, "<Extensibility><Addin><Assembly>0</Assembly></Addin></Extensibility>")
        Directory.CreateDirectory(folder)
        For Each name As String In made
            If File.Exists(Path.Combine(folder, name)) Then File.Move(Path.Combine(folder, name), Path.Combine(folder, name & ".kept"))
        Next
        ' With _results.log and _results1.log already present, the first package's log must take
        ' _results2.log, which is checked further down.
        File.WriteAllText(Path.Combine(folder, "ZennoRia_results.log"), "")
        File.WriteAllText(Path.Combine(folder, "ZennoRia_results1.log"), "")
        ' The packages that ship with setup.
        File.Copy(Path.Combine(SetupDriver.Shipped, "ZennoRia.pkg"), Path.Combine(folder, "ZennoRia.pkg"))
        File.Copy(Path.Combine(SetupDriver.Shipped, "ZennoRiaSample.pkg"), Path.Combine(folder, "ZennoRiaSample.pkg"))
        Try
            Using driver As New SetupDriver()
                ' Windows security is refused here, a login to the server taken.
                driver.Expect(SetupDriver.IsForm(Of SQLConnectionDialog)(), _
                              Sub(frm)
                                  ' The server name is typed with a leading space, and only the
                                  ' SQL login changes on the second attempt, so the deployment
                                  ' queries below show the name still reaches the server.
                                  SetupDriver.Find(Of ComboBox)(frm, "cboSQLServer").Text = " " & SetupDriver.Server
                                  SetupDriver.Find(Of Button)(frm, "cmdNext").PerformClick()
                              End Sub)
                driver.Expect(SetupDriver.Titled("Connection Failed"), SetupDriver.CloseIt())
                driver.Expect(SetupDriver.IsForm(Of SQLConnectionDialog)(), _
                              Sub(frm)
                                  ' Choosing opgSQL switches from Windows security to the login
                                  ' typed into the username and password boxes.
                                  SetupDriver.Find(Of RadioButton)(frm, "opgSQL").Checked = True
                                  SetupDriver.Find(Of TextBox)(frm, "txtUsername").Text = "sa"
                                  SetupDriver.Find(Of TextBox)(frm, "txtPassword").Text = "standin"
                                  SetupDriver.Find(Of Button)(frm, "cmdNext").PerformClick()
                              End Sub)

                ' Null means the commit step raised nothing; the name=value arguments pick
                ' deployment of both packages' data and skip templates and the readme.
                Assert.Null(SetupDriver.RunStep("commit", "deploydata=1", "installsampleprojects=1", "skiptemplates=1", "readme=0"))

                Assert.Equal({"SQLConnectionDialog", "Connection Failed", "SQLConnectionDialog"}, driver.Seen)
                ' Rows pairs each progress step with its icon, so all four steps must end checked.
                Assert.Equal({"Build ZennoRia Databases=check.png", "Deploy ZennoRia Data=check.png", "Build Sample Databases=check.png", "Deploy Sample Data=check.png"}, driver.Rows)
            End Using

            ' The Assembly element, written as 0 above, must now hold the add-in's path under the
            ' common program files folder.
            Assert.EndsWith("<Assembly>" & StringBasicsAddBS(Environment.GetFolderPath(Environment.SpecialFolder.CommonProgramFiles)) & "VelmeNex\ZennoRia\VelmeNex ZennoRia AddIns.dll</Assembly></Addin></Extensibility>", File.ReadAllText(addIn))
            ' The common repository is deployed unless the database holds one already.
            Assert.Equal({"Common Repository"}, SetupDriver.Query("ZennoRia", "SELECT prj_title FROM MessageProjects WHERE prj_type = 1").Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))))
            ' The security tables beside them; their data sets hold no rows.
            Assert.Equal({"SFSPermissions", "SFSPreferences", "SFSRestrictionItems", "SFSRestrictions", "SFSRoles", "SFSRolesXPermissions", "SFSUsers", "SFSUsersXPermissions", "SFSUsersXRoles"}, SetupDriver.Query("ZennoRia", "SELECT name FROM sys.objects WHERE type = 'U' AND name LIKE 'SFS%' ORDER BY name").Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))))
            Assert.Equal({"Ada Lindqvist", "Bruno Ferreira", "Chloe Martin"}, SetupDriver.Query("ZennoRiaSample", "SELECT ct_name FROM Contacts ORDER BY ct_pk").Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))))
            Assert.Contains("Databases built successfully...", File.ReadAllText(Path.Combine(folder, "ZennoRia_results2.log")))
            ' Both packages' data sets log to the sample log, the last one opened.
            Assert.Equal(2, File.ReadAllText(Path.Combine(folder, "ZennoRiaSample_results.log")).Split({"Data deployed successfully..."}, StringSplitOptions.None).Length - 1)
        Finally
            ' Deleting each made file before restoring its .kept copy keeps the restore's
            ' File.Move from hitting an existing file.
            For Each name As String In made
                File.Delete(Path.Combine(folder, name))
                If File.Exists(Path.Combine(folder, name & ".kept")) Then File.Move(Path.Combine(folder, name & ".kept"), Path.Combine(folder, name))
            Next
        End Try
    End Sub

    <Fact>
    Public Sub UninstallRemovesTheTemplatesAndKeepsTheRest()
        ' The template paths are joined with "/" and kept with their trailing separator, since
        ' every path below is built by plain concatenation.
        Dim vs As String = Path.Combine(SetupDriver.Root, "VS") & "/"
        Dim kept As String = vs & "ItemTemplates/Other.zip"

        ' Only Other.zip should survive; the SF_ zips and the two ZennoRia template folders are
        ' what uninstall removes.
        For Each name As String In {"ItemTemplates/VisualBasic/SF_Form.zip", "ItemTemplates/Other.zip", "ProjectTemplates/SF_App.zip", _
                                    "ProjectTemplates/CSharp/ZennoRia/App.vstemplate", "ProjectTemplates/VisualBasic/ZennoRia/App.vstemplate"}
            Directory.CreateDirectory(Path.GetDirectoryName(vs & name))
            File.WriteAllText(vs & name, "")
        Next
        SetupDriver.SetMachineValue(VSKey, "InstallDir", vs)
        Try
            Using driver As New SetupDriver()
                ' Uninstall needs no dialogs, so nothing is queued through Expect before the step
                ' runs.
                Assert.Null(SetupDriver.RunStep("uninstall"))

                Assert.Equal({"Uninstall Visual Studio Templates=check.png"}, driver.Rows)
            End Using
            ' Listing every file below vs shows that uninstall removed the others and kept
            ' Other.zip.
            Assert.Equal({kept}, Directory.GetFiles(vs, "*", SearchOption.AllDirectories))
            Assert.False(Directory.Exists(vs & "ProjectTemplates/CSharp/ZennoRia"))
            Assert.False(Directory.Exists(vs & "ProjectTemplates/VisualBasic/ZennoRia"))
        Finally
            SetupDriver.SetMachineValue(VSKey, "InstallDir", Nothing)
            ' The whole scratch tree is removed even if uninstall left files behind or an
            ' assertion failed.
            Directory.Delete(vs, True)
        End Try
    End Sub

    ''' <summary>
    ''' Expected path built with the library's own AddBS, so the check at 676 joins the folder
    ''' exactly as setup does.
    ''' </summary>
    Private Shared Function StringBasicsAddBS(ByVal Path As String) As String
        Return VelmeNex.ZennoRia.Strings.StringBasics.AddBS(Path)
    End Function

End Class
