Namespace Messaging

    ''' <summary>
    ''' The buttons a message offers.
    ''' </summary>
    Public Enum MessageFunction As Integer
        OKOnly = 1
        AcknowledgeOK = 2
        YesNo = 3
        OKCancel = 4
        YesNoCancel = 5
    End Enum

End Namespace
