Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports VelmeNex.ZennoRia.IO.Compression
Imports VelmeNex.ZennoRia.Messaging
Imports VelmeNex.ZennoRia.Security.Encryption

''' <summary>
''' Runs the Translation Client as its Main does (the package in OpenFileOnLoad, then the form),
''' answers the modal dialogs it opens from a timer that ticks in their loops, and builds the
''' translation packages the tests open: a package file with the password the client uses,
''' holding MessageItems.xml and MessageTranslationProject.xml.
''' </summary>
Friend Class ClientDriver
    Implements IDisposable

    Public Form As ClientTranslationEditor
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "client_" & Guid.NewGuid().ToString("N"))
    Private ReadOnly _Answers As New Queue(Of Action(Of Form))
    Private ReadOnly _Timer As New Timer()
    Private _Unanswered As Integer

    Public Sub New()
        Directory.CreateDirectory(Me.Folder)
        _Timer.Interval = 50
        AddHandler _Timer.Tick, AddressOf Me.AnswerDialog
        _Timer.Start()
    End Sub

    ''' <summary>
    ''' Starts the client with a package (or none), as TranslationClient.Main does.
    ''' </summary>
    Public Sub Start(Optional ByVal PackageFile As String = "")
        ClientTranslationEditor.OpenFileOnLoad = PackageFile
        Me.Form = New ClientTranslationEditor()
        Me.Form.Show()
        Me.Form.Activate()
        Wait(400)
    End Sub

    Public Sub Expect(ByVal Answer As Action(Of Form))
        _Answers.Enqueue(Answer)
    End Sub

    Private Sub AnswerDialog(ByVal sender As Object, ByVal e As EventArgs)
        For Each dialog As Form In Application.OpenForms
            If dialog.Visible AndAlso dialog.Modal AndAlso dialog.Tag Is Nothing Then
                dialog.Tag = "answered"
                If _Answers.Count = 0 Then
                    _Unanswered += 1
                    dialog.BeginInvoke(New Action(AddressOf dialog.Close))
                Else
                    Dim answer As Action(Of Form) = _Answers.Dequeue()
                    dialog.BeginInvoke(New Action(Sub() answer(dialog)))
                End If
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' Presses a button of a message box.
    ''' </summary>
    Public Shared Function Press(ByVal ButtonText As String) As Action(Of Form)
        Return Sub(dialog) FindButton(dialog, ButtonText).PerformClick()
    End Function

    ''' <summary>
    ''' Types a path into a file dialog and presses its Open button.
    ''' </summary>
    Public Shared Function ChooseFile(ByVal FileName As String) As Action(Of Form)
        Return Sub(dialog)
                   dialog.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = FileName
                   FindButton(dialog, "Open").PerformClick()
               End Sub
    End Function

#Region " The form "

    Public Function Find(Of T As Control)(ByVal Name As String) As T
        Return CType(Me.Form.Controls.Find(Name, True)(0), T)
    End Function

    Public Sub Click(ByVal ButtonName As String)
        Me.Find(Of ToolStrip)("tsMain").Items(ButtonName).PerformClick()
        Wait(400)
    End Sub

    Public Function Enabled(ByVal ButtonName As String) As Boolean
        Return Me.Find(Of ToolStrip)("tsMain").Items(ButtonName).Enabled
    End Function

    ''' <summary>
    ''' A key pressed on the form, through its ProcessCmdKey.
    ''' </summary>
    Public Sub Key(ByVal KeyData As Keys)
        GetType(ClientTranslationEditor).GetMethod("ProcessCmdKey", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Me.Form, New Object() {New Message(), KeyData})
        Wait(400)
    End Sub

    Public ReadOnly Property KeyList() As ListView
        Get
            Return Me.Find(Of ListView)("lstKeys")
        End Get
    End Property

    ''' <summary>
    ''' The text of each row of the key list, in order.
    ''' </summary>
    Public Function KeyNames() As String()
        Return Me.KeyList.Items.Cast(Of ListViewItem)().Select(Function(item) item.SubItems(1).Text).ToArray()
    End Function

    Public Sub SelectKey(ByVal Index As Integer)
        Me.KeyList.Items(Index).Selected = True
        Wait(400)
    End Sub

    ''' <summary>
    ''' Translated, Remaining and Total of the status bar.
    ''' </summary>
    Public Function Counts() As String
        Dim status As StatusStrip = Me.Find(Of StatusStrip)("StatusStrip1")
        Return status.Items("lblTranslated").Text & "/" & status.Items("lblRemaining").Text & "/" & status.Items("lblTotal").Text
    End Function

