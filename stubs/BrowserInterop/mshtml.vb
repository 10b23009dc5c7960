' Stand-in for the browser's HTML document interop types (mshtml), which no package serves: only the
' members that the project calls, holding what the page would. Nothing here renders a page.
Namespace mshtml

    Public Interface IHTMLElement
        ReadOnly Property tagName() As String
    End Interface

    Public Class HTMLImg
        Implements IHTMLElement

        Public src As String

        Public ReadOnly Property tagName() As String Implements IHTMLElement.tagName
            Get
                Return "IMG"
            End Get
        End Property
    End Class

    Public Class FramesCollection
        Public Frames As New List(Of Object)

        Public ReadOnly Property length() As Integer
            Get
                Return Frames.Count
            End Get
        End Property

        Public Function item(ByRef pvarIndex As Object) As Object
            Return Frames(CInt(pvarIndex))
        End Function
    End Class

    Public Interface DispHTMLDocument
    End Interface

    Public Class HTMLDocumentClass
        Public frames As New FramesCollection
        Public activeElement As IHTMLElement
    End Class
End Namespace
