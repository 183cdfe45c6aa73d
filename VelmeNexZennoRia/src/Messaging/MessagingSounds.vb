Namespace Messaging

    ''' <summary>
    ''' The sound played when a message appears.
    ''' </summary>
    Public Enum MessagingSounds As Integer
        Error_Alert = 1
        Success = 2
        Exclamation = 3
        Error_Critical = 4
        Accept = 5
        [Error] = 6
    End Enum

End Namespace
