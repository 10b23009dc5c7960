' Loads an image (the path given, or a generated one), crops, resizes, overlays and labels it, and
' saves the result as PNG beside it.
Module Program
    Sub Main(ByVal Args() As String)
        Dim Source As String = If(Args.Length > 0, Args(0), IO.Path.Combine(IO.Path.GetTempPath, "graphics-example.png"))
        ' With no argument, a 300 by 200 test image is written first, so LoadSourceImage always
        ' has a file to read.
        If Args.Length = 0 Then
            Using b As New Bitmap(300, 200), g As Graphics = Graphics.FromImage(b)
                g.Clear(Color.SteelBlue)
                g.FillEllipse(Brushes.Gold, 100, 50, 100, 100)
                b.Save(Source, Imaging.ImageFormat.Png)
            End Using
        End If
        Using Ops As New RALMETEC.Graphics.GraphicsOperations
            ' The colon joins two statements on the If line, so Return runs only when loading
            ' fails.
            If Not Ops.LoadSourceImage(Source) Then Console.WriteLine("Cannot load " & Source) : Return
            ' Detail is cut from SourceImg before the resize and overlay steps, as its top-left
            ' quarter. Integer division rounds odd sizes down, and the generated image gives 150
            ' by 100.
            Dim Detail As Image = Ops.CropImage(Ops.SourceImg, New Rectangle(0, 0, Ops.SourceImg.Width \ 2, Ops.SourceImg.Height \ 2))
            Ops.Resize(400, 400, True)
            Ops.OverlayImage(Detail, 10, 10, 80, 60)
            Ops.DrawLine(New Pen(Color.Red, 2), New Rectangle(0, 0, Ops.TargetImg.Width, Ops.TargetImg.Height))
            Ops.DrawText("RALMETEC", New Font(FontFamily.GenericSansSerif, 14), Brushes.White, New RectangleF(10, Ops.TargetImg.Height - 30, 200, 30))
            ' ChangeExtension replaces only the final .png, so graphics-example.png becomes
            ' graphics-example.result.png in the same folder.
            Ops.Save(IO.Path.ChangeExtension(Source, ".result.png"), RALMETEC.Graphics.GraphicsOperations.EnumImageTypes.EnumImageTypes_PNG)
            Console.WriteLine("Saved {0} ({1}x{2})", Ops.LastSavedFile, Ops.TargetImg.Width, Ops.TargetImg.Height)
        End Using
    End Sub
End Module
