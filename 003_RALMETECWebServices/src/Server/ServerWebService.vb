Imports System.Web.Services
Imports RALMETEC.WebServices.Abstracts
Imports System.Runtime.CompilerServices
Namespace Server
Public MustInherit Class ServerWebService
	Inherits System.Web.Services.WebService

	<WebMethod()> _
	Public Function ProcessComand(ByVal o As RALMETEC.WebServices.Abstracts.TransportAbstract) As RALMETEC.WebServices.Abstracts.TransportAbstract
		' Only Live transports run; other modes come back unchanged.
		If o.ProcessMode = RALMETEC.WebServices.Abstracts.TransportAbstract.EnumTransportProcessMode.Live Then
			Try
				ProcessIncomingTransport(o)
				' Reached only if processing did not throw.
				o.ConnectionStatus = RALMETEC.WebServices.Abstracts.TransportAbstract.EnumTransportStatus.ConnectionGranted
			Catch ex As Exception
				' A throwing override yields ConnectionFailed plus only the exception message.
				o.ConnectionStatus = RALMETEC.WebServices.Abstracts.TransportAbstract.EnumTransportStatus.ConnectionFailed
				o.Exception = ex.Message
			End Try
		End If
            Return o
    End Function

    Protected MustOverride Sub ProcessIncomingTransport(ByRef o As RALMETEC.WebServices.Abstracts.TransportAbstract)

End Class
End Namespace
