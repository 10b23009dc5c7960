' Hosts the drawing surface, a picture box whose image is an off-screen bitmap sized to the
' control. Mouse events on the picture box pass through one DrawingApplication, which draws each
' left-button move onto the bitmap's Graphics. After each move the bitmap is shown again and the
' change flag is set. Loading, resizing and ClearCanvas all replace the bitmap with a blank one.
Imports System.Drawing.Drawing2D

Public Class DrawingPad
	Implements DrawingInterface

	Public Sub ResetImageChangedState()
		_ImageChanged = False
	End Sub
	Private _ImageChanged As Boolean = False
	''' <summary>
	''' Set by any left-button move and cleared only by ResetImageChangedState.
	''' </summary>
	Public ReadOnly Property ImageChanged() As Boolean
		Get
			Return _ImageChanged
		End Get
	End Property
	Public ReadOnly Property Canvas() As PictureBox
		Get
			Return picCanvas
		End Get
	End Property
	Public Property CapStart() As LineCap
		Get
			CapStart = Pen.StartCap
		End Get
		Set(ByVal Value As LineCap)
			Pen.StartCap = Value
		End Set
	End Property


	Public Property CapEnd() As LineCap
		Get
			CapEnd = Pen.EndCap
		End Get
		Set(ByVal Value As LineCap)
			Pen.EndCap = Value
		End Set
	End Property
	Public Property PenWidth() As Single
		Get
			PenWidth = _Pen.Width
		End Get
		Set(ByVal Value As Single)
			' A zero or negative width is ignored, and the pen keeps its current width.
			If Value <= 0 Then Exit Property
			_Pen.Width = Value
		End Set
	End Property
	Private _Pen As New System.Drawing.Pen(System.Drawing.Color.Black, 1!)
	
	Private _DrawingApplication As New DrawingApplication

	<System.ComponentModel.Browsable(False)> _
	Public Property Pen() As Pen
		Get
			Return _Pen
		End Get
		Set(ByVal Value As Pen)
			_Pen = Value
		End Set
	End Property
	''' <summary>
	''' Replaces the bitmap with a blank one at client size, so earlier drawing is lost on clear
	''' and on resize. A canvas with no width or height keeps the bitmap it has.
	''' </summary>
	Private Sub AllocateBitmap()
		picCanvas.SetBounds(0, 0, Me.ClientSize.Width, Me.ClientSize.Height)
		If picCanvas.Width < 1 Or picCanvas.Height < 1 Then Exit Sub
		m_Bitmap = New Bitmap(picCanvas.Width, picCanvas.Height)
		m_Graphics = Graphics.FromImage(m_Bitmap)
		m_Graphics.Clear(BackColor)
		picCanvas.BackColor = Me.BackColor
		picCanvas.ForeColor = Me.ForeColor
		picCanvas.Image = m_Bitmap
	End Sub

	Private Sub picCanvas_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picCanvas.MouseDown
		With _DrawingApplication
			.Button = e.Button
			.Pen = Pen
			' The application holds this same pen object, so setting its color here also changes
			' the pad's Pen to the current ForeColor on every press.
			.Pen.Color = Me.ForeColor
			.Shape = Shape
			' Called last so that the press point becomes the start of the first segment drawn on
			' the next move.
			.SetMouseState(e)
		End With
	End Sub
	Private Sub picCanvas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picCanvas.MouseUp
		_DrawingApplication.SetMouseState(e)
		' Paints the bitmap straight onto the canvas surface before the image is reassigned.
		Using g As Graphics = picCanvas.CreateGraphics
			g.DrawImage(m_Bitmap, 0, 0)
		End Using
		ShowImage(m_Bitmap)
	End Sub

	Dim m_Bitmap As Bitmap
	Dim m_Graphics As Graphics
	''' <summary>
	''' Returns False on any exception, such as an invalid path or a canvas that has no image.
	''' </summary>
	Public Function SaveImage(ByVal Filename As String, ByVal f As System.Drawing.Imaging.ImageFormat) As Boolean
		Try
			Canvas.Image.Save(Filename, f)
			SaveImage = True
		Catch
			SaveImage = False
		End Try
	End Function
	Public Sub New()
		MyBase.New()
		' This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub

	Public Sub ClearCanvas()
		AllocateBitmap()
	End Sub
	Private Sub ShowImage(ByVal b As Bitmap)
		picCanvas.Image = b
	End Sub
	Private Sub picCanvas_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picCanvas.MouseMove
		With _DrawingApplication
			.SetMouseState(e)
			' Runs on every move, but Draw returns at once unless the left button is held.
			.Draw(m_Graphics)
			ShowImage(m_Bitmap)
			If .IsDrawing Then _ImageChanged = True
		End With
	End Sub
	Public Property Shape() As DrawingApplication.EnumShapeStyle Implements DrawingInterface.Shape
		Get
			Return _DrawingApplication.Shape
		End Get
		Set(ByVal value As DrawingApplication.EnumShapeStyle)
			_DrawingApplication.Shape = value
		End Set
	End Property
	Private Sub DrawingPad_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
		Try
			Me.BackgroundImage = m_Bitmap
		Catch
		End Try
	End Sub
	Private Sub DrawingPad_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		AllocateBitmap()
	End Sub
	Private Sub picCanvas_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picCanvas.Resize
		' SetBounds inside AllocateBitmap can raise this event again, but the nested call sets the
		' same bounds, so it does not repeat.
		AllocateBitmap()
	End Sub
End Class
