' A client-side entry point that wraps one ClientWebServiceProxy, built from a key at
' construction, and sends TransportAbstract messages through it. ProcessOutgoingTransport points
' the proxy at the caller's URL, applies any proxy settings and returns either the service's reply
' or a new transport marked ConnectionFailed. Exceptions are caught rather than passed on. The
' dialog methods show a settings form and return the argument it yields.
Namespace Client
Public Class ClientApplication

    Private WithEvents _ClientProxy As ClientWebServiceProxy
    Public Function ShowProxySettingDialog(ByVal o As Abstracts.WebProxyArgument) As Abstracts.WebProxyArgument

        Dim oForm As frmProxySettings = New frmProxySettings
        o = oForm.GetProxySetting(o)
        Try

            oForm.Dispose()

        Catch : End Try

        Return o

    End Function
    Public Function ShowProxySettingDialog() As Abstracts.WebProxyArgument
        Return ShowProxySettingDialog(New Abstracts.WebProxyArgument)
    End Function
    Public Function ProcessOutgoingTransport(ByVal e As Abstracts.ConnectionArgument, ByVal o As Abstracts.TransportAbstract) As Abstracts.TransportAbstract
        Try
            _ClientProxy.Url = e.RemoteServiceURL
            ' Because the proxy object lives across calls, a call without proxy settings keeps any
            ' proxy assigned by an earlier call.
            If e.ProxySettingsExist Then _ClientProxy.Proxy = e.Proxy

            o.ConnectionStatus = Abstracts.TransportAbstract.EnumTransportStatus.NoneSet
            ' ProcessComand returns a different object rather than updating o, so the result has
            ' to be reassigned.
            o = _ClientProxy.ProcessComand(o)

        Catch ex As Exception

            ' The failure result is a new object, so the caller's data and key are not carried
            ' into it.
            o = New Abstracts.TransportAbstract
            o.ConnectionStatus = Abstracts.TransportAbstract.EnumTransportStatus.ConnectionFailed
            o.Exception = "RALMETEC Client Error Message - " & ex.Message

        End Try
        Return o
    End Function
    ''' <summary>
    ''' A new ConnectionArgument has port 0 and no proxy, so ProxySettingsExist is false and no
    ''' proxy is applied.
    ''' </summary>
    Public Function ProcessOutgoingTransport(ByVal o As Abstracts.TransportAbstract, ByVal RemoteServiceURL As String) As Abstracts.TransportAbstract
        Dim e As New Abstracts.ConnectionArgument
        e.RemoteServiceURL = RemoteServiceURL
        Return ProcessOutgoingTransport(e, o)
    End Function

    Public Sub New(ByVal Key As String)
        _ClientProxy = New ClientWebServiceProxy(Key)
    End Sub

End Class
End Namespace
