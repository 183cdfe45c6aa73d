Namespace IO.Compression

    ''' <summary>
    ''' The counts and the outcome of one extraction. FilesOverwritten counts the extracted files
    ''' that replaced an existing file, FilesSkipped the files left alone because overwrite was off.
    ''' </summary>
    Public Class PackageExtractionResultDetails

        Private _FilesSkippedDueToError As New List(Of String)

        Public ReadOnly Property Results As PackageExtractionResult = PackageExtractionResult.NothingExtracted
        Public ReadOnly Property FilesExtracted As Integer
        Public ReadOnly Property FilesOverwritten As Integer
        Public ReadOnly Property FilesSkipped As Integer
        Public ReadOnly Property FilesWithCRCErrors As Integer

        ''' <summary>
        ''' The names of the entries that were not written because of an error, each followed by
        ''' the reason.
        ''' </summary>
        Public ReadOnly Property FilesSkippedDueToError() As String()
            Get
                Return _FilesSkippedDueToError.ToArray()
            End Get
        End Property

#Region " Friend Members "

        Friend Sub AddExtracted(ByVal Overwritten As Boolean)
            _FilesExtracted += 1
            If Overwritten Then _FilesOverwritten += 1
        End Sub

        Friend Sub AddSkipped()
            _FilesSkipped += 1
        End Sub

        Friend Sub AddCRCError(ByVal FileName As String)
            _FilesWithCRCErrors += 1
            Me.AddError(FileName, "CRC error")
        End Sub

        Friend Sub AddError(ByVal FileName As String, ByVal Reason As String)
            _FilesSkippedDueToError.Add(FileName & " (" & Reason & ")")
        End Sub

        ''' <summary>
        ''' Sets the outcome from the counts: a CRC error fails the extraction, another error
        ''' completes it with errors, and no file written means nothing was extracted.
        ''' </summary>
        Friend Sub Complete(ByVal Locked As Boolean)
            If Locked Then
                _Results = PackageExtractionResult.FailedPasswordError
            ElseIf _FilesWithCRCErrors > 0 Then
                _Results = PackageExtractionResult.Failed
            ElseIf _FilesSkippedDueToError.Count > 0 Then
                _Results = PackageExtractionResult.CompletedWithErrors
            ElseIf _FilesExtracted = 0 Then
                _Results = PackageExtractionResult.NothingExtracted
            Else
                _Results = PackageExtractionResult.CompletedSuccessfully
            End If
        End Sub

#End Region

    End Class

End Namespace
