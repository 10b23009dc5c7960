' Holds the remote service URL and optional proxy host, port and credentials for one outgoing
' call. ClientApplication checks ProxySettingsExist and, only when it is true, gives the SOAP
' client the WebProxy built here.
Imports System.Net
Namespace Abstracts
Public Class ConnectionArgument
    Public RemoteServiceURL As String
    Public ProxyHost As String
    Public ProxyPort As Integer = 0
    Private _Proxy As WebProxy
    Public Credentials As New NetworkCredential
    Public ReadOnly Property ProxyCredentialsExist() As Boolean
        Get
            Try
                ' And evaluates both sides. If Credentials has been set to Nothing, reading it
                ' throws and the Catch returns False.
                Return Credentials.UserName IsNot Nothing And Credentials.Password IsNot Nothing

            Catch
                Return False
            End Try

        End Get
    End Property
    Public ReadOnly Property ProxySettingsExist() As Boolean
        Get
            ' True when a proxy is held or the port is non-zero.
            Return _Proxy IsNot Nothing Or ProxyPort <> 0
        End Get
    End Property
    Public Property Proxy() As WebProxy
        Get
            Try

                ' The proxy is built on the first read and then cached, so later changes to
                ' ProxyHost or ProxyPort have no effect once it exists. Credentials are reapplied
                ' on every read, and any exception makes the getter return Nothing.
                If _Proxy Is Nothing Then _Proxy = New System.Net.WebProxy(ProxyHost, ProxyPort)

                If ProxyCredentialsExist Then
                    _Proxy.Credentials = Credentials
                End If

                Return _Proxy
            Catch : Return Nothing
            End Try
        End Get
        Set(ByVal Value As WebProxy)
            _Proxy = Value
        End Set
    End Property
End Class
End Namespace
