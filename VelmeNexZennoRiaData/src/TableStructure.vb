Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.DBEngine.SQL
Imports VelmeNex.ZennoRia.Messaging
Imports VelmeNex.ZennoRia.UI.Windows.Forms

''' <summary>
''' The structure of one table: its fields, added, edited, deleted and ordered. Each field has a
''' name, a type with its size, precision and scale, an identity with its seed and increment,
''' whether it is part of the primary key and allows nulls, a default value and a description.
''' Save writes every change at once; a renamed or deleted field gets an object name history
''' entry, the table version goes up, and when the table asks for it its primary key index is
''' built again from the key fields.
''' </summary>
Public Class TableStructure

#Region " Fields "

    Private _ProfilePK As Integer
    Private _TablePK As Integer
    ''' <summary>
    ''' The names the saved fields had when the dialog opened, by key, for the history.
    ''' </summary>
    Private _OrgFieldNames As New Dictionary(Of Integer, String)
    Private _DeletedFieldPKs As New List(Of Integer)
    ''' <summary>
    ''' The key of the field shown in the editor; 0 for none.
    ''' </summary>
    Private _EditFieldPK As Integer = 0
    Private _IsLoadingField As Boolean = False

#End Region

#Region " Class Initialization "

    ''' <summary>
    ''' Opens the structure of a table with the field FieldPK selected (the first field for -1).
    ''' </summary>
    Public Sub New(ByVal ProfilePK As Integer, ByVal TablePK As Integer, Optional ByVal FieldPK As Integer = -1)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        _ProfilePK = ProfilePK
        _TablePK = TablePK

        For Each DataType As String In [Enum].GetNames(GetType(SqlDbType))
            cboType.Items.Add(DataType)
        Next

        DBETables.FillByPrimaryKey(TablePK)
        Me.Text = "Table Structure - " & DBETables.tbl_schema & "." & DBETables.tbl_name
        GradientFormHeader1.Title = Me.Text

        DBEFields.GetAll(TablePK)
        DBEFields.Sort = "fld_rank"
        For Each Field As DataRow In DBEFields.CurrentDataTable.Select("", "fld_rank")
            _OrgFieldNames.Add(CInt(Field("fld_pk")), CStr(Field("fld_name")))
        Next
        LoadFieldList(FieldPK)
    End Sub

#End Region

#Region " Field List "

    ''' <summary>
    ''' Fills the list in field order and selects a field (the first one when the key is not
    ''' in the list).
    ''' </summary>
    Private Sub LoadFieldList(ByVal SelectFieldPK As Integer)
        lstFields.BeginUpdate()
        lstFields.Items.Clear()
        If DBEFields.MoveFirst() Then
            Do
                Dim Item As New ListViewItem(New String() {DBEFields.fld_name, "", "", ""})
                Item.Tag = DBEFields.fld_pk
                SetListItemText(Item)
                lstFields.Items.Add(Item)
            Loop While DBEFields.MoveNext()
        End If
        lstFields.EndUpdate()

        For Each Item As ListViewItem In lstFields.Items
            If CInt(Item.Tag) = SelectFieldPK Then
                Item.Selected = True
            End If
        Next
        If lstFields.SelectedItems.Count = 0 AndAlso lstFields.Items.Count > 0 Then
            lstFields.Items(0).Selected = True
        End If
        If lstFields.Items.Count = 0 Then
            ShowField(0)
        End If
    End Sub

    ''' <summary>
    ''' The list columns of the field the business object is on.
    ''' </summary>
    Private Sub SetListItemText(ByVal Item As ListViewItem)
        Item.Text = DBEFields.fld_name
        Item.SubItems(1).Text = CType(DBEFields.fld_type, SqlDbType).ToString
        If DBEFields.fld_size = -1 Then
            Item.SubItems(2).Text = "MAX"
        Else
            Item.SubItems(2).Text = DBEFields.fld_size.ToString
        End If
        Item.SubItems(3).Text = IIf(DBEFields.fld_primarykey, "Yes", "")
    End Sub

    Private Sub lstFields_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstFields.SelectedIndexChanged
        If lstFields.SelectedItems.Count > 0 Then
            ShowField(CInt(lstFields.SelectedItems(0).Tag))
        End If
    End Sub

    Private Sub cmdNewField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewField.Click
        Dim Rank As Integer = lstFields.Items.Count + 1
        Dim Info As SQLDefaultFieldInfo = GetDefaultSQLFieldInformation(SqlDbType.NVarChar)

        StoreField()
        DBEFields.NewRow()
        With DBEFields
            .fld_tbl_pk = _TablePK
            .fld_name = "Field" & Rank.ToString
            .fld_desc = ""
            .fld_type = SqlDbType.NVarChar
            .fld_size = Info.DefaultSize
            .fld_precision = Info.DefaultPrecision
            .fld_scale = Info.DefaultScale
            .fld_primarykey = False
            .fld_identity = False
            .fld_identityseed = 0
            .fld_identityincrement = 0
            .fld_allownull = True
            .fld_defaultvalue = ""
            .fld_rank = Rank
        End With

        Dim Item As New ListViewItem(New String() {DBEFields.fld_name, "", "", ""})
        Item.Tag = DBEFields.fld_pk
        SetListItemText(Item)
        lstFields.Items.Add(Item)
        _EditFieldPK = 0
        Item.Selected = True
        txtName.Focus()
        txtName.SelectAll()
    End Sub

    Private Sub cmdDeleteField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteField.Click
        If lstFields.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        ' The form asks before the row goes (AutoDeleteMessage).
        Dim Item As ListViewItem = lstFields.SelectedItems(0)
        If Not DBEFields.SeekToPrimaryKey(Item.Tag) OrElse DBEFields.DeleteCurrentRow() = 0 Then
            Exit Sub
        End If
        If _OrgFieldNames.ContainsKey(CInt(Item.Tag)) Then
            _DeletedFieldPKs.Add(CInt(Item.Tag))
        End If
        _EditFieldPK = 0
        lstFields.Items.Remove(Item)
        ResetRanks()
        If lstFields.Items.Count > 0 Then
            lstFields.Items(0).Selected = True
        Else
            ShowField(0)
        End If
    End Sub

    Private Sub cmdMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMoveUp.Click
        MoveSelectedField(-1)
    End Sub

    Private Sub cmdMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMoveDown.Click
        MoveSelectedField(1)
    End Sub

    ''' <summary>
    ''' Moves the selected field one place up (-1) or down (1); the field order is saved as
    ''' fld_rank.
    ''' </summary>
    Private Sub MoveSelectedField(ByVal Offset As Integer)
        If lstFields.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        Dim Item As ListViewItem = lstFields.SelectedItems(0)
        Dim NewIndex As Integer = Item.Index + Offset
        If NewIndex < 0 OrElse NewIndex >= lstFields.Items.Count Then
            Exit Sub
        End If

        StoreField()
        _EditFieldPK = 0
        lstFields.Items.Remove(Item)
        lstFields.Items.Insert(NewIndex, Item)
        ResetRanks()
        Item.Selected = True
        Item.EnsureVisible()
    End Sub

    ''' <summary>
    ''' Ranks are 1-based and follow the list order.
    ''' </summary>
    Private Sub ResetRanks()
        For Each Item As ListViewItem In lstFields.Items
            If DBEFields.SeekToPrimaryKey(Item.Tag) AndAlso DBEFields.fld_rank <> Item.Index + 1 Then
                DBEFields.fld_rank = Item.Index + 1
            End If
        Next
    End Sub

#End Region

#Region " Field Editor "

    ''' <summary>
    ''' Shows a field in the editor after keeping what the editor held for the previous one.
    ''' </summary>
    Private Sub ShowField(ByVal FieldPK As Integer)
        StoreField()

        _IsLoadingField = True
        grpField.Enabled = FieldPK <> 0 AndAlso DBEFields.SeekToPrimaryKey(FieldPK)
        If grpField.Enabled Then
            _EditFieldPK = FieldPK
            With DBEFields
                txtName.Text = .fld_name
                cboType.SelectedItem = CType(.fld_type, SqlDbType).ToString
                nudSize.Value = Math.Max(nudSize.Minimum, Math.Min(nudSize.Maximum, CDec(.fld_size)))
                nudPrecision.Value = Math.Min(nudPrecision.Maximum, CDec(.fld_precision))
                nudScale.Value = Math.Min(nudScale.Maximum, CDec(.fld_scale))
                chkPrimaryKey.Checked = .fld_primarykey
                chkAllowNull.Checked = .fld_allownull
                chkIdentity.Checked = .fld_identity
                nudSeed.Value = CDec(.fld_identityseed)
                nudIncrement.Value = CDec(.fld_identityincrement)
                txtDefault.Text = NzString(.Item("fld_defaultvalue"))
                txtDescription.Text = NzString(.Item("fld_desc"))
            End With
        Else
            _EditFieldPK = 0
            txtName.Text = ""
            txtDefault.Text = ""
            txtDescription.Text = ""
        End If
        _IsLoadingField = False
        SetAvailableEditors()
    End Sub

    ''' <summary>
    ''' Writes the editor into the field it shows and updates its list row.
    ''' </summary>
    Private Sub StoreField()
        If _EditFieldPK = 0 OrElse Not DBEFields.SeekToPrimaryKey(_EditFieldPK) Then
            Exit Sub
        End If

        With DBEFields
            If .fld_name <> txtName.Text.Trim Then .fld_name = txtName.Text.Trim
            If .fld_type <> CInt(SelectedType()) Then .fld_type = SelectedType()
            If .fld_size <> CInt(nudSize.Value) Then .fld_size = CInt(nudSize.Value)
            If .fld_precision <> CInt(nudPrecision.Value) Then .fld_precision = CInt(nudPrecision.Value)
            If .fld_scale <> CInt(nudScale.Value) Then .fld_scale = CInt(nudScale.Value)
            If .fld_primarykey <> chkPrimaryKey.Checked Then .fld_primarykey = chkPrimaryKey.Checked
            If .fld_allownull <> chkAllowNull.Checked Then .fld_allownull = chkAllowNull.Checked
            If .fld_identity <> chkIdentity.Checked Then .fld_identity = chkIdentity.Checked
            If .fld_identityseed <> CInt(nudSeed.Value) Then .fld_identityseed = CInt(nudSeed.Value)
            If .fld_identityincrement <> CInt(nudIncrement.Value) Then .fld_identityincrement = CInt(nudIncrement.Value)
            If NzString(.Item("fld_defaultvalue")) <> txtDefault.Text Then .fld_defaultvalue = txtDefault.Text
            If NzString(.Item("fld_desc")) <> txtDescription.Text Then .fld_desc = txtDescription.Text
        End With

        For Each Item As ListViewItem In lstFields.Items
            If CInt(Item.Tag) = _EditFieldPK Then
                SetListItemText(Item)
            End If
        Next
    End Sub

    Private Function SelectedType() As SqlDbType
        If cboType.SelectedItem Is Nothing Then
            Return SqlDbType.NVarChar
        End If
        Return CType([Enum].Parse(GetType(SqlDbType), CStr(cboType.SelectedItem)), SqlDbType)
    End Function

    ''' <summary>
    ''' Size, precision, scale and identity are offered as the type allows them; a primary key
    ''' takes no nulls.
    ''' </summary>
    Private Sub SetAvailableEditors()
        Dim Info As SQLDefaultFieldInfo = GetDefaultSQLFieldInformation(SelectedType())

        nudSize.Enabled = Info.HasVariableSize
        nudPrecision.Enabled = Info.HasPrecision
        nudScale.Enabled = Info.HasPrecision
        chkPrimaryKey.Enabled = Info.IsPrimaryKeyCandidate
        If Not Info.IsPrimaryKeyCandidate Then chkPrimaryKey.Checked = False
        chkIdentity.Enabled = Info.IsAutoIncrementingCandidate
        If Not Info.IsAutoIncrementingCandidate Then chkIdentity.Checked = False
        nudSeed.Enabled = chkIdentity.Checked
        nudIncrement.Enabled = chkIdentity.Checked
        chkAllowNull.Enabled = Not chkPrimaryKey.Checked
        If chkPrimaryKey.Checked Then chkAllowNull.Checked = False
    End Sub

    ''' <summary>
    ''' A new type brings its default size, precision and scale.
    ''' </summary>
    Private Sub cboType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboType.SelectedIndexChanged
        If Not _IsLoadingField Then
            Dim Info As SQLDefaultFieldInfo = GetDefaultSQLFieldInformation(SelectedType())
            nudSize.Value = Info.DefaultSize
            nudPrecision.Value = Info.DefaultPrecision
            nudScale.Value = Info.DefaultScale
            SetAvailableEditors()
        End If
    End Sub

    Private Sub chkIdentity_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIdentity.CheckedChanged, chkPrimaryKey.CheckedChanged
        If Not _IsLoadingField Then
            If chkIdentity.Checked AndAlso nudIncrement.Value = 0 Then
                nudSeed.Value = 1
                nudIncrement.Value = 1
            End If
            SetAvailableEditors()
        End If
    End Sub

    Private Sub cmdDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDefault.Click
        Using Browse As New DefaultValueBrowse(SelectedType())
            If Browse.ShowDialog() = Windows.Forms.DialogResult.OK Then
                txtDefault.Text = Browse.SelectedValue
            End If
        End Using
    End Sub

