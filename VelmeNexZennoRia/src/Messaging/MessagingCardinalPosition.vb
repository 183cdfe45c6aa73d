Namespace Messaging

    ''' <summary>
    ''' Where an alert or a wait window appears.
    ''' </summary>
    Public Enum MessagingCardinalPosition As Integer
        ''' <summary>The bottom right corner of the screen, alerts stacking upwards.</summary>
        BottomRight = 0
        ''' <summary>Centred inside the top of the owner form (the bottom right without one).</summary>
        InsideFormTop = 1
        ''' <summary>Centred on the owner form.</summary>
        Center = 2
        ''' <summary>The same place as Center.</summary>
        Middle = Center
    End Enum

End Namespace
