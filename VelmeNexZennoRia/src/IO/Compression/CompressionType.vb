Namespace IO.Compression

    ''' <summary>
    ''' How the entries of a package are compressed. Unknown takes the type written in an existing
    ''' package, and the default type for a new one.
    ''' </summary>
    Public Enum CompressionType As Integer
        Unknown = -1
        Deflate = 0
    End Enum

End Namespace
