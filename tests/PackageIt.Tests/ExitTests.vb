Imports System.IO

''' <summary>
''' A test that runs only in the child process that ExitTests.ExitEndsTheProgram starts: File ▸
''' Exit ends the whole process, so it can't run in the runner's own.
''' </summary>
Public Class ChildProcessFactAttribute
    Inherits FactAttribute

    ''' <summary>
    ''' Every other run leaves the variable unset and so skips ClickExit; only the child that
    ''' ExitEndsTheProgram starts, with the variable set, runs it.
    ''' </summary>
    Public Sub New()
        If Environment.GetEnvironmentVariable("PACKAGEIT_EXIT_MARK") Is Nothing Then
            Me.Skip = "Runs in the child process of ExitTests.ExitEndsTheProgram."
        End If
    End Sub

End Class

Public Class ExitTests

    <Fact>
    Public Sub ExitEndsTheProgram()
        Dim mark As String = Path.Combine(Path.GetTempPath(), "packageit_exit_" & Guid.NewGuid().ToString("N"))
        ' Reruns the same runner under mono on this test assembly, limited to ClickExit, as a
        ' separate process that Exit is free to end.
        Dim psi As New ProcessStartInfo("mono", """" & Environment.GetCommandLineArgs()(0) & """ """ & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PackageIt.Tests.dll") & """ -method PackageIt.Tests.ExitTests.ClickExit")
        psi.UseShellExecute = False
        psi.RedirectStandardOutput = True
        psi.EnvironmentVariables("PACKAGEIT_EXIT_MARK") = mark
        Dim output As String
        Using child As Process = Process.Start(psi)
            ' Output is read to the end before waiting, so a full pipe can't block the child;
            ' WaitForExit fails the test after two minutes.
            output = child.StandardOutput.ReadToEnd()
            Assert.True(child.WaitForExit(120000))
        End Using

        Assert.True(File.Exists(mark), output)
        ' Only the text written before Click is there: Exit ended the child inside Click, before
        ' the append could run.
        Assert.Equal("before Exit", File.ReadAllText(mark))
        File.Delete(mark)
    End Sub

    <ChildProcessFact>
    Public Sub ClickExit()
        Dim mark As String = Environment.GetEnvironmentVariable("PACKAGEIT_EXIT_MARK")
        Using ui As New UiDriver()
            ui.Start()
            File.WriteAllText(mark, "before Exit")
            ui.Click("msi_Exit")
            File.AppendAllText(mark, ", after Exit")
        End Using
    End Sub

End Class
