' Measures where a string lands when laid out with a font. Each method asks GDI+ for the region
' that covers the whole string as one character range and returns that region's bounding box.
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports System.Drawing.Imaging

Public Class TextGraphics


    Public Function GetOutBoundaries(ByVal iText As String, ByVal oFont As System.Drawing.Font, ByVal BoundingRectangle As RectangleF) As RectangleF
        ' The 1000x1000 bitmap exists only to supply a Graphics. Layout happens inside
        ' BoundingRectangle, so wrapping follows its width, and Using releases both objects.
        Using b As New Bitmap(1000, 1000, Imaging.PixelFormat.Format24bppRgb), g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(b)
            Dim string_format As StringFormat = StringFormat.GenericDefault
            string_format.SetMeasurableCharacterRanges(New CharacterRange() {New CharacterRange(0, iText.Length)})
            Dim ms() As Region = g.MeasureCharacterRanges(iText, oFont, BoundingRectangle, string_format)

            Return ms(0).GetBounds(g)
        End Using
    End Function

    ' Measure a string.
    Public Function MeasureDisplayStringWidth( _
        ByVal graphics As System.Drawing.Graphics, _
        ByVal text As String, _
        ByVal font As Font) _
        As RectangleF


        ' Make a HUGE bounding box.
        Dim bbox As New RectangleF(0, 0, 1000, 1000)
        ' Make a StringFormat object.
        Dim string_format As New StringFormat

        ' Specify a measured character range.
        Dim ranges() As CharacterRange = {New CharacterRange(0, text.Length)}
        ' The single range spans the whole text, so one region comes back. Layout uses a fixed
        ' 1000x1000 box at the origin on the caller's Graphics, so longer text wraps within it.
        string_format.SetMeasurableCharacterRanges(ranges)

        ' Measure.
        Dim regions() As Region = graphics.MeasureCharacterRanges( _
            text, _
            font, _
            bbox, _
            string_format)

        ' Find the width we would have picked.
        bbox = regions(regions.Length - 1).GetBounds(graphics)
        ' Returns full bounds, position included, not only the width, measured with the caller's
        ' Graphics.
        Return bbox
    End Function

End Class
