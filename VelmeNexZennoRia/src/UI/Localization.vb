Imports System.Globalization
Imports Microsoft.Win32
Imports VelmeNex.ZennoRia.Messaging

Namespace UI

    ''' <summary>
    ''' The program-wide settings of the messages shown by key (MessageForm.ShowMessageByKey):
    ''' where they come from and in which language.
    ''' </summary>
    Public NotInheritable Class Localization

        ''' <summary>
        ''' The registry key whose values name the active language (a locale ID) of each program,
        ''' by the program's key.
        ''' </summary>
        Private Const ActiveLanguageKey As String = "HKEY_CURRENT_USER\Software\VelmeNex\Localization"

        Private Sub New()
        End Sub

        Public Shared Property MessageKeyType() As MessageKeyDataType = MessageKeyDataType.None

        ''' <summary>
        ''' The folder of the message data file, ending in a path separator.
        ''' </summary>
        Public Shared Property MessageXmlPath() As String = Tools.Common.AppPath()

        ''' <summary>
        ''' The language of the messages, as a locale ID.
        ''' </summary>
        Public Shared Property MessageLocaleID() As Integer = 1033

        ''' <summary>
        ''' The language chosen for a program: the locale ID stored under its key, or the user's
        ''' interface language when none is.
        ''' </summary>
        Public Shared Function GetActiveLanguage(ByVal ApplicationKey As String) As Integer
            Dim language As Object = Registry.GetValue(ActiveLanguageKey, ApplicationKey, Nothing)
            If language Is Nothing Then
                Return CultureInfo.CurrentUICulture.LCID
            End If
            Return CInt(language)
        End Function

    End Class

End Namespace
