Namespace Win32.Fusion

    ''' <summary>
    ''' The schemes of an install reference: who holds an assembly in the cache.
    ''' </summary>
    Public Class InstallReferenceGuid

        ''' <summary>
        ''' A reference that only its installer understands (its identifier and description are
        ''' free text).
        ''' </summary>
        Public Shared ReadOnly OpaqueGuid As New Guid("2ec93463-b0c3-45e1-8364-327e96aea856")

    End Class

End Namespace
