''' <summary>
''' Dialog that offers SQL Server default-value expressions suited to one column type and returns
''' the one the user picks. The constructor stores the type, the Load handler fills the list from
''' it, and selection changes toggle the OK button, while a double-click on a selected row closes
''' the dialog with OK. The caller then reads SelectedValue, which returns the chosen row's Tag,
''' holding the same expression text shown in the first column.
''' </summary>
Public Class DefaultValueBrowse

    Public Sub New(ByVal DataType As SqlDbType)

        ' The Me.InitializeComponent call is required for Windows Forms designer support.
        InitializeComponent()
        ' The type must be stored before the form loads, because PopulateList reads it from the
        ' Load handler.
        _DataType = DataType
        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Public ReadOnly Property SelectedValue() As String
        Get
            ' Only the first selected row is read, and with no selection the index fails, so read
            ' this only after the dialog has returned OK.
            Return CType(Me.lvValues.SelectedItems(0).Tag, String)
        End Get
    End Property

    Private _DataType As SqlDbType

    Private Sub AddListViewItem(ByVal Value As String, ByVal Description As String)
        Dim Item As New ListViewItem
        Item.Text = Value
        Item.SubItems.Add(Description)
        ' The Tag keeps the expression apart from the display text, and SelectedValue reads the
        ' Tag.
        Item.Tag = Value
        Me.lvValues.Items.Add(Item)
    End Sub

    Private Sub PopulateList()
        ' A type with no matching Case leaves the list empty, so no row can be selected and a
        ' double-click never returns OK.
        Select Case _DataType
            Case SqlDbType.BigInt, SqlDbType.Int, SqlDbType.SmallInt
                AddListViewItem("(-1)", "Integer")
                AddListViewItem("(0)", "Integer")
                AddListViewItem("(1)", "Integer")
            Case SqlDbType.Bit
                AddListViewItem("(0)", "False")
                AddListViewItem("(1)", "True")
            Case SqlDbType.Binary, SqlDbType.Image, SqlDbType.VarBinary
                AddListViewItem("(0x)", "Empty binary string")
            Case SqlDbType.Char, SqlDbType.NChar, SqlDbType.NText, SqlDbType.NVarChar, SqlDbType.Text, SqlDbType.VarChar
                AddListViewItem("('')", "Empty string")
                AddListViewItem("(N'')", "Empty unicode string")
            Case SqlDbType.DateTime
                AddListViewItem("('1800-01-01 00:00:00.000')", "January 1, 1800")
                AddListViewItem("(GETDATE())", "GETDATE() function (gets current date and time)")
            Case SqlDbType.Decimal, SqlDbType.Float, SqlDbType.Real
                AddListViewItem("(0.0)", "Decimal")
            Case SqlDbType.Money, SqlDbType.SmallMoney
                AddListViewItem("($0)", "Zero")
            Case SqlDbType.SmallDateTime
                AddListViewItem("('1900-01-01 00:00:00.000')", "January 1, 1900")
                AddListViewItem("(GETDATE())", "GETDATE() function (gets current date and time)")
            ' TinyInt is unsigned (0 to 255), so the (-1) offered for the other integer types is
            ' left out here.
            Case SqlDbType.TinyInt
                AddListViewItem("(0)", "Integer")
                AddListViewItem("(1)", "Integer")
            Case SqlDbType.UniqueIdentifier
                AddListViewItem("0x00000000000000000000000000000000", "Empty unique identifier")
                AddListViewItem("(NEWID())", "NEWID() function (gets new unique identifier")
        End Select
    End Sub

    Private Sub DefaultValueBrowse_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PopulateList()
    End Sub

    Private Sub lvValues_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvValues.DoubleClick
        If Me.lvValues.SelectedItems.Count > 0 Then
            ' Setting DialogResult on a modal form closes it with that result.
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub lvValues_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvValues.SelectedIndexChanged
        ' OK is enabled only while a row is selected, which keeps SelectedValue from being read
        ' with nothing chosen.
        Me.cmdOK.Enabled = Me.lvValues.SelectedItems.Count > 0
    End Sub
End Class
