' Runs the main MDI window, which hosts one profile editor per profile key and keeps a link menu
' of open profiles in step with those editors. OpenDialog either brings forward the editor already
' showing a key or creates one, hooks its closing event and adds a link item whose key is the
' profile key as text. Closing an editor removes that item again. The import menu commands act on
' _ActiveDialog, which only UpdateForProfileWindow sets. Changing the database connection closes
' every child editor before the connections are rebuilt.
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports System.Data.SqlClient
Imports VelmeNex.ZennoRia.Business

Public Class DatabaseMain

    ''' <summary>
    ''' Holds the child form last passed to UpdateForProfileWindow; the import handlers cast it to
    ''' ProfileEditorDialog, so they depend on that call having supplied one.
    ''' </summary>
    Private _ActiveDialog As Form = Nothing
    ''' <summary>
    ''' Because the field is WithEvents, assigning the form's own client in SetupMDICLient moves the
    ''' Resize handler onto that client.
    ''' </summary>
    Private WithEvents _MDIClient As New MdiClient

    Public Sub New()
        InitializeComponent()
        SetupMDICLient()
        SetFormDimensions()
    End Sub

    Private Sub mi_Profile_ImportDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mi_Profile_ImportDatabase.Click
        ' Runs the import on whichever editor was last reported active, not on a chosen profile.
        CType(_ActiveDialog, ProfileEditorDialog).ImportDatabase()
    End Sub

    Private Sub mi_Profile_ImportSecurityTables_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mi_Profile_ImportSecurityTables.Click
        CType(_ActiveDialog, ProfileEditorDialog).ImportSecurity()
    End Sub

    Private Sub mi_Profile_ImportMessaging_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mi_Profile_ImportMessaging.Click
        CType(_ActiveDialog, ProfileEditorDialog).ImportMessaging()
    End Sub

    Private Sub mi_Setup_DatabaseConnection_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mi_Setup_DatabaseConnection.Click
        ShowDatabaseConnection()
    End Sub

    Private Sub mi_Setup_About_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mi_Setup_About.Click
        ShowAbout()
    End Sub


    Private Sub tlmActions_ItemClicked(ByVal sender As Object, ByVal e As VelmeNex.ZennoRia.UI.Windows.Forms.ThemedLinkMenuClickEventArgs) Handles tlmActions.ItemClicked

        If e.Item.Key.Equals("NewProfile", StringComparison.OrdinalIgnoreCase) Then
            AddProfile()
        ElseIf e.Item.Key.Equals("OpenProfile", StringComparison.OrdinalIgnoreCase) Then
            ShowProfileOpenDialog()
        ElseIf e.Item.Key.Equals("ProfileOptions", StringComparison.OrdinalIgnoreCase) Then
            ' The context menu opens two pixels right of the clicked item's top-right corner,
            ' converted from the item's parent coordinates to screen coordinates.
            cmsProfileOptions.Show(e.Item.Parent.PointToScreen(New Point(e.Item.Bounds.Right + 2, e.Item.Bounds.Top)))
        ElseIf e.Item.Key.Equals("Setup", StringComparison.OrdinalIgnoreCase) Then
            cmsSetup.Show(e.Item.Parent.PointToScreen(New Point(e.Item.Bounds.Right + 2, e.Item.Bounds.Top)))
        End If

    End Sub

    Private Sub tlmOpenProfiles_ItemClicked(ByVal sender As Object, ByVal e As UI.Windows.Forms.ThemedLinkMenuClickEventArgs) Handles tlmOpenProfiles.ItemClicked

        ' Open-profile items are keyed by the profile key as text (see AddFormToLinkMenu), so
        ' parsing the key gives back the profile to activate.
        OpenDialog(Int32.Parse(e.Item.Key))

    End Sub

    Private Sub _MDIClient_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles _MDIClient.Resize

        ' Repaints the whole client area after a resize.
        _MDIClient.Invalidate()

    End Sub

    ''' <summary>
    ''' Returns the key confirmed in the properties dialog, or -1 if it was not closed with OK;
    ''' AddProfile treats -1 as no profile.
    ''' </summary>
    Public Shared Function ShowProfilePropertiesDialog(Optional ByVal ProfilePK As Integer = -1) As Integer

        Dim p As New ProfileProperties(ProfilePK)

        ShowProfilePropertiesDialog = -1

        If p.ShowDialog() = Windows.Forms.DialogResult.OK Then

            ShowProfilePropertiesDialog = p.ProfilePK

        End If

        p.Close()
        p.Dispose()
        p = Nothing

    End Function

    Private Sub ShowProfileOpenDialog()

        Dim sd As New ProfileOpen

        If sd.ShowDialog() = Windows.Forms.DialogResult.OK Then

            OpenDialog(sd.ReturnValue)

        End If

        sd.Close()
        sd.Dispose()
        sd = Nothing

    End Sub

    Private Sub OpenDialog(ByVal ProfilePK As Integer)

        For Each Form As Form In Me.MdiChildren

            ' Matches the exact type, so forms derived from ProfileEditorDialog are skipped.
            If Form.GetType() Is GetType(ProfileEditorDialog) Then

                With CType(Form, ProfileEditorDialog)

                    If .ProfilePrimaryKey = ProfilePK Then

                        If Form.WindowState = FormWindowState.Minimized Then

                            Form.WindowState = FormWindowState.Normal

                        End If

                        Form.Activate()

                        ' Leaving here prevents a second editor and a duplicate link item for the
                        ' same key.
                        Exit Sub

                    End If
                End With

            End If

        Next

        Dim sd As ProfileEditorDialog = New ProfileEditorDialog(ProfilePK)
        sd.MdiParent = Me

        ' The closing handler is attached before the form is shown, so every editor opened here
        ' removes its link item when it closes.
        AddFormHandlers(sd)
        AddFormToLinkMenu(ProfilePK)

        sd.Show()

        ' Runs only after the form has its MDI parent and is shown.
        sd.UpdateSizeAndPosition()

    End Sub

    Private Sub AddFormToLinkMenu(ByVal ProfilePK As Integer)

        Dim prof As New DBEProfileBO
        Dim p As New UI.Windows.Forms.ThemedLinkMenuItem

        ' The menu title comes from the profile record loaded by this key.
        prof.FillByPrimaryKey(ProfilePK)

        p.Title = prof.dbe_title
        p.Key = ProfilePK.ToString
        p.ItemImage = My.Resources.component_blue_16
        tlmOpenProfiles.ItemCollection.Add(p)
        tlmOpenProfiles.Invalidate()


    End Sub

    Private Sub RemoveOpenProfileLinkItem(ByVal ProfilePK As Integer)

        ' Looks the item up by the same text key AddFormToLinkMenu gave it.
        tlmOpenProfiles.ItemCollection.Remove(tlmOpenProfiles.ItemCollection.Item(ProfilePK.ToString))
        tlmOpenProfiles.Invalidate()

    End Sub


    Private Sub HandleFormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs)

        RemoveOpenProfileLinkItem(CType(sender, ProfileEditorDialog).ProfilePrimaryKey)


    End Sub

    Private Sub AddFormHandlers(ByVal NewForm As ProfileEditorDialog)

        AddHandler NewForm.FormClosing, AddressOf HandleFormClosing

    End Sub

    Private Sub DatabaseMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' The open dialog is not shown during Load itself; it waits for the first timer tick.
        tmShowOpenDialog.Enabled = True

    End Sub

    Private Sub mi_File_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        End

    End Sub

    Private Sub tmShowOpenDialog_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmShowOpenDialog.Tick

        ' The timer is disabled before the dialog is shown, so the dialog appears once, not on
        ' every tick.
        tmShowOpenDialog.Enabled = False
        ShowProfileOpenDialog()

    End Sub

    Private Sub AddProfile()

        Dim NewProfilePK As Integer

        NewProfilePK = ShowProfilePropertiesDialog()

        If Not NewProfilePK = -1 Then

            OpenDialog(NewProfilePK)

        End If

    End Sub

    ''' <summary>
    ''' Returns Nothing when no open editor has this key.
    ''' </summary>
    Private Function GetProfileDialog(ByVal profilePk As Integer) As ProfileEditorDialog
        Dim ProfileDlg As ProfileEditorDialog = Nothing

        For Each Form As Form In Me.MdiChildren

            If Form.GetType() Is GetType(ProfileEditorDialog) Then

                If CType(Form, ProfileEditorDialog).ProfilePrimaryKey = profilePk Then

                    ProfileDlg = CType(Form, ProfileEditorDialog)

                    Exit For

                End If
            End If

        Next

        Return ProfileDlg
    End Function

    ''' <summary>
    ''' Maximizes the window unless the MetaData registry key has a value named SF_FormState,
    ''' compared without case; a missing key also means defaults.
    ''' </summary>
    Private Sub SetFormDimensions()

        Dim bUseDefaults As Boolean = True

        Using metaDataKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.LocalMachine.OpenSubKey("SOFTWARE\VelmeNex\MetaData", False)
        If Not metaDataKey Is Nothing Then

            For Each S As String In metaDataKey.GetValueNames

                If S.Equals("SF_FormState", StringComparison.OrdinalIgnoreCase) Then

                    bUseDefaults = False

                End If

            Next

        End If
        End Using

        If bUseDefaults Then

            Me.WindowState = FormWindowState.Maximized

        End If

    End Sub


    Private Sub SetupMDICLient()

        ' The window is made an MDI container first and its own client area is the one kept,
        ' since not every runtime makes a form an MDI container when a client is added to it.
        Me.IsMdiContainer = True
        ' Setting IsMdiContainer adds an MdiClient to Controls, so First finds the form's own
        ' client.
        _MDIClient = Me.Controls.OfType(Of MdiClient)().First()
        _MDIClient.BackColor = Color.White

    End Sub


    Private Sub ShowAbout()

        Dim about As New AboutDatabaseToolkit

        about.ShowDialog()
        about.Close()
        about.Dispose()
        about = Nothing

    End Sub

    Private Sub ShowDatabaseConnection()
        ' The editors and connections are reset only when this returns True.
        If ConnectionManager.ShowAvailableConnectionStrings() Then
            'NOTE - Do not reload the default connection manually - the connection manager handles this.
            For Each frm As Form In Me.MdiChildren
                ' Each closed editor raises FormClosing, so HandleFormClosing also clears its link
                ' item.
                frm.Close()
                frm.Dispose()
            Next

            ConnectionManager.SetConnections()

            ' ZennoriaInternal connection has to match the default so connection has to be reset for it.

            Dim ssb As New SqlConnectionStringBuilder(DataBasics.DataSources(0).ConnectionString)
            ' Reuses the first data source's connection settings with only the catalog changed.
            ' For example, a default on one server with catalog Sales gives an entry on that same
            ' server with catalog ZennoRiaInternal.
            ssb.InitialCatalog = "ZennoRiaInternal"
            DataBasics.DataSources.Add(New SqlDataSourceItem("ZennoRiaInternal", ssb.ToString()))
        End If
    End Sub

    ''' <summary>
    ''' active shows or hides the Profile_Sep and ProfileOptions items; childForm becomes the target
    ''' of the import commands.
    ''' </summary>
    Public Sub UpdateForProfileWindow(ByVal active As Boolean, ByVal childForm As Form)
        Me.tlmActions.ItemCollection.Item("Profile_Sep").Visible = active
        Me.tlmActions.ItemCollection.Item("ProfileOptions").Visible = active
        _ActiveDialog = childForm
    End Sub
End Class
