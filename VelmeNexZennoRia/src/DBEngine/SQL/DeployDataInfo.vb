Namespace DBEngine.SQL

    ''' <summary>
    ''' One deployment data set of a deployment package, as DatabaseMigrator.EnumDeploymentPackages
    ''' lists them; PrimaryKey is what DatabaseMigrator.DeployData takes to choose it.
    ''' </summary>
    Public Structure DeployDataInfo
        Public PrimaryKey As Integer
        Public Name As String
        Public Description As String
    End Structure

End Namespace
