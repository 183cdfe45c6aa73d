Namespace IO.Compression

    ''' <summary>
    ''' The outcome of an extraction. The parts name the same outcomes in two ways, so each value
    ''' carries both names.
    ''' </summary>
    Public Enum PackageExtractionResult As Integer
        ''' <summary>Every requested entry was written (or skipped by the overwrite rule with at least one written).</summary>
        CompletedSuccessfully = 0
        Success = 0
        ''' <summary>Some entries could not be written; their names are in FilesSkippedDueToError.</summary>
        CompletedWithErrors = 1
        FailedUnresolved = 1
        ''' <summary>At least one entry failed its CRC check.</summary>
        Failed = 2
        CRCError = 2
        ''' <summary>No errors, but nothing was written (for example, overwrite was off).</summary>
        NothingExtracted = 3
        FailedNoFiles = 3
        ''' <summary>The package is password protected and has not been unlocked.</summary>
        FailedPasswordError = 4
    End Enum

End Namespace
