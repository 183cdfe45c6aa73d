' Lazily creates one shared settings instance on the first read of Value, using double-checked
' locking so threads reading it concurrently get the same object.
Partial Friend NotInheritable Class MySettings
    Inherits Global.System.Configuration.ApplicationSettingsBase

    Private Shared m_Value As MySettings

    Private Shared m_SyncObject As Object = New Object

    <Global.System.Diagnostics.DebuggerNonUserCode()> _
    Public Shared ReadOnly Property Value() As MySettings
        Get
            If m_Value Is Nothing Then
                Global.System.Threading.Monitor.Enter(m_SyncObject)
                Try
                    ' Rechecked inside the lock because another thread may have created the
                    ' instance while this one waited, which would otherwise yield two instances.
                    If m_Value Is Nothing Then
                        m_Value = New MySettings
                    End If
                Finally
                    Global.System.Threading.Monitor.Exit(m_SyncObject)
                End Try
            End If
            Return m_Value
        End Get
    End Property

End Class
