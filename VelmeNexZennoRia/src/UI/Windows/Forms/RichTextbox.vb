Imports System.Windows.Forms
Imports VelmeNex.ZennoRia.Business

Namespace UI.Windows.Forms

    ''' <summary>
    ''' A rich text box bound to a field of a business object that holds RTF (see
    ''' IBusinessBindable): it shows the field of the current row as its Rtf, and every change of
    ''' the text or of its formatting (through its FormattingToolStrip) goes back to the field.
    ''' </summary>
    Public Class RichTextbox
        Inherits System.Windows.Forms.RichTextBox
        Implements IBusinessBindable

        Private _BusinessObject As BusinessLayerBase
        Private _FormattingToolStrip As RichTextToolStrip

        ''' <summary>
        ''' Raised when the text or its formatting changed.
        ''' </summary>
        Public Event RtfChanged As EventHandler

#Region " Binding Properties "

        Public Property BindingField() As String = "" Implements IBusinessBindable.BindingField

        Public Property BindingProperty() As String = "Rtf" Implements IBusinessBindable.BindingProperty

        Public Property BusinessObject() As BusinessLayerBase Implements IBusinessBindable.BusinessObject
            Get
                Return Me._BusinessObject
            End Get
            Set(ByVal value As BusinessLayerBase)
                Me._BusinessObject = value
                If value IsNot Nothing AndAlso Not Me.DesignMode Then
                    value.AddToListOfBoundControls(Me)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Whether the field may be edited through the control.
        ''' </summary>
        Public Property BindingEditable() As Boolean = True Implements IBusinessBindable.BindingEditable

        Public Property BindingFormat() As String = "" Implements IBusinessBindable.BindingFormat

        Public Property ControlSourceUpdateMode() As ControlUpdateMode = ControlUpdateMode.OnPropertyChanged Implements IBusinessBindable.ControlSourceUpdateMode

        Private Function ShouldSerializeBindingUpdateMode() As Boolean Implements IBusinessBindable.ShouldSerializeBindingUpdateMode
            Return False
        End Function

        Private Sub ResetBindingUpdateMode() Implements IBusinessBindable.ResetBindingUpdateMode
        End Sub

        ''' <summary>
        ''' Set by the designer once it has read the business object's fields.
        ''' </summary>
        Public Property BusinessObjectEvaluated() As Boolean

        ''' <summary>
        ''' Whether the form leaves the control's read-only state alone.
        ''' </summary>
        Public Property IgnoreManageReadOnlyState() As Boolean

#End Region

        ''' <summary>
        ''' The formatting bar that works on this box.
        ''' </summary>
        Public Property FormattingToolStrip() As RichTextToolStrip
            Get
                Return Me._FormattingToolStrip
            End Get
            Set(ByVal value As RichTextToolStrip)
                Me._FormattingToolStrip = value
                If value IsNot Nothing Then
                    value.RichTextbox = Me
                End If
            End Set
        End Property

        ''' <summary>
        ''' The text with its formatting, as RTF; an empty string while there is no text. Plain
        ''' text that is set is shown as it is.
        ''' </summary>
        Public Shadows Property Rtf() As String
            Get
                If Me.TextLength = 0 Then
                    Return ""
                End If
                Return MyBase.Rtf
            End Get
            Set(ByVal value As String)
                ' Mono drops the formatting of a box whose window is made after its RTF was set
                ' (a box on a hidden panel), so the window is made first.
                If Not Me.IsHandleCreated Then
                    Me.CreateHandle()
                End If
                If value.StartsWith("{\rtf") Then
                    MyBase.Rtf = value
                    ' Mono raises no TextChanged when the RTF is set.
                    Me.OnTextChanged(EventArgs.Empty)
                Else
                    MyBase.Text = value
                End If
            End Set
        End Property

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            RaiseEvent RtfChanged(Me, e)
        End Sub

        ''' <summary>
        ''' Reports a change of the formatting, which leaves the text as it is.
        ''' </summary>
        Friend Sub OnFormattingChanged()
            RaiseEvent RtfChanged(Me, EventArgs.Empty)
        End Sub

    End Class

End Namespace
