Imports System.Collections
Imports System.Configuration.Install
Imports VelmeNex.ZennoRia.Install

''' <summary>
''' Does Windows Installer's part for the setup's custom actions, and no more: creates
''' ZennoRiaInstaller, gives its Context the parameters of the command line (as the custom
''' action data "/deploydata=1 /readme=0 ..." gives them) and runs the one step named:
'''   InstallerHost install|commit|uninstall [name=value]...
''' Each step raises the events that it raises under Windows Installer. Exit code 0 when the
''' step ends well, 1 (and the message) when it throws, as a failed custom action fails setup.
''' </summary>
Public Module InstallerHost

    Public Function Main(ByVal Args() As String) As Integer
        Dim installer As New HostedInstaller()

        If Args.Length = 0 Then
            Console.Error.WriteLine("InstallerHost install|commit|uninstall [name=value]...")
            Return 2
        End If
        Try
            SetParameters(installer, Args)
            installer.RunStep(Args(0).ToLowerInvariant(), New Hashtable())
            Console.WriteLine(Args(0) & " done.")
            Return 0
        Catch ex As Exception
            Console.Error.WriteLine(ex.GetType().Name & ": " & ex.Message)
            Return 1
        Finally
            installer.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Puts each "name=value" (or "/name=value") after the step into the installer's Context.
    ''' </summary>
    Public Sub SetParameters(ByVal Installer As Installer, ByVal Args() As String)
        Dim pos As Integer

        Installer.Context = New InstallContext()
        For Each arg As String In Args.Skip(1)
            pos = arg.IndexOf("="c)
            If pos < 0 Then
                Throw New ArgumentException("A parameter is written name=value: " & arg)
            End If
            Installer.Context.Parameters(arg.Substring(0, pos).TrimStart("/"c, "-"c)) = arg.Substring(pos + 1)
        Next
    End Sub

    ''' <summary>
    ''' Mono's Installer raises no events from Install, Commit and Uninstall; each step here raises
    ''' them around the step, as the .NET Framework's Installer does under Windows Installer.
    ''' </summary>
    Public Class HostedInstaller
        Inherits ZennoRiaInstaller

        Public Sub RunStep(ByVal StepName As String, ByVal State As IDictionary)
            Select Case StepName
                Case "install"
                    Me.OnBeforeInstall(State)
                    Me.Install(State)
                    Me.OnAfterInstall(State)
                Case "commit"
                    Me.OnCommitting(State)
                    Me.Commit(State)
                    Me.OnCommitted(State)
                Case "uninstall"
                    Me.OnBeforeUninstall(State)
                    Me.Uninstall(State)
                    Me.OnAfterUninstall(State)
                Case Else
                    Throw New ArgumentException("The step is install, commit or uninstall: " & StepName)
            End Select
        End Sub

    End Class

End Module
