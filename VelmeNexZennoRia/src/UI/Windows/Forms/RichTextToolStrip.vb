Imports System.Drawing
Imports System.Windows.Forms

Namespace UI.Windows.Forms

    ''' <summary>
    ''' A formatting bar for a RichTextbox (set as the box's FormattingToolStrip): bold, italic
    ''' and underline, each switched on or off for the selected text.
    ''' </summary>
    Public Class RichTextToolStrip
        Inherits ToolStrip

        Private _RichTextbox As RichTextbox

        Public Sub New()
            MyBase.New()
            Me.AddStyleButton("B", FontStyle.Bold, "Bold")
            Me.AddStyleButton("I", FontStyle.Italic, "Italic")
            Me.AddStyleButton("U", FontStyle.Underline, "Underline")
        End Sub

        ''' <summary>
        ''' The box the bar formats.
        ''' </summary>
        Friend Property RichTextbox() As RichTextbox
            Get
                Return Me._RichTextbox
            End Get
            Set(ByVal value As RichTextbox)
                Me._RichTextbox = value
            End Set
        End Property

        Private Sub AddStyleButton(ByVal Text As String, ByVal Style As FontStyle, ByVal ToolTip As String)
            Dim button As New ToolStripButton(Text)
            button.Font = New Font(Me.Font, Style)
            button.Tag = Style
            button.ToolTipText = ToolTip
            AddHandler button.Click, AddressOf Me.StyleButton_Click
            Me.Items.Add(button)
        End Sub

        ''' <summary>
        ''' Switches the style of the button on the selected text: on when the selection's font
        ''' lacks it, off when it has it.
        ''' </summary>
        Private Sub StyleButton_Click(ByVal sender As Object, ByVal e As EventArgs)
            Dim style As FontStyle = CType(CType(sender, ToolStripItem).Tag, FontStyle)
            Dim selectionFont As Font

            If Me._RichTextbox Is Nothing Then
                Return
            End If
            selectionFont = If(Me._RichTextbox.SelectionFont, Me._RichTextbox.Font)
            Me._RichTextbox.SelectionFont = New Font(selectionFont, selectionFont.Style Xor style)
            Me._RichTextbox.OnFormattingChanged()
        End Sub

    End Class

End Namespace
