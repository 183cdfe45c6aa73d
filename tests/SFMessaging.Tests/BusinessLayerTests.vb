Imports System.IO
Imports VelmeNex.ZennoRia.Business
Imports Xunit

''' <summary>
''' What the messaging tasks rest on in the business layer: saving rows, reading back identities, the view's
''' sort, filter and count, and copying rows between business objects.
''' </summary>
Public Class BusinessLayerTests

    Public Sub New()
        StandIn.Connect()
    End Sub

    <Fact>
    Public Sub SaveInsertsUpdatesAndDeletesRowsAndReadsBackIdentities()
        ' A GUID in the title keeps these rows apart from rows that other tests or runs leave in
        ' the same store.
        Dim title As String = "Project " & Guid.NewGuid().ToString("N")
        Dim firstPK, secondPK As Integer

        Using projects As New MessageProjectsBO()
            projects.NewRow()
            projects.prj_title = title & " 1"
            projects.prj_outputpath = Path.GetTempPath()
            ' A new row has a negative key until Save. Save then replaces both keys with
            ' identities, the second larger than the first, and leaves the last added row current.
            Assert.True(projects.prj_pk < 0)
            projects.NewRow()
            projects.prj_title = title & " 2"
            projects.prj_outputpath = Path.GetTempPath()
            Assert.Equal(SaveUndoResult.Success, projects.Save())
            Assert.False(projects.IsDirty)
            secondPK = projects.prj_pk
            projects.MoveFirst()
            firstPK = projects.prj_pk
            Assert.True(firstPK > 0 AndAlso secondPK > firstPK)

            ' The rename of the first row and the deletion of the second row are sent in one Save.
            projects.prj_title = title & " renamed"
            Assert.True(projects.NavigateToPrimaryKey(secondPK))
            projects.DeleteCurrentRow()
            Assert.Equal(SaveUndoResult.Success, projects.Save())
        End Using

        ' A fresh object reloads from the store. The deleted row can no longer be found, the
        ' rename is kept, and prj_type reads 2 although this test never sets it.
        Using projects As New MessageProjectsBO()
            projects.GetAll()
            Assert.False(projects.NavigateToPrimaryKey(secondPK))
            Assert.True(projects.NavigateToPrimaryKey(firstPK))
            Assert.Equal(title & " renamed", projects.prj_title)
            Assert.Equal(2, projects.prj_type)
            Assert.Equal(Path.GetTempPath(), projects.prj_outputpath)
        End Using
    End Sub

    <Fact>
    Public Sub SortFilterAndCountAsTheTranslationClientCountsItems()
        ' A plain DataTable stands in for loaded items. AcceptChanges marks its rows as unchanged,
        ' so copying them leaves the business object clean.
        Dim table As New DataTable("MessageItems")
        Dim navigations As Integer = 0
        table.Columns.Add("msg_pk", GetType(Integer))
        table.Columns.Add("msg_type", GetType(Integer))
        table.Columns.Add("msg_key", GetType(String))
        table.Columns.Add("msg_new_text", GetType(String))
        table.Columns.Add("msg_new_complete", GetType(Boolean))
        table.Rows.Add(1, 2, "B", "Fertig", True)
        table.Rows.Add(2, 1, "A", "", False)
        table.Rows.Add(3, 2, "C", "Halb", False)
        table.AcceptChanges()

        Using items As New MessageItemsForTranslationsBO()
            items.CopyDataFrom(table, BusinessCloneDataType.ClearAndFillFromCompleteTable)
            Assert.False(items.IsDirty)
            ' Sorted by type and then pk, the order is A (type 1, pk 2), B (type 2, pk 1), C (type
            ' 2, pk 3), so pk 3 sits at index 2.
            items.Sort = "msg_type, msg_pk"
            Assert.Equal("A", items.msg_key)
            Assert.True(items.NavigateToPrimaryKey(3))
            Assert.Equal(2, items.CurrentRowIndex)
            AddHandler items.Navigated, Sub(e) navigations += 1

            items.SaveCurrentRowIndex()
            ' Only B is complete, so the filter leaves one row, and that row becomes current.
            items.Filter = "msg_new_complete = 1"
            Assert.Equal(1, items.Count)
            Assert.Equal("B", items.msg_key)
            items.Filter = ""
            ' The counter is reset after the filter is cleared, so it counts only the single
            ' navigation that restoring index 2 raises, which lands on C again.
            navigations = 0
            items.RestoreCurrentRowIndex(True)
            Assert.Equal(1, navigations)
            Assert.Equal(3, items.Count)
            Assert.Equal("C", items.msg_key)
            ' Row C has text but is not complete, and its save state reads Paused.
            Assert.Equal(MessageTranslationSaveState.Paused, items.msg_new_savestate)
            Assert.False(items.NavigateToPrimaryKey(99))
        End Using
    End Sub

    <Fact>
    Public Sub CopyDataFromTakesTheTableTheViewOrBoth()
        Using source As New MessageLanguagesBO(), target As New MessageLanguagesBO()
            ' This adds three unsaved rows. The descending sort and the filter above 1031 leave
            ' the view showing 2057 and then 1033.
            For Each codePage As Integer In New Integer() {1033, 1031, 2057}
                source.NewRow()
                source.lng_codepage = codePage
            Next
            source.Sort = "lng_codepage DESC"
            source.Filter = "lng_codepage > 1031"

            ' Copying from the default view brings only the two visible rows, in view order.
            target.CopyDataFrom(source, BusinessCloneDataType.ClearAndFillFromDefaultView)
            Assert.Equal(2, target.Count)
            Assert.Equal(2057, target.lng_codepage)
            ' Copying from the complete table brings all three rows in insertion order. They stay
            ' unsaved, so the target is dirty.
            target.CopyDataFrom(source, BusinessCloneDataType.ClearAndFillFromCompleteTable)
            Assert.Equal(3, target.Count)
            Assert.Equal(1033, target.lng_codepage)
            Assert.True(target.IsDirty)
            ' With All the target again shows two rows starting at 2057, the same as the source's
            ' view.
            target.CopyDataFrom(source, BusinessCloneDataType.All)
            Assert.Equal(2, target.Count)
            Assert.Equal(2057, target.lng_codepage)

            ' After CopyFromMessageLanguages and a cleared filter, all three rows show and 1031 is
            ' current.
            target.CopyFromMessageLanguages(source)
            target.Filter = ""
            Assert.Equal(3, target.Count)
            Assert.Equal(1031, target.lng_codepage)
        End Using
    End Sub

End Class
