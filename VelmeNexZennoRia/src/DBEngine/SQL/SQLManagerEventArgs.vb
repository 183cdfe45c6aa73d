Namespace DBEngine.SQL

    ''' <summary>
    ''' What a DatabaseMigrator reports with each of its events: a message, its detail (such as the
    ''' statement that failed) and how far the deployment has come, from 0 to 100.
    ''' </summary>
    Public Class SQLManagerEventArgs
        Inherits EventArgs

        Private _Message As String
        Private _Detail As String
        Private _ProgressPercent As Integer

        Public Sub New(ByVal Message As String, ByVal Detail As String, ByVal ProgressPercent As Integer)
            Me._Message = Message
            Me._Detail = Detail
            Me._ProgressPercent = Math.Max(0, Math.Min(100, ProgressPercent))
        End Sub

        Public ReadOnly Property Message() As String
            Get
                Return Me._Message
            End Get
        End Property

        ''' <summary>
        ''' More about the message; empty when there is nothing more to say.
        ''' </summary>
        Public ReadOnly Property Detail() As String
            Get
                Return Me._Detail
            End Get
        End Property

        Public ReadOnly Property ProgressPercent() As Integer
            Get
                Return Me._ProgressPercent
            End Get
        End Property

    End Class

End Namespace
