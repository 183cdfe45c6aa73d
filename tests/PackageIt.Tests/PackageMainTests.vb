Imports System.IO
Imports System.Reflection
Imports VelmeNex.ZennoRia.IO.Compression
Imports VelmeNex.ZennoRia.Messaging

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' One test for each task of PackageIt, run through PackageMain and its dialogs as a user runs them.
''' </summary>
Public Class PackageMainTests
    Implements IDisposable

    Private ReadOnly _Folder As String = Path.Combine(Path.GetTempPath(), "packageit_" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' Each test gets its own driver, so queued answers and recorded message codes never carry
    ''' over.
    ''' </summary>
    Private ReadOnly _Ui As New UiDriver()

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(_Folder, "src", "docs"))
        ' Sizes 1000, 5 and 250 bytes are what the size column and totals are checked against:
        ' readme and notes twice plus guide.md give 2×1000 + 2×5 + 250 = 2,260.
        File.WriteAllText(Path.Combine(_Folder, "src", "readme.txt"), New String("a"c, 1000))
        File.WriteAllText(Path.Combine(_Folder, "src", "notes.txt"), "notes")
        File.WriteAllText(Path.Combine(_Folder, "src", "docs", "guide.md"), New String("g"c, 250))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The driver goes first: it closes PackageMain and the alerts and throws if any dialog
        ' went unanswered.
        _Ui.Dispose()
        Directory.Delete(_Folder, True)
    End Sub

    Private Function Src(ByVal Name As String) As String
        Return Path.Combine(_Folder, "src", Name)
    End Function

    ''' <summary>
    ''' A package of readme.txt and notes.txt, protected by Password when one is given.
    ''' </summary>
    Private Function MakePackage(Optional ByVal Password As String = "", Optional ByVal FileName As String = "test.pkg") As String
        Dim name As String = Path.Combine(_Folder, FileName)
        Using pkg As New PackageFile(name, Password.Length > 0, True, Password, CompressionType.Unknown)
            pkg.AddFiles(New String() {Src("readme.txt"), Src("notes.txt")})
        End Using
        Return name
    End Function

    Private Function AddEnabled() As Boolean
        ' Add is only enabled while a package is open, so this tells an open package from none.
        Return UiDriver.Find(Of ToolStrip)(_Ui.Main, "tsMain").Items("cmdAddItem").Enabled
    End Function

    Private Sub AssertNoPackageShown()
        Assert.Empty(_Ui.Column(0))
        Assert.Equal("VelmeNex Package-It!", _Ui.Main.Text)
        Assert.False(AddEnabled())
    End Sub

    Private Function Status(ByVal Name As String) As String
        Return UiDriver.Find(Of StatusStrip)(_Ui.Main, "StatusMain").Items(Name).Text
    End Function

    <Fact>
    Public Sub StartWithPackageOnCommandLineListsItsEntries()
        _Ui.Start(MakePackage())

        ' Rows come sorted by name, notes.txt before readme.txt though readme.txt was added first;
        ' sizes show with a thousands separator.
        Assert.Equal({"notes.txt", "readme.txt"}, _Ui.Column(0))
        Assert.Equal({"5", "1,000"}, _Ui.Column(2))
        Assert.Equal("VelmeNex Package-It! - test.pkg", _Ui.Main.Text)
        Assert.Equal("No Encryption", Status("ssEncryptIcon"))
    End Sub

    <Fact>
    Public Sub NewPackageWithPasswordIsCreatedAndProtected()
        Dim name As String = Path.Combine(_Folder, "new.pkg")
        _Ui.Start()
        ' Answers go to dialogs in the order they open: the file dialog for the new name, then the
        ' options dialog with the password.
        _Ui.Expect(UiDriver.ChooseFile(name), UiDriver.SetPassword("secret"))
        _Ui.Click("cmdNewPackage")

        Assert.Equal("VelmeNex Package-It! - new.pkg", _Ui.Main.Text)
        Assert.Equal("Password Protected", Status("ssEncryptIcon"))
        Using pkg As New PackageFile(name, False, False, "", CompressionType.Unknown)
            Assert.True(pkg.HasPassword)
            Assert.True(pkg.UnlockPackage("secret"))
        End Using
    End Sub

    <Fact>
    Public Sub NewPackageCancelledDeletesTheFile()
        Dim name As String = Path.Combine(_Folder, "new.pkg")
        _Ui.Start()
        ' Cancelling the options dialog after the name is chosen must leave no file behind and no
        ' package shown.
        _Ui.Expect(UiDriver.ChooseFile(name), UiDriver.Cancel())
        _Ui.Click("cmdNewPackage")

        Assert.False(File.Exists(name))
        AssertNoPackageShown()
    End Sub

    <Fact>
    Public Sub OpenRefusesAWrongPasswordAndOpensWithTheRightOne()
        Dim name As String = MakePackage("secret")
        Dim alertShown As Boolean = False
        _Ui.Start()
        _Ui.Expect(UiDriver.ChooseFile(name),
                   Sub(frm)
                       UiDriver.Find(Of TextBox)(frm, "txtPassword").Text = "wrong"
                       UiDriver.Find(Of Button)(frm, "cmdOK").PerformClick()
                       ' The alert must already be open when PerformClick returns, so it is shown
                       ' modeless and the password dialog stays up for a second try; the driver's
                       ' Dispose closes it.
                       alertShown = Application.OpenForms.OfType(Of InfoBox)().Any()
                       ' The right password with spaces around it must still open the package.
                       UiDriver.Find(Of TextBox)(frm, "txtPassword").Text = " secret "
                       UiDriver.Find(Of Button)(frm, "cmdOK").PerformClick()
                   End Sub)
        _Ui.Click("cmdOpenPackage")

        Assert.True(alertShown)
        Assert.Equal({"notes.txt", "readme.txt"}, _Ui.Column(0))
        Assert.Equal("Password Protected", Status("ssEncryptIcon"))
    End Sub

    <Fact>
    Public Sub OpenCancelledAtThePasswordLeavesNoPackageShown()
        Dim name As String = MakePackage("secret", "locked.pkg")
        _Ui.Start(MakePackage())
        ' Three dialogs in order: the file dialog, the password dialog cancelled, then message
        ' 1000 confirmed; afterwards even the package open before is gone.
        _Ui.Expect(UiDriver.ChooseFile(name), UiDriver.Cancel(), _Ui.Press("OK"))
        _Ui.Click("msi_Open")

        Assert.Equal({"1000"}, _Ui.Messages)
        AssertNoPackageShown()
    End Sub

    <Fact>
    Public Sub OpenOfAFileThatIsNoPackageKeepsTheOpenPackage()
        Dim other As String = Src("notes.txt")
        _Ui.Start(MakePackage())
        ' A file that is no package brings message 1005, and the package already open stays listed
        ' with Add enabled.
        _Ui.Expect(UiDriver.ChooseFile(other), _Ui.Press("OK"))
        _Ui.Click("cmdOpenPackage")

        Assert.Equal({"1005"}, _Ui.Messages)
        Assert.Equal({"notes.txt", "readme.txt"}, _Ui.Column(0))
        Assert.True(AddEnabled())
    End Sub

    <Fact>
    Public Sub PropertiesSetAndRemoveThePassword()
        Dim name As String = MakePackage()
        _Ui.Start(name)
        _Ui.Expect(UiDriver.SetPassword("newpass"))
        _Ui.Click("msi_Properties")
        Assert.Equal("Password Protected", Status("ssEncryptIcon"))
        Using pkg As New PackageFile(name, False, False, "", CompressionType.Unknown)
            Assert.True(pkg.HasPassword)
            Assert.True(pkg.UnlockPackage("newpass"))
        End Using

        _Ui.Expect(UiDriver.SetPassword(""))
        ' Clicking the encryption icon in the status bar opens the same options dialog; an empty
        ' password clears protection in the file too.
        UiDriver.Find(Of StatusStrip)(_Ui.Main, "StatusMain").Items("ssEncryptIcon").PerformClick()
        Assert.Equal("No Encryption", Status("ssEncryptIcon"))
        Using pkg As New PackageFile(name, False, False, "", CompressionType.Unknown)
            Assert.False(pkg.HasPassword)
        End Using
    End Sub

    <Fact>
    Public Sub PasswordsThatDoNotMatchAreNotSaved()
        Dim name As String = MakePackage()
        Dim alertShown As Boolean = False
        _Ui.Start(name)
        _Ui.Expect(Sub(frm)
                       UiDriver.SetPassword("one", "two")(frm)
                       alertShown = Application.OpenForms.OfType(Of InfoBox)().Any()
                       ' With mismatched passwords the dialog stays open after Save, so the answer
                       ' cancels it; otherwise the driver would close it and count it as
                       ' unanswered.
                       frm.DialogResult = DialogResult.Cancel
                   End Sub)
        _Ui.Click("msi_Properties")

        Assert.True(alertShown)
        Assert.Equal("No Encryption", Status("ssEncryptIcon"))
    End Sub

    <Fact>
    Public Sub AddFilesByDialogAndByDropListsSizesAndRatio()
        _Ui.Start(MakePackage())
        ' Two names in quotes add both files again; the existing entries are kept, so each name
        ' shows twice.
        _Ui.Expect(UiDriver.ChooseFile("""" & Src("readme.txt") & """ """ & Src("notes.txt") & """"))
        _Ui.Click("cmdAddItem")
        Dim drop As New DragEventArgs(New DataObject(DataFormats.FileDrop, New String() {Src("docs")}), 0, 0, 0, DragDropEffects.All, DragDropEffects.All)
        ' OnDragDrop is protected, so reflection raises it on the list; dropping docs adds
        ' guide.md with the relative path docs, read from column 5.
        GetType(Control).GetMethod("OnDragDrop", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(_Ui.List, New Object() {drop})

        Assert.Equal({"guide.md", "notes.txt", "notes.txt", "readme.txt", "readme.txt"}, _Ui.Column(0))
        Assert.Equal("docs", _Ui.Column(5)(0))
        Dim readme As ListViewItem = _Ui.List.Items(4)
        Dim packed As Integer = Integer.Parse(readme.SubItems(4).Text)
        ' Column 3 is the space saved, CInt((1000 - packed) / 1000 * 100): for example, 26 packed
        ' bytes give 97.4 and so 97%.
        Assert.Equal(CInt((1000 - packed) / 1000.0 * 100) & "%", readme.SubItems(3).Text)
        ' Totals carry a non-breaking space, ChrW(160), in front.
        Assert.Equal(ChrW(160) & "Files: 5", Status("ssTotalFiles"))
        Assert.Equal(ChrW(160) & "Size: 2,260 bytes", Status("ssTotalSize"))
    End Sub

    <Fact>
    Public Sub DropWithNoPackageOpenIsRefused()
        _Ui.Start()
        _Ui.Expect(_Ui.Press("OK"))
        Dim drop As New DragEventArgs(New DataObject(DataFormats.FileDrop, New String() {Src("notes.txt")}), 0, 0, 0, DragDropEffects.All, DragDropEffects.All)
        GetType(Control).GetMethod("OnDragDrop", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(_Ui.List, New Object() {drop})

        ' A drop with no package open brings message 1002 alone.
        Assert.Equal({"1002"}, _Ui.Messages)
    End Sub

    <Fact>
    Public Sub DeleteKeyDeletesTheSelectedEntriesOnlyWhenConfirmed()
        Dim name As String = MakePackage()
        _Ui.Start(name)
        _Ui.SelectRows("readme.txt")
        ' Raises KeyUp with Delete on the main form, not on the list, through the protected
        ' OnKeyUp.
        Dim pressDelete As New Action(Sub() GetType(Control).GetMethod("OnKeyUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(_Ui.Main, New Object() {New KeyEventArgs(Keys.Delete)}))

        _Ui.Expect(_Ui.Press("No"))
        pressDelete()
        ' Answering No keeps both rows; both prompts carry code 1004.
        Assert.Equal(2, _Ui.List.Items.Count)

        _Ui.Expect(_Ui.Press("Yes"))
        pressDelete()
        Assert.Equal({"1004", "1004"}, _Ui.Messages)
        Assert.Equal({"notes.txt"}, _Ui.Column(0))
        Using pkg As New PackageFile(name, False, False, "", CompressionType.Unknown)
            ' Reopening the file shows the deletion was written to disk, not only removed from the
            ' list.
            Assert.Equal({"notes.txt"}, pkg.GetAllFileEntries().Select(Function(pfh) Path.GetFileName(pfh.FileName)))
        End Using
    End Sub

    <Fact>
    Public Sub ExtractWritesTheFilesAndSkipsExistingOnesWithoutOverwrite()
        Dim target As String = Path.Combine(_Folder, "out")
        Directory.CreateDirectory(target)
        _Ui.Start(MakePackage())

        ' The first run, with no row selected, writes readme.txt and confirms with 1007.
        _Ui.Expect(_Ui.Extract(target, "opgRelative", False), _Ui.Press("OK"))
        _Ui.Click("cmdExtract")
        Assert.Equal(New String("a"c, 1000), File.ReadAllText(Path.Combine(target, "readme.txt")))

        _Ui.SelectRows("notes.txt")
        _Ui.Expect(_Ui.Extract(target, "opgSameFolder", False), _Ui.Press("OK"))
        _Ui.Click("cmdExtract")
        ' The second run, with notes.txt selected and overwrite off, finds it already written by
        ' the first and ends with 1018 instead.
        Assert.Equal({"1007", "1018"}, _Ui.Messages)
    End Sub

    <Fact>
    Public Sub ColumnClickSortsByNumbersAndASecondClickInverts()
        _Ui.Start(MakePackage())
        Dim clickSize As New Action(Sub() GetType(ListView).GetMethod("OnColumnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(_Ui.List, New Object() {New ColumnClickEventArgs(2)}))

        clickSize()
        ' Sizes sort as numbers, 5 before 1,000, where sorting the text would put 1,000 first.
        Assert.Equal({"5", "1,000"}, _Ui.Column(2))
        clickSize()
        Assert.Equal({"1,000", "5"}, _Ui.Column(2))
    End Sub

    <Fact>
    Public Sub ShutdownClosesTheAlertsLeftOpen()
        _Ui.Start()
        InfoBox.ErrorBox("Alert", "Left open")
        ' The application object is internal to the program's My namespace, so reflection reaches
        ' it and calls its protected OnShutdown.
        Dim app As Object = GetType(PackageMain).Assembly.GetType("PackageIt.My.MyProject").GetProperty("Application", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        app.GetType().GetMethod("OnShutdown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(app, Nothing)

        ' The error box that ErrorBox left open must be gone after shutdown.
        Assert.Empty(Application.OpenForms.OfType(Of InfoBox)())
    End Sub

End Class
