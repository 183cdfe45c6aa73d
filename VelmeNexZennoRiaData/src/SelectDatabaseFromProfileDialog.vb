Imports VelmeNex.ZennoRia.UI.Windows.Forms
Imports VelmeNex.ZennoRia.UI

Public Class SelectDatabaseFromProfileDialog

#Region " Local Variables "

    ''' <summary>
    ''' Stays -1 unless OK succeeds, as after Cancel.
    ''' </summary>
    Private _DatabasePK As Integer = -1
    Private _ProfilePK As Integer = 0
    Private _DatabaseName As String = ""
    Private _AllowProfileSelection As Boolean = True

#End Region

#Region " Constructors "

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal ProfilePK As Integer, _
                   Optional ByVal AllowProfileSelection As Boolean = False)

        MyBase.New()

        'Store the profile we want
        _ProfilePK = ProfilePK

        _AllowProfileSelection = AllowProfileSelection

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Must follow InitializeComponent because it moves and hides designer-created controls.
        SetProfileDisplay(AllowProfileSelection)
    End Sub

#End Region

#Region " Public Properties "
    Public ReadOnly Property DatabasePK() As Integer
        Get
            Return _DatabasePK
        End Get
    End Property

    Public ReadOnly Property DatabaseName() As String
        Get
            Return _DatabaseName
        End Get
    End Property

    Public ReadOnly Property ProfilePK() As Integer
        Get
            Return _ProfilePK
        End Get
    End Property
#End Region

#Region " Event Handling "

    ''' <summary>
    ''' Saves the database system primary key and the database name.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>Since we are only displaying databases that are from the 
    ''' DW database we can simply select the drop down text and know it is a valid database even though
    ''' it may not be in the system databases table yet. Don't want to stop the user from allowing to
    ''' connect to a database which is not in the system table directly even though there is a database
    ''' with the same name in the system table but the database is for a different profile.</remarks>
    Private Sub cmdOK_Click(ByVal sender As System.Object, _
                            ByVal e As System.EventArgs) Handles cmdOK.Click
        ' When the profile has no databases, DialogResult stays unset and the dialog remains open.
        If cboDatabase.Items.Count > 0 Then
            ' SelectedValue holds db_pk and Text shows db_name, per the list population settings.
            _DatabasePK = cboDatabase.SelectedValue
            _DatabaseName = cboDatabase.Text
            Me.DialogResult = DialogResult.OK
        Else
            Messaging.InfoBox.ErrorBox("Invalid Database", "A database must be selected before continuing.")
        End If
    End Sub

    ''' <summary>
    ''' Fills the single Int32 parameter of GetAllByProfilePK, so the database list always follows
    ''' _ProfilePK.
    ''' </summary>
    Private Sub cboDatabase_ListPopulating(ByVal e As VelmeNex.ZennoRia.UI.ListPopulatingEventArgs) Handles cboDatabase.ListPopulating
        'Set the profile settigs
        e.Parameters(0).Value = _ProfilePK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub SetProfileDisplay(ByVal ShowProfile As Boolean)
        If ShowProfile = False Then
            grpProfile.Visible = False
            ' The database group takes the hidden profile group's place and the form shrinks by
            ' its height, e.g. 58 px.
            grpDatabase.Top = grpProfile.Top
            Me.Height = Me.Height - grpProfile.Height
            Me.CenterToScreen()
        End If
    End Sub

    Private Sub cboProfile_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboProfile.SelectedIndexChanged
        'Save the selected profile
        If _AllowProfileSelection Then
            ' With profile selection off, _ProfilePK keeps the constructor value, but the database
            ' list still requeries.
            _ProfilePK = cboProfile.SelectedValue
        End If

        'Repopulate/Requery list control
        cboDatabase.Requery()
    End Sub

#End Region

End Class
