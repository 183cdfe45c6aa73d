''' <summary>
''' Declares two shell32 functions for extracting icons from a file, with handles and indexes passed
''' as 32-bit integers.
''' </summary>
Module ApplicationMOD
    Public Declare Function ExtractIcon Lib "shell32.dll" (ByVal hInst As Int32, ByVal lpszExeFileName As String, ByVal nIconIndex As Int32) As Int32
    Public Declare Function ExtractIconEx Lib "shell32.dll" (ByVal lpszFile As String, ByVal nIconIndex As Int32, ByRef phiconLarge As Int32, ByRef phiconSmall As Int32, ByVal nIcons As Int32) As Int32
End Module
