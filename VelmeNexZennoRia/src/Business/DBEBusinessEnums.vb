Imports VelmeNex.ZennoRia.Tools

Namespace Business

    ''' <summary>
    ''' When a profile script runs in a deployment (sc_Type).
    ''' </summary>
    Public Enum ScriptType As Integer
        <EnumDisplayValue("Before deployment")> PreDeployment = 0
        <EnumDisplayValue("After deployment")> PostDeployment = 1
    End Enum

    ''' <summary>
    ''' The kind of object a profile search found (search_Type). The parts name the functions also
    ''' Table and the views also Procedure, so those are aliases.
    ''' </summary>
    Public Enum ProfileSearchType As Integer
        <EnumDisplayValue("Stored Procedure")> StoredProcedure = 1
        <EnumDisplayValue("User-Defined Function")> UserDefinedFunction = 2
        <EnumDisplayValue("User-Defined Function")> Table = 2
        <EnumDisplayValue("View")> View = 3
        <EnumDisplayValue("View")> Procedure = 3
        <EnumDisplayValue("Script")> Script = 4
        <EnumDisplayValue("Script")> Scripts = 4
    End Enum

    ''' <summary>
    ''' The index enums under the names the table tools use; the values are those of
    ''' DBEngine.SQL.SQLIndexType, SQLIndexUniqueType and IndexOrder.
    ''' </summary>
    Public NotInheritable Class StrataEnumerators

        Private Sub New()
        End Sub

        Public Enum enumIndexType As Integer
            enumIndexType_PrimaryIndex = DBEngine.SQL.SQLIndexType.PrimaryKey
        End Enum

        Public Enum enumIndexUnique As Integer
            enumIndexUnique_Unique = DBEngine.SQL.SQLIndexUniqueType.Unique
        End Enum

        Public Enum enumIndexFieldDirection As Integer
            enumIndexFieldDirection_Ascending = DBEngine.SQL.IndexOrder.Ascending
        End Enum

    End Class

    ''' <summary>
    ''' What a SQL data type takes by default when a field of that type is made.
    ''' </summary>
    Public Structure SQLDefaultFieldInfo
        Public DefaultPrecision As Integer
        Public DefaultScale As Integer
        Public DefaultSize As Integer
        Public HasPrecision As Boolean
        Public HasVariableSize As Boolean
        Public IsAutoIncrementingCandidate As Boolean
        Public IsCharacter As Boolean
        Public IsPrimaryKeyCandidate As Boolean
    End Structure

End Namespace
