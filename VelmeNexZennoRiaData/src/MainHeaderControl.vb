' Paints a header strip from three resource images: a repeat image stretched over the client area,
' a right cap, and a text image.
Imports System.Drawing
Imports System.Windows.Forms

Imports VelmeNex.ZennoRia.UI.Windows.Forms

Public Class MainHeaderControl
	Inherits StrataUserControlBase

	Public Sub New()
		MyBase.New()

	End Sub

#Region "Protected Methods"

	''' <summary>
	''' Left empty so that the background is not erased before the images are drawn.
	''' </summary>
	Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
		' do not call base.OnPaintBackground

	End Sub

	Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
		MyBase.OnResize(e)
		' Forces a full repaint so the stretched image and the right cap follow the new size.
		Invalidate()

	End Sub

	''' <summary>
	''' The text image sits 10 px from the left. For example, with Height 60 and an image height of
	''' 20, its top is Floor(40/2)+5 = 25.
	''' </summary>
	Protected Overrides Sub OnStrataPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
		' Draw Repeating Image
		e.Graphics.DrawImage(My.Resources.DDT_Header_Repeat, ClientRectangle, _
			 New Rectangle(0, 0, My.Resources.DDT_Header_Repeat.Width - 1, My.Resources.DDT_Header_Repeat.Height), GraphicsUnit.Pixel)

		' Draw Right
		e.Graphics.DrawImage(My.Resources.DDT_Header_Right, Width - My.Resources.DDT_Header_Right.Width, 0, My.Resources.DDT_Header_Right.Width, My.Resources.DDT_Header_Right.Height)
		' Draw Text
		e.Graphics.DrawImage(My.Resources.DDT_Header_Text, 10, CInt(Math.Floor((Height - My.Resources.DDT_Header_Text.Height) / 2)) + 5, My.Resources.DDT_Header_Text.Width, My.Resources.DDT_Header_Text.Height)

	End Sub

#End Region

End Class
