Imports System.Drawing
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.Messaging

Namespace UI.Windows.Forms

    ''' <summary>
    ''' The base of the suite's forms: it keeps the business object the form edits, shows
    ''' messages by key, and keeps the window's place and size under its registry key from one
    ''' run to the next.
    ''' </summary>
    Public Class StandardForm
        Inherits Form

#Region " Properties "

        ''' <summary>
        ''' The business object the form edits.
        ''' </summary>
        Public Property PrimaryBusinessObject() As BusinessLayer

        ''' <summary>
        ''' Whether the form asks before deleting a row of the primary business object. Kept for
        ''' the designer: the form does not ask yet.
        ''' </summary>
        Public Property AutoShowDeleteConfirmation() As Boolean

        ''' <summary>
        ''' Whether the form offers to save the changes of the primary business object when it
        ''' closes. Kept for the designer: the form does not offer it yet.
        ''' </summary>
        Public Property AutoShowSaveChangesMessage() As Boolean

        ''' <summary>
        ''' The registry key ("HKEY_LOCAL_MACHINE\...") under which the window's place and size
        ''' are kept; none while empty.
        ''' </summary>
        Public Property RegistryRepositoryKey() As String = ""

#End Region

#Region " Public Methods "

        ''' <summary>
        ''' Shows the message of a key (see MessageForm.ShowMessageByKey).
        ''' </summary>
        Public Function ShowMessageByKey(ByVal Key As String, ByVal ParamArray Args() As Object) As MessageFunctionType
            Return MessageForm.ShowMessageByKey(Key, Args)
        End Function

#End Region

#Region " Window Placement "

        ''' <summary>
        ''' Puts the window where it was when it last closed.
        ''' </summary>
        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            If Me.RegistryRepositoryKey.Length > 0 AndAlso Not Me.DesignMode Then
                Dim bounds As Object = Registry.GetValue(Me.RegistryRepositoryKey, "WindowBounds", Nothing)
                If bounds IsNot Nothing Then
                    Me.StartPosition = FormStartPosition.Manual
                    Me.Bounds = CType(New RectangleConverter().ConvertFromInvariantString(CStr(bounds)), Rectangle)
                    Me.WindowState = CType(Registry.GetValue(Me.RegistryRepositoryKey, "WindowState", 0), FormWindowState)
                End If
            End If
            MyBase.OnLoad(e)
        End Sub

        ''' <summary>
        ''' Keeps the window's place and size (as it is when not maximized) and whether it is
        ''' maximized. A key the user may not write is left as it was.
        ''' </summary>
        Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
            If Me.RegistryRepositoryKey.Length > 0 AndAlso Not Me.DesignMode Then
                Dim bounds As Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
                Try
                    Registry.SetValue(Me.RegistryRepositoryKey, "WindowBounds", New RectangleConverter().ConvertToInvariantString(bounds))
                    Registry.SetValue(Me.RegistryRepositoryKey, "WindowState", If(Me.WindowState = FormWindowState.Maximized, CInt(FormWindowState.Maximized), CInt(FormWindowState.Normal)), RegistryValueKind.DWord)
                Catch ex As UnauthorizedAccessException
                Catch ex As System.Security.SecurityException
                End Try
            End If
            MyBase.OnFormClosed(e)
        End Sub

#End Region

    End Class

End Namespace
