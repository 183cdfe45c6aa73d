Namespace IO.Compression

    ''' <summary>
    ''' The options of one extraction: target folder, folder mode and whether existing files are
    ''' overwritten.
    ''' </summary>
    Public Class PackageExtractionInfo

        Public Property ExtractPath As String = ""
        Public Property ExtractType As PackageExtractionType = PackageExtractionType.RelativeFolders
        Public Property OverwriteFiles As Boolean = False

    End Class

End Namespace
