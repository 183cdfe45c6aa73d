Imports VelmeNex.ZennoRia.DBEngine.SQL
Imports Xunit

''' <summary>
''' The server checks that the installer's connection dialog and the toolkit's server browser make
''' through SQLServerSchema, against the SQL Server stand-in that tests/run.sh starts (and that
''' SMO_SQL_SERVERS names).
''' </summary>
Public Class SQLServerSchemaTests

    Private Shared ReadOnly Server As String = "127.0.0.1," & If(Environment.GetEnvironmentVariable("SQL_STANDIN_PORT"), "14330")

    <Fact>
    Public Sub ListsTheServerConnectsWithALoginAndRefusesAServerThatIsNotThere()
        Dim Schema As New SQLServerSchema()

        Assert.Contains(Server, Schema.LoadSQLServerList().ConvertAll(Function(Info) Info.Name))
        Assert.True(Schema.Connect(Server, "sa", "standin", False))
        Assert.True(Schema.IsDatabase("zennoria"))
        Assert.False(Schema.Connect(Server, "sa", "standin", False))
        Assert.True(Schema.Disconnect())

        Assert.False(Schema.Connect("127.0.0.1,1", "sa", "standin", False))
        Assert.NotEmpty(Schema.ErrorMessage)
        Assert.False(Schema.IsConnected)
    End Sub

End Class
