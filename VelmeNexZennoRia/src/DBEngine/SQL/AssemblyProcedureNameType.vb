Namespace DBEngine.SQL

    ''' <summary>
    ''' How the stored procedures and functions found in a SQLCLR assembly are named when they are
    ''' created on the server: by the method name alone, or prefixed with the name of the class that
    ''' holds the method ("Class_Method").
    ''' </summary>
    Public Enum AssemblyProcedureNameType As Integer
        without_schema_name = 0
        with_schema_name = 1
    End Enum

End Namespace
