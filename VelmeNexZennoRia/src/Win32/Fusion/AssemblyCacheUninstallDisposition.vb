Namespace Win32.Fusion

    ''' <summary>
    ''' What AssemblyCache.UninstallAssembly did.
    ''' </summary>
    Public Enum AssemblyCacheUninstallDisposition As Integer
        Uninstalled = 1
        ''' <summary>The cache held no assembly of that name.</summary>
        AlreadyUninstalled = 3
    End Enum

End Namespace
