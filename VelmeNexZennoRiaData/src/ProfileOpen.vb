' Shows stored profiles as a two-level tree of category nodes holding profile nodes, lets the user
' pick one to open, and offers new, edit and delete actions. Each profile node's Tag holds its
' primary key and each category node's Tag holds 0, and the handlers and SetButtons use that 0 to
' tell a category from a profile. Selecting a node updates the description box and ReturnValue,
' which the caller reads after the form closes with OK. After the properties dialog saves, the
' data is refilled, the tree rebuilt and SyncTreeView reselects the profile the dialog reports.
Imports VelmeNex.ZennoRia.Business
Public Class ProfileOpen

  Public Sub New()
    MyBase.New()

    'This call is required by the Windows Form Designer.
    InitializeComponent()

    'Add any initialization after the InitializeComponent() call.
    DbeProfile.FillAllByCategory()
    LoadTreeView()
    txtDesc.BackColor = Color.White
    SetButtons()
  End Sub
  ''' <summary>
  ''' Starts at 0, is reset to 0 after a delete, is -1 when a category or nothing is selected, and
  ''' otherwise holds the selected profile's key.
  ''' </summary>
  Private _ReturnValue As Integer = 0
  ''' <summary>
  ''' Unlike _ReturnValue, this is never set to -1 when a category is selected, so it keeps the last
  ''' real profile key for SyncTreeView to search for.
  ''' </summary>
  Private _LastSelectedValue As Integer = 0
  Public ReadOnly Property ReturnValue() As Integer
    Get
      Return _ReturnValue
    End Get
  End Property
  Private Sub tvProfiles_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvProfiles.DoubleClick
    If tvProfiles.SelectedNode IsNot Nothing Then
      ' Category nodes carry Tag 0, so a double-click on a category does not close the form.
      If CInt(tvProfiles.SelectedNode.Tag) <> 0 Then
        DialogResult = Windows.Forms.DialogResult.OK
      End If
    End If
  End Sub

  Private Sub tvProfiles_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvProfiles.AfterSelect
    If tvProfiles.SelectedNode IsNot Nothing AndAlso CInt(tvProfiles.SelectedNode.Tag) <> 0 Then
      txtDesc.Text = tvProfiles.SelectedNode.ToolTipText
      _ReturnValue = CInt(tvProfiles.SelectedNode.Tag)
      _LastSelectedValue = _ReturnValue
    Else
      txtDesc.Text = ""
      _ReturnValue = -1
    End If
    SetButtons()
  End Sub

  Private Sub cmdOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpen.Click
    DialogResult = Windows.Forms.DialogResult.OK
  End Sub

  Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
    ' The buttons are enabled only when a profile node is selected, so SelectedNode is set and its
    ' Tag is a real key here.
    If DbeProfile.SeekToPrimaryKey(CInt(tvProfiles.SelectedNode.Tag)) Then
      If DbeProfile.DeleteCurrentRow(False) > 0 Then
        LoadTreeView()
        ' The rebuilt tree has no selection, so the return value and buttons are reset to match.
        _ReturnValue = 0
        SetButtons()
      End If
    End If
  End Sub

  Private Sub cmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEdit.Click
    ShowProfilePropertiesDialog(CInt(tvProfiles.SelectedNode.Tag))
  End Sub

  Private Sub cmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNew.Click
    ' With no key given, the dialog receives the default -1.
    ShowProfilePropertiesDialog()
  End Sub
  ''' <summary>
  ''' This routine looks for the _LastSelectedValue in the tree view and sets
  ''' the tvProfile.SeletectedNode to that value.
  ''' This value would have been determined by the properties dialog.
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub SyncTreeView()
    Dim Node As TreeNode
    Dim Node2 As TreeNode
    Dim Found As Boolean = False
    ' Only second-level nodes are searched, and the loops stop at the first match; if nothing
    ' matches, the tree stays unselected as LoadTreeView left it.
    For Each Node In tvProfiles.Nodes
      For Each Node2 In Node.Nodes
        If CInt(Node2.Tag) = _LastSelectedValue Then
          Node.Expand()
          tvProfiles.SelectedNode = Node2
          Found = True
          Exit For
        End If
      Next
      If Found Then
        Exit For
      End If
    Next
  End Sub
  Private Sub LoadTreeView()
    Dim CurrentCategoryNode As TreeNode = Nothing
    Dim ProfileNode As TreeNode
    Dim CurrentCategory As String = ""
    tvProfiles.BeginUpdate()
    tvProfiles.SuspendLayout()
    ' Clearing the nodes drops the current selection (Mono's tree view keeps it unless told), so
    ' callers that need it restored must reselect afterwards.
    tvProfiles.Nodes.Clear()
    tvProfiles.SelectedNode = Nothing

    ' Rows with categories A, A, blank, B give nodes A with 2 profiles, Uncategorized Profiles
    ' with 1 and B with 1. A category node is added only when the category changes or the loop
    ' ends, so one category spread over non-adjacent rows appears twice.
    If DbeProfile.MoveFirst() Then
      Do
        CurrentCategory = DbeProfile.dbe_Category
        If CurrentCategory.Trim.Length = 0 Then
          CurrentCategory = "Uncategorized Profiles"
        End If
        If CurrentCategoryNode Is Nothing OrElse Not CurrentCategoryNode.Text.Equals(CurrentCategory) Then
          If CurrentCategoryNode IsNot Nothing Then
            tvProfiles.Nodes.Add(CurrentCategoryNode)
          End If
          ' Category nodes use image 2 when unselected and 1 when selected, while profile nodes
          ' use image 0 for both.
          CurrentCategoryNode = New TreeNode(CurrentCategory, 2, 1)
          CurrentCategoryNode.Tag = 0
        End If
        ProfileNode = New TreeNode(DbeProfile.dbe_title, 0, 0)
        ProfileNode.Tag = DbeProfile.dbe_pk
        ProfileNode.ToolTipText = DbeProfile.dbe_desc
        CurrentCategoryNode.Nodes.Add(ProfileNode)
      Loop While DbeProfile.MoveNext()

      If CurrentCategoryNode IsNot Nothing Then
        tvProfiles.Nodes.Add(CurrentCategoryNode)
      End If
    End If
    tvProfiles.ResumeLayout()
    tvProfiles.EndUpdate()
  End Sub
  Private Sub SetButtons()
    Dim SelectedNodeEnabled As Boolean = tvProfiles.SelectedNode IsNot Nothing AndAlso CInt(tvProfiles.SelectedNode.Tag) <> 0
    cmdOpen.Enabled = SelectedNodeEnabled
    cmdDelete.Enabled = SelectedNodeEnabled
    cmdEdit.Enabled = SelectedNodeEnabled
  End Sub
  Private Sub ShowProfilePropertiesDialog(Optional ByVal PrimaryKey As Integer = -1)
    Dim Properties As ProfileProperties = New ProfileProperties(PrimaryKey)
    If Properties.ShowDialog() = Windows.Forms.DialogResult.OK Then
      ' The data is refilled before the rebuild so the tree shows the saved changes, and only then
      ' can the reported key be found and reselected.
      DbeProfile.FillAllByCategory()
      LoadTreeView()
      _LastSelectedValue = Properties.ProfilePK
      SyncTreeView()
    End If
    ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
    ' explicitly.
    Properties.Close()
    Properties.Dispose()
  End Sub
End Class
