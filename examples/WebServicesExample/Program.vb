' A server that answers a transport, and a client, which without a valid licence key is refused.
Module Program
    Private Class GreetingService
        Inherits RALMETEC.WebServices.Server.ServerWebService

        ''' <summary>
        ''' Because o is ByRef, the changed Data reaches the caller in the returned transport.
        ''' </summary>
        Protected Overrides Sub ProcessIncomingTransport(ByRef o As RALMETEC.WebServices.Abstracts.TransportAbstract)
            o.Data = "Hello, " & o.Data
        End Sub
    End Class

    Sub Main()
        Dim Request As New RALMETEC.WebServices.Abstracts.TransportAbstract
        Request.Data = "world"
        ' The service object is called directly in this process, with no HTTP involved.
        Dim Answer = New GreetingService().ProcessComand(Request)
        Console.WriteLine("Server: {0} ({1})", Answer.Data, Answer.ConnectionStatus)
        Request = New RALMETEC.WebServices.Abstracts.TransportAbstract
        ' The key "no key" is not the licence key, so the printed Exception and ConnectionStatus
        ' report the refusal instead of a service reply.
        Answer = New RALMETEC.WebServices.Client.ClientApplication("no key").ProcessOutgoingTransport(Request, "http://127.0.0.1/service.asmx")
        Console.WriteLine("Client: {0} ({1})", Answer.Exception, Answer.ConnectionStatus)
    End Sub
End Module
