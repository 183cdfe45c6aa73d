Imports System.Diagnostics
Imports System.Drawing
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Windows.Forms
Imports VelmeNex.ZennoRia.Messaging
Imports VelmeNex.ZennoRia.UI
Imports Framework = VelmeNex.ZennoRia.UI.Windows.Forms
Imports Xunit

''' <summary>
''' One test for each task of the Translation Client, run through ClientTranslationEditor as its Main
''' starts it, then the save-state rule and the package's round trip through the window.
''' </summary>
Public Class TranslationClientTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit makes a new instance of this class for each test and disposes it afterwards, so each
    ''' test gets its own driver and nothing the driver started carries over into the next test.
    ''' </summary>
    Private ReadOnly _Client As New ClientDriver()

    Public Sub Dispose() Implements IDisposable.Dispose
        _Client.Dispose()
    End Sub

    ''' <summary>
    ''' Matches on the caption of any InfoBox still listed in Application.OpenForms. A confirmation
    ''' such as "Save Successful" can therefore be checked after the click that raised it has
    ''' returned.
    ''' </summary>
    Private Function Alert(ByVal Title As String) As Boolean
        Return Application.OpenForms.OfType(Of InfoBox)().Any(Function(box) box.Text = Title)
    End Function

    ''' <summary>
    ''' Looks the control up by name on every access rather than caching it. After the window is
    ''' closed and started again (as at 335), it returns the new window's box.
    ''' </summary>
    Private ReadOnly Property TranslatedMessage() As RichTextBox
        Get
            Return _Client.Find(Of RichTextBox)("rtfTranslatedMessage")
        End Get
    End Property

    <Fact>
    Public Sub OpeningAPackageListsItsKeysGroupedWithCountsAndMovesWithCtrlUpAndDown()
        _Client.Start(_Client.CreatePackage(25))

        Assert.Equal("Demo", _Client.Find(Of Framework.GradientFormHeader)("ghTitle").Title)
        ' Messages come before text values, and each group keeps its own order, so the list is not
        ' sorted by name.
        Assert.Equal({"Client_Welcome", "Client_Goodbye", "lblName", "lblAddress"}, _Client.KeyNames())
        ' Tag holds each item's key: Client_Welcome is 2, Client_Goodbye 4, lblName 1 and
        ' lblAddress 3. These are the keys that ReadItems rows are found by in the save test.
        Assert.Equal({2, 4, 1, 3}, _Client.KeyList.Items.Cast(Of ListViewItem)().Select(Function(item) CInt(item.Tag)).ToArray())
        ' Items 1 and 2 sit on either side of the boundary between the two groups.
        Assert.Equal("Messages", _Client.KeyList.Items(1).Group.Header)
        Assert.Equal("Text Values", _Client.KeyList.Items(2).Group.Header)
        ' The first two figures move by one for each item marked complete: 1/3/4 becomes 2/2/4 at
        ' 154 and 3/1/4 at 164, while 4 stays the item count. Key 3 arrives already complete with
        ' "Adresse", which gives the starting 1.
        Assert.Equal("1/3/4", _Client.Counts())
        Assert.True(_Client.Find(Of Panel)("pnlMessage").Visible)
        Assert.Equal("Welcome", _Client.Find(Of TextBox)("txtOrgTitle").Text)
        Assert.Equal("Welcome to the client.", _Client.Find(Of RichTextBox)("RichTextBox1").Text.Trim())
        Assert.Equal("Translated Text [German (Germany)]", _Client.Find(Of Framework.ThemedGroupBox)("tgTranslatedTextValue").Title)
        Assert.True(_Client.Enabled("cmdEmail"))
        Assert.False(_Client.Enabled("cmdOpen"))

        ' Ctrl+Up on the first row stays at index 0; it does not wrap to the last row.
        _Client.Key(Keys.Control Or Keys.Up)
        Assert.Equal(0, _Client.KeyList.SelectedIndices(0))
        ' Two Ctrl+Down steps go from index 0 to index 2. This crosses into the Text Values group,
        ' so the text value panel replaces the message panel.
        _Client.Key(Keys.Control Or Keys.Down)
        _Client.Key(Keys.Control Or Keys.Down)
        Assert.Equal(2, _Client.KeyList.SelectedIndices(0))
        Assert.True(_Client.Find(Of Panel)("pnlTextValue").Visible)
        Assert.False(_Client.Find(Of Panel)("pnlMessage").Visible)
        Assert.Equal("Name", _Client.Find(Of TextBox)("txtOrgTextValue").Text)
        ' The navigation button moves from index 2 back to index 1, which shows Client_Goodbye
        ' with its existing translation.
        _Client.Click("cmdNavUp")
        Assert.Equal("Goodbye", _Client.Find(Of TextBox)("txtOrgTitle").Text)
        Assert.Equal("Bis bald.", TranslatedMessage.Text.Trim())
    End Sub

    <Fact>
    Public Sub TranslatingCopiesOriginalsWithCtrlInsertAndMarksCompleteWithCtrlT()
        _Client.Start(_Client.CreatePackage(25))
        Dim title As TextBox = _Client.Find(Of TextBox)("txtTranslatedTitle")
        Dim complete As CheckBox = _Client.Find(Of CheckBox)("chkMessageComplete")

        ' When a message loads, focus lands on the translated title, so Ctrl+Insert copies the
        ' title first.
        Assert.True(title.Focused)
        ' The complete box stays disabled while the translation is empty. Setting the title at 150
        ' enables it.
        Assert.False(complete.Enabled)
        ' Ctrl+Insert copies the original into whichever translated field has focus. The "\b"
        ' check shows that the message copy keeps its RTF bold, not just its plain text.
        _Client.Key(Keys.Control Or Keys.Insert)
        Assert.Equal("Welcome", title.Text)
        TranslatedMessage.Focus()
        _Client.Key(Keys.Control Or Keys.Insert)
        Assert.Equal("Welcome to the client.", TranslatedMessage.Text.Trim())
        Assert.Contains("\b", TranslatedMessage.Rtf)
        title.Text = "Willkommen"
        Assert.True(complete.Enabled)
        _Client.Key(Keys.Control Or Keys.T)
        Assert.True(complete.Checked)
        Assert.Equal("2/2/4", _Client.Counts())

        ' Index 2 is lblName, a text value, so focus moves to the text value box instead of the
        ' title.
        _Client.SelectKey(2)
        Dim textValue As TextBox = _Client.Find(Of TextBox)("txtTranslatedTextValue")
        Assert.True(textValue.Focused)
        Assert.False(_Client.Find(Of CheckBox)("chkCompleteTextvalue").Enabled)
        _Client.Key(Keys.Control Or Keys.Insert)
        Assert.Equal("Name", textValue.Text)
        textValue.Text = "Vorname"
        _Client.Key(Keys.Control Or Keys.T)
        Assert.Equal("3/1/4", _Client.Counts())

        ' Coming back to a key shows the edits held in memory without a save, formatting included.
        ' The completed row 0 is painted PaleGreen.
        _Client.SelectKey(0)
        Assert.Equal("Willkommen", title.Text)
        Assert.Contains("\b", TranslatedMessage.Rtf)
        _Client.SelectKey(2)
        Assert.Equal("Vorname", textValue.Text)
        Assert.Equal(Color.PaleGreen, _Client.KeyList.Items(0).BackColor)
    End Sub

    <Fact>
    Public Sub SavingReplacesTheItemsOfThePackage()
        ' The test keeps the path so it can read the package file back after the window has saved
        ' it.
        Dim package As String = _Client.CreatePackage(25)
        Dim entries As Integer
        _Client.Start(package)

        _Client.Find(Of TextBox)("txtTranslatedTitle").Text = "Willkommen"
        _Client.Click("cmdSave")

        Assert.True(Alert("Save Successful"))
        ' ReadItems returns the package's items table and sets entries through its ByRef argument.
        ' Rows.Find looks rows up by the key held in each list item's Tag.
        Dim items As DataTable = _Client.ReadItems(package, entries)
        Assert.Equal(1, entries)
        Assert.Equal("Willkommen", items.Rows.Find(2)("msg_new_title"))
        ' Key 3 was not touched in this test, so the save keeps its earlier translation and
        ' complete flag.
        Assert.Equal("Adresse", items.Rows.Find(3)("msg_new_text"))
        Assert.Equal(True, items.Rows.Find(3)("msg_new_complete"))
    End Sub

    <Fact>
    Public Sub ClosingSavesChangesAndEmptiesTheWindowAndOpenBringsThePackageBack()
        Dim package As String = _Client.CreatePackage(25)
        _Client.Start(package)
        _Client.SelectKey(2)
        _Client.Find(Of TextBox)("txtTranslatedTextValue").Text = "Vorname"

        ' Closing saves first, which raises the alert, and then empties the window. The Email,
        ' Save and Close buttons all turn off and only Open stays on.
        _Client.Click("cmdClosePackage")
        Assert.True(Alert("Save Successful"))
        Assert.Equal("No package open...", _Client.Find(Of Framework.GradientFormHeader)("ghTitle").Title)
        Assert.Empty(_Client.KeyNames())
        Assert.False(_Client.Find(Of Panel)("pnlTextValue").Visible)
        Assert.True(_Client.Enabled("cmdOpen"))
        Assert.False(_Client.Enabled("cmdSave") OrElse _Client.Enabled("cmdClosePackage") OrElse _Client.Enabled("cmdEmail"))

        ' The handler for the next dialog is registered before the click that shows it. ChooseFile
        ' answers the open dialog with the same package path.
        _Client.Expect(ClientDriver.ChooseFile(package))
        _Client.Click("cmdOpen")
        Assert.Equal({"Client_Welcome", "Client_Goodbye", "lblName", "lblAddress"}, _Client.KeyNames())
        _Client.SelectKey(2)
        Assert.Equal("Vorname", _Client.Find(Of TextBox)("txtTranslatedTextValue").Text)
    End Sub

    <Fact>
    Public Sub ClosingOnTheLastKeyThenOpeningASmallerPackageLoadsItsFirstKeyAndColoursEachRowByItself()
        _Client.Start(_Client.CreatePackage(25))
        ' Index 3 is the last row of the four-item package. The smaller package opened next has
        ' only two rows, so the client must go back to the first key.
        _Client.SelectKey(3)
        _Client.Click("cmdClosePackage")

        ' Each object array is one item row. The last value is the complete flag: B's True gives
        ' the 1/1/2 count and the green row at 227.
        _Client.Expect(ClientDriver.ChooseFile(_Client.CreatePackage(25, _
            New Object() {1, 1, "A", "A", "{\rtf1\ansi A\par}", "", False}, _
            New Object() {2, 1, "B", "B", "{\rtf1\ansi B\par}", "{\rtf1\ansi Be\par}", True})))
        _Client.Click("cmdOpen")
        Assert.Equal("A", _Client.Find(Of TextBox)("txtOrgTitle").Text)
        Assert.Equal("1/1/2", _Client.Counts())
        _Client.SelectKey(1)
        ' Row 0 (A, not complete) is not green even though the last row shown before it in the old
        ' package was. Each row's colour comes from its own flag.
        Assert.NotEqual(Color.PaleGreen, _Client.KeyList.Items(0).BackColor)
        Assert.Equal(Color.PaleGreen, _Client.KeyList.Items(1).BackColor)
    End Sub

    <Fact>
    Public Sub ReturningTranslationsAsksThenMailsThePackageToItsSender()
        Dim mail As String = Path.Combine(_Client.Folder, "mail")
        Dim port As Integer = FreePort()
        Dim standIn As Process = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "..", "stubs", "SmtpStandIn", "bin", "Release", "net48", "SmtpStandIn.exe") & """ -p " & port & " -d """ & mail & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Try
            Assert.Contains("listening", standIn.StandardOutput.ReadLine())
            Dim package As String = _Client.CreatePackage(port)
            _Client.Start(package)
            _Client.Find(Of TextBox)("txtTranslatedTitle").Text = "Willkommen"

            ' Cancelling the confirmation leaves the package open and sends nothing, so the mail
            ' folder has no message subfolder.
            _Client.Expect(ClientDriver.Press("Cancel"))
            _Client.Click("cmdEmail")
            Assert.Equal("Demo", _Client.Find(Of Framework.GradientFormHeader)("ghTitle").Title)
            Assert.Empty(Directory.GetDirectories(mail))

            _Client.Expect(ClientDriver.Press("OK"))
            _Client.Click("cmdEmail")
            Assert.True(Alert("Send Successful"))
            Assert.Equal("No package open...", _Client.Find(Of Framework.GradientFormHeader)("ghTitle").Title)
            Dim message As String = File.ReadAllText(Path.Combine(mail, "0001", "message.eml"))
            Assert.Contains("Subject: Demo - German (Germany)", message)
            Assert.Contains("From: ""Translation Client"" <client@example.com>", message)
            Assert.Contains("To: owner@example.com", message)
            ' The attachment matches the package file byte for byte, and 256 shows the new title
            ' inside it. The package was therefore saved before it was mailed.
            Assert.Equal(File.ReadAllBytes(package), File.ReadAllBytes(Path.Combine(mail, "0001", "demo.tpe")))
            Dim entries As Integer
            Assert.Equal("Willkommen", _Client.ReadItems(package, entries).Rows.Find(2)("msg_new_title"))
        Finally
            standIn.Kill()
        End Try
    End Sub

    Private Shared Function FreePort() As Integer
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        FreePort = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
    End Function

    <Fact>
    Public Sub TheClientTakesItsMessagesFromItsFolderAndPutsTheSettingsBackWhenItCloses()
        Dim shown As String = ""
        ' Non-default values are set before Start. This lets the test see the client replace them
        ' while it runs and put them back when it closes.
        Localization.MessageXmlPath = _Client.Folder
        Localization.MessageLocaleID = 1031
        Try
            _Client.Start()
            Assert.Equal(VelmeNex.ZennoRia.Tools.Common.AppPath(), Localization.MessageXmlPath)
            Assert.Equal(Localization.GetActiveLanguage("TranslationClient"), Localization.MessageLocaleID)
            ' The handler reads the dialog's message label and then presses Cancel, so
            ' ShowMessageByKey returns Cancel.
            _Client.Expect(Sub(dialog)
                               shown = dialog.Controls("lblMessage").Text
                               ClientDriver.FindButton(dialog, "Cancel").PerformClick()
                           End Sub)
            Assert.Equal(MessageFunctionType.Cancel, _Client.Form.ShowMessageByKey("Client_ReturnResults", "Demo"))
            Assert.Contains("""Demo""", shown)

            _Client.Form.Close()
            Assert.Equal(_Client.Folder, Localization.MessageXmlPath)
            Assert.Equal(1031, Localization.MessageLocaleID)
        Finally
            ' The defaults are restored in Finally so later tests start from them even when an
            ' assertion here fails.
            Localization.MessageXmlPath = VelmeNex.ZennoRia.Tools.Common.AppPath()
            Localization.MessageLocaleID = 1033
        End Try
    End Sub

    <Fact>
    Public Sub SaveStateIconsFollowTheTranslatedTextAndTheCompleteFlag()
        ' A has no translation and is not complete, B has a translation and is not complete, and C
        ' has no translation but is complete.
        _Client.Start(_Client.CreatePackage(25, _
            New Object() {1, 1, "A", "A", "{\rtf1\ansi A\par}", "", False}, _
            New Object() {2, 1, "B", "B", "{\rtf1\ansi B\par}", "{\rtf1\ansi Be\par}", False}, _
            New Object() {3, 1, "C", "C", "{\rtf1\ansi C\par}", "", True}))
        ' The lambda reads ImageIndex afresh on each call, so every assertion sees the icons as
        ' they are at that moment.
        Dim images As Func(Of Integer()) = Function() _Client.KeyList.Items.Cast(Of ListViewItem)().Select(Function(item) item.ImageIndex).ToArray()

        ' The selected row shows 3 each time. A moves to 1 once it has text (306) and to 0 once
        ' the text is cleared (318). B shows 2 after Ctrl+T, and C stays 2 throughout.
        Assert.Equal({3, 1, 2}, images())
        Assert.Equal(Color.PaleGreen, _Client.KeyList.Items(2).BackColor)
        TranslatedMessage.Text = "Ah"
        _Client.SelectKey(1)
        Assert.Equal({1, 3, 2}, images())
        _Client.Key(Keys.Control Or Keys.T)
        _Client.SelectKey(2)
        Assert.Equal({1, 2, 3}, images())
        Assert.Equal(Color.PaleGreen, _Client.KeyList.Items(1).BackColor)

        ' C is complete with no text: Ctrl+T can't clear the flag while the text is empty.
        _Client.Key(Keys.Control Or Keys.T)
        _Client.SelectKey(0)
        Assert.Equal({3, 2, 2}, images())
        TranslatedMessage.Text = ""
        _Client.SelectKey(1)
        Assert.Equal({0, 3, 2}, images())
        Assert.Equal("2/1/3", _Client.Counts())
    End Sub

    <Fact>
    Public Sub TranslationsAndFormattingSurviveClosingTheWindowAndStartingAgain()
        Dim package As String = _Client.CreatePackage(25)
        _Client.Start(package)
        _Client.Find(Of TextBox)("txtTranslatedTitle").Text = "Willkommen"
        TranslatedMessage.Text = "Hallo Welt"
        TranslatedMessage.SelectAll()
        ' The first toolbar button is applied to the whole message. The test expects that text to
        ' come back bold after the restart.
        CType(_Client.Find(Of ToolStrip)("RichTextToolStrip1").Items(0), ToolStripButton).PerformClick()
        _Client.Key(Keys.Control Or Keys.T)

        ' Closing the window saves the package, as the Save Successful alert shows, so starting
        ' again at 335 reads the saved translations.
        _Client.Form.Close()
        Assert.True(Alert("Save Successful"))

        _Client.Start(package)
        Assert.Equal("Willkommen", _Client.Find(Of TextBox)("txtTranslatedTitle").Text)
        Assert.Equal("Hallo Welt", TranslatedMessage.Text.Trim())
        TranslatedMessage.SelectAll()
        Assert.True(TranslatedMessage.SelectionFont.Bold)
        Assert.True(_Client.Find(Of CheckBox)("chkMessageComplete").Checked)
        Assert.Equal("2/2/4", _Client.Counts())
    End Sub

End Class
