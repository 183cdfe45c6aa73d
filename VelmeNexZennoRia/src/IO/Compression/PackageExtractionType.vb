Namespace IO.Compression

    ''' <summary>
    ''' Where extracted entries are written below the extraction path: under the full folder the
    ''' file was added from, under its folder relative to the item that was added, all in the one
    ''' folder, or in the package's own folder layout (the relative folders).
    ''' </summary>
    Public Enum PackageExtractionType As Integer
        AbsoluteFolders = 0
        RelativeFolders = 1
        SingleFolder = 2
        EntirePackage = 3
    End Enum

End Namespace
