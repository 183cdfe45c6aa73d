Namespace Messaging

    ''' <summary>
    ''' The picture shown beside a message.
    ''' </summary>
    Public Enum MessagingIcon As Integer
        InvalidFile = 1
        Key = 2
        Success = 3
        Alert = 4
        DiskFailure = 5
        DocumentDelete = 6
        Warning = 7
        [Error] = 8
        Save = 9
        Mail = 10
        Recycle = 11
    End Enum

End Namespace
