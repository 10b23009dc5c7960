' A SOAP client for a single ProcessComand operation that exchanges a TransportAbstract with a
' remote service. The constructor compares the supplied key with a fixed string and records the
' result. That result, together with a non-empty Url, gates the synchronous call; when either is
' missing, the call returns a ConnectionFailed transport without contacting the service. The
' synchronous path turns any service exception into a failed transport, whereas the Begin/End pair
' calls the service directly with no key or URL check.
Namespace Client
<System.Web.Services.Protocols.SoapDocumentServiceAttribute(RoutingStyle:=System.Web.Services.Protocols.SoapServiceRoutingStyle.RequestElement), _
System.Web.Services.WebServiceBindingAttribute(Name:="ClientSoap", [Namespace]:="http://tempuri.org/"), _
System.Diagnostics.DebuggerStepThroughAttribute(), _
System.ComponentModel.DesignerCategoryAttribute("code")> _
Public Class ClientWebServiceProxy
    Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

    Public Enum EnumError
        ErrURLNotSet = 1
    End Enum
    ''' <summary>
    ''' Set only by the constructor, and true only when the key matched.
    ''' </summary>
    Protected CanProcess As Boolean = False

    Public Event OnLicenseNotvalid()
    Public Event OnError(ByVal Message As EnumError)


    Public Overridable Function IsValid() As Boolean

        ' Comparing with Nothing treats an empty Url as unset, so both an empty and an unset Url
        ' make the client invalid.
        Return CanProcess And Not Url = Nothing

    End Function

    Public Sub New(ByVal Key As String)
        MyBase.New()
        CanProcess = (Key = "LICENSE-KEY-PLACEHOLDER")
    End Sub
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ProcessComand", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function ProcessComand(ByVal o As Abstracts.TransportAbstract) As Abstracts.TransportAbstract


        ' And does not short-circuit, so o.IsValid runs even when the client is invalid. If o is
        ' Nothing, the exception is raised here, outside the Try, and reaches the caller.
        If Me.IsValid And o.IsValid Then
            Try
                ' Invoke serializes o as the only request parameter and returns the deserialized
                ' reply in results(0).
                Dim results() As Object = Me.Invoke("ProcessComand", New Object() {o})
                o = CType(results(0), Abstracts.TransportAbstract)
            Catch ex As Exception
                o = New Abstracts.TransportAbstract
                o.ConnectionStatus = Abstracts.TransportAbstract.EnumTransportStatus.ConnectionFailed
                o.Exception = ex.Message
            End Try
            Return o
        End If
        ' Reached only when validation fails. The caller's object is replaced rather than changed,
        ' and its Exception text marks the client as the cause.
        o = New Abstracts.TransportAbstract
        o.ConnectionStatus = Abstracts.TransportAbstract.EnumTransportStatus.ConnectionFailed
        o.Exception = "Client not valid"
        Return o

    End Function
    ''' <summary>
    ''' Unlike ProcessComand, this skips IsValid, and any service exception surfaces from EndInvoke
    ''' in EndProcessComand.
    ''' </summary>
    Public Function BeginProcessComand(ByVal oTransport As Abstracts.TransportAbstract, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Return Me.BeginInvoke("ProcessComand", New Object() {oTransport}, callback, asyncState)
    End Function

    Public Function EndProcessComand(ByVal asyncResult As System.IAsyncResult) As Abstracts.TransportAbstract
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0), Abstracts.TransportAbstract)
    End Function
End Class
End Namespace
