' Web service base that hands live-mode transports to a subclass handler, records a granted or
' failed connection status with any error message, and returns the same transport object.
Imports System.Web.Services
Imports RALMETEC.WebServices.Abstracts
Namespace Server
Public MustInherit Class ServerWebService
	Inherits System.Web.Services.WebService

	<WebMethod()> _
	Public Function ProcessComand(ByVal o As TransportAbstract) As TransportAbstract
		' Transports in any other mode come back unchanged, with no status set.
		If o.ProcessMode = TransportAbstract.EnumTransportProcessMode.Live Then
			Try
				ProcessIncomingTransport(o)
				o.ConnectionStatus = TransportAbstract.EnumTransportStatus.ConnectionGranted
			Catch ex As Exception
				o.ConnectionStatus = TransportAbstract.EnumTransportStatus.ConnectionFailed
				o.Exception = ex.Message
			End Try
		End If
		Return o
	End Function

	Protected MustOverride Sub ProcessIncomingTransport(ByRef o As TransportAbstract)

End Class
End Namespace
