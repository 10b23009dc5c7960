Namespace Helpers

    ''' <summary>
    ''' Reads the clipboard's HTML format: a header of "Name:value" lines whose StartHTML and EndHTML
    ''' give the byte offsets of the page, and whose SourceURL names where it was copied from. Text
    ''' without that header is taken as the page itself.
    ''' </summary>
    Friend Class SOHTMLFormatHelper
        Friend FullHTML As String
        Friend SourceURL As String

        Friend Sub New(ByVal HTML As String)
            FullHTML = HTML
            Dim Header As Match = Regex.Match(HTML, "^Version:.*?StartHTML:(-?\d+).*?EndHTML:(-?\d+)", RegexOptions.Singleline)
            If Not Header.Success Then Exit Sub
            SourceURL = Regex.Match(HTML, "^SourceURL:(.*?)\r?$", RegexOptions.Multiline).Groups(1).Value
            Dim Bytes() As Byte = Encoding.UTF8.GetBytes(HTML)
            Dim StartHTML As Integer = CInt(Header.Groups(1).Value)
            Dim EndHTML As Integer = CInt(Header.Groups(2).Value)
            If StartHTML >= 0 And EndHTML <= Bytes.Length And EndHTML > StartHTML Then
                FullHTML = Encoding.UTF8.GetString(Bytes, StartHTML, EndHTML - StartHTML)
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Finds the images and links of a page and makes relative URLs absolute.
    ''' </summary>
    Friend Class SOHTMLHelper
        Friend Enum EnumExpressionKey
            EnumParseImages = 1
            EnumParseLinks = 2
        End Enum

        ''' <summary>
        ''' The src of each img tag, or the href of each a tag, in page order.
        ''' </summary>
        Friend Function ParseHTML(ByVal HTML As String, ByVal Key As EnumExpressionKey) As ArrayList
            Dim Pattern As String = "<a\s[^>]*?href\s*=\s*(?:""([^""]*)""|'([^']*)'|([^\s>]+))"
            If Key = EnumExpressionKey.EnumParseImages Then Pattern = "<img\s[^>]*?src\s*=\s*(?:""([^""]*)""|'([^']*)'|([^\s>]+))"
            Dim URLs As New ArrayList
            For Each m As Match In Regex.Matches(HTML, Pattern, RegexOptions.IgnoreCase)
                URLs.Add(m.Groups(1).Value & m.Groups(2).Value & m.Groups(3).Value)
            Next
            Return URLs
        End Function

        ''' <summary>
        ''' URL made absolute against BaseURL; an absolute URL, or one with no usable base, stays as
        ''' it is.
        ''' </summary>
        Friend Function RelativeToURL(ByVal URL As String, ByVal BaseURL As String) As String
            Dim Base As Uri = Nothing
            Dim Result As Uri = Nothing
            If Uri.TryCreate(BaseURL, UriKind.Absolute, Base) AndAlso Uri.TryCreate(Base, URL, Result) Then Return Result.ToString
            Return URL
        End Function
    End Class
End Namespace
