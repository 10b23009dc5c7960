' Provides an editable image pipeline. LoadSourceImage reads a file into the source image and
' points the target image at that same object. The drawing, overlay and resize calls then change
' the target, and Save writes it out in a chosen format. Most drawing methods come in pairs: one
' takes an explicit base image and another falls back to the target. Each drawing call paints onto
' the image it is given and returns that same reference. Resize swaps in a new bitmap, after which
' source and target are separate objects.
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports System.IO
Imports System.Drawing.Imaging

Public Class GraphicsOperations
    Implements IDisposable

#Region "Private Members"

    ''' <summary>
    ''' Image read from disk by LoadSourceImage. Image.FromFile keeps that file open until the image
    ''' is disposed.
    ''' </summary>
    Private _SourceImg As System.Drawing.Image
    ''' <summary>
    ''' Image that draw, overlay, resize and save calls work on. Right after a load it is the very
    ''' same object as _SourceImg.
    ''' </summary>
    Private _TargetImg As System.Drawing.Image
    Private _SourceIsLoaded As Boolean
    ''' <summary>
    ''' Untyped field; LoadSourceImage stores the loaded image's RawFormat here.
    ''' </summary>
    Private _SourceImgFormat

    ''' <summary>
    ''' Starts False, so a DisposeAllImages call before any load still runs the dispose lines. Their
    ''' errors are skipped there.
    ''' </summary>
    Private _ImagesDisposed As Boolean = False

    Private _SourceImagePath As String
    Private _LastSavedFile As String


#End Region


#Region "Interface"

    ''' <summary>
    ''' Works on a Bitmap copy of SourceImage and leaves _TargetImg untouched; the caller owns the
    ''' returned bitmap. Example: CropCoords (10, 20, 100, 50) gives a 100x50 image holding source
    ''' pixels x 10..109 and y 20..69. The result keeps the source's pixel format.
    ''' </summary>
    Public Function CropImage(ByRef SourceImage As System.Drawing.Image, ByVal CropCoords As Rectangle) As System.Drawing.Image
        'Rectangle CropCoords gets the x,y position of the left upper corner of crop-rectangle -> cropRect.X|Y
        'and the Width and Height of the crop-rectangle NOT the bottom-right-coordinates.
        'Please be aware to transform Mouseevent-Coords first.

        Dim cropDest As Bitmap
        Dim cropGraphic As System.Drawing.Graphics
        Dim cropSource As Bitmap = New Bitmap(SourceImage)
        Dim cropRectD As Rectangle

        'New Destination-Image with size = CropRect
        cropDest = New Bitmap(CropCoords.Width, CropCoords.Height, cropSource.PixelFormat)
        'New graphics from destinationimage
        cropGraphic = System.Drawing.Graphics.FromImage(cropDest)

        cropGraphic.InterpolationMode = InterpolationMode.HighQualityBicubic
        'new destination-size EQUALS cropsize
        cropRectD = New Rectangle(0, 0, CropCoords.Width, CropCoords.Height)
        ' Source and destination rectangles have equal width and height, so pixels are copied
        ' without scaling.
        cropGraphic.DrawImage(cropSource, cropRectD, CropCoords.X, CropCoords.Y, CropCoords.Width, CropCoords.Height, GraphicsUnit.Pixel)

        cropGraphic.Dispose()

        Return cropDest

    End Function

    ''' <summary>
    ''' Paints straight onto BaseImage and returns that same reference, not a copy.
    ''' Graphics.FromImage throws for images with an indexed pixel format.
    ''' </summary>
    Public Function DrawLine(ByRef BaseImage As Image, ByRef oPen As Pen, ByVal X1 As Single, ByVal Y1 As Single, ByVal X2 As Single, ByVal Y2 As Single) As System.Drawing.Image
        Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(BaseImage)

        g.CompositingQuality = CompositingQuality.HighQuality
        g.InterpolationMode = InterpolationMode.HighQualityBicubic
        g.SmoothingMode = SmoothingMode.AntiAlias

        g.DrawLine(oPen, X1, Y1, X2, Y2)
        g.Dispose()

        Return BaseImage


    End Function


    ''' <summary>
    ''' DrawString wraps the text inside BoundingRectangle and clips to it, with anti-aliased
    ''' glyphs. Like DrawLine, it changes BaseImage in place.
    ''' </summary>
    Public Function DrawText(ByRef BaseImage As Image, ByVal Text As String, ByRef oFont As Font, ByRef Brush As Brush, ByRef BoundingRectangle As RectangleF) As System.Drawing.Image

        Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(BaseImage)

        g.CompositingQuality = CompositingQuality.HighQuality
        g.InterpolationMode = InterpolationMode.HighQualityBicubic
        g.SmoothingMode = SmoothingMode.AntiAlias
        g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias


        g.DrawString(Text, oFont, Brush, BoundingRectangle)
        g.Dispose()

        Return BaseImage


    End Function

    ''' <summary>
    ''' Draws on the current target image.
    ''' </summary>
    Public Function DrawText(ByVal Text As String, ByRef oFont As Font, ByRef Brush As Brush, ByRef BoundingRectangle As RectangleF) As System.Drawing.Image
        Return DrawText(_TargetImg, Text, oFont, Brush, BoundingRectangle)
    End Function

    ''' <summary>
    ''' Draws the rectangle's diagonal from top-left to bottom-right. Example: (10, 10, 30, 20)
    ''' draws from (10, 10) to (40, 30).
    ''' </summary>
    Public Function DrawLine(ByRef BaseImage As Image, ByRef oPen As Pen, ByVal Corners As Rectangle) As System.Drawing.Image
        Return DrawLine(BaseImage, oPen, Corners.X, Corners.Y, Corners.Right, Corners.Bottom)


    End Function


    ''' <summary>
    ''' Line on the current target image.
    ''' </summary>
    Public Function DrawLine(ByRef oPen As Pen, ByRef X1 As Single, ByVal Y1 As Single, ByVal X2 As Single, ByVal Y2 As Single) As System.Drawing.Image
        Return DrawLine(_TargetImg, oPen, X1, Y1, X2, Y2)
    End Function


    Public Function DrawLine(ByRef oPen As Pen, ByRef Corners As Rectangle) As System.Drawing.Image
        Return DrawLine(_TargetImg, oPen, Corners.X, Corners.Y, Corners.Right, Corners.Bottom)
    End Function

    ''' <summary>
    ''' Scales OverLayImg to fill R and paints it onto BaseImage in place.
    ''' </summary>
    Public Function OverlayImage(ByRef BaseImage As Image, ByRef OverLayImg As Image, ByRef R As Rectangle) As System.Drawing.Image

        Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(BaseImage)

        g.CompositingQuality = CompositingQuality.HighQuality
        g.InterpolationMode = InterpolationMode.HighQualityBicubic

        g.DrawImage(OverLayImg, R)
        g.Dispose()

        Return BaseImage


    End Function

    Public Function OverlayImage(ByRef OverLayImg As Image, ByVal r As Rectangle) As System.Drawing.Image

        Return OverlayImage(_TargetImg, OverLayImg, r)

    End Function

    ''' <summary>
    ''' Stretches the overlay across the whole base image.
    ''' </summary>
    Public Function OverlayImage(ByRef BaseImage As Image, ByRef OverLayImg As Image) As System.Drawing.Image

        Return OverlayImage(BaseImage, OverLayImg, New Rectangle(0, 0, BaseImage.Width, BaseImage.Height))

    End Function

    ''' <summary>
    ''' The Single arguments are converted to Integer for the Rectangle, so fractions are rounded.
    ''' </summary>
    Public Function OverlayImage(ByRef OverLayImg As Image, ByVal X As Single, ByVal Y As Single, ByVal Width As Single, ByVal Height As Single) As System.Drawing.Image

        Return OverlayImage(_TargetImg, OverLayImg, New Rectangle(X, Y, Width, Height))

    End Function

    ''' <summary>
    ''' Places the overlay at its own size with its top-left corner at X, Y.
    ''' </summary>
    Public Function OverlayImage(ByRef OverLayImg As Image, ByVal X As Single, ByVal Y As Single) As System.Drawing.Image

        Return OverlayImage(_TargetImg, OverLayImg, New Rectangle(X, Y, OverLayImg.Width, OverLayImg.Height))

    End Function

    ''' <summary>
    ''' Path Save last wrote to, after its extension was corrected. It is Nothing if that save
    ''' failed.
    ''' </summary>
    Public ReadOnly Property LastSavedFile() As String
        Get
            Return _LastSavedFile
        End Get

    End Property


    Public Property SourceImagePath() As String
        Get
            Return _SourceImagePath
        End Get
        Set(ByVal Value As String)
            _SourceImagePath = Value

        End Set
    End Property

    Public Sub DisposeAllImages()
        On Error Resume Next

        ' The flag is set back to False when a source image is loaded, so each loaded image is
        ' disposed once.
        If _ImagesDisposed Then Exit Sub
        _ImagesDisposed = True
        _SourceIsLoaded = False
        _SourceImg.Dispose()
        _TargetImg.Dispose()

    End Sub

    Public Sub IndexImage()

        On Error Resume Next

    End Sub

    ''' <summary>
    ''' Untyped. After a load it holds the ImageFormat taken from RawFormat.
    ''' </summary>
    Public Property SourceImgFormat()
        Get
            Return _SourceImgFormat
        End Get
        Set(ByVal Value)
            _SourceImgFormat = Value
        End Set
    End Property

    ''' <summary>
    ''' Setting a new target does not dispose the old one. DisposeAllImages only releases whatever
    ''' is current at that moment.
    ''' </summary>
    Public Property TargetImg() As System.Drawing.Image
        Get
            Return _TargetImg
        End Get
        Set(ByVal Value As System.Drawing.Image)
            _TargetImg = Value

        End Set
    End Property

    Public Property SourceImg() As System.Drawing.Image
        Get
            Return _SourceImg
        End Get
        Set(ByVal Value As System.Drawing.Image)
            _SourceImg = Value

        End Set
    End Property

    Public ReadOnly Property SourceIsLoaded() As Boolean
        Get

            Return _SourceIsLoaded
        End Get
    End Property

    ''' <summary>
    ''' Earlier images are always disposed first. If the file does not exist, the function returns
    ''' its default False and nothing stays loaded. Exceptions from Image.FromFile, such as for a
    ''' non-image file, are not caught here.
    ''' </summary>
    Public Function LoadSourceImage(ByVal SourcePath As String) As Boolean

        DisposeAllImages()


        If File.Exists(SourcePath) Then


            _SourceImg = System.Drawing.Image.FromFile(SourcePath)
            ' Re-arms DisposeAllImages so this new image will be released.
            _ImagesDisposed = False

            ' Makes the target share the new source object.
            ResetTargetImageToSourceImage()

            _SourceImgFormat = _SourceImg.RawFormat


            _SourceIsLoaded = _SourceImg IsNot Nothing

            Return _SourceIsLoaded

        End If

    End Function

    ''' <summary>
    ''' Assigns the same object, not a copy, so drawing on the target also changes the source. After
    ''' Resize has built a separate bitmap, this points the target back at the source.
    ''' </summary>
    Public Sub ResetTargetImageToSourceImage()
        _TargetImg = _SourceImg
    End Sub


    ''' <summary>
    ''' Takes the text after the last dot and lowercases it. With no dot, LastIndexOf gives -1 and
    ''' the whole string is tested: "png" alone passes, while "C:\a.b\pic" gives "b\pic" and fails.
    ''' </summary>
    Public Function IsSupportedType(ByVal FileOrFilePath As String) As Boolean

        Dim fileExt As String = FileOrFilePath.Substring(FileOrFilePath.LastIndexOf(".") + 1).ToLower

        Select Case fileExt
            Case "bmp", "gif", "jpg", "jpeg", "tif", "tiff", "wmf", "png"
                Return True
            Case Else
                Return False
        End Select

    End Function

    ''' <summary>
    ''' Values start at 1, so the default value 0 matches no case in the methods below.
    ''' </summary>
    Public Enum EnumImageTypes
        EnumImageTypes_JPEG = 1
        EnumImageTypes_BMP = 2
        EnumImageTypes_TIFF = 3
        EnumImageTypes_GIF = 4
        EnumImageTypes_METAFILE = 5
        EnumImageTypes_PNG = 6
        EnumImageTypes_BMPIndexed = 7

    End Enum

#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Derives the extension from the same format that Save passes to Image.Save, so the name and
    ''' the data match. BMP and BMPIndexed both get "Bmp".
    ''' </summary>
    Private Function CorrectSaveFilename(ByVal OriginalFileName As String, ByVal ImageFormat As EnumImageTypes) As String


        Dim NewExt As String

        Select Case ImageFormat
            Case EnumImageTypes.EnumImageTypes_BMP, EnumImageTypes.EnumImageTypes_BMPIndexed
                NewExt = "Bmp"
            Case EnumImageTypes.EnumImageTypes_GIF
                NewExt = "Gif"
            Case EnumImageTypes.EnumImageTypes_JPEG
                NewExt = "Jpg"
            Case EnumImageTypes.EnumImageTypes_TIFF
                NewExt = "Tif"
            Case EnumImageTypes.EnumImageTypes_METAFILE
                NewExt = "Wmf"
            Case EnumImageTypes.EnumImageTypes_PNG
                NewExt = "Png"


        End Select

        ' Replaces or adds the file name's extension, so "pic.jpeg" with PNG becomes "pic.Png" and
        ' "pic" becomes "pic.Png". An undefined format leaves no extension, which IsSupportedType
        ' rejects.
        Return Path.ChangeExtension(OriginalFileName, NewExt)

    End Function
#End Region

#Region "Tools"
    ''' <summary>
    ''' Save calls this only after the extension check has passed, so from there the Nothing case is
    ''' not reached. BMPIndexed yields the ordinary Bmp format.
    ''' </summary>
    Private Function GetFormatObjectBasedOnImageType(ByVal ImageFormat As EnumImageTypes) As System.Drawing.Imaging.ImageFormat

        Select Case ImageFormat
            Case EnumImageTypes.EnumImageTypes_BMP
                Return System.Drawing.Imaging.ImageFormat.Bmp
            Case EnumImageTypes.EnumImageTypes_GIF
                Return System.Drawing.Imaging.ImageFormat.Gif
            Case EnumImageTypes.EnumImageTypes_JPEG
                Return System.Drawing.Imaging.ImageFormat.Jpeg
            Case EnumImageTypes.EnumImageTypes_TIFF
                Return System.Drawing.Imaging.ImageFormat.Tiff
            Case EnumImageTypes.EnumImageTypes_METAFILE
                Return System.Drawing.Imaging.ImageFormat.Wmf
            Case EnumImageTypes.EnumImageTypes_PNG
                Return System.Drawing.Imaging.ImageFormat.Png
            Case EnumImageTypes.EnumImageTypes_BMPIndexed
                Return System.Drawing.Imaging.ImageFormat.Bmp
            Case Else
                Return Nothing

        End Select

    End Function

#End Region

#Region "Save"
    Public Sub Save(ByVal TargetFilePath As String, ByVal ImageFormat As EnumImageTypes, Optional ByVal OverWriteIfExist As Boolean = True)
        ' Errors are skipped, so a failed delete or save raises nothing; LastSavedFile is then
        ' Nothing.
        On Error Resume Next
        ' The extension may change here, so the file written can differ from the path passed in.
        TargetFilePath = CorrectSaveFilename(TargetFilePath, ImageFormat)


        If IsSupportedType(TargetFilePath) Then
            ' With OverWriteIfExist False, an existing file is kept and Save is still attempted on
            ' that path.
            If File.Exists(TargetFilePath) AndAlso OverWriteIfExist Then
                File.Delete(TargetFilePath)
            End If

            _TargetImg.Save(TargetFilePath, GetFormatObjectBasedOnImageType(ImageFormat))
            If Err.Number = 0 Then _LastSavedFile = TargetFilePath Else _LastSavedFile = Nothing
        Else
            _LastSavedFile = Nothing
        End If


    End Sub
#End Region

#Region "Resize TargetImg"

    ''' <summary>
    ''' Stretches to exactly this size with no aspect handling. CInt rounds halves to even, so 266.5
    ''' becomes 266. The target becomes a new bitmap, separate from the source.
    ''' </summary>
    Public Sub Resize(ByVal Width As Double, ByVal Height As Double)

        _TargetImg = New Bitmap(_TargetImg, CInt(Width), CInt(Height))

    End Sub

    ''' <summary>
    ''' Scales so the longer side equals NewBoundingDimension and keeps the aspect ratio; a square
    ''' is scaled by width. It can enlarge too: 800x600 with 400 gives 400x300, and 600x800 gives
    ''' 300x400.
    ''' </summary>
    Public Sub Resize(ByVal NewBoundingDimension As Double)
        Dim ratio As Double = 1

        If _TargetImg.Height > _TargetImg.Width Then
            ratio = NewBoundingDimension / _TargetImg.Height
        Else
            ratio = NewBoundingDimension / _TargetImg.Width
        End If


        Dim newWidth As Double = _TargetImg.Width * ratio
        Dim newHeight As Double = _TargetImg.Height * ratio

        Resize(newWidth, newHeight)

    End Sub

    Public Sub Resize(ByVal MaxWidth As Double, ByVal MaxHeight As Double, ByVal KeepAspectRatio As Boolean)
        Dim ratio As Double
        Dim doResize As Boolean

        ' Scale the output size.
        Dim sourceSize As New Size(_TargetImg.Width, _TargetImg.Height)

        ' The first pass fits the longer side to its maximum and can enlarge: 100x50 into 400x400
        ' gives ratio 4 and 400x200.
        If sourceSize.Height > sourceSize.Width Then
            ratio = MaxHeight / sourceSize.Height
        Else
            ratio = MaxWidth / sourceSize.Width
        End If

        sourceSize.Width = sourceSize.Width * ratio
        sourceSize.Height = sourceSize.Height * ratio

        ' *** If the source is bigger on any dimension, then make it smaller - applying Aspect Ratio
        ' The second pass shrinks again if a side still exceeds its maximum. Size holds Integers,
        ' so each step rounds: 800x600 into 400x200 gives 400x300, then 267x200.
        If sourceSize.Height > MaxHeight Then
            ratio = MaxHeight / sourceSize.Height
            doResize = True
        ElseIf sourceSize.Width > MaxWidth Then
            ratio = MaxWidth / sourceSize.Width
            doResize = True
        End If

        If doResize Then
            sourceSize.Width = sourceSize.Width * ratio
            sourceSize.Height = sourceSize.Height * ratio
        End If

        ' Without KeepAspectRatio, all of the above is discarded and the image is stretched to
        ' exactly MaxWidth x MaxHeight.
        If Not KeepAspectRatio Then
            sourceSize.Width = CType(MaxWidth, Integer)
            sourceSize.Height = CType(MaxHeight, Integer)
        End If

        ' Resize the output image.
        Resize(sourceSize.Width, sourceSize.Height)

    End Sub

#End Region

#Region "Dispose"


    ''' <summary>
    ''' Releases both images through DisposeAllImages.
    ''' </summary>
    Public Sub Dispose() Implements System.IDisposable.Dispose
        DisposeAllImages()

    End Sub

#End Region

End Class
