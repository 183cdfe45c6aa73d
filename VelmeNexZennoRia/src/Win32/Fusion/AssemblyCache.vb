Imports System.Diagnostics

Namespace Win32.Fusion

    ''' <summary>
    ''' The global assembly cache. Here it is Mono's, kept by Mono's gacutil tool (on the path);
    ''' that cache counts no install references, so the reference given only names the installer.
    ''' A failing gacutil run throws its message.
    ''' </summary>
    Public Class AssemblyCache

#Region " Public Methods "

        ''' <summary>
        ''' Puts the strong-named assembly file into the cache; gacutil replaces a cached copy of
        ''' the same name and version, as Force asks.
        ''' </summary>
        Public Shared Sub InstallAssembly(ByVal AssemblyPath As String, ByVal Reference As InstallReference, ByVal Flags As AssemblyCommitFlags)
            RunGacUtil("-i """ & AssemblyPath & """")
        End Sub

        ''' <summary>
        ''' Takes every version of the named assembly out of the cache; Disposition tells whether
        ''' there was one.
        ''' </summary>
        Public Shared Sub UninstallAssembly(ByVal AssemblyName As String, ByVal Reference As InstallReference, ByRef Disposition As AssemblyCacheUninstallDisposition)
            If RunGacUtil("-u """ & AssemblyName & """").Contains("Assemblies uninstalled = 0") Then
                Disposition = AssemblyCacheUninstallDisposition.AlreadyUninstalled
            Else
                Disposition = AssemblyCacheUninstallDisposition.Uninstalled
            End If
        End Sub

#End Region

#Region " Private Members "

        Private Shared Function RunGacUtil(ByVal Arguments As String) As String
            Dim info As New ProcessStartInfo("gacutil", Arguments)
            Dim output As String

            info.UseShellExecute = False
            info.RedirectStandardOutput = True
            info.CreateNoWindow = True
            Using proc As Process = Process.Start(info)
                output = proc.StandardOutput.ReadToEnd()
                proc.WaitForExit()
                If proc.ExitCode <> 0 Then
                    Throw New InvalidOperationException(output.Trim())
                End If
            End Using
            Return output
        End Function

#End Region

    End Class

End Namespace
