Namespace Win32.Fusion

    ''' <summary>
    ''' How AssemblyCache.InstallAssembly treats an assembly that the cache already holds.
    ''' </summary>
    Public Enum AssemblyCommitFlags As Integer
        ''' <summary>Replaces the cached copy.</summary>
        Force = 2
    End Enum

End Namespace
