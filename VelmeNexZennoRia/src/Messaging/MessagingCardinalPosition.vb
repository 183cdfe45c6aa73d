Namespace Messaging

    ''' <summary>
    ''' Where an alert or a wait window appears.
    ''' </summary>
    Public Enum MessagingCardinalPosition As Integer
        ''' <summary>The bottom right corner of the screen, alerts stacking upwards.</summary>
        BottomRight = 0
        ''' <summary>Centred inside the top of the owner form (the bottom right without one).</summary>
        InsideFormTop = 1
        ''' <summary>Centred over the owner form (the screen without one).</summary>
        Center = 2
    End Enum

End Namespace
