' Provides a window for translating the entries of a translation package: a package file is loaded
' into the MessageItemsForTranslations business object, its keys are listed in lstKeys grouped by
' item type, and the selected key is edited in either the message panel or the text value panel.
' Selecting a row moves the business object to that key, refreshes the translated, remaining and
' total counters, and repaints the row just left with its save state and completion color. The
' PackageOpened and PackageClosed events decide which buttons are enabled. While the window is
' open, the global localization settings are replaced with the translation client's own and are
' written back on close. A finished package can be saved or mailed back over SMTP with the package
' file attached.
Imports System.ComponentModel
Imports VelmeNex.ZennoRia
Imports VelmeNex.ZennoRia.Messaging

Public Class ClientTranslationEditor

    ''' <summary>
    ''' Index of the row selected before the current selection change, or -1 when there is none.
    ''' lstKeys_SelectedIndexChanged uses it to repaint the row being left, and closing the package
    ''' resets it.
    ''' </summary>
    Private _LastIndex As Integer = -1
    ''' <summary>
    ''' Set when the form starts closing, so a PackageSaved alert raised from then on is shown
    ''' without the form as its owner.
    ''' </summary>
    Private _FormClosing As Boolean = False
    ''' <summary>
    ''' Together with the next two fields, holds the global localization settings captured in the
    ''' constructor so that FormClosing can write them back; the initial values stay in place if the
    ''' capture throws.
    ''' </summary>
    Private _MessageKeyType As VelmeNex.ZennoRia.Messaging.MessageKeyDataType = VelmeNex.ZennoRia.Messaging.MessageKeyDataType.None
    Private _MessageXMLPath As String = ""
    Private _MessageLocaleID As Integer = 1033
    ''' <summary>
    ''' Records that saving or replacing the localization settings threw; the form still opens in
    ''' that case.
    ''' </summary>
    Private _LocalizationFailed As Boolean = False

    ''' <summary>
    ''' Shared, so it is set before the form is created and applies to each new instance. Load opens
    ''' it only when it is non-empty and the file exists.
    ''' </summary>
    Public Shared Property OpenFileOnLoad() As String = ""

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Try
            ' The current values are saved before being overridden. The override clears the key
            ' type, points the message XML at the application folder and uses the active language
            ' found for "TranslationClient".
            _MessageKeyType = UI.Localization.MessageKeyType
            _MessageXMLPath = UI.Localization.MessageXmlPath
            _MessageLocaleID = UI.Localization.MessageLocaleID
            UI.Localization.MessageKeyType = VelmeNex.ZennoRia.Messaging.MessageKeyDataType.None
            UI.Localization.MessageXmlPath = Tools.Common.AppPath
            UI.Localization.MessageLocaleID = UI.Localization.GetActiveLanguage("TranslationClient")
        Catch ex As Exception
            ' Any failure in the swap is swallowed, so the editor opens even when localization
            ' cannot be set up.
            _LocalizationFailed = True
        End Try
    End Sub

    Private Sub ClientTranslationEditor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' The length check runs first, so File.Exists is never called with an empty path. Sort is
        ' set before PackageFile, in the same order as cmdOpen_Click, so rows come ordered by type
        ' and then by key.
        If OpenFileOnLoad.Length > 0 AndAlso System.IO.File.Exists(OpenFileOnLoad) Then
            MessageItemsForTranslations.Sort = "msg_type, msg_pk"
            Me.MessageItemsForTranslations.PackageFile = OpenFileOnLoad
        End If

    End Sub

    Private Sub cmdEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEmail.Click
        Me.ReturnPackageToSender()
    End Sub

    Private Sub tmFocusMessage_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmFocusMessage.Tick
        ' One-shot timer: disabling it first stops a repeat, and the delay moves focus only after
        ' SetActiveKeyItem has switched panels. An empty title gets focus first; otherwise the
        ' message body does.
        tmFocusMessage.Enabled = False
        If txtTranslatedTitle.Text.Length = 0 Then
            txtTranslatedTitle.Focus()
        Else
            rtfTranslatedMessage.Focus()
        End If
    End Sub

    Private Sub rtfTranslatedMessage_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rtfTranslatedMessage.TextChanged
        ' The completion checkbox can be ticked only once some translated text exists.
        Me.chkMessageComplete.Enabled = Me.rtfTranslatedMessage.Text.Length > 0
    End Sub

    Private Sub ClientTranslationEditor_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The flag is set before ClosePackage so that handlers raised during closing see the form
        ' as closing. The localization settings are restored only after the package is closed.
        _FormClosing = True
        If Me.MessageItemsForTranslations.IsPackageOpen Then Me.MessageItemsForTranslations.ClosePackage()
        UI.Localization.MessageKeyType = _MessageKeyType
        UI.Localization.MessageXmlPath = _MessageXMLPath
        UI.Localization.MessageLocaleID = _MessageLocaleID
    End Sub

    Private Sub txtTranslatedTextValue_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTranslatedTextValue.TextChanged
        ' Same rule as the message panel: the text value can be marked complete only when its
        ' translation is non-empty.
        Me.chkCompleteTextvalue.Enabled = (Me.txtTranslatedTextValue.Text.Length <> 0)
    End Sub

    Private Sub tmFocusTextValue_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmFocusTextValue.Tick
        ' One-shot, like tmFocusMessage, so focus is set once after the text value panel is shown.
        Me.tmFocusTextValue.Enabled = False
        Me.txtTranslatedTextValue.Focus()
    End Sub

    Private Sub cmdNavDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNavDown.Click
        Me.MoveDown()
    End Sub

    Private Sub cmdNavUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNavUp.Click
        Me.MoveUp()
    End Sub

    Private Sub cmdOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpen.Click
        If Me.OpenPackage.ShowDialog = Windows.Forms.DialogResult.OK Then
            MessageItemsForTranslations.Sort = "msg_type, msg_pk"
            Me.MessageItemsForTranslations.PackageFile = Me.OpenPackage.FileName
        End If
    End Sub

    ''' <summary>
    ''' Navigation is started from SetActiveKeyItem, so this marks the newly selected row with image
    ''' 3; the image is replaced by the save state once the row is left.
    ''' </summary>
    Private Sub MessageItemsForTranslations_Navigated(ByVal e As VelmeNex.ZennoRia.Business.NavigatedEventArgs) Handles MessageItemsForTranslations.Navigated
        If Me.lstKeys.SelectedItems.Count > 0 Then
            Me.lstKeys.SelectedItems(0).ImageIndex = 3
        End If
    End Sub

    Private Sub MessageItemsForTranslations_PackageClosed(ByVal sender As Object) Handles MessageItemsForTranslations.PackageClosed
        SetFormByPackageState(False)
    End Sub

    Private Sub MessageItemsForTranslations_PackageOpened(ByVal sender As Object) Handles MessageItemsForTranslations.PackageOpened
        SetFormByPackageState(True)
    End Sub

    Private Sub MessageItemsForTranslations_PackageSaved(ByVal sender As Object) Handles MessageItemsForTranslations.PackageSaved
        ' When the form is closing, Nothing is passed as the owner, so the alert does not attach
        ' to the closing form.
        Dim ct As Control = Nothing
        If Not _FormClosing Then ct = Me
        InfoBox.AlertBox("Save Successful", "The package file was successfully saved.", ct, Nothing, InfoBox.AlertBoxSettings.CardinalPosition, MessagingIcon.Save)
    End Sub

    Private Sub lstKeys_ListPopulating(ByVal e As VelmeNex.ZennoRia.UI.ListPopulatingEventArgs) Handles lstKeys.ListPopulating
        ' Supplies the business object and the clone type as the list's two query parameters, so
        ' Requery fills lstKeys from all rows of the package.
        e.Parameters(0).Value = Me.MessageItemsForTranslations
        e.Parameters(1).Value = VelmeNex.ZennoRia.Business.BusinessCloneDataType.All
    End Sub

    Private Sub lstKeys_RowPopulating(ByVal e As VelmeNex.ZennoRia.UI.Windows.Forms.RowPopulatingEventArgs) Handles lstKeys.RowPopulating
        ' The image should be set to our save state
        Dim boKey As MessageItemsForTranslationsBO = CType(e.BusinessObject, MessageItemsForTranslationsBO)
        ' msg_new_savestate is used directly as the image index, so its values must match images
        ' in the list's image list. The group header is the item type split at capitals with "s"
        ' appended, so rows group per type.
        e.ImageIndex = boKey.msg_new_savestate
        e.UseGroup = True
        e.GroupHeaderText = Tools.Common.SplitAtCaps(boKey.msg_type.ToString) & "s"
        If boKey.msg_new_complete Then
            e.RowBackColor = Drawing.Color.PaleGreen
        End If

        boKey = Nothing
    End Sub

    Private Sub cmdClosePackage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClosePackage.Click
        Me.MessageItemsForTranslations.ClosePackage()
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Me.MessageItemsForTranslations.Save()
    End Sub

    Private Sub lstKeys_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstKeys.SelectedIndexChanged

        ' This runs before SetActiveKeyItem navigates, so the business object still holds the
        ' previous row. Its save state and completion flag repaint that row with the same colors
        ' that RowPopulating uses.
        If _LastIndex >= 0 Then
            lstKeys.Items(_LastIndex).ImageIndex = Me.MessageItemsForTranslations.msg_new_savestate
            If MessageItemsForTranslations.msg_new_complete Then
                lstKeys.Items(_LastIndex).BackColor = Color.PaleGreen
            Else
                lstKeys.Items(_LastIndex).BackColor = Color.White
            End If
        End If

        Me.SetStatusBar()

        Me.SetActiveKeyItem()

        If lstKeys.SelectedItems.Count > 0 Then
            ' The new selection is remembered for the next change, and -1 is stored when nothing
            ' is selected.
            _LastIndex = lstKeys.SelectedIndices(0)
        Else
            _LastIndex = -1
        End If
    End Sub

    Private Sub SetFormByPackageState(ByVal PackageOpened As Boolean)

        ' An open package fills the headers with its title and languages and enables editing and
        ' navigation; email is enabled only when the package reports SMTP as available. Selecting
        ' row 0 after Requery raises SelectedIndexChanged, which shows the first item.
        If PackageOpened Then
            ghTitle.Title = Me.MessageItemsForTranslations.ProjectTitle
            tgOrgTextValue.Title = "Original Text [" & Me.MessageItemsForTranslations.LanguageFrom & "]"
            tgTranslatedTextValue.Title = "Translated Text [" & Me.MessageItemsForTranslations.LanguageTo & "]"
            Me.cmdSave.Enabled = True
            cmdOpen.Enabled = False
            Me.cmdClosePackage.Enabled = True
            Me.cmdNavDown.Enabled = True
            Me.cmdNavUp.Enabled = True
            If Me.MessageItemsForTranslations.SMTPAvailable Then Me.cmdEmail.Enabled = True
            Me.lstKeys.Requery()
            If lstKeys.Items.Count > 0 Then
                Me.lstKeys.Items(0).Selected = True
            End If
        Else
            ' Closing hides both panels and resets _LastIndex before the list is cleared, so no
            ' later selection change repaints a row that no longer exists.
            ghTitle.Title = "No package open..."
            Me.cmdSave.Enabled = False
            cmdOpen.Enabled = True
            Me.cmdClosePackage.Enabled = False
            Me.cmdNavDown.Enabled = False
            Me.cmdNavUp.Enabled = False
            Me.cmdEmail.Enabled = False
            pnlTextValue.Visible = False
            Me.pnlMessage.Visible = False
            _LastIndex = -1
            lstKeys.Items.Clear()
        End If
    End Sub

    Private Sub SetActiveKeyItem()

        If Me.MessageItemsForTranslations.IsPackageOpen _
            AndAlso lstKeys.SelectedItems.Count > 0 Then
            ' The row's Tag holds the key as an integer. Navigating must come before msg_type is
            ' read, because msg_type comes from the current row. Only the Message and TextValue
            ' types switch panels.
            MessageItemsForTranslations.NavigateToPrimaryKey(CInt(lstKeys.SelectedItems(0).Tag))

            ' Set the form for the active item
            Select Case MessageItemsForTranslations.msg_type
                Case VelmeNex.ZennoRia.Messaging.MessageItemType.Message
                    Me.txtOrgTitle.BackColor = Drawing.Color.White
                    Me.pnlTextValue.Visible = False
                    Me.pnlMessage.Dock = DockStyle.Fill
                    Me.pnlMessage.Visible = True
                    Me.tmFocusMessage.Enabled = True
                Case VelmeNex.ZennoRia.Messaging.MessageItemType.TextValue
                    Me.txtOrgTextValue.BackColor = Drawing.Color.White
                    Me.pnlMessage.Visible = False
                    Me.pnlTextValue.Dock = DockStyle.Fill
                    Me.pnlTextValue.Visible = True
                    Me.tmFocusTextValue.Enabled = True
            End Select
        End If
    End Sub

    Private Sub MoveDown()
        ' Acts only while navigation is enabled (a package is open), a row is selected and it is
        ' not the last one. Selecting the next row raises SelectedIndexChanged, which does the
        ' repaint and navigation.
        If cmdNavDown.Enabled AndAlso lstKeys.SelectedItems.Count > 0 AndAlso lstKeys.SelectedIndices(0) < (lstKeys.Items.Count - 1) Then
            lstKeys.Items(lstKeys.SelectedIndices(0) + 1).Selected = True
            lstKeys.EnsureVisible(lstKeys.SelectedIndices(0))
        End If
    End Sub

    Private Sub MoveUp()
        ' Mirror of MoveDown: it stops at the first row instead of the last.
        If cmdNavUp.Enabled AndAlso lstKeys.SelectedItems.Count > 0 AndAlso lstKeys.SelectedIndices(0) > 0 Then
            lstKeys.Items(lstKeys.SelectedIndices(0) - 1).Selected = True
            lstKeys.EnsureVisible(lstKeys.SelectedIndices(0))
        End If
    End Sub

    Private Sub SetStatusBar()
        ' Show the status
        Dim cnt As Integer = Me.MessageItemsForTranslations.Count
        Me.MessageItemsForTranslations.SaveCurrentRowIndex()
        Me.MessageItemsForTranslations.Filter = "msg_new_complete = 1"
        Me.lblTranslated.Text = Me.MessageItemsForTranslations.Count.ToString("n0")
        Me.lblRemaining.Text = (cnt - Me.MessageItemsForTranslations.Count).ToString("n0")
        Me.MessageItemsForTranslations.Filter = ""
        Me.lblTotal.Text = cnt.ToString("n0")
        Me.MessageItemsForTranslations.RestoreCurrentRowIndex(True)
    End Sub

    Private Function FormatEmailBody() As String
        ' Builds the HTML body with the target language and project title embedded; the rest is
        ' fixed text.
        Dim strBody As New System.Text.StringBuilder(2048)
        strBody.AppendLine("<html><body bgcolor='#ffffff' style=""font-family: Arial, 'Microsoft Sans Serif'; font-size: 9pt;"">")
        strBody.Append("The translation has been completed for the <span style='color: #0000ff;'> ")
        strBody.Append(Me.MessageItemsForTranslations.LanguageTo)
        strBody.Append("</span> version of the <span style='color:#0000ff;'> ")
        strBody.Append(Me.MessageItemsForTranslations.ProjectTitle)
        strBody.Append("</span> translation package.  ")
        strBody.Append("To review all of the translated information, this package can be opened with the client translation tools for further review.  ")
        strBody.Append("<br><br>It is recommended to review the changes through the client tools before importing the translations into the localization project.")
        strBody.Append("<br><br><hr /><span style=""font-family: Arial, Verdana; font-size: 8pt; color: #808080"">This email was generated through ZennoRia's Translation Client (<a href='http://www.framework-vendor.example'>www.framework-vendor.example</a>).</span>")
        strBody.AppendLine("</body></html>")
        Return strBody.ToString
    End Function

    Private Sub ReturnPackageToSender()
        ' Confirm the email function
        Try
            ' Cancel on the confirmation stops the send. An exception while showing the
            ' confirmation is ignored and sending continues.
            If Me.ShowMessageByKey("Client_ReturnResults", New Object() {Me.MessageItemsForTranslations.ProjectTitle}) = VelmeNex.ZennoRia.Messaging.MessageFunctionType.Cancel Then Exit Sub
        Catch ex As Exception

        End Try

        ' Send the email
        Me.MyWaitWindow.Title = "Sending..."
        Me.MyWaitWindow.Message = "Sending package back to sender, please wait..."
        Me.MyWaitWindow.ShowWaitWindow()

        ' first close the package
        Dim strFile As String = Me.MessageItemsForTranslations.PackageFile
        Me.MessageItemsForTranslations.ClosePackage()

        ' Use to template settings to create the message
        Dim client As New System.Net.Mail.SmtpClient(Me.MessageItemsForTranslations.SMTPServer, Me.MessageItemsForTranslations.SMTPPort)
        ' Credentials are set only when a user name is given; otherwise the client sends without
        ' credentials.
        If Me.MessageItemsForTranslations.SMTPUser.Length > 0 Then
            client.Credentials = New System.Net.NetworkCredential(Me.MessageItemsForTranslations.SMTPUser, Me.MessageItemsForTranslations.SMTPPassword)
        End If
        client.EnableSsl = Me.MessageItemsForTranslations.SMTPSSL
        Dim msg As New System.Net.Mail.MailMessage
        ' Any failure while building or sending the message is shown in an error box. Finally
        ' disposes the message, which also disposes its attachment, and the client on both success
        ' and failure.
        Try
            msg.From = New System.Net.Mail.MailAddress(Me.MessageItemsForTranslations.SMTPFromAddress, "Translation Client")
            msg.To.Add(Me.MessageItemsForTranslations.SMTPToAddress)
            msg.Attachments.Add(New System.Net.Mail.Attachment(strFile))
            msg.Subject = Me.MessageItemsForTranslations.ProjectTitle & " - " & Me.MessageItemsForTranslations.LanguageTo
            msg.Body = FormatEmailBody()
            msg.IsBodyHtml = True
            client.Send(msg)
            InfoBox.AlertBox("Send Successful", "The package file was successfully sent back to the originator of the package.", Me, Nothing, InfoBox.AlertBoxSettings.CardinalPosition, MessagingIcon.Mail)
        Catch ex As Exception
            InfoBox.ErrorBox("Send Failed", ex.Message, Me, Nothing, InfoBox.AlertBoxSettings.CardinalPosition, MessagingIcon.Recycle)
        Finally
            msg.Dispose()
            client.Dispose()
        End Try

        Me.MyWaitWindow.HideWaitWindow()

    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' Ctrl+Up and Ctrl+Down navigate. Ctrl+T toggles completion for the visible panel and
        ' refreshes the counters. Ctrl+Insert copies the original text into the focused translated
        ' field. The base result is always returned, so these keys are never reported as handled.
        Select Case keyData
            Case Keys.Control + Keys.Up
                Me.MoveUp()

            Case Keys.Control + Keys.Down
                Me.MoveDown()

            Case Keys.Control + Keys.T
                If pnlTextValue.Visible AndAlso chkCompleteTextvalue.Enabled Then
                    chkCompleteTextvalue.Checked = Not chkCompleteTextvalue.Checked
                ElseIf pnlMessage.Visible AndAlso chkMessageComplete.Enabled Then
                    chkMessageComplete.Checked = Not chkMessageComplete.Checked
                End If
                Me.SetStatusBar()

            Case Keys.Control + Keys.Insert
                If txtTranslatedTextValue.Focused Then
                    ' The text box receives msg_text as plain text, while the rich text box
                    ' assigns it to Rtf, which expects RTF markup.
                    txtTranslatedTextValue.Text = MessageItemsForTranslations.msg_text
                ElseIf rtfTranslatedMessage.Focused Then
                    rtfTranslatedMessage.Rtf = MessageItemsForTranslations.msg_text
                ElseIf txtTranslatedTitle.Focused Then
                    txtTranslatedTitle.Text = MessageItemsForTranslations.msg_title
                End If
        End Select

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function


End Class
