Imports System.IO
Imports System.Reflection
Imports InstallerHost.InstallerHost
Imports VelmeNex.Licensing
Imports VelmeNex.ZennoRia.Install
Imports VelmeNex.ZennoRia.Messaging

''' <summary>
''' The rules the steps rest on: how a parameter says yes, and which file the licence dialog
''' takes.
''' </summary>
Public Class RuleTests

    Private Shared Function Ask(ByVal Installer As ZennoRiaInstaller, ByVal Name As String, ParamArray Args() As Object) As Object
        Try
            Return GetType(ZennoRiaInstaller).GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Installer, Args)
        Catch ex As TargetInvocationException
            Return ex.InnerException
        End Try
    End Function

    ''' <summary>
    ''' A choice is made by a number that reads as 1 ("/name=" as custom action data writes it);
    ''' activation only by "1" itself, and not at all when the product's key is missing.
    ''' </summary>
    <Fact>
    Public Sub AParameterSaysYesOnlyAsTheNumberOne()
        Dim activation As String = Path.Combine(SetupDriver.Root, "Product")

        For Each setting As Tuple(Of String, Boolean) In {Tuple.Create("/deploydata=1", True), Tuple.Create("deploydata=01", True), _
                                                          Tuple.Create("deploydata= 1", True), Tuple.Create("deploydata=2", False), _
                                                          Tuple.Create("deploydata=true", False), Tuple.Create("deploydata=", False), _
                                                          Tuple.Create("readme=1", False)}
            Using installer As New ZennoRiaInstaller()
                SetParameters(installer, {"commit", setting.Item1})
                Assert.Equal(setting.Item2, Ask(installer, "IsDeployDataSelected"))
            End Using
        Next

        Directory.CreateDirectory(activation)
        For Each setting As Tuple(Of String, String) In {Tuple.Create("01", activation), Tuple.Create("1", CStr(Nothing)), Tuple.Create("1", activation)}
            SetupDriver.SetMachineValue("Software\VelmeNex", "InstallDir", setting.Item2)
            Using installer As New ZennoRiaInstaller()
                SetParameters(installer, {"commit", "launchactivation=" & setting.Item1})
                ' Only the last starts activate.exe, which isn't there.
                Assert.Equal(setting.Item1 = "1" AndAlso setting.Item2 IsNot Nothing, TypeOf Ask(installer, "LaunchActivation", False) Is Exception)
            End Using
        Next
        SetupDriver.SetMachineValue("Software\VelmeNex", "InstallDir", Nothing)
    End Sub

    ''' <summary>
    ''' Install takes no file but a licence assembly: no path, a missing file, a file that is no
    ''' assembly and an assembly without the licence class are each refused with the error, and
    ''' the dialog stays open. No licence is in the cache, so setup asks for one.
    ''' </summary>
    <Fact>
    Public Sub TheLicenceDialogRefusesEveryFileButALicenceAssembly()
        Dim text As String = Path.Combine(SetupDriver.Root, "License.txt")

        File.WriteAllText(text, "not an assembly")
        Assert.False(LicenseAuthentication.IsLicenseKeyValid)
        Using dialog As New LicenseLoaderDialog()
            dialog.Show()
            For Each candidate As String In {"", Path.Combine(SetupDriver.Root, "missing.dll"), text, GetType(InfoBox).Assembly.Location}
                SetupDriver.Find(Of TextBox)(dialog, "txtLicenseFile").Text = candidate
                SetupDriver.Find(Of Button)(dialog, "cmdOK").PerformClick()

                Assert.Equal(DialogResult.None, dialog.DialogResult)
                Assert.Equal("", dialog.LicenseFile)
                Assert.Single(Application.OpenForms.Cast(Of Form)().Where(Function(frm) frm.Text = "Invalid License" AndAlso frm.Visible))
                InfoBox.CloseAllAlerts()
            Next
        End Using
    End Sub

End Class
