Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace UI.Windows.Forms

    ''' <summary>
    ''' A stack of pages of which one shows at a time (SetActivePage); the first page of the
    ''' collection shows until another is set.
    ''' </summary>
    Public Class PanelManager
        Inherits Panel
        Implements ISupportInitialize

        Private _Pages As New List(Of PanelManagerPage)

        Public ReadOnly Property PageCollection() As List(Of PanelManagerPage)
            Get
                Return Me._Pages
            End Get
        End Property

        Public Property ParentContainer() As ContainerControl

        ''' <summary>
        ''' Whether the designer numbers the pages.
        ''' </summary>
        Public Property ShowPageNumbersInDesigner() As Boolean

        ''' <summary>
        ''' The page that shows.
        ''' </summary>
        Public ReadOnly Property ActivePage() As PanelManagerPage
            Get
                Return Me._Pages.FirstOrDefault(Function(page) page.Visible)
            End Get
        End Property

        ''' <summary>
        ''' Shows the page and hides the others.
        ''' </summary>
        Public Sub SetActivePage(ByVal Page As PanelManagerPage)
            For Each other As PanelManagerPage In Me._Pages
                other.Visible = other Is Page
            Next
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If Me._Pages.Count > 0 AndAlso Me.ActivePage Is Nothing Then
                Me.SetActivePage(Me._Pages(0))
            ElseIf Me._Pages.Count > 0 Then
                Me.SetActivePage(Me.ActivePage)
            End If
        End Sub

    End Class

    ''' <summary>
    ''' A page of a PanelManager.
    ''' </summary>
    Public Class PanelManagerPage
        Inherits ThemedPanel

        Public Property PageDescription() As String = ""

    End Class

End Namespace