#End Region

#Region " Save and Cancel "

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Dim Names As New List(Of String)

        StoreField()

        ' Every field needs a name of its own.
        For Each Item As ListViewItem In lstFields.Items
            If Item.Text.Trim.Length = 0 OrElse Names.Contains(Item.Text.Trim.ToUpperInvariant) Then
                InfoBox.ErrorBox("Invalid Field Name", "Each field needs a name, and no two fields of a table may have the same name.")
                Item.Selected = True
                Exit Sub
            End If
            Names.Add(Item.Text.Trim.ToUpperInvariant)
        Next

        If Not DBEFields.IsDirty Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Exit Sub
        End If

        If DBEFields.Save() <> SaveUndoResult.Success Then
            Exit Sub
        End If

        ' Renamed and deleted fields keep their old names in the object name history.
        If DBEFields.MoveFirst() Then
            Do
                If _OrgFieldNames.ContainsKey(DBEFields.fld_pk) AndAlso Not _OrgFieldNames(DBEFields.fld_pk).Equals(DBEFields.fld_name, StringComparison.OrdinalIgnoreCase) Then
                    DBEHistory.CreateHistoryEntry(_OrgFieldNames(DBEFields.fld_pk), DBEObjectType.Field, _ProfilePK, DBEFields.fld_pk, _TablePK, DBEHistoryType.ModifyObject, True)
                End If
            Loop While DBEFields.MoveNext()
        End If
        For Each FieldPK As Integer In _DeletedFieldPKs
            DBEHistory.CreateHistoryEntry(_OrgFieldNames(FieldPK), DBEObjectType.Field, _ProfilePK, FieldPK, _TablePK, DBEHistoryType.Delete, True)
        Next

        ' The primary key index follows the key fields when the table asks for it.
        If DBETables.tbl_AutoPkIndexGeneration Then
            DDTBasics.RecreatePrimaryKeyIndex(_TablePK)
        End If

        DBEIncrementVersion(_ProfilePK, DBEObjectType.Table)
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

#End Region

End Class
