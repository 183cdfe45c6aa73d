Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.Messaging
Imports Xunit

''' <summary>
''' The library tasks of the messaging business objects, run against the stand-in as a caller
''' runs them. Each test works in projects of its own.
''' </summary>
Public Class MessagingLibraryTests

    Public Sub New()
        StandIn.Connect()
    End Sub

    <Fact>
    Public Sub CommonRepositoryIsCreatedOnceWithItsBaseLanguage()
        ' The repository key is asked for twice from separate objects. Getting the same key back
        ' both times shows the repository is created only once.
        Dim repositoryPK As Integer = New MessageProjectsBO().GetCommonRepositoryPrimaryKey()

        Assert.True(repositoryPK > 0)
        Assert.Equal(repositoryPK, New MessageProjectsBO().GetCommonRepositoryPrimaryKey())
        ' The repository has type 1 and exactly one language, English 1033 with ISO name eng,
        ' marked as base.
        Using projects As New MessageProjectsBO(), languages As New MessageLanguagesBO()
            projects.GetAll()
            Assert.True(projects.NavigateToPrimaryKey(repositoryPK))
            Assert.Equal("Common Repository", projects.prj_title)
            Assert.Equal(1, projects.prj_type)
            languages.FillByParentPrimaryKey(repositoryPK)
            Assert.Equal(1, languages.Count)
            Assert.Equal(1033, languages.lng_codepage)
            Assert.Equal("eng", languages.lng_isolanguage)
            Assert.True(languages.lng_baselanguage)
        End Using
    End Sub

    <Fact>
    Public Sub ProjectLanguagesGetIsoNamesOneBaseLanguageEachAndUniqueCodePages()
        ' The project gets three code pages. The two English ones, 1033 and 2057, share the ISO
        ' name eng.
        Dim projectPK As Integer = StandIn.CreateProject(1033, 2057, 1031)

        Using languages As New MessageLanguagesBO()
            ' The languages come back in the order 1031, 1033, 2057. 1031 (deu) and 1033 are both
            ' base, while 2057, whose ISO name eng is already used by 1033, is not, so each ISO
            ' name has one base language.
            languages.FillByParentPrimaryKey(projectPK)
            Assert.Equal(3, languages.Count)
            Assert.Equal("deu", languages.lng_isolanguage)
            Assert.True(languages.lng_baselanguage)
            Assert.True(languages.MoveNext())
            Assert.Equal(1033, languages.lng_codepage)
            Assert.True(languages.lng_baselanguage)
            Assert.True(languages.MoveNext())
            Assert.Equal(2057, languages.lng_codepage)
            Assert.Equal("eng", languages.lng_isolanguage)
            Assert.False(languages.lng_baselanguage)
            ' The first base language code page is 1031, the first of the two base rows in this
            ' order.
            Assert.Equal(1031, languages.GetFirstBaseLanguageCodePage(projectPK))

            languages.MoveFirst()
            ' Changing a text field and saving keeps 1031 as the current row.
            languages.lng_yes = "Ja"
            Assert.Equal(SaveUndoResult.Success, languages.Save())
            Assert.Equal(1031, languages.lng_codepage)

            ' 2057 already exists in this project, so the new row fails Save with a broken rule on
            ' lng_codepage.
            languages.NewRow()
            languages.lng_prj_pk = projectPK
            languages.lng_codepage = 2057
            Assert.Equal(SaveUndoResult.FailedBrokenRules, languages.Save())
            Assert.Equal("lng_codepage", languages.BrokenRules(0).FieldName)
        End Using
    End Sub

    <Fact>
    Public Sub AddingItemsRefusesDuplicateKeysAndMissingText()
        Dim projectPK As Integer = StandIn.CreateProject(1033)
        ' A GUID makes this key unique in the shared common repository, which every test's project
        ' uses.
        Dim commonKey As String = "Common_" & Guid.NewGuid().ToString("N")

        Using items As New MessageItemsBO()
            ' One item goes to the common repository and one to the project. Both are saved
            ' together.
            StandIn.AddItem(items, New MessageProjectsBO().GetCommonRepositoryPrimaryKey(), MessageItemType.TextValue, commonKey, 1033, "Shared")
            StandIn.AddItem(items, projectPK, MessageItemType.TextValue, "Save", 1033, "Save")
            Assert.Equal(SaveUndoResult.Success, items.Save())

            ' A second "Save" key in the same language and project is refused on msg_key.
            StandIn.AddItem(items, projectPK, MessageItemType.TextValue, "Save", 1033, "Save again")
            Assert.Equal(SaveUndoResult.FailedBrokenRules, items.Save())
            Assert.Equal("msg_key", items.BrokenRules(0).FieldName)
            ' A key that exists only in the common repository is also refused on msg_key, so
            ' project keys may not clash with repository keys.
            items.msg_key = commonKey
            Assert.Equal(SaveUndoResult.FailedBrokenRules, items.Save())
            Assert.Equal("msg_key", items.BrokenRules(0).FieldName)
            items.msg_key = "Open"
            ' Text that is only whitespace counts as missing and is refused on msg_text.
            items.msg_text = " "
            Assert.Equal(SaveUndoResult.FailedBrokenRules, items.Save())
            Assert.Equal("msg_text", items.BrokenRules(0).FieldName)

            ' Reloading drops the unsaved row. The project holds only its one saved item, because
            ' the repository item belongs to another project.
            items.FillAll(projectPK)
            Assert.Equal(1, items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ItemsFillByProjectTypeTitleAndLanguage()
        Dim projectPK As Integer = StandIn.CreateProject(1033, 1031)

        Using items As New MessageItemsBO()
            ' Three messages and one text value are added. The two SaveAsk rows share the title
            ' Editor and the category Files, Quit has the title Shell and no category, and Caption
            ' has no title.
            StandIn.AddItem(items, projectPK, MessageItemType.Message, "SaveAsk", 1033, "Save?", "Editor").msg_Category = "Files"
            StandIn.AddItem(items, projectPK, MessageItemType.Message, "SaveAsk", 1031, "Speichern?", "Editor").msg_Category = "Files"
            StandIn.AddItem(items, projectPK, MessageItemType.Message, "Quit", 1033, "Quit?", "Shell")
            StandIn.AddItem(items, projectPK, MessageItemType.TextValue, "Caption", 1033, "Caption")
            Assert.Equal(SaveUndoResult.Success, items.Save())

            items.FillAll(projectPK)
            Assert.Equal(4, items.Count)
            items.FillAll(projectPK, 1031)
            Assert.Equal(1, items.Count)
            Assert.Equal("Speichern?", items.msg_text)
            ' A title that is only a space does not filter, so all three messages match.
            items.FillAll(projectPK, MessageItemType.Message, " ")
            Assert.Equal(3, items.Count)
            items.FillAll(projectPK, MessageItemType.Message, "Editor")
            Assert.Equal(2, items.Count)
            ' With 1033 the German SaveAsk drops out, which leaves SaveAsk and Quit.
            items.FillAll(projectPK, MessageItemType.Message, 1033)
            Assert.Equal(2, items.Count)
            items.FillAll(projectPK, MessageItemType.Message, "Editor", 1033)
            Assert.Equal(1, items.Count)
            Assert.Equal("Save?", items.msg_text)

            ' The distinct titles of the messages are Editor and Shell, with Editor first.
            ' GetDistinctApplicationTitles returns the same two in the same order.
            items.FillDistinctApplicationTitles(projectPK, MessageItemType.Message)
            Assert.Equal(2, items.Count)
            Assert.Equal("Editor", items.msg_title)
            Assert.Equal(New String() {"Editor", "Shell"}, (From row As DataRow In items.GetDistinctApplicationTitles(projectPK, MessageItemType.Message).Rows Select CStr(row("msg_title"))).ToArray())
            ' Only Files counts as a category, because Quit, which has none, adds no row.
            items.FillDistinctCategories(projectPK, MessageItemType.Message)
            Assert.Equal(1, items.Count)
            ' The code pages are sorted here because the test does not rely on the order they come
            ' back in.
            Assert.Equal(New Integer() {1031, 1033}, items.GetAllCodePages(projectPK).OrderBy(Function(codePage) codePage).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub KeyCountsAndEventIDs()
        Dim projectPK As Integer = StandIn.CreateProject(1033)

        Using items As New MessageItemsBO()
            StandIn.AddItem(items, projectPK, MessageItemType.Message, "First", 1033, "One")
            ' The first item takes the next event ID before it is saved.
            items.msg_event = items.GetNextEventID()
            Dim firstEvent As Integer = items.msg_event
            Assert.Equal(SaveUndoResult.Success, items.Save())
            StandIn.AddItem(items, projectPK, MessageItemType.Message, "Second", 1033, "Two")
            ' The second item is still unsaved, and the next event ID is one above the first saved
            ' one.
            Assert.Equal(firstEvent + 1, items.GetNextEventID())
            ' Key and event counts are per language, so "First" exists once in 1033 and not at all
            ' in 1031.
            Assert.Equal(1, items.GetKeyCount("First", 1033))
            Assert.Equal(0, items.GetKeyCount("First", 1031))
            Assert.Equal(1, items.GetEventIDCount(firstEvent, 1033))

            ' Reusing the saved event ID is refused on msg_event.
            items.msg_event = firstEvent
            Assert.Equal(SaveUndoResult.FailedBrokenRules, items.Save())
            Assert.Equal("msg_event", items.BrokenRules(0).FieldName)
            ' With a unique event, a function value of 8 makes msg_custombuttons required. A value
            ' naming two buttons, separated by a semicolon, is then accepted.
            items.msg_event = firstEvent + 1
            items.msg_function = 8
            Assert.Equal(SaveUndoResult.FailedBrokenRules, items.Save())
            Assert.Equal("msg_custombuttons", items.BrokenRules(0).FieldName)
            items.msg_custombuttons = "Keep;Discard"
            Assert.Equal(SaveUndoResult.Success, items.Save())
        End Using
    End Sub

    <Fact>
    Public Sub MissingKeysAndUntranslatedText()
        Dim projectPK As Integer = StandIn.CreateProject(1033, 1031)
        Dim translationPK As Integer

        Using items As New MessageItemsBO(), translations As New MessageTranslationProjectsBO()
            ' Open has the same text in English and German, Close is translated, and Print has no
            ' German row.
            StandIn.AddItem(items, projectPK, MessageItemType.TextValue, "Open", 1033, "Open")
            StandIn.AddItem(items, projectPK, MessageItemType.TextValue, "Open", 1031, "Open")
            StandIn.AddItem(items, projectPK, MessageItemType.TextValue, "Close", 1033, "Close")
            StandIn.AddItem(items, projectPK, MessageItemType.TextValue, "Close", 1031, "Schliessen")
            StandIn.AddItem(items, projectPK, MessageItemType.TextValue, "Print", 1033, "Print")
            Assert.Equal(SaveUndoResult.Success, items.Save())
            ' The translation project runs from 1033 to 1031, which gives the untranslated-text
            ' query its two languages.
            translations.NewRow()
            translations.mtp_prj_pk = projectPK
            translations.mtp_title = "German"
            translations.mtp_fromcodepage = 1033
            translations.mtp_tocodepage = 1031
            Assert.Equal(SaveUndoResult.Success, translations.Save())
            translationPK = translations.mtp_pk

            ' Print is the only English key with no German row.
            items.FillWithMissingKeys(projectPK, 1033, 1031)
            Assert.Equal(1, items.Count)
            Assert.Equal("Print", items.msg_key)
            ' The German Open row is returned, because its text equals the English text.
            items.FillWithUntranslatedByMatchingSameText(translationPK)
            Assert.Equal(1, items.Count)
            Assert.Equal("Open", items.msg_key)
            Assert.Equal(1031, items.msg_language)
        End Using
    End Sub

    <Fact>
    Public Sub MovingItemsTotalsTitlesAndDeletingByKey()
        Dim projectPK As Integer = StandIn.CreateProject(1033)
        Dim otherPK As Integer = StandIn.CreateProject(1033)
        Dim keys As Integer()

        Using items As New MessageItemsBO()
            ' The message text is RTF, while the two text values are plain text with the title
            ' Label.
            StandIn.AddItem(items, projectPK, MessageItemType.Message, "Hello", 1033, "{\rtf1\ansi Hello {\b world}}", "Greeting")
            StandIn.AddItem(items, projectPK, MessageItemType.TextValue, "Name", 1033, "Name", "Label")
            StandIn.AddItem(items, projectPK, MessageItemType.TextValue, "Size", 1033, "Size", "Label")
            Assert.Equal(SaveUndoResult.Success, items.Save())
            ' The primary keys are read after Save, in the order the rows were added.
            keys = (From row As DataRow In items.CurrentDataTable.Rows Select CInt(row("msg_pk"))).ToArray()

            ' The message comes back as plain text, so the RTF "Hello {\b world}" reads "Hello
            ' world" after trimming. A text value comes back as it was stored.
            Dim messages As Dictionary(Of Integer, MessageTitleAndText) = items.GetAllMessagesAndTitles(keys)
            Assert.Equal(3, messages.Count)
            Assert.Equal("Hello world", messages(keys(0)).Text.Trim())
            Assert.Equal("Greeting", messages(keys(0)).Title)
            Assert.Equal("Size", messages(keys(2)).Text)
            ' The keys name two distinct items and include one repeat, so the result holds two
            ' entries, one per distinct item.
            Assert.Equal(2, items.GetAllMessagesAndTitles({keys(2), keys(0), keys(2)}).Count)

            ' The three items fall into groups of one and two. The totals table has two rows, and
            ' its second row totals 2.
            Dim totals As DataTable = MessageItemsBO.GetItemTotalsByProject(projectPK)
            Assert.Equal(2, totals.Rows.Count)
            Assert.Equal(2, CInt(totals.Rows(1)("ItemTotal")))

            ' Moving an existing item returns True. Moving a key that matches no item returns
            ' False.
            Assert.True(MessageItemsBO.MoveItemToProject(keys(2), otherPK))
            Assert.False(MessageItemsBO.MoveItemToProject(Integer.MaxValue, otherPK))
            items.FillAll(otherPK)
            Assert.Equal("Size", items.msg_key)
            ' The call reports one row deleted for key Name in 1033, which leaves Hello as the
            ' project's only item.
            Assert.Equal(1, CInt(items.DeleteByKeyAndLangauge(projectPK, 1033, "Name")))
            items.FillAll(projectPK)
            Assert.Equal(1, items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub SearchFindsTextInTheChosenFieldsAndTypes()
        Dim projectPK As Integer = StandIn.CreateProject(1033)

        Using items As New MessageItemsBO(), search As New MessagingSearchBO()
            ' FileWritten matches "save" only through its title. SaveButton matches through its
            ' key and text, in both languages.
            StandIn.AddItem(items, projectPK, MessageItemType.Message, "FileWritten", 1033, "The file was written.", "Save")
            StandIn.AddItem(items, projectPK, MessageItemType.TextValue, "SaveButton", 1033, "Save")
            StandIn.AddItem(items, projectPK, MessageItemType.TextValue, "SaveButton", 1031, "Speichern")
            Assert.Equal(SaveUndoResult.Success, items.Save())

            ' The search is case-insensitive and limited to 1033, so with every flag on the German
            ' row is left out and two items match.
            search.FillWithSearchCriteria(projectPK, "save", True, True, True, True, True, 1033)
            Assert.Equal(2, search.Count)
            ' With the second and third flags off, FileWritten drops out. Its title is its only
            ' match for "save", so one of those flags governs the title.
            search.FillWithSearchCriteria(projectPK, "save", True, False, False, True, True, 1033)
            Assert.Equal(1, search.Count)
            Assert.Equal("SaveButton", search.search_Key)
            ' With the fifth flag off, SaveButton, the only text value, drops out, which leaves
            ' the message.
            search.FillWithSearchCriteria(projectPK, "save", True, True, True, True, False, 1033)
            Assert.Equal(1, search.Count)
            Assert.Equal("FileWritten", search.search_Key)
            ' "written" still finds FileWritten with the first two flags off.
            search.FillWithSearchCriteria(projectPK, "written", False, False, True, True, True, 1033)
            Assert.Equal("FileWritten", search.search_Key)
        End Using
    End Sub

    <Fact>
    Public Sub TranslationProjectsAndTheirItems()
        Dim projectPK As Integer = StandIn.CreateProject(1033, 1036)
        Dim firstPK, secondPK, itemPK As Integer

        Using items As New MessageItemsBO(), translations As New MessageTranslationProjectsBO(), translationItems As New MessageTranslationItemsBO()
            StandIn.AddItem(items, projectPK, MessageItemType.TextValue, "Yes", 1033, "Yes")
            Assert.Equal(SaveUndoResult.Success, items.Save())
            itemPK = items.msg_pk

            ' A translation whose source and target code pages are the same is refused.
            translations.NewRow()
            translations.mtp_prj_pk = projectPK
            translations.mtp_title = "French"
            translations.mtp_fromcodepage = 1036
            translations.mtp_tocodepage = 1036
            Assert.Equal(SaveUndoResult.FailedBrokenRules, translations.Save())
            ' The refused row is corrected and a second row is added. One Save stores both, first
            ' French and then French again.
            translations.mtp_fromcodepage = 1033
            translations.NewRow()
            translations.mtp_prj_pk = projectPK
            translations.mtp_title = "French again"
            translations.mtp_fromcodepage = 1033
            translations.mtp_tocodepage = 1036
            Assert.Equal(SaveUndoResult.Success, translations.Save())
            ' FillAll returns the translation projects of other tests as well, so the filter on
            ' this project's key narrows it to these two, in the order they were added.
            translations.FillAll()
            Assert.True(translations.Count >= 2)
            translations.Filter = "mtp_prj_pk = " & projectPK.ToString()
            Assert.Equal("French", translations.mtp_title)
            firstPK = translations.mtp_pk
            translations.MoveNext()
            secondPK = translations.mtp_pk

            translationItems.NewRow()
            translationItems.mti_mtp_pk = firstPK
            translationItems.mti_msg_pk = itemPK
            Assert.Equal(SaveUndoResult.Success, translationItems.Save())
            ' IsInExistingProject is True when the item already belongs to a translation project
            ' other than the one given, and False when it belongs only to the given one.
            Assert.True(translationItems.IsInExistingProject(itemPK, secondPK))
            Assert.False(translationItems.IsInExistingProject(itemPK, firstPK))
            translationItems.FillByParentPrimaryKey(firstPK)
            Assert.Equal(1, translationItems.Count)
            Assert.Equal(itemPK, translationItems.mti_msg_pk)
        End Using
    End Sub

End Class
