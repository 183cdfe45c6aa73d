Namespace Business

    ''' <summary>
    ''' Thrown by the business layer when a business object is used in a way it does not support.
    ''' </summary>
    <Serializable()> _
    Public Class BusinessLayerException
        Inherits Exception

        Public Sub New(ByVal Message As String)
            MyBase.New(Message)
        End Sub

        Public Sub New(ByVal Message As String, ByVal InnerException As Exception)
            MyBase.New(Message, InnerException)
        End Sub

    End Class

End Namespace
