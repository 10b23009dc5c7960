' RALMETEC.WebServices: the server's transport handling and the client's licence check.
Public Class WebServicesTests
    ''' <summary>
    ''' Stands in for a real service: it upper-cases the payload, and the payload "fail" makes it
    ''' throw so the error path can be checked.
    ''' </summary>
    Private Class EchoService
        Inherits RALMETEC.WebServices.Server.ServerWebService

        Protected Overrides Sub ProcessIncomingTransport(ByRef o As RALMETEC.WebServices.Abstracts.TransportAbstract)
            If o.Data = "fail" Then Throw New InvalidOperationException("cannot serve " & o.Data)
            o.Data = o.Data.ToUpper
        End Sub
    End Class

    ''' <summary>
    ''' Sets only Data and ProcessMode on the transport; Mode defaults to Live, so callers pass
    ''' Testing explicitly.
    ''' </summary>
    Private Shared Function Transport(ByVal Data As String, Optional ByVal Mode As RALMETEC.WebServices.Abstracts.TransportAbstract.EnumTransportProcessMode = RALMETEC.WebServices.Abstracts.TransportAbstract.EnumTransportProcessMode.Live) As RALMETEC.WebServices.Abstracts.TransportAbstract
        Dim o As New RALMETEC.WebServices.Abstracts.TransportAbstract
        o.Data = Data
        o.ProcessMode = Mode
        Return o
    End Function

    <Fact>
    Public Sub TheServerGrantsALiveTransportFailsOnAnErrorAndLeavesATestOneAlone()
        Dim Service As New EchoService
        Dim Answer = Service.ProcessComand(Transport("hello"))
        Assert.Equal(RALMETEC.WebServices.Abstracts.TransportAbstract.EnumTransportStatus.ConnectionGranted, Answer.ConnectionStatus)
        Assert.Equal("HELLO", Answer.Data)
        Assert.False(Answer.HasErrors)
        ' The thrown exception is expected back inside the transport as status ConnectionFailed,
        ' HasErrors true and the message "cannot serve fail", rather than escaping the call.
        Answer = Service.ProcessComand(Transport("fail"))
        Assert.Equal(RALMETEC.WebServices.Abstracts.TransportAbstract.EnumTransportStatus.ConnectionFailed, Answer.ConnectionStatus)
        Assert.Equal("cannot serve fail", Answer.Exception)
        Assert.True(Answer.HasErrors)
        ' In Testing mode the status is expected to stay NoneSet and the data lowercase, so the
        ' override's upper-casing must not show.
        Answer = Service.ProcessComand(Transport("hello", RALMETEC.WebServices.Abstracts.TransportAbstract.EnumTransportProcessMode.Testing))
        Assert.Equal(RALMETEC.WebServices.Abstracts.TransportAbstract.EnumTransportStatus.NoneSet, Answer.ConnectionStatus)
        Assert.Equal("hello", Answer.Data)
    End Sub

    <Fact>
    Public Sub AClientWithoutAValidKeyIsRefusedAndAFailureComesBackAsAFailedTransport()
        ' The key "any key" is expected to fail validation, so the call is refused with "Client
        ' not valid".
        Dim Client As New RALMETEC.WebServices.Client.ClientApplication("any key")
        Dim Answer = Client.ProcessOutgoingTransport(Transport("hello"), "http://127.0.0.1:9/service.asmx")
        Assert.Equal(RALMETEC.WebServices.Abstracts.TransportAbstract.EnumTransportStatus.ConnectionFailed, Answer.ConnectionStatus)
        Assert.Equal("Client not valid", Answer.Exception)
        ' A Nothing transport is expected to come back as a failed transport carrying the client's
        ' error prefix, not as a thrown exception.
        Answer = Client.ProcessOutgoingTransport(Nothing, "http://127.0.0.1:9/service.asmx")
        Assert.Equal(RALMETEC.WebServices.Abstracts.TransportAbstract.EnumTransportStatus.ConnectionFailed, Answer.ConnectionStatus)
        Assert.StartsWith("RALMETEC Client Error Message - ", Answer.Exception)
    End Sub

    <Fact>
    Public Sub AConnectionArgumentMakesItsProxyFromHostPortAndCredentials()
        Dim e As New RALMETEC.WebServices.Abstracts.ConnectionArgument
        ' Host and port alone are enough for ProxySettingsExist to become True; credentials are
        ' not needed.
        Assert.False(e.ProxySettingsExist)
        e.ProxyHost = "proxy.example"
        e.ProxyPort = 3128
        Assert.True(e.ProxySettingsExist)
        e.Credentials = New Net.NetworkCredential("user", "secret")
        Assert.Equal(New Uri("http://proxy.example:3128/"), e.Proxy.Address)
        Assert.Same(e.Credentials, e.Proxy.Credentials)
    End Sub
End Class
