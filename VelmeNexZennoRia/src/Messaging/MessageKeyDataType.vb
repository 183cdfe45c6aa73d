Namespace Messaging

    ''' <summary>
    ''' Where messages shown by key come from. None: the message data file (Messages.xml) in
    ''' Localization.MessageXmlPath.
    ''' </summary>
    Public Enum MessageKeyDataType As Integer
        None = 0
    End Enum

End Namespace
