''' <summary>
''' Prints an image on one page of the default printer, scaled down to fit inside the margins.
''' </summary>
Public Class PrintCoreAdapter

    ''' <summary>
    ''' Each call builds a new document, so the page handler captures this call's Image and Title.
    ''' </summary>
    Public Sub PrintImage(ByVal Image As Image, ByVal Title As String)
        CreateDocument(Image, Title).Print()
    End Sub

    Public Sub PrintPreviewImage(ByVal Image As Image, ByVal Title As String)
        Dim Preview As New PrintPreviewDialog
        Preview.Document = CreateDocument(Image, Title)
        Preview.ShowDialog()
    End Sub

    Private Function CreateDocument(ByVal Image As Image, ByVal Title As String) As PrintDocument
        Dim Document As New PrintDocument
        Document.DocumentName = Title
        ' The handler runs once per printed page and never sets HasMorePages, so printing stops
        ' after the first page.
        AddHandler Document.PrintPage, Sub(sender As Object, e As PrintPageEventArgs)
                                           Dim Area As Rectangle = e.MarginBounds
                                           ' Scale is capped at 1, so a small image prints at its
                                           ' own size and a large one shrinks by the tighter
                                           ' ratio. For example, an 800 by 400 image in 600 by 600
                                           ' margins gives Min(1, Min(0.75, 1.5)) = 0.75 and is
                                           ' drawn 600 by 300.
                                           Dim Scale As Double = Math.Min(1, Math.Min(Area.Width / Image.Width, Area.Height / Image.Height))
                                           e.Graphics.DrawImage(Image, Area.X, Area.Y, CInt(Image.Width * Scale), CInt(Image.Height * Scale))
                                       End Sub
        Return Document
    End Function
End Class
