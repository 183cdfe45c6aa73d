Imports System.Windows.Forms

Namespace UI.Windows.Forms

    ''' <summary>
    ''' Base of the owner-drawn controls. Painting is double-buffered and handed to
    ''' <see cref="OnStrataPaint"/>, where the derived control draws itself.
    ''' </summary>
    Public Class StrataUserControlBase
        Inherits UserControl

#Region "Constructors"

        Public Sub New()
            MyBase.New()
            Me.SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
        End Sub

#End Region

#Region "Protected Methods"

        ''' <summary>
        ''' Draws the control. Derived controls override this instead of OnPaint.
        ''' </summary>
        Protected Overridable Sub OnStrataPaint(ByVal e As PaintEventArgs)
        End Sub

        ''' <summary>
        ''' The Up and Down keys reach the control's key events instead of moving the focus.
        ''' </summary>
        Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Up, Keys.Down
                    Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        ''' <summary>
        ''' Draws the control through OnStrataPaint, then raises the Paint event.
        ''' </summary>
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Me.OnStrataPaint(e)
            MyBase.OnPaint(e)
        End Sub

#End Region

    End Class

End Namespace
