' Draws freehand strokes as short line segments from mouse input, and remaps an image into a fixed
' 16-entry indexed palette. SetMouseState turns the previous and current left-button positions
' into Point1 and Point2. Draw then copies the pen and both points into a DrawLine, which renders
' that segment. GraphicFunctions sorts each pixel into a palette index and copies the index bytes
' into a locked bitmap through win32api.
Option Strict On
Imports System
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging


Public Interface DrawingInterface
	Property Shape() As DrawingApplication.EnumShapeStyle
End Interface

Public Class DrawingApplication
	Inherits DrawingBase
	Implements DrawingInterface
	''' <summary>
	''' End of the previous segment, updated on every left-button event so that consecutive moves
	''' chain into one continuous stroke.
	''' </summary>
	Private _LastPoint As Point = New Point()
	Private _Shape As EnumShapeStyle = EnumShapeStyle.Line
	Private _Button As MouseButtons = MouseButtons.None
	Private _RecordMode As EnumRecordMode = EnumRecordMode.MouseDownMoving
	Private _Mode As EnumMode = EnumMode.None
	Private _GraphicState As GraphicsState
	Public Enum EnumRecordMode
		None = 0
		MouseDownMoving = 1
	End Enum
	Public Enum EnumMode
		None = 0
		Drawing = 1
	End Enum
	Public Enum EnumShapeStyle
		Line = 0
	End Enum
	Private Property GraphicState() As GraphicsState
		Get
			Return _GraphicState
		End Get
		Set(ByVal value As GraphicsState)
			_GraphicState = value
		End Set
	End Property
	Public Sub New()
	End Sub
	Public Property Mode() As EnumMode
		Get
			Return _Mode
		End Get
		Set(ByVal Value As EnumMode)
			_Mode = Value
		End Set
	End Property
	Public Property RecordMode() As EnumRecordMode
		Get
			Return _RecordMode
		End Get
		Set(ByVal Value As EnumRecordMode)
			_RecordMode = Value
		End Set
	End Property
	' Set current mouse state
	Public Sub SetMouseState(ByVal m As System.Windows.Forms.MouseEventArgs)
		Button = m.Button
		' With the left button, the segment runs from the last recorded point to this one. For
		' example, a press at (10,10) followed by a move to (12,15) gives Point1 (10,10) and
		' Point2 (12,15), and (12,15) starts the next segment. Any other button, including none
		' during a plain move, only resets the mode.
		Select Case m.Button
			Case System.Windows.Forms.MouseButtons.Left
				Point1 = _LastPoint
				Point2 = New Point(m.X, m.Y)
				_LastPoint = Point2
			Case Else
				_Mode = EnumMode.None
		End Select
	End Sub

	Public Property Button() As MouseButtons
		Get
			Return _Button
		End Get
		Set(ByVal Value As MouseButtons)
			_Button = Value
		End Set
	End Property
	''' <summary>
	''' Maps only to the pen's start cap; the end cap is left unchanged.
	''' </summary>
	Public Property CapStyle() As LineCap
		Get
			CapStyle = Pen.StartCap
		End Get
		Set(ByVal Value As LineCap)
			Pen.StartCap = Value
		End Set
	End Property
	Public Sub Clear(ByVal g As Graphics, ByVal Background As Color)
		g.Clear(Background)
	End Sub
	Public Function IsDrawing() As Boolean
		IsDrawing = Button = MouseButtons.Left
	End Function
	''' <summary>
	''' The new bitmap holds no pixels from g; its size comes from r and only its resolution comes
	''' from g.
	''' </summary>
	Public Function SaveGraphic(ByVal g As Graphics, ByVal r As Rectangle) As Image
		SaveGraphic = New Bitmap(r.Width, r.Height, g)
	End Function
	Public Overrides Sub Draw(ByVal g As Graphics)
		If Button <> MouseButtons.Left Then Exit Sub
		Dim d As DrawingBase
		Select Case Shape
			Case EnumShapeStyle.Line
				' The tool gets the same Pen object and copies of both points, so it draws the
				' segment SetMouseState just recorded.
				d = New DrawLine(Me)
		End Select
		d.Draw(g)
	End Sub
	Public Property Shape() As EnumShapeStyle Implements DrawingInterface.Shape
		Get
			Return _Shape
		End Get
		Set(ByVal Value As EnumShapeStyle)
			_Shape = Value
		End Set
	End Property
End Class


Public Class DrawingStyle
End Class

Public Class GraphicFunctions
	''' <summary>
	''' ColorPalette has no public constructor, so one is taken from a throwaway 8-bit indexed
	''' bitmap and edited.
	''' </summary>
	Private Function GetColorPalette() As ColorPalette
		Dim b As New Bitmap(1, 1, PixelFormat.Format8bppIndexed)
		Dim cp As ColorPalette = b.Palette
		b.Dispose()
		Return cp
	End Function


	Private Function recolorGif(ByVal image As System.Drawing.Image) As Bitmap
		Const ColorCount As Integer = 16
		Dim dX As Integer = image.Width
		Dim dY As Integer = image.Height

		Dim editImage As New Bitmap(dX, dY, PixelFormat.Format8bppIndexed)

		Dim imageData As BitmapData

		Dim cp As ColorPalette = GetColorPalette()
		Dim X As Integer
		Dim Y As Integer

		Dim original As Bitmap
		Dim g As Graphics

		' Only the first 16 entries are set: 0 to 4 are black, red, green, blue and light gray, 5
		' to 14 stay mid gray, and 15 is fully transparent white.
		For Y = 0 To ColorCount - 1
			cp.Entries(Y) = Color.FromArgb(255, 100, 100, 100)
		Next Y
		cp.Entries(0) = Color.FromArgb(255, 0, 0, 0)
		cp.Entries(1) = Color.FromArgb(255, 255, 0, 0)
		cp.Entries(2) = Color.FromArgb(255, 0, 255, 0)
		cp.Entries(3) = Color.FromArgb(255, 0, 0, 255)
		cp.Entries(4) = Color.FromArgb(255, 204, 204, 204)
		cp.Entries(ColorCount - 1) = Color.FromArgb(0, 255, 255, 255)
		editImage.Palette = cp

		original = New Bitmap(dX, dY, PixelFormat.Format32bppArgb)

		g = Graphics.FromImage(original)
		g.PageUnit = GraphicsUnit.Pixel
		g.DrawImage(image, 0, 0, dX, dY)
		g.Dispose()

		Dim r As New Rectangle(0, 0, dX, dY)
		imageData = editImage.LockBits(r, ImageLockMode.[WriteOnly], PixelFormat.Format8bppIndexed)

		Dim iScan As IntPtr = imageData.Scan0
		Dim ReturnPointerValue As IntPtr

		' With a negative stride the rows run upward in memory, so the pointer moves back by
		' height minus one rows to the lowest address, where the copy starts.
		If (imageData.Stride > 0) Then
			ReturnPointerValue = iScan
		Else
			ReturnPointerValue = New IntPtr(iScan.ToInt64() + imageData.Stride * (dY - 1))
		End If


		Dim RowSize As Integer = Math.Abs(imageData.Stride)

		' Now since we know the total size of the image (stride x height) we can determine the  
		' size of the array that we'll need to use to move the image into it
		Dim vals(dY * RowSize) As Byte

		For Y = 0 To dY - 1
			For X = 0 To dX - 1
				Dim OffSet As Integer = Y * RowSize + X
				Dim c As Color
				c = original.GetPixel(X, Y)
				Dim i As Byte

				' A pixel takes the first index it matches and otherwise falls back to 15, the
				' transparent entry. For example, (200,0,0) gives 1, while (50,0,0) is neither
				' black nor above 100 and gives 15.
				If (c.R = 0 And c.G = 0 And c.B = 0) Then
					i = 0
				ElseIf (c.R > 100 And c.G = 0 And c.B = 0) Then
					i = 1
				ElseIf (c.G > 100 And c.R = 0 And c.B = 0) Then
					i = 2
				ElseIf (c.B > 100 And c.R = 0 And c.G = 0) Then
					i = 3
				ElseIf (c.B = 204 And c.R = 204 And c.G = 204) Then
					i = 4
				Else
					i = (ColorCount - 1)
				End If
				vals(OffSet) = i
			Next X
		Next Y

		win32api.CopyArrayTo(ReturnPointerValue, vals, dY * RowSize)
		editImage.UnlockBits(imageData)
		Return editImage
	End Function
	Public Sub New()
		MyBase.New()
	End Sub

End Class

Public Class win32api
	''' <summary>
	''' The byte array is passed as a pointer to its first element, and cbCopy bytes are copied from
	''' it to hpvDest.
	''' </summary>
	Public Declare Auto Sub CopyArrayTo Lib "KERNEL32.DLL" Alias "RtlMoveMemory" (ByVal hpvDest As IntPtr, ByVal hpvSource() As Byte, ByVal cbCopy As Integer)
	Public Sub New()
		MyBase.New()
	End Sub
End Class

Public Class DrawLine
	Inherits DrawingToolBase
	Public Overrides Sub Draw(ByVal g As Graphics)
		g.DrawLine(Pen, Point1, Point2)
	End Sub
	Public Sub New()
	End Sub
	Public Sub New(ByVal o As DrawingBase)
		MyBase.CopyFrom(o)
	End Sub
End Class

Public Class DrawingToolBase
	Inherits DrawingBase
	Public Sub New()
	End Sub
	Public Overrides Sub Draw(ByVal g As Graphics)
	End Sub
End Class

Public MustInherit Class DrawingBase
	Public Pen As Pen
	Public Point1 As Point
	Public Point2 As Point
	Public MustOverride Sub Draw(ByVal g As Graphics)
	''' <summary>
	''' Pen is a class, so both objects end up sharing one pen, while the points are structures and
	''' are copied by value.
	''' </summary>
	Public Function CopyFrom(ByVal o As DrawingBase) As Boolean
		Pen = o.Pen
		Point1 = o.Point1
		Point2 = o.Point2
	End Function
End Class
