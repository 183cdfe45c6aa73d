Namespace Win32.Fusion

    ''' <summary>
    ''' Names the installer that puts an assembly into the cache or takes it out: its scheme (see
    ''' InstallReferenceGuid), identifier and description.
    ''' </summary>
    Public Class InstallReference

        Private _GuidScheme As Guid
        Private _Identifier As String
        Private _Description As String

        Public Sub New(ByVal GuidScheme As Guid, ByVal Identifier As String, ByVal Description As String)
            _GuidScheme = GuidScheme
            _Identifier = Identifier
            _Description = Description
        End Sub

    End Class

End Namespace
