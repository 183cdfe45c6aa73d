' Main window of a package archive viewer. It creates or opens packages through one PackageFile
' held for the form's lifetime, lists the entries in a sortable ListView, and adds, extracts or
' deletes entries. Every action that changes the package ends in LoadPackageFiles, which rebuilds
' the rows and totals and then refreshes the toolbar through SetToolbarItems and the status bar
' through SetStatusBarText. Each reload is wrapped by turning the sorter's ListAutoInvertSortOrder
' off and then back on. Each row's Tag carries the entry's FileIndex, which extract and delete
' pass back to the package.
Imports System.IO
Imports Microsoft.Win32
Imports VelmeNex.ZennoRia.IO.Compression
Imports VelmeNex.ZennoRia.UI.Windows.Forms
Imports VelmeNex.ZennoRia.Messaging

Public Class PackageMain

    ''' <summary>
    ''' The one package instance for the form's lifetime. Opening another file closes and reopens
    ''' this same object rather than replacing it.
    ''' </summary>
    Private _PackageFile As New PackageFile
    Private _IconIndex As Integer = 0
    ''' <summary>
    ''' Caches file-type details by extension and is filled by ExtractDefaulticon. The default
    ''' comparer is case-sensitive, so ".TXT" and ".txt" get separate entries and separate
    ''' image-list keys.
    ''' </summary>
    Private _laExt As New Dictionary(Of String, FileTypeInformation)
    ''' <summary>
    ''' Shared by the reset sort in LoadPackageFiles and by column clicks. It starts ascending on
    ''' column 0, the file name.
    ''' </summary>
    Private _ListViewSorter As New ListViewColumnSorter(SortOrder.Ascending, 0)
    ''' <summary>
    ''' Caption set in the designer, kept so the title can be rebuilt as caption plus " - " plus the
    ''' package file name, or restored when no package is open.
    ''' </summary>
    Private _FormTitle As String

#Region " Constructor "

    Public Sub New()

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        _FormTitle = Me.Text

    End Sub

#End Region

#Region " Private Subs "

    Private Sub AssignFileIcons()

        Me.msi_new.Image = imgRightClick.Images("package_new.ico")
        Me.msi_Open.Image = imgRightClick.Images("package_view.ico")
        Me.msi_Properties.Image = imgRightClick.Images("preferences.ico")

    End Sub

    ''' <summary>
    ''' Each command's enabled state comes from two facts: whether a package is open, and how many
    ''' rows are listed or selected. The context-menu items copy the toolbar buttons so the two
    ''' always agree.
    ''' </summary>
    Private Sub SetToolbarItems()

        Dim PackageLoaded As Boolean = False
        If _PackageFile.IsFileOpen Then
            PackageLoaded = True
        End If

        Me.cmdAddItem.Enabled = PackageLoaded
        ' Extract needs at least one row but no selection, because the options dialog can extract
        ' all rows. Delete needs a selection.
        Me.cmdExtract.Enabled = IIf(PackageLoaded AndAlso Me.lvDetails.Items.Count > 0, True, False)
        Me.cmdDelete.Enabled = IIf(PackageLoaded AndAlso Me.lvDetails.SelectedIndices.Count > 0, True, False)
        Me.cmi_Extract.Enabled = Me.cmdExtract.Enabled
        Me.cmi_Delete.Enabled = Me.cmdDelete.Enabled
        Me.msi_Properties.Enabled = PackageLoaded
        Me.ssTotalFiles.Visible = PackageLoaded
        Me.ssTotalSize.Visible = PackageLoaded
        Me.ssCompressedSize.Visible = PackageLoaded

    End Sub

    ''' <summary>
    ''' Also refreshes the lock icon from HasPassword. If that property throws, the icon is hidden
    ''' and the error does not reach the caller. Hiding the progress bar ends any display started by
    ''' SetLoadProgress.
    ''' </summary>
    Private Sub SetStatusBarText(ByVal StatusMessage As String)

        'Set the status message
        '----------------------
        Me.ssStatus.Text = StatusMessage.Trim

        'Set the encryption option
        '-------------------------
        Try
            If _PackageFile.HasPassword Then
                Me.ssEncryptIcon.ImageKey = "lock.ico"
                Me.ssEncryptIcon.Text = "Password Protected"
            Else
                Me.ssEncryptIcon.ImageKey = "lock_open.ico"
                Me.ssEncryptIcon.Text = "No Encryption"
            End If
            Me.ssEncryptIcon.Visible = True
        Catch ex As Exception
            Me.ssEncryptIcon.Visible = False
        End Try

        'Reset the status bar load progress
        '----------------------------------
        If Me.prgLoad.Visible Then Me.prgLoad.Visible = False

    End Sub

    ''' <summary>
    ''' Switches the status strip to progress mode by hiding the lock icon and showing the bar.
    ''' Maximum is set before Value because a ProgressBar rejects a Value above its Maximum. With 0
    ''' items, both are 0.
    ''' </summary>
    Private Sub SetLoadProgress(ByVal StatusMessage As String, ByVal CurrentItem As Integer, ByVal TotalSize As Integer)

        'Hide encryption details
        If Me.ssEncryptIcon.Visible Then Me.ssEncryptIcon.Visible = False

        'Set the progress bar
        '--------------------
        If Not Me.prgLoad.Visible Then Me.prgLoad.Visible = True
        If Me.ssStatus.Text.CompareTo(StatusMessage) <> 0 Then Me.ssStatus.Text = StatusMessage.Trim
        If Me.prgLoad.Maximum <> TotalSize Then Me.prgLoad.Maximum = TotalSize
        Me.prgLoad.Value = CurrentItem

    End Sub

    Private Sub OpenPackageOptions()

        ' The dialog works on the shared package object itself. On OK the list is reloaded with
        ' auto-invert off, as every reload does.
        Dim frmOptions As New PackageOptions(_PackageFile)
        If frmOptions.ShowDialog() = DialogResult.OK Then
            _ListViewSorter.ListAutoInvertSortOrder = False
            LoadPackageFiles()
            _ListViewSorter.ListAutoInvertSortOrder = True
        End If
        ' Closed and disposed whatever the dialog returned.
        frmOptions.Close()
        frmOptions.Dispose()

    End Sub

    ''' <summary>
    ''' Reuses the open dialog with CheckFileExists off, so a name that does not exist yet can be
    ''' entered. Unlike OpenPackage, it passes True as the third argument to Open. The file exists
    ''' before the options dialog appears, so that dialog has a package to configure.
    ''' </summary>
    Private Sub CreateNewPackage()

        Dim LoadFiles As Boolean = True
        Me.OpenPackageFileDialog.CheckFileExists = False
        Me.OpenPackageFileDialog.Title = "New Package"

        'Verify the file user selected
        '-----------------------------
        If Me.OpenPackageFileDialog.ShowDialog <> DialogResult.OK Then Return

        'Close currently open file
        '-------------------------
        If _PackageFile.IsFileOpen Then _PackageFile.Close()

        'Create the package file
        '-----------------------
        _PackageFile.Open(Me.OpenPackageFileDialog.FileName, False, True)

        'Allow user to enter password and/or pick compression type
        '---------------------------------------------------------
        Dim frmOptions As New PackageOptions(_PackageFile)
        ' A cancel leaves nothing behind: the new file is closed and removed, and LoadFiles =
        ' False turns the rest of this method into a reset of the list and title.
        If frmOptions.ShowDialog <> DialogResult.OK Then
            _PackageFile.Close()
            If File.Exists(Me.OpenPackageFileDialog.FileName.Trim) Then File.Delete(Me.OpenPackageFileDialog.FileName.Trim)
            LoadFiles = False
        End If
        frmOptions.Close()
        frmOptions.Dispose()

        'Disable autoinvert sort order
        _ListViewSorter.ListAutoInvertSortOrder = False

        'Load the package files or clear the details listview
        '----------------------------------------------------
        If LoadFiles Then
            LoadPackageFiles()
        Else
            Me.lvDetails.Items.Clear()
        End If

        'Enable toolbar items
        '--------------------
        Me.SetToolbarItems()

        'Change the title bar
        If LoadFiles Then
            ' The title shows only the file name. For example, a path ending in \data\pack.pkg
            ' gives the caption plus " - pack.pkg".
            Me.Text = _FormTitle & " - " & Path.GetFileName(Me.OpenPackageFileDialog.FileName.Trim)
        Else
            Me.Text = _FormTitle
        End If

        'Set status bar text
        '-------------------
        Me.SetStatusBarText("")

        'Show the invert button image
        _ListViewSorter.ListAutoInvertSortOrder = True

    End Sub

    ''' <summary>
    ''' Opens FileToOpen, or asks for a file when FileToOpen is empty. IsPackageFile is checked
    ''' before the current package is closed, so an invalid choice keeps the current one. A
    ''' password-protected package loads only if PasswordVerification returns something other than
    ''' Cancel. On Cancel, the form returns to its no-package state.
    ''' </summary>
    Private Sub OpenPackage(Optional ByVal FileToOpen As String = "")

        ' Stays True unless password entry is cancelled. Loading continues only while it is True.
        Dim CancelOpen As Boolean = True

        'If no file provided then prompt for it
        '--------------------------------------
        If FileToOpen.Length = 0 Then

            ' The dialog is shared with CreateNewPackage, so both settings are reset on each use.
            Me.OpenPackageFileDialog.CheckFileExists = True
            Me.OpenPackageFileDialog.Title = "Open Package"

            'Verify the file user selected
            '-----------------------------
            If Me.OpenPackageFileDialog.ShowDialog <> DialogResult.OK Then Return
            FileToOpen = Me.OpenPackageFileDialog.FileName

        End If

        'Check to see if valid package file
        '----------------------------------
        If Not _PackageFile.IsPackageFile(FileToOpen) Then
            ' The package open so far stays open and shown.
            MessageForm.ShowMessage("Corrupt Package File", "The specified package file is invalid.  Either the package has been corrupted or is not a actual package file.", "1005", MessageFunction.OKOnly, MessagingIcon.InvalidFile, MessagingSounds.Error_Alert)
            Return
        End If

        'Close currently open file
        '-------------------------
        If _PackageFile.IsFileOpen Then _PackageFile.Close()

        'Open the new file
        '-----------------
        _PackageFile.Open(FileToOpen, False, False)

        'Check password option; prompt for verification
        '----------------------------------------------
        If _PackageFile.HasPassword Then
            ' The verification form receives the package itself. Only a Cancel result counts as
            ' failure here.
            Dim frmVerify As New PasswordVerification(_PackageFile)
            If frmVerify.ShowDialog = DialogResult.Cancel Then
                ' The package is closed and the form reset before the message box appears, so the
                ' window behind it already shows no package.
                _PackageFile.Close()
                Me.lvDetails.Items.Clear()
                Me.Text = _FormTitle
                Me.SetToolbarItems()
                Me.SetStatusBarText("")
                MessageForm.ShowMessage("Invalid Password", "The specified password was invalid.  The package file is encrypted and may not be viewed without proper authorization.", "1000", MessageFunction.OKOnly, MessagingIcon.Key, MessagingSounds.Error_Alert)
                CancelOpen = False
            End If
            frmVerify.Close()
            frmVerify.Dispose()
        End If

        'Stop from loading package details
        If Not CancelOpen Then Return

        'Disable autoinvert sort order
        _ListViewSorter.ListAutoInvertSortOrder = False

        ' LoadPackageFiles already calls SetToolbarItems and SetStatusBarText. The calls below
        ' repeat them after the title is set.
        LoadPackageFiles()

        'Change the title bar
        '--------------------
        Me.Text = _FormTitle & " - " & Path.GetFileName(FileToOpen)

        'Set status bar text
        '-------------------
        Me.SetStatusBarText("")

        'Enable toolbar items
        '--------------------
        Me.SetToolbarItems()

        'Enable invert button image
        _ListViewSorter.ListAutoInvertSortOrder = True

    End Sub

    ''' <summary>
    ''' Rebuilds the list from GetAllFileEntries, one row per entry. The columns are name, type,
    ''' size, ratio, compressed size and relative path, in that order, and the sorter's column
    ''' numbers follow that order. Running totals feed the three status labels.
    ''' </summary>
    Private Sub LoadPackageFiles()

        'Get all the package files
        '-------------------------
        Dim laDetails As List(Of PackageFileHeader) = _PackageFile.GetAllFileEntries()
        ' Totals are Long, so many large entries can be summed without the range limit of an
        ' Integer.
        Dim TotalUncompressedSize As Long = 0
        Dim TotalPackedSize As Long = 0
        Dim ufi As FileTypeInformation

        Dim Ratio As Integer

        'Disable sorting during loading
        '------------------------------
        Me.lvDetails.Items.Clear()
        ' BeginUpdate suspends redraw until EndUpdate below, so the rows are drawn once instead of
        ' after each Add.
        Me.lvDetails.BeginUpdate()

        'Init the progress bar and load the list
        '---------------------------------------
        Me.SetLoadProgress("Loading...", 0, laDetails.Count)

        ' Progress starts at 0 with Maximum equal to the entry count, and each entry adds one, so
        ' the bar ends exactly full. An empty package leaves both at 0.
        For Each pfh As PackageFileHeader In laDetails

            Me.prgLoad.Value += 1
            TotalUncompressedSize += pfh.FileSize
            ' The compressed total sums FileInternalCompressedSize. Each row's compressed column
            ' and ratio use FileCompressedSize instead.
            TotalPackedSize += pfh.FileInternalCompressedSize
            Dim lvi As ListViewItem
            ' The type name and icon key come from the per-extension cache. The first file with a
            ' new extension also adds that icon to imgList, which the row's ImageKey then names.
            ufi = Me.GetDefaultIcon(pfh.FileName)

            lvi = New ListViewItem(Path.GetFileName(pfh.FileName))
            ' The FileIndex in the Tag identifies the entry for extract and delete, whatever
            ' position sorting gives the row.
            lvi.Tag = pfh.FileIndex
            lvi.ImageKey = ufi.FileIconKey
            lvi.SubItems.Add(ufi.FileType)
            lvi.SubItems.Add(pfh.FileSize.ToString("n0"))

            ' An empty file shows 0% rather than dividing by zero.
            If pfh.FileSize = 0 Then
                Ratio = 0
            Else
                ' Gives the percentage saved, relative to the original size and rounded to an
                ' integer. For example, 1,000 bytes stored as 250 gives (1000 - 250) / 1000 * 100
                ' = 75%. A compressed size above the original gives a negative figure: 1,100 for
                ' 1,000 gives -10%.
                Ratio = Convert.ToInt32(Convert.ToDouble(pfh.FileSize - pfh.FileCompressedSize) / Convert.ToDouble(pfh.FileSize) * 100)
            End If

            lvi.SubItems.Add(Ratio.ToString & "%")
            lvi.SubItems.Add(pfh.FileCompressedSize.ToString("n0"))
            Dim RelativePath As String = Path.GetDirectoryName(pfh.FileName)
            ' The path column shows FileRelativePath exactly as the entry stores it.
            lvi.SubItems.Add(pfh.FileRelativePath)
            Me.lvDetails.Items.Add(lvi)
        Next

        'Set default sorting (Files ascending)
        '-------------------------------------
        _ListViewSorter.SetSort(SortOrder.Ascending, 0)
        ' Every reload resets the sort to column 0 ascending, discarding any column the user
        ' picked.
        lvDetails.ListViewItemSorter = _ListViewSorter

        'Sort by default column
        lvDetails.Sort()

        'Bind package totals
        '-------------------
        Me.ssTotalFiles.Text = ChrW(160) & "Files: " & laDetails.Count.ToString("n0")
        Me.ssTotalFiles.Visible = True
        ' The labels start with ChrW(160), a non-breaking space, as padding. Sizes are raw byte
        ' counts with group separators, so 1234567 shows as "1,234,567 bytes" under an English
        ' culture.
        Me.ssTotalSize.Text = ChrW(160) & "Size: " & TotalUncompressedSize.ToString("n0") & " bytes"
        Me.ssTotalSize.Visible = True
        Me.ssCompressedSize.Text = ChrW(160) & "Compressed: " & TotalPackedSize.ToString("n0") & " bytes"
        Me.ssCompressedSize.Visible = True

        'Re-enable the listview redraw
        '-----------------------------
        Me.lvDetails.EndUpdate()

        'Enable toolbar items while loading
        '----------------------------------
        Me.SetToolbarItems()

        'Set status bar text
        '-------------------
        Me.SetStatusBarText("")

    End Sub

    ''' <summary>
    ''' Shows the extraction options, then collects entry indexes from the Tags of either all rows
    ''' or only the selected ones. It runs ExtractFiles on the package and reports the result's
    ''' counters in a message chosen by the overall result.
    ''' </summary>
    Private Sub ExtractFiles()

        ' The constructor argument is True exactly when rows are selected. The dialog's
        ' ExtractAllFiles result then decides between all rows and the selection.
        Dim EOV As New PackageExtractionOptions(IIf(Me.lvDetails.SelectedIndices.Count = 0, False, True))
        Dim FilesToExtract As New List(Of Integer)
        Dim ResultMessage As String
        Dim ExtractInfo As PackageExtractionInfo
        Dim ExtractAllFiles As Boolean = True

        'Get the extraction options
        '--------------------------
        If EOV.ShowDialog() = DialogResult.Cancel Then
            ' Cancel ends here with nothing extracted, and the dialog is still closed and
            ' disposed.
            EOV.Close()
            EOV.Dispose()
            Return
        End If
        ' Both results are copied out before the dialog is disposed.
        ExtractInfo = EOV.ExtractInfo
        ExtractAllFiles = EOV.ExtractAllFiles
        EOV.Close()
        EOV.Dispose()

        'Figure out which files to extract
        '---------------------------------
        Dim intCount As Integer
        If ExtractAllFiles Then
            For intCount = 0 To Me.lvDetails.Items.Count - 1
                ' Rows are read in their current sorted order, so the indexes reach ExtractFiles
                ' in display order.
                FilesToExtract.Add(CInt(Me.lvDetails.Items(intCount).Tag))
            Next
        Else
            For intCount = 0 To Me.lvDetails.SelectedItems.Count - 1
                FilesToExtract.Add(CInt(Me.lvDetails.SelectedItems(intCount).Tag))
            Next
        End If

        'Extract the files
        '-----------------
        Dim erd As PackageExtractionResultDetails
        erd = _PackageFile.ExtractFiles(FilesToExtract.ToArray, ExtractInfo)

        ' Two leading line breaks separate the counters from the sentence each message puts in
        ' front of them.
        ResultMessage = vbCrLf & vbCrLf
        ResultMessage &= "Files Extracted: " & erd.FilesExtracted.ToString("n0") & vbCrLf
        ResultMessage &= "Files Overwritten: " & erd.FilesOverwritten.ToString("n0") & vbCrLf
        ResultMessage &= "Files Skipped: " & erd.FilesSkipped.ToString("n0") & vbCrLf
        ResultMessage &= "Files with CRC Error: " & erd.FilesWithCRCErrors.ToString("n0") & vbCrLf

        'If any errors then show their names
        If erd.FilesSkippedDueToError.Length > 0 Then
            ' The names of skipped files follow the counters, one per line.
            ResultMessage &= vbCrLf & "Files skipped due to error:" & vbCrLf
            For Each str As String In erd.FilesSkippedDueToError
                ResultMessage &= str & vbCrLf
            Next
        End If

        ' Only the four listed results produce a message. Any other value ends the method with no
        ' message.
        Select Case erd.Results

            Case PackageExtractionResult.CompletedSuccessfully
                MessageForm.ShowMessage("Extraction Completed Successfully!", "The extraction was completed successfully." & ResultMessage, "1007", MessageFunction.OKOnly, MessagingIcon.Success, MessagingSounds.Success)

            Case PackageExtractionResult.CompletedWithErrors
                MessageForm.ShowMessage("Successful with Errors", "The extraction process completed successfully; however, there were files that could not be extracted properly.  See below to help determine why files were not extracted." & ResultMessage, "1009", MessageFunction.OKOnly, MessagingIcon.Alert, MessagingSounds.Exclamation)

            Case PackageExtractionResult.Failed
                MessageForm.ShowMessage("Extraction Failed!", "At least one CRC error occurred when extracting from the package.  The package may have become corrupt or there are disk I/O errors occuring on the destination drive." & ResultMessage, "1008", MessageFunction.OKOnly, MessagingIcon.DiskFailure, MessagingSounds.Error_Critical)

            Case PackageExtractionResult.NothingExtracted
                MessageForm.ShowMessage("No Files Extracted", "There were no files extracted from the package file.  However, no errors occurred which may indicate that file overwrite was turned off.  See below for more information." & ResultMessage, "1018", MessageFunction.OKOnly, MessagingIcon.Alert, MessagingSounds.Exclamation)

        End Select

    End Sub

    ''' <summary>
    ''' Deletes each selected entry by its Tag index, then reloads the list. The guard means the
    ''' Delete key and the menu do nothing with an empty selection, and a Yes/No prompt confirms the
    ''' delete.
    ''' </summary>
    Private Sub DeleteSelectedFiles()

        'Make sure something is selected to delete
        If Me.lvDetails.SelectedIndices.Count <= 0 Then Exit Sub

        If MessageForm.ShowMessage("Delete Selected Files?", "This will delete all selected files from the package.  Are you sure you wish to continue?", "1004", MessageFunction.YesNo, MessagingIcon.DocumentDelete, MessagingSounds.Accept) = MessageFunctionType.No Then Exit Sub

        'Init the progress bar
        '---------------------
        Me.SetLoadProgress("Deleting...", 0, Me.lvDetails.SelectedIndices.Count)

        ' SelectedItems stays fixed during the loop because the rows are rebuilt only afterwards,
        ' in LoadPackageFiles. The bar is set to intCount + 1, so it reaches Maximum on the last
        ' item.
        For intCount As Integer = 0 To Me.lvDetails.SelectedItems.Count - 1
            Me.prgLoad.Value = intCount + 1
            _PackageFile.DeleteFile(CInt(Me.lvDetails.SelectedItems(intCount).Tag))
        Next

        'Disable autoinvert sort order
        _ListViewSorter.ListAutoInvertSortOrder = False

        'Reload the files
        Me.LoadPackageFiles()

        'Enable autoinvert sort order
        _ListViewSorter.ListAutoInvertSortOrder = True

        'Set status bar text
        '-------------------
        Me.SetStatusBarText("")

    End Sub

