' RALMETEC.Graphics, QuaneDex.Manager's image list, and the spell checker's and browser's interop parts.
Public Class GraphicsTests
    ''' <summary>
    ''' Each test instance creates a new folder with a random name under the temp path, so saved
    ''' files from different tests land apart.
    ''' </summary>
    Private Folder As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath, IO.Path.GetRandomFileName)).FullName

    ''' <summary>A 200x100 picture, red on the left half and blue on the right, saved as PNG.</summary>
    Private Function Picture() As String
        ' Every call overwrites the same file in this instance's folder.
        Dim Path As String = IO.Path.Combine(Folder, "source.png")
        Using b As New Bitmap(200, 100), g As Graphics = Graphics.FromImage(b)
            g.FillRectangle(Brushes.Red, 0, 0, 100, 100)
            g.FillRectangle(Brushes.Blue, 100, 0, 100, 100)
            b.Save(Path, Imaging.ImageFormat.Png)
        End Using
        Return Path
    End Function

    <Fact>
    Public Sub AnImageIsCroppedResizedOverlaidDrawnOnAndSavedInEachFormat()
        Using Ops As New RALMETEC.Graphics.GraphicsOperations
            Assert.True(Ops.LoadSourceImage(Picture))
            ' The crop starts at x 100, the blue half, so the pixel at 10,10 of the 50x40 result
            ' is blue.
            Dim Cropped As Bitmap = CType(Ops.CropImage(Ops.SourceImg, New Rectangle(100, 0, 50, 40)), Bitmap)
            Assert.Equal(New Size(50, 40), Cropped.Size)
            Assert.Equal(Color.Blue.ToArgb, Cropped.GetPixel(10, 10).ToArgb)
            ' One argument sets the width: 200x100 scaled to 100 wide keeps the 2:1 ratio, giving
            ' 100x50.
            Ops.Resize(100)
            Assert.Equal(New Size(100, 50), Ops.TargetImg.Size)
            ' Fitting the 2:1 picture into a 60x60 box with the flag set gives 60x30; with the
            ' flag cleared the box is filled exactly, giving 60x60.
            Ops.Resize(60, 60, True)
            Assert.Equal(New Size(60, 30), Ops.TargetImg.Size)
            Ops.Resize(60, 60, False)
            Assert.Equal(New Size(60, 60), Ops.TargetImg.Size)
            ' On the 120x80 target the blue block overlaid at 0,0 covers 5,5, and the 3-pixel lime
            ' line along y 70 covers 30,70.
            Ops.Resize(120, 80)
            Ops.OverlayImage(Cropped, 0, 0)
            Ops.DrawLine(New Pen(Color.Lime, 3), 0, 70, 119, 70)
            Ops.DrawText("Hi", New Font(FontFamily.GenericSansSerif, 12), Brushes.Black, New RectangleF(60, 40, 60, 30))
            Dim Result As Bitmap = CType(Ops.TargetImg, Bitmap)
            Assert.Equal(Color.Blue.ToArgb, Result.GetPixel(5, 5).ToArgb)
            Assert.Equal(Color.Lime.ToArgb, Result.GetPixel(30, 70).ToArgb)
            For Each Format As RALMETEC.Graphics.GraphicsOperations.EnumImageTypes In [Enum].GetValues(GetType(RALMETEC.Graphics.GraphicsOperations.EnumImageTypes))
                ' Every format is saved under the name out.xyz; the check expects LastSavedFile to
                ' carry a supported extension, so the given one is replaced.
                Ops.Save(IO.Path.Combine(Folder, "out.xyz"), Format)
                Assert.True(Ops.IsSupportedType(Ops.LastSavedFile) AndAlso IO.File.Exists(Ops.LastSavedFile), Ops.LastSavedFile)
            Next
            ' BMP is the last enum value, so the loop ends with out.Bmp.
            Assert.Equal(IO.Path.Combine(Folder, "out.Bmp"), Ops.LastSavedFile)
            Assert.False(Ops.IsSupportedType("notes.txt"))
            ' The dot in my.dir must not be taken as the file's extension; .Png is expected to be
            ' appended to the bare name.
            Dim NoExtension As String = IO.Path.Combine(IO.Directory.CreateDirectory(IO.Path.Combine(Folder, "my.dir")).FullName, "out")
            Ops.Save(NoExtension, RALMETEC.Graphics.GraphicsOperations.EnumImageTypes.EnumImageTypes_PNG)
            Assert.True(IO.File.Exists(NoExtension & ".Png"))
            ' Saving into a folder that does not exist is expected to leave LastSavedFile Nothing
            ' rather than throw.
            Ops.Save(IO.Path.Combine(Folder, "missing", "out.png"), RALMETEC.Graphics.GraphicsOperations.EnumImageTypes.EnumImageTypes_PNG)
            Assert.Null(Ops.LastSavedFile)
            Dim Source As Image = Ops.SourceImg
            Ops.Dispose()
            ' Source is read before Dispose; reading Width of a disposed GDI+ Image throws
            ' ArgumentException, which shows Dispose released the source image.
            Assert.Throws(Of ArgumentException)(Function() Source.Width)
        End Using
    End Sub

    <Fact>
    Public Sub TextIsMeasuredAndIconsAreResized()
        Dim Measure As New RALMETEC.Graphics.TextGraphics
        ' The 1x1 bitmap only supplies a Graphics to measure with.
        Dim g As Graphics = Graphics.FromImage(New Bitmap(1, 1))
        Dim Narrow As Single = Measure.MeasureDisplayStringWidth(g, "ii", SystemFonts.DefaultFont).Width
        Dim Wide As Single = Measure.MeasureDisplayStringWidth(g, "WWWW", SystemFonts.DefaultFont).Width
        ' Only the order of the widths is checked, since exact sizes depend on the installed font.
        Assert.True(Wide > Narrow AndAlso Narrow > 0, Narrow & " " & Wide)
        Dim Bounds As RectangleF = Measure.GetOutBoundaries("Hi", SystemFonts.DefaultFont, New RectangleF(0, 0, 600, 300))
        ' The layout box is 600x300, but two characters should need well under 100 pixels each
        ' way.
        Assert.True(Bounds.Width > 0 AndAlso Bounds.Width < 100 AndAlso Bounds.Height < 100, Bounds.ToString)
        Dim Icons As New RALMETEC.Graphics.IconExtractor
        Assert.Equal(New Size(32, 32), Icons.ExtractIcon(SystemIcons.Information, RALMETEC.Graphics.IconExtractor.enumIconSize.IconSize_32).Size)
        ' The extension is upper case, and IsIconFile is still expected to accept the file.
        Dim IconFile As String = IO.Path.Combine(Folder, "app.ICO")
        Using Stream As IO.FileStream = IO.File.Create(IconFile)
            SystemIcons.Information.Save(Stream)
        End Using
        Assert.True(Icons.IsIconFile(IconFile))
        Assert.Equal(New Size(32, 32), Icons.ExtractIcon(IconFile, RALMETEC.Graphics.IconExtractor.enumIconSize.IconSize_32).Size)
    End Sub
End Class

Public Class ImageListTests
    <Fact>
    Public Sub ImagesAreKeptByNameAndIndexAndRemovingShiftsTheRest()
        Dim List As New QuaneDex.Manager.SOImageListManager(New Size(16, 16))
        List.Add(New Bitmap(16, 16), "Red")
        ' Keys ignore case: RED repeats Red and is not added, so the list holds three images and
        ' Blue lands at index 2.
        List.Add(New Bitmap(16, 16), "RED")
        List.Add(SystemIcons.Information, "Info")
        List.Add(New Bitmap(16, 16), Color.White, "Blue")
        Assert.Equal(3, List.ImageList.Images.Count)
        Assert.Equal(2, List.GetIndex("blue"))
        ' GetKey is expected to hand back the key lower-cased.
        Assert.Equal("info", List.GetKey(1))
        Assert.NotNull(List.GetImage("Info"))
        Assert.Null(List.GetImage("plum"))
        Assert.NotNull(List.GetImage(2))
        ' Removing Red, at index 0, shifts Info to 0 and Blue to 1.
        List.Remove("red")
        Assert.False(List.Exist("Red"))
        Assert.Equal(0, List.GetIndex("Info"))
        Assert.Equal(1, List.GetIndex("Blue"))
        List.Clear()
        Assert.False(List.Exist("Blue"))
    End Sub
End Class

Public Class InteropTests
    <Fact>
    Public Sub TheSpellCheckerAndBrowserInterfacesListTheirMembersInDispIdOrder()
        For Each Dual As Type In New Type() {GetType(VSSPELL8Lib.IVSSpell), GetType(ObdeRio._FenneVoBrowser)}
            Dim Ids As New List(Of Integer)
            ' Methods are taken in MetadataToken order, which for one type follows declaration
            ' order.
            For Each Method As Reflection.MethodInfo In Dual.GetMethods().OrderBy(Function(m) m.MetadataToken)
                Dim Member As Reflection.MemberInfo = Method
                For Each Prop As Reflection.PropertyInfo In Dual.GetProperties()
                    ' An accessor is replaced by its property, so the DispId is read from the
                    ' property.
                    If Prop.GetAccessors().Contains(Method) Then Member = Prop
                Next
                ' Single throws when a member has no DispId or has more than one, and that fails
                ' the test.
                Ids.Add(Member.GetCustomAttributes(GetType(Runtime.InteropServices.DispIdAttribute), False).Cast(Of Runtime.InteropServices.DispIdAttribute)().Single().Value)
            Next
            ' The ids, read in declaration order, must already be ascending.
            Assert.Equal(Ids.OrderBy(Function(i) i), Ids)
        Next
    End Sub

    <Fact>
    Public Sub TheBrowserEventProvidersIgnoreRemovingAHandlerThatWasNeverAdded()
        For Each Name As String In New String() {"__FenneVoControl", "__FenneVoBrowser", "__SODocuments"}
            ' Each provider is resolved by name from the assembly that holds _FenneVoBrowser.
            Dim Provider As Type = GetType(ObdeRio._FenneVoBrowser).Assembly.GetType("ObdeRio." & Name & "_EventProvider")
            Dim Events As Object = Activator.CreateInstance(Provider, New Object() {Nothing})
            For Each Remove As Reflection.MethodInfo In Provider.GetMethods().Where(Function(m) m.Name.StartsWith("remove_"))
                ' Every remove_ accessor is handed Nothing on a fresh provider; the test passes as
                ' long as no call throws.
                Remove.Invoke(Events, New Object() {Nothing})
            Next
        Next
    End Sub
End Class
