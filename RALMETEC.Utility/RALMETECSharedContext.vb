' Supplies HttpRequest and HttpResponse to derived utilities from either a page or an HttpContext,
' preferring the page when both are set.
Imports System.Web

Public MustInherit Class RALMETECSharedContext


    Public PageObject As Web.UI.Page
    Public ContextObject As System.Web.HttpContext

    Public Sub New()

    End Sub

    Public Function Response() As HttpResponse

        If PageObject Is Nothing Then
            Try
                Return Me.ContextObject.Response
            Catch
            End Try
        Else
            Try
                Return PageObject.Response
            Catch
            End Try
        End If


    End Function

    ''' <summary>
    ''' If neither is set, the null access is caught and the function ends without a Return,
    ''' yielding Nothing. GetProtocol relies on this.
    ''' </summary>
    Public Function Request() As HttpRequest
        If PageObject Is Nothing Then
            Try
                Return Me.ContextObject.Request
            Catch
            End Try
        Else
            Try
                Return PageObject.Request
            Catch
            End Try
        End If


    End Function


End Class