#End Region

#Region " Private Functions "

    ''' <summary>
    ''' Looks up the extension in the cache first. On a miss, ExtractDefaulticon reads the registry
    ''' and stores the result, so each exact extension string reaches the registry at most once.
    ''' </summary>
    Private Function GetDefaultIcon(ByVal PathAndFileName As String) As FileTypeInformation

        Dim ext As String = Path.GetExtension(PathAndFileName).Trim

        If _laExt.ContainsKey(ext) Then
            Return _laExt(ext)
        Else
            Return ExtractDefaulticon(PathAndFileName)
        End If

    End Function

    ''' <summary>
    ''' Reads an extension's type name and icon from HKEY_CLASSES_ROOT. The extension key's default
    ''' value names a class key, whose default value is the type description and whose DefaultIcon
    ''' value locates the icon. Defaults are set first, so ".txt" starts as "TXT File" with key
    ''' "Icon.txt" and the Default_16 resource. A missing key or value caught below still leaves a
    ''' usable entry.
    ''' </summary>
    Private Function ExtractDefaulticon(ByVal PathAndFileName As String) As FileTypeInformation

        Dim strDefaulticon As String
        Dim strRegKey As String
        Dim strIconInfo() As String
        Dim intIconIndex As Integer
        Dim ext As String = Path.GetExtension(PathAndFileName).Trim
        Dim nIconLarge As IntPtr
        Dim nIconSmall As IntPtr
        Dim ufti As New FileTypeInformation
        ufti.FileType = ext.Replace(".", "").ToUpper & " File"
        ufti.FileIcon = My.Resources.Default_16
        ufti.FileIconKey = "Icon" & ext

        Try
            ' OpenSubKey returns Nothing for a missing key and GetValue returns Nothing for a
            ' missing value. An unregistered extension therefore throws here or at Trim, and the
            ' defaults are used.
            strRegKey = Registry.ClassesRoot.OpenSubKey(ext).GetValue("")

            If strRegKey.Trim.Length > 0 Then

                ufti.FileType = Registry.ClassesRoot.OpenSubKey(strRegKey).GetValue("")
                ' A class key with no default value keeps the generated name.
                If ufti.FileType Is Nothing Then ufti.FileType = ext.Replace(".", "").ToUpper & " File"

                'Get the default icon information
                strDefaulticon = Registry.ClassesRoot.OpenSubKey(strRegKey).OpenSubKey("DefaultIcon").GetValue("")

                'Skip if DefaultIcon is empty
                If strDefaulticon.Trim.Length > 0 Then

                    'See if it references the application or an icon
                    strIconInfo = strDefaulticon.Split(",")

                    ' A DefaultIcon of "path,index" splits into two parts. A single part
                    ' containing % is read as an index into the program under shell\open\command:
                    ' quotes and % are removed and the rest parsed, so "%1" gives index 1. Any
                    ' other text that is not a number throws, and the default icon is used.
                    If strIconInfo.Length = 1 AndAlso strIconInfo(0).Trim.Contains("%") Then

                        intIconIndex = Convert.ToInt32(strIconInfo(0).Replace(Chr(34), "").Replace("%", ""))
                        strDefaulticon = Registry.ClassesRoot.OpenSubKey(strRegKey).OpenSubKey("Shell").OpenSubKey("Open").OpenSubKey("Command").GetValue("")

                        'See if the exe path is in quotes
                        If strDefaulticon.StartsWith(Chr(34)) Then
                            ' A quoted command keeps the text between its first two quotes, so
                            ' "C:\Apps\v.exe" "%1" gives C:\Apps\v.exe. An unquoted command keeps
                            ' everything before the first space.
                            strDefaulticon = strDefaulticon.Substring(0, strDefaulticon.IndexOf(Chr(34), 1)).Replace(Chr(34), "")
                        Else
                            strDefaulticon = strDefaulticon.Split(" ")(0)
                        End If

                        ' Rebuilt as a two-part array so the call below takes the path-and-index
                        ' branch.
                        ReDim strIconInfo(1)
                        strIconInfo(0) = strDefaulticon
                        strIconInfo(1) = CType(intIconIndex, String)

                    End If

                    ' A single part is read at icon index 0. In both branches only the small icon
                    ' handle is used afterwards.
                    If strIconInfo.Length > 1 Then
                        ExtractIconEx(strIconInfo(0), CType(strIconInfo(1), Integer), nIconLarge, nIconSmall, 1)
                    Else
                        ExtractIconEx(strIconInfo(0), 0, nIconLarge, nIconSmall, 1)
                    End If

                    ufti.FileIcon = System.Drawing.Icon.FromHandle(nIconSmall)

                End If
            End If

        Catch ex As Exception
            ' A failure resets only the icon. FileType keeps whatever value was set before the
            ' failure.
            ufti.FileIcon = My.Resources.Default_16
        End Try
        ' Cached even after a failure, so a broken registration is not read again for every file
        ' with that extension.
        _laExt.Add(ext, ufti)
        ' The key "Icon" plus the extension ties imgList to the ImageKey set on each row.
        Me.imgList.Images.Add(ufti.FileIconKey, ufti.FileIcon)

        Return ufti

    End Function

#End Region

#Region " Private Structures "

    ''' <summary>
    ''' A value type, so lookups from the cache return copies.
    ''' </summary>
    Private Structure FileTypeInformation

        Public FileIcon As System.Drawing.Icon
        Public FileIconKey As String
        Public FileType As String

    End Structure

