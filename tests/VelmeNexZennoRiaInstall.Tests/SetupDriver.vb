Imports System.Data
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports InstallerHost.InstallerHost
Imports Microsoft.Win32

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs a step of setup as the host example raises it, on this machine as setup finds it: Mono's
''' registry in a folder of the test's own (MONO_REGISTRY_PATH), the user's application data in
''' another (XDG_CONFIG_HOME), and the setup folder %CommonProgramFiles%\VelmeNex\ZennoRia where
''' the code looks for it. Windows Installer's dialogs open on the step's threads; a thread of the
''' driver answers them, in the order given, each on the thread of its form.
''' </summary>
Friend NotInheritable Class SetupDriver
    Implements IDisposable

    Public Shared ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "ZennoRiaSetupTests")
    Public Shared ReadOnly AppData As String = Path.Combine(Root, "AppData")
    ''' <summary>
    ''' Where the step looks for its packages, readme and logs.
    ''' </summary>
    Public Shared ReadOnly SetupFolder As String = Path.GetDirectoryName(Environment.GetFolderPath(Environment.SpecialFolder.CommonProgramFiles) & "\VelmeNex\ZennoRia\ZennoRia.pkg")

    ''' <summary>
    ''' Setup's files as the build lays them out below the output folder.
    ''' </summary>
    Public Shared ReadOnly Shipped As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "VelmeNex", "ZennoRia")

    ''' <summary>
    ''' The titles (or type names) of the forms answered, in order.
    ''' </summary>
    Public ReadOnly Seen As New List(Of String)
    ''' <summary>
    ''' The progress window's rows (text and icon key) as last seen.
    ''' </summary>
    Public Rows As String() = {}
    Private ReadOnly _Answers As New List(Of KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form)))
    Private ReadOnly _Thread As Thread
    Private _Stop As Boolean

    Shared Sub New()
        Directory.CreateDirectory(AppData)
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(Root, "Registry"))
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", AppData)
    End Sub

    Public Sub New()
        _Thread = New Thread(AddressOf Me.Answer)
        _Thread.IsBackground = True
        _Thread.Start()
    End Sub

    ''' <summary>
    ''' Answers the next visible form that Match takes with Answer.
    ''' </summary>
    Public Sub Expect(ByVal Match As Func(Of Form, Boolean), ByVal Answer As Action(Of Form))
        SyncLock _Answers
            _Answers.Add(New KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form))(Match, Answer))
        End SyncLock
    End Sub

    Public Function Pending() As Integer
        SyncLock _Answers
            Return _Answers.Count
        End SyncLock
    End Function

    ''' <summary>
    ''' Runs the step with the parameters given ("name=value"); returns what it threw, or Nothing.
    ''' </summary>
    Public Shared Function RunStep(ByVal StepName As String, ParamArray Parameters() As String) As Exception
        Using installer As New HostedInstaller()
            SetParameters(installer, {StepName}.Concat(Parameters).ToArray())
            Try
                installer.RunStep(StepName, New Hashtable())
            Catch ex As Exception
                Return ex
            End Try
        End Using
        Return Nothing
    End Function

    Private Sub Answer()
        While Not _Stop
            Thread.Sleep(150)
            Try
                For Each frm As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                    If Not frm.IsHandleCreated OrElse frm.IsDisposed Then Continue For
                    If frm.GetType().Name = "ProgressDetailDialog" Then
                        Dim list As ListView = CType(frm.Controls.Find("lstProgress", True)(0), ListView)
                        frm.Invoke(New Action(Sub() Rows = list.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(1).Text & "=" & i.ImageKey).ToArray()))
                    End If
                    Dim found As KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form)) = Nothing
                    SyncLock _Answers
                        If _Answers.Count > 0 AndAlso frm.Visible AndAlso _Answers(0).Key(frm) Then
                            found = _Answers(0)
                            _Answers.RemoveAt(0)
                        End If
                    End SyncLock
                    If found.Value IsNot Nothing Then
                        Seen.Add(If(frm.Text.Trim(ChrW(160), " "c).Length > 0, frm.Text, frm.GetType().Name))
                        ' Begun, not waited on: an answer may open a modal form of its own.
                        frm.BeginInvoke(found.Value, frm)
                        Thread.Sleep(500)
                        Exit For
                    End If
                Next
            Catch ex As Exception
                ' A form that closes while it is looked at is looked at again next time.
            End Try
        End While
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _Stop = True
        _Thread.Join()
    End Sub

#Region " Answers "

    Public Shared Function IsForm(Of T As Form)() As Func(Of Form, Boolean)
        Return Function(frm) TypeOf frm Is T
    End Function

    Public Shared Function Titled(ByVal Title As String) As Func(Of Form, Boolean)
        Return Function(frm) frm.Text = Title
    End Function

    Public Shared Function Find(Of T As Control)(ByVal frm As Form, ByVal Name As String) As T
        Return CType(frm.Controls.Find(Name, True)(0), T)
    End Function

    Public Shared Function Click(ByVal Name As String) As Action(Of Form)
        Return Sub(frm) Find(Of Button)(frm, Name).PerformClick()
    End Function

    Public Shared Function CloseIt() As Action(Of Form)
        Return Sub(frm) frm.Close()
    End Function

#End Region

#Region " Machine "

    ''' <summary>
    ''' Sets a value under HKEY_LOCAL_MACHINE; with Nothing, deletes its key.
    ''' </summary>
    Public Shared Sub SetMachineValue(ByVal KeyName As String, ByVal Name As String, ByVal Value As String)
        If Value Is Nothing Then
            Registry.LocalMachine.DeleteSubKeyTree(KeyName, False)
        Else
            Registry.SetValue("HKEY_LOCAL_MACHINE\" & KeyName, Name, Value)
        End If
    End Sub

    ''' <summary>
    ''' The port of the SQL Server stand-in that tests/run.sh starts.
    ''' </summary>
    Public Shared ReadOnly Property Server() As String
        Get
            Return "127.0.0.1," & If(Environment.GetEnvironmentVariable("SQL_STANDIN_PORT"), "14330")
        End Get
    End Property

    Public Shared Function Query(ByVal Database As String, ByVal Sql As String) As DataTable
        Dim table As New DataTable()
        Using adapter As New SqlClient.SqlDataAdapter(Sql, "Data Source=" & Server & ";Initial Catalog=" & Database & ";User ID=sa;Password=standin")
            adapter.Fill(table)
        End Using
        Return table
    End Function

#End Region

End Class