#End Region

#Region " Packages "

    ''' <summary>
    ''' A translation package from English to German of project "Demo", its e-mail going to the
    ''' given port: two messages (RTF) and two text values, their keys out of type order. Rows are
    ''' pk, type, key, title, text, translated text, complete.
    ''' </summary>
    Public Function CreatePackage(ByVal SmtpPort As Integer, ByVal ParamArray Rows()() As Object) As String
        Dim items As New MessageItemsForTranslationsBO()
        Dim project As New DataTable("MessageTranslationProject")
        Dim fileName As String = Path.Combine(Me.Folder, "demo.tpe")

        If Rows.Length = 0 Then
            Rows = {New Object() {1, 2, "lblName", "", "Name", "", False}, _
                    New Object() {2, 1, "Client_Welcome", "Welcome", "{\rtf1\ansi Welcome to the \b client\b0 .\par}", "", False}, _
                    New Object() {3, 2, "lblAddress", "", "Address", "Adresse", True}, _
                    New Object() {4, 1, "Client_Goodbye", "Goodbye", "{\rtf1\ansi See you.\par}", "{\rtf1\ansi Bis bald.\par}", False}}
        End If
        For Each row() As Object In Rows
            items.CurrentDataTable.Rows.Add(row(0), 7, row(1), row(2), 1033, row(4), 0, row(3), 1, 1, 0, 0, "", 0, 0, Date.Now, Date.Now, "", row(5), 0, row(6))
        Next
        items.CurrentDataTable.WriteXml(Path.Combine(Me.Folder, "MessageItems.xml"), XmlWriteMode.WriteSchema)

        For Each column As String In {"mtp_title", "mtp_tocodepage", "mtp_fromcodepage", "mtp_SMTP", "mtp_SMTPServer", "mtp_SMTPUser", "mtp_SMTPPassword", "mtp_SMTPFromAddress", "mtp_SMTPToAddress", "mtp_SMTPPort", "mtp_SMTPSSL"}
            project.Columns.Add(column, If(column.EndsWith("codepage") OrElse column.EndsWith("Port"), GetType(Integer), If(column.EndsWith("SMTP") OrElse column.EndsWith("SSL"), GetType(Boolean), GetType(String))))
        Next
        project.Rows.Add("Demo", 1031, 1033, True, "127.0.0.1", "translator", New TripleDESWrapper().Encrypt("secret"), "client@example.com", "owner@example.com", SmtpPort, False)
        project.WriteXml(Path.Combine(Me.Folder, "MessageTranslationProject.xml"), XmlWriteMode.WriteSchema)

        Using package As New PackageFile(fileName, True, True, "Translations", CompressionType.Unknown)
            package.AddFiles({Path.Combine(Me.Folder, "MessageItems.xml"), Path.Combine(Me.Folder, "MessageTranslationProject.xml")})
        End Using
        Return fileName
    End Function

    ''' <summary>
    ''' The items a package holds, and how many MessageItems.xml entries.
    ''' </summary>
    Public Function ReadItems(ByVal FileName As String, ByRef Entries As Integer) As DataTable
        Dim items As New DataTable()
        Dim target As String = Path.Combine(Me.Folder, "read")
        Using package As New PackageFile(FileName, True, False, "Translations", CompressionType.Unknown)
            Entries = package.GetIndexesByFilename("MessageItems.xml").Length
            package.ExtractAllFiles(PackageExtractionType.SingleFolder, target, True)
        End Using
        items.ReadXml(Path.Combine(target, "MessageItems.xml"))
        items.PrimaryKey = {items.Columns("msg_pk")}
        Return items
    End Function

#End Region

    Public Shared Sub Wait(ByVal Milliseconds As Integer)
        Dim until As Date = Date.Now.AddMilliseconds(Milliseconds)
        Do While Date.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    Public Shared Function FindButton(ByVal Parent As Control, ByVal Text As String) As Button
        Return AllControls(Parent).OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = Text)
    End Function

    Private Shared Function AllControls(ByVal Parent As Control) As IEnumerable(Of Control)
        Return Parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        _Timer.Stop()
        If Me.Form IsNot Nothing AndAlso Not Me.Form.IsDisposed Then
            Me.Form.Close()
            Me.Form.Dispose()
        End If
        ClientTranslationEditor.OpenFileOnLoad = ""
        InfoBox.CloseAllAlerts()
        Directory.Delete(Me.Folder, True)
        If _Unanswered > 0 Then Throw New InvalidOperationException(_Unanswered & " dialog(s) left without an answer.")
    End Sub

End Class