#End Region

#Region " Main Form Events "

    Private Sub cmdExtract_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExtract.Click
        Me.ExtractFiles()
    End Sub

    Private Sub cmi_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Delete.Click
        Me.DeleteSelectedFiles()
    End Sub

    Private Sub cmi_Extract_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmi_Extract.Click
        Me.ExtractFiles()
    End Sub

    Private Sub msi_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles msi_Exit.Click
        End
    End Sub

    Private Sub msi_new_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles msi_new.Click
        Me.CreateNewPackage()
    End Sub

    Private Sub msi_Open_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles msi_Open.Click
        Me.OpenPackage()
    End Sub

    Private Sub msi_Properties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles msi_Properties.Click
        Me.OpenPackageOptions()
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Me.DeleteSelectedFiles()
    End Sub

    ''' <summary>
    ''' Each click passes Ascending with the clicked column. Whether a repeated click reverses the
    ''' order is left to the sorter, whose auto-invert flag is on outside reloads.
    ''' </summary>
    Private Sub lvDetails_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvDetails.ColumnClick

        ' Perform the sort with these new sort options.
        _ListViewSorter.SetSort(SortOrder.Ascending, e.Column)
        lvDetails.ListViewItemSorter = _ListViewSorter
        lvDetails.Sort()

    End Sub

    Private Sub cmdNewPackage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewPackage.Click
        Me.CreateNewPackage()
    End Sub

    Private Sub cmdAddItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddItem.Click

        'Verify the file user selected
        '-----------------------------
        If Me.SelectFilesDialog.ShowDialog = DialogResult.OK Then
            ' Adds the selected paths, then rebuilds the list with auto-invert off during the
            ' reload.
            _PackageFile.AddFiles(Me.SelectFilesDialog.FileNames)
            _ListViewSorter.ListAutoInvertSortOrder = False
            Me.LoadPackageFiles()
            _ListViewSorter.ListAutoInvertSortOrder = True
        End If

    End Sub

    Private Sub cmdOpenPackage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpenPackage.Click
        Me.OpenPackage()
    End Sub

    ''' <summary>
    ''' Runs on every selection change so Delete is enabled only while rows are selected. Exceptions
    ''' from the refresh are discarded.
    ''' </summary>
    Private Sub lvDetails_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles lvDetails.ItemSelectionChanged
        Try
            Me.SetToolbarItems()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The lock icon opens the same options dialog as the Properties menu item.
    ''' </summary>
    Private Sub ssEncryptIcon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ssEncryptIcon.Click
        Me.OpenPackageOptions()
    End Sub

#End Region

#Region " Form Events "

    ''' <summary>
    ''' The Delete key goes through the same guarded delete as the toolbar, so nothing happens
    ''' without a selection.
    ''' </summary>
    Private Sub PackageMain_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyCode = Keys.Delete Then
            Me.DeleteSelectedFiles()
        End If
    End Sub

    ''' <summary>
    ''' Sets the menu icons, the first status text and the disabled commands while no package is
    ''' open. It then opens the first command-line argument as a package, if one was passed; later
    ''' arguments are ignored.
    ''' </summary>
    Private Sub PackageMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Assign file icons
        '-----------------
        Me.AssignFileIcons()

        'Set status bar message
        '----------------------
        Me.SetStatusBarText("Create or open a package file")

        'Enable or disable toolbar items
        '-------------------------------
        Me.SetToolbarItems()

        If My.Application.CommandLineArgs.Count > 0 Then
            Me.OpenPackage(My.Application.CommandLineArgs(0))
        End If

    End Sub

    ''' <summary>
    ''' Mono's tool strip panel lays out its rows only once the form is visible and then sizes
    ''' itself for a single row, hiding the toolbar under the menu. Laying it out again here with
    ''' AutoSize off keeps both rows; on .NET this keeps the height it already has.
    ''' </summary>
    Private Sub PackageMain_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Me.tsContainer.TopToolStripPanel.AutoSize = False
        Me.tsContainer.TopToolStripPanel.PerformLayout()
    End Sub

#End Region

#Region " ListView Events "

    ''' <summary>
    ''' GetData("FileDrop") returns the dropped paths as a string array. DragEnter accepts only file
    ''' drops.
    ''' </summary>
    Private Sub lvDetails_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lvDetails.DragDrop

        Dim flsWindows() As String = e.Data.GetData("FileDrop", False)

        'Make sure package file is open
        '------------------------------
        If Not _PackageFile.IsFileOpen Then
            ' DragEnter accepts files whether or not a package is open, so the missing package is
            ' caught and reported here.
            MessageForm.ShowMessage("Package Not Open", "Files could not be added since there is currently no package file open.  Please create a new package or open an existing package before attempting to add new files.", "1002", MessageFunction.OKOnly, MessagingIcon.Key, MessagingSounds.Error_Alert)
            Return
        End If

        'Add the files
        _PackageFile.AddFiles(flsWindows)

        'Disable autoinvert sort order
        '-----------------------------
        _ListViewSorter.ListAutoInvertSortOrder = False

        'Reload the files
        Me.LoadPackageFiles()

        'Set status bar text
        '-------------------
        Me.SetStatusBarText("")

        'Enable autoinvert sort order
        '----------------------------
        _ListViewSorter.ListAutoInvertSortOrder = True

    End Sub

    Private Sub lvDetails_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lvDetails.DragEnter

        'Accept only files to be dropped on the listview
        '-----------------------------------------------
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            'Yes, allow it to be dropped
            e.Effect = DragDropEffects.All
        Else
            'No, disallow it
            e.Effect = DragDropEffects.None
        End If

    End Sub

#End Region

End Class
