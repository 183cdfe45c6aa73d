Imports VelmeNex.ZennoRia.Tools

''' <summary>
''' Zero is NotTranslated, so an unset variable reads as not translated.
''' </summary>
Public Enum MessageTranslationSaveState

    ' These values should match the values of the SaveStates table in the database.
    NotTranslated = 0
    Paused = 1
    Complete = 2

End Enum
