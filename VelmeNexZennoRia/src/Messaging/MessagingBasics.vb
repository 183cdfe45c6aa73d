Imports System.Globalization

Namespace Messaging

    ''' <summary>
    ''' The kinds of message item: a rich text message shown in a message box, or a plain text value.
    ''' </summary>
    Public Enum MessageItemType As Integer
        Message = 1
        TextValue = 2
    End Enum

    ''' <summary>
    ''' Language helpers for message items, which name their language by locale ID (code page).
    ''' </summary>
    Public NotInheritable Class MessagingBasics

        Private Sub New()
        End Sub

        ''' <summary>
        ''' The display name of a locale, such as "English (United States)" for 1033.
        ''' </summary>
        Public Shared Function GetLanguageDisplayName(ByVal LocaleID As Integer) As String
            Return New CultureInfo(LocaleID).DisplayName
        End Function

        ''' <summary>
        ''' The three-letter ISO 639-2 name of a locale's language, such as "eng" for 1033 and 2057.
        ''' </summary>
        Public Shared Function GetISOLanguageName(ByVal LocaleID As Integer) As String
            Return New CultureInfo(LocaleID).ThreeLetterISOLanguageName
        End Function

    End Class

End Namespace
