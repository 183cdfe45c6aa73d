Namespace Messaging

    ''' <summary>
    ''' The button the user pressed to close a message.
    ''' </summary>
    Public Enum MessageFunctionType As Integer
        OK = 1
        Yes = 2
        No = 3
        Cancel = 4
    End Enum

End Namespace
