Imports System.ComponentModel
Imports Microsoft.Win32

Namespace Win32

    ''' <summary>
    ''' A component that reads and writes values under one registry key
    ''' ("HKEY_CURRENT_USER\Software\...").
    ''' </summary>
    Public Class RegistryRepository
        Inherits Component

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IContainer)
            MyBase.New()
            Container.Add(Me)
        End Sub

        ''' <summary>
        ''' The full name of the key, its root hive first.
        ''' </summary>
        Public Property RegistryKey() As String = ""

        ''' <summary>
        ''' The value as text, or DefaultValue when the key or the value does not exist.
        ''' </summary>
        Public Function ReadString(ByVal ValueName As String, ByVal DefaultValue As String) As String
            Dim value As Object = Registry.GetValue(Me.RegistryKey, ValueName, Nothing)
            Return If(value Is Nothing, DefaultValue, value.ToString())
        End Function

        ''' <summary>
        ''' Writes the value, creating the key when it does not exist.
        ''' </summary>
        Public Sub WriteValue(ByVal ValueName As String, ByVal Value As String)
            Registry.SetValue(Me.RegistryKey, ValueName, Value)
        End Sub

    End Class

End Namespace
