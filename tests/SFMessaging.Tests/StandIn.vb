Imports System.IO
Imports VelmeNex.ZennoRia.Data
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.Messaging
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Points the business objects at the SQL Server stand-in that tests/run.sh starts with the
''' ZennoRia schema, the way a host sets its data sources: the stored connection string goes into
''' the connection settings file, then ConnectionManager.SetConnections reads it.
''' </summary>
Friend NotInheritable Class StandIn

    Private Shared _Connected As Boolean = False

    Friend Shared Sub Connect()
        If _Connected Then
            Return
        End If
        Dim port As String = Environment.GetEnvironmentVariable("SQL_STANDIN_PORT")
        If String.IsNullOrEmpty(port) Then
            port = "14330"
        End If
        File.WriteAllText(ConnectionManager.SettingsFilePath, _
            "<ConnectionSettings><Connection application=""ZennoRiaDataStore"" dataSource="""" " & _
            "connectionString=""Data Source=127.0.0.1," & port & ";User ID=sa;Password=standin"" /></ConnectionSettings>")
        ConnectionManager.ApplicationKey = "ZennoRiaDataStore"
        ConnectionManager.AddRequiredDataSourceItem("", "SQL Connection", DataSourceTypeOptions.SQLServer, "ZennoRia", "Messaging tables")
        ConnectionManager.SetConnections()
        _Connected = True
    End Sub

    ''' <summary>
    ''' Saves a new project with a title of its own and the given languages; returns its key.
    ''' </summary>
    Friend Shared Function CreateProject(ByVal ParamArray CodePages() As Integer) As Integer
        Using projects As New MessageProjectsBO(), languages As New MessageLanguagesBO()
            projects.NewRow()
            projects.prj_title = "Project " & Guid.NewGuid().ToString("N")
            projects.prj_outputpath = Path.GetTempPath()
            projects.prj_includecommon = True
            Assert.Equal(SaveUndoResult.Success, projects.Save())
            For Each codePage As Integer In CodePages
                languages.NewRow()
                languages.lng_prj_pk = projects.prj_pk
                languages.lng_codepage = codePage
            Next
            Assert.Equal(SaveUndoResult.Success, languages.Save())
            Return projects.prj_pk
        End Using
    End Function

    ''' <summary>
    ''' Adds an item to the business object (not saved) and returns the object.
    ''' </summary>
    Friend Shared Function AddItem(ByVal Items As MessageItemsBO, ByVal ProjectPK As Integer, ByVal ItemType As MessageItemType, ByVal Key As String, ByVal Language As Integer, ByVal Text As String, Optional ByVal Title As String = "") As MessageItemsBO
        Items.NewRow()
        Items.msg_prj_pk = ProjectPK
        Items.msg_type = ItemType
        Items.msg_key = Key
        Items.msg_language = Language
        Items.msg_text = Text
        Items.msg_title = Title
        Return Items
    End Function

End Class
