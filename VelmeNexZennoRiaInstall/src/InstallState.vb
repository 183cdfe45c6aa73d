''' <summary>
''' Status values for an install run; Error is bracketed because it is a Visual Basic keyword.
''' </summary>
Public Enum InstallState
  Executing
  Complete
  [Error]
  Warning
End Enum
