Imports System.Reflection

Namespace Global.VelmeNex.Licensing

    ''' <summary>
    ''' Tells whether this machine holds a ZennoRia licence: the licence assembly
    ''' ("VelmeNex ZennoRia License", put into the global assembly cache by setup) must be in the
    ''' cache, load, and create its licence object.
    ''' </summary>
    Public Class LicenseAuthentication

        Private Const LicenseAssemblyName As String = "VelmeNex ZennoRia License"
        Private Const LicenseTypeName As String = "VelmeNex.ZennoRia.Licensing.StrataLicense"

        Public Shared ReadOnly Property IsLicenseKeyValid() As Boolean
            Get
                Try
#Disable Warning BC40000 ' The cache is searched by the simple name, whatever the version.
                    Dim assem As Assembly = Assembly.LoadWithPartialName(LicenseAssemblyName)
#Enable Warning BC40000
                    If assem Is Nothing OrElse Not assem.GlobalAssemblyCache Then
                        Return False
                    End If
                    Return Activator.CreateInstance(assem.GetType(LicenseTypeName, False, True)) IsNot Nothing
                Catch
                    Return False
                End Try
            End Get
        End Property

    End Class

End Namespace
