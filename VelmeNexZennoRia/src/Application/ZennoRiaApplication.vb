Imports System.Windows.Forms
Imports VelmeNex.ZennoRia.Tools

Namespace Application

    ''' <summary>
    ''' The application host of the suite's programs. The program adds its handlers, then calls
    ''' RunApplication, which raises SetDataSources (so that the data sources are set before
    ''' anything may use them), then InitializingApplication (where the program names its forms
    ''' in e.Forms, or does its work without any), runs the forms (the first is the main window)
    ''' and returns when the main window closes.
    ''' </summary>
    Public NotInheritable Class ZennoRiaApplication

        ''' <summary>
        ''' Raised first, for the program to set its data sources (see ConnectionManager).
        ''' </summary>
        Public Shared Event SetDataSources()

        ''' <summary>
        ''' Raised once the data sources are set, for the program to add the types of its forms to
        ''' e.Forms; none added, RunApplication returns at once.
        ''' </summary>
        Public Shared Event InitializingApplication(ByVal e As InitializingApplicationEventArgs)

        ''' <summary>
        ''' Raised when the main window has closed: the gateway, the start of the application, is
        ''' shown again (its forms run once more) when the handler leaves
        ''' ShowGatewayAfterMainFormClose True.
        ''' </summary>
        Public Shared Event ShowGateway(ByVal e As ShowGatewayEventArgs)

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Sets the data sources, initializes the application and runs its forms: the first form
        ''' of e.Forms is the main window, the others open beside it. Returns when the main window
        ''' closes and the gateway is not to be shown again.
        ''' </summary>
        Public Shared Sub RunApplication()
            Dim init As New InitializingApplicationEventArgs()
            Dim gateway As ShowGatewayEventArgs
            Dim forms As List(Of Form)

            RaiseEvent SetDataSources()
            RaiseEvent InitializingApplication(init)
            If init.Forms.Count = 0 Then
                Return
            End If

            Do
                forms = init.Forms.Select(Function(formType) CType(Activator.CreateInstance(formType), Form)).ToList()
                For Each other As Form In forms.Skip(1)
                    other.Show()
                Next
                System.Windows.Forms.Application.Run(forms(0))

                gateway = New ShowGatewayEventArgs()
                RaiseEvent ShowGateway(gateway)
            Loop While gateway.ShowGatewayAfterMainFormClose
        End Sub

        ''' <summary>
        ''' Shows an exception that the program could not handle, with its full details.
        ''' </summary>
        Public Shared Sub ShowRedExceptionDialog(ByVal ex As Exception)
            MessageBox.Show(Exceptions.CreateExceptionDetails(ex), "An Error Occurred", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Sub

    End Class

    ''' <summary>
    ''' Passed to InitializingApplication: the types of the forms to run, the main window first.
    ''' </summary>
    Public Class InitializingApplicationEventArgs
        Inherits EventArgs

        Private _Forms As New List(Of Type)

        Public ReadOnly Property Forms() As List(Of Type)
            Get
                Return Me._Forms
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Passed to ShowGateway once the main window has closed.
    ''' </summary>
    Public Class ShowGatewayEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Whether the application starts again; False unless the handler sets it.
        ''' </summary>
        Public Property ShowGatewayAfterMainFormClose() As Boolean

    End Class

End Namespace
