Namespace Global.VelmeNex.Licensing

    ''' <summary>
    ''' Where the ZennoRia licence assembly is. The program names it before it starts; this class
    ''' only keeps the path.
    ''' </summary>
    Public NotInheritable Class LicenseInfo

        Private Shared _LicenseAssemblyPath As String = ""

        Private Sub New()
        End Sub

        ''' <summary>
        ''' The path of the licence assembly the application uses.
        ''' </summary>
        Public Shared Property LicenseAssemblyPath() As String
            Get
                Return _LicenseAssemblyPath
            End Get
            Set(ByVal value As String)
                _LicenseAssemblyPath = value
            End Set
        End Property

        ''' <summary>
        ''' The path where the ZennoRia licence assembly ("VelmeNex ZennoRia License.dll") stands:
        ''' the application folder.
        ''' </summary>
        Public Shared Function GetZennoRiaLicensePath() As String
            Return VelmeNex.ZennoRia.Tools.Common.AppPath() & "VelmeNex ZennoRia License.dll"
        End Function

    End Class

End Namespace
