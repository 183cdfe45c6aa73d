''' <summary>
''' The start of the Translation Client: shows ClientTranslationEditor, which opens the
''' translation package (.tpe) named on the command line, if any.
''' </summary>
Module TranslationClient

    <STAThread()> _
    Public Sub Main(ByVal Args() As String)
        Application.EnableVisualStyles()
        If Args.Length > 0 Then
            ClientTranslationEditor.OpenFileOnLoad = Args(0)
        End If
        Application.Run(New ClientTranslationEditor())
    End Sub

End Module
