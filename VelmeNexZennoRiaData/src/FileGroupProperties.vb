''' <summary>
''' Edits a database file group and the list of data files it holds. The constructor either starts a
''' new group row tied to the given database key or loads an existing group and its files into
''' DBEFileGroups and DBEDataFiles. The list is filled from DBEDataFiles, and toolbar New, Edit and
''' Delete work on the current row of that same object, re-querying the list after a change. Save
''' and Cancel close the dialog only when the business call succeeds, and BeforeSave blocks saving a
''' group that has no data files.
''' </summary>
Public Class FileGroupProperties

    Private _DatabasePK As Integer
    Private _FileGroupPK As Integer = My.Computer.Clock.TickCount

    Public Sub New(ByVal DatabasePK As Integer, Optional ByVal FileGroupPK As Integer = 0)
        MyBase.New()
        _DatabasePK = DatabasePK
        Me.InitializeComponent()

        ' The key must match the ImageKey set for every row in lstDataFiles_RowPopulating.
        Me.imgDataFiles.Images.Add("document.png", My.Resources.CommonImages.Document_16)

        ' Only -1 starts a new group; any other value, including the default 0, is loaded as an
        ' existing key together with its data files.
        If FileGroupPK = -1 Then ' Flag to Add.
            Me.DBEFileGroups.Add()
            Me.DBEFileGroups.fg_db_pk = _DatabasePK
        Else
            Me.DBEFileGroups.FillByPrimaryKey(FileGroupPK)
            Me.DBEDataFiles.GetAll(FileGroupPK)
            Me.Edit()
        End If

        ' Runs last so Edit and Delete start out disabled, with no row selected.
        Me.SetToolbar()
    End Sub

    Private Sub lstDataFiles_AfterRequery() Handles lstDataFiles.AfterRequery
        Me.SetToolbar()
    End Sub


    Private Sub lstDataFiles_ListPopulating(ByVal e As VelmeNex.ZennoRia.UI.ListPopulatingEventArgs) _
      Handles lstDataFiles.ListPopulating
        ' The list draws its rows from DBEDataFiles, the same object that add, edit and delete act
        ' on.
        e.Parameters(0).Value = Me.DBEDataFiles
        e.Parameters(1).Value = Business.BusinessCloneDataType.ClearAndFillFromDefaultView
    End Sub

    Private Sub lstDataFiles_RowPopulating(ByVal e As VelmeNex.ZennoRia.UI.Windows.Forms.RowPopulatingEventArgs) _
      Handles lstDataFiles.RowPopulating
        Dim DF As Business.DBEDataFilesBO
        DF = DirectCast(e.BusinessObject, Business.DBEDataFilesBO)

        ' Column 2 shows the growth text, and it is built only for groups that are not filestream.
        If Me.DBEFileGroups.fg_IsFileStream Then
            e.Values.ItemByColumnIndex(2).DisplayValue = "Not Applicable for Filestream"
        Else
            e.Values.ItemByColumnIndex(2).DisplayValue = Me.BuildAutoGrowth(e.BusinessObject.CurrentRow)

        End If

        e.ImageKey = "document.png"

    End Sub

    Private Sub M4ButtonCancel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M4ButtonCancel1.Click
        ' DialogResult is set only on success, so a failed undo keeps the dialog open.
        If Me.Undo = Business.SaveUndoResult.Successful Then
            MyBase.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If
    End Sub

    Private Sub M4ButtonSave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M4ButtonSave1.Click
        'Save.
        If Me.Save = Business.SaveUndoResult.Successful Then
            ' The BeforeSave handler below can cancel this save.
            MyBase.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub tsiDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiDelete.Click
        Me.DeleteDataFile()
    End Sub

    Private Sub tsiNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsiNew.Click
        Me.OpenDataFile()
    End Sub

    Private Sub lstDataFiles_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstDataFiles.SelectedIndexChanged
        Try
            Me.SetToolbar()
        Catch ex As Exception

        End Try

    End Sub
    Private Sub tsiEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsiEdit.Click
        ' Tag holds the data file's primary key, and SetToolbar enables Edit only when a row is
        ' selected.
        Me.OpenDataFile(CType(Me.lstDataFiles.SelectedItems(0).Tag, Integer))
    End Sub

    Private Sub DeleteDataFile()
        Dim DynamicMessageList As List(Of Object) = New List(Of Object)
        DynamicMessageList.Add(Me.lstDataFiles.SelectedItems(0).Text.Trim)

        ' Any answer other than Cancel goes on to delete.
        If Messaging.MessageForm.ShowMessageByKey("DMTDeleteDataFile", DynamicMessageList.ToArray) <> Messaging.MessageFunctionType.Cancel Then
            Me.DBEDataFiles.SeekToPrimaryKey(CType(Me.lstDataFiles.SelectedItems(0).Tag, Integer))
            ' The list is re-queried only when a row was actually removed.
            If Me.DBEDataFiles.DeleteCurrentRow > 0 Then
                'Lets requery
                Me.lstDataFiles.Requery()
            End If
        End If

    End Sub

    ''' <summary>
    ''' A key of 0 adds a new data file, and any other key edits that row.
    ''' </summary>
    Private Sub OpenDataFile(Optional ByVal DataFilePK As Integer = 0)

        If DataFilePK = 0 Then
            'Add
            Me.DBEDataFiles.Add()
            Me.DBEDataFiles.fil_fg_pk = Me.DBEFileGroups.fg_pk
        Else
            'Edit
            Me.DBEDataFiles.SeekToPrimaryKey(DataFilePK)
            Me.DBEDataFiles.Edit()
        End If

        ' The filestream checkbox state goes to the editor. On cancel only the current row is
        ' undone, so other pending file changes are kept.
        If Me.DataFileEditor.ShowDialog(Me.chkFileStream.Checked) = System.Windows.Forms.DialogResult.OK Then
            'lets Requery
            Me.lstDataFiles.Requery()
        Else
            'Cancel.  Lets undo Business Object.
            'Lets reverse any change here.
            Me.DBEDataFiles.Undo(Business.BusinessUndoType.CurrentRowOnly)

        End If


    End Sub

    Private Sub SetToolbar()
        Dim HavePK As Boolean = False

        HavePK = IIf(Me.lstDataFiles.SelectedIndices.Count > 0, True, False)

        Me.tsiNew.Enabled = True
        Me.tsiEdit.Enabled = HavePK
        Me.tsiDelete.Enabled = HavePK

    End Sub

    ''' <summary>
    ''' Examples: Percent with amount 10 and max -1 gives "By 10 percent, unrestricted growth".
    ''' Megabytes with 64 and 1024 gives "By 64 MB, max size of 1,024 MB". None gives "None". A
    ''' growth type not matched here leaves only the max-size text.
    ''' </summary>
    Private Function BuildAutoGrowth(ByVal FileRow As System.Data.DataRow) As String
        Dim FullGrowth As String = ""
        Dim ShowMaxSize As Boolean = True

        Select Case CType(FileRow("fil_growthtype"), DBEngine.SQL.DBESQLGrowthType)
            Case DBEngine.SQL.DBESQLGrowthType.None
                FullGrowth = "None"
                ShowMaxSize = False
            Case DBEngine.SQL.DBESQLGrowthType.Percent
                FullGrowth = "By " & CType(FileRow("fil_growthamt"), Double).ToString("n0") & " percent, "
            Case DBEngine.SQL.DBESQLGrowthType.Megabytes
                FullGrowth = "By " & CType(FileRow("fil_growthamt"), Double).ToString("n0") & " MB, "
        End Select

        If ShowMaxSize Then
            ' A max size of -1 means there is no limit.
            If CType(FileRow("fil_maxfilesize"), Double) = -1 Then
                FullGrowth = FullGrowth & "unrestricted growth"
            Else
                FullGrowth = FullGrowth & "max size of " & CType(FileRow("fil_maxfilesize"), Double).ToString("n0") & " MB"
            End If
        End If

        Return FullGrowth

    End Function

    Private Sub FileGroupProperties_BeforeSave(ByVal e As VelmeNex.ZennoRia.UI.Windows.Forms.BeforeSaveUndoByFormEventArgs) Handles Me.BeforeSave
        ' A file group must keep at least one data file before it can be saved.
        If Me.DBEDataFiles.Count = 0 Then
            Messaging.MessageForm.ShowMessageByKey("DMTMissingDataFiles")
            e.Cancel = True
        End If
    End Sub
End Class
