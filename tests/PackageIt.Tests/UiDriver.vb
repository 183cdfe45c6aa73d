Imports System.Collections.ObjectModel
Imports System.IO
Imports System.Reflection
Imports VelmeNex.ZennoRia.IO.Compression
Imports VelmeNex.ZennoRia.Messaging

''' <summary>
''' Runs PackageMain as the program does and answers the dialogs it opens, in the order given,
''' from a timer that ticks inside their modal loops. A dialog with no answer left, or that its
''' answer leaves open, is closed and counted, so a test fails rather than hangs on it.
''' </summary>
Friend Class UiDriver
    Implements IDisposable

    Public Main As PackageMain
    ''' <summary>
    ''' The codes of the messages answered, in order.
    ''' </summary>
    Public ReadOnly Messages As New List(Of String)
    Private Unexpected As Integer
    Private ReadOnly _Answers As New List(Of Action(Of Form))
    Private ReadOnly _Handled As New List(Of Form)
    Private ReadOnly _Timer As New Timer()

    ''' <summary>
    ''' Shows PackageMain with this command line, as the program's start does.
    ''' </summary>
    Public Sub Start(ParamArray CommandLine() As String)
        Dim project As Type = GetType(PackageMain).Assembly.GetType("PackageIt.My.MyProject")
        Dim app As Object = project.GetProperty("Application", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        app.GetType().GetProperty("InternalCommandLine", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(app, New ReadOnlyCollection(Of String)(CommandLine))
        _Timer.Interval = 50
        AddHandler _Timer.Tick, AddressOf Me.AnswerDialog
        _Timer.Start()
        Main = New PackageMain()
        Main.Show()
        Application.DoEvents()
    End Sub

    Public Sub Expect(ParamArray Answers() As Action(Of Form))
        For Each answer As Action(Of Form) In Answers
            _Answers.Add(answer)
        Next
    End Sub

    Private Sub AnswerDialog(ByVal sender As Object, ByVal e As EventArgs)
        For Each frm As Form In Application.OpenForms
            If frm Is Main OrElse Not frm.Visible OrElse Not frm.Modal OrElse _Handled.Contains(frm) Then Continue For
            _Handled.Add(frm)
            If _Answers.Count = 0 Then
                Unexpected += 1
                frm.BeginInvoke(New Action(AddressOf frm.Close))
            Else
                ' Run outside the tick, so that a dialog the answer opens gets its own ticks.
                Dim answer As Action(Of Form) = _Answers(0)
                _Answers.RemoveAt(0)
                frm.BeginInvoke(New Action(Sub()
                                               answer(frm)
                                               If frm.Visible AndAlso frm.DialogResult = DialogResult.None Then
                                                   Unexpected += 1
                                                   frm.Close()
                                               End If
                                           End Sub))
            End If
            Return
        Next
    End Sub

#Region " Answers "

    ''' <summary>
    ''' Presses a button of a message and records its code.
    ''' </summary>
    Public Function Press(ByVal ButtonText As String) As Action(Of Form)
        Return Sub(frm)
                   Messages.Add(Find(Of Label)(frm, "lblCode").Text.Replace("Message Code: ", ""))
                   Button(frm, ButtonText).PerformClick()
               End Sub
    End Function

    ''' <summary>
    ''' Types a path into a file dialog (several in quotes) and presses its Open button.
    ''' </summary>
    Public Shared Function ChooseFile(ByVal FileNames As String) As Action(Of Form)
        Return Sub(frm)
                   frm.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = FileNames
                   Button(frm, "Open").PerformClick()
               End Sub
    End Function

    ''' <summary>
    ''' Fills the package options dialog (an empty password unchecks protection) and saves.
    ''' </summary>
    Public Shared Function SetPassword(ByVal Password As String, Optional ByVal Confirm As String = Nothing) As Action(Of Form)
        Return Sub(frm)
                   Find(Of CheckBox)(frm, "chkPassword").Checked = Password.Length > 0
                   Find(Of TextBox)(frm, "txtPassword").Text = Password
                   Find(Of TextBox)(frm, "txtConfirm").Text = If(Confirm, Password)
                   Find(Of Button)(frm, "cmdSave").PerformClick()
               End Sub
    End Function

    Public Shared Function Cancel() As Action(Of Form)
        Return Sub(frm) frm.DialogResult = DialogResult.Cancel
    End Function

    ''' <summary>
    ''' Fills the extraction dialog: the folder through its browse button, the mode, overwrite.
    ''' </summary>
    Public Function Extract(ByVal Folder As String, ByVal Mode As String, ByVal Overwrite As Boolean) As Action(Of Form)
        Return Sub(frm)
                   Dim browser As FolderBrowserDialog = CType(frm.GetType().GetField("_fldExport", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm), FolderBrowserDialog)
                   browser.SelectedPath = Folder
                   _Answers.Insert(0, Sub(dlg) Button(dlg, "OK").PerformClick())
                   Find(Of Button)(frm, "cmdExtractTo").PerformClick()
                   Find(Of RadioButton)(frm, Mode).Checked = True
                   Find(Of CheckBox)(frm, "chkOverwrite").Checked = Overwrite
                   Find(Of Button)(frm, "cmdExtract").PerformClick()
               End Sub
    End Function

#End Region

#Region " Controls "

    Public Shared Function Find(Of T As Control)(ByVal Parent As Control, ByVal Name As String) As T
        Return CType(Parent.Controls.Find(Name, True)(0), T)
    End Function

    Public Shared Function Button(ByVal Parent As Control, ByVal Text As String) As Button
        For Each ctl As Control In Parent.Controls
            If TypeOf ctl Is Button AndAlso ctl.Text.Replace("&", "") = Text Then Return CType(ctl, Button)
            Dim inner As Button = Button(ctl, Text)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Clicks a toolbar button or a File menu item of PackageMain by name.
    ''' </summary>
    Public Sub Click(ByVal ItemName As String)
        Dim toolbar As ToolStrip = Find(Of ToolStrip)(Main, "tsMain")
        Dim menu As ToolStripMenuItem = CType(Find(Of MenuStrip)(Main, "mnuMain").Items("mhFile"), ToolStripMenuItem)
        Dim item As ToolStripItem = If(toolbar.Items(ItemName), menu.DropDownItems(ItemName))
        item.PerformClick()
        Application.DoEvents()
    End Sub

    Public ReadOnly Property List As ListView
        Get
            Return Find(Of ListView)(Main, "lvDetails")
        End Get
    End Property

    ''' <summary>
    ''' The text of one column for every row, in the order shown.
    ''' </summary>
    Public Function Column(ByVal Index As Integer) As String()
        Return List.Items.Cast(Of ListViewItem)().Select(Function(lvi) lvi.SubItems(Index).Text).ToArray()
    End Function

    Public Sub SelectRows(ParamArray Names() As String)
        For Each lvi As ListViewItem In List.Items
            lvi.Selected = Names.Contains(lvi.Text)
        Next
        Application.DoEvents()
    End Sub

#End Region

    Public Sub Dispose() Implements IDisposable.Dispose
        _Timer.Stop()
        If Main IsNot Nothing Then Main.Dispose()
        InfoBox.CloseAllAlerts()
        If Unexpected > 0 Then Throw New InvalidOperationException(Unexpected & " dialog(s) left without an answer.")
    End Sub

End Class
