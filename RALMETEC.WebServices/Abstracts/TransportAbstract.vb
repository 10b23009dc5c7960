' A serializable message that carries a string payload and security key between client and
' service, along with status and error fields that the client fills in when a call fails. Its XML
' namespace is the same as the one on ClientWebServiceProxy's SOAP method, so the object passes
' through Invoke in both directions. HasErrors combines the error code, error text and connection
' status into one check.
Imports System.Xml.Serialization

Namespace Abstracts
<XmlTypeAttribute([Namespace]:="http://tempuri.org/")> Public Class TransportAbstract : Inherits AbstractBase

    ''' <summary>
    ''' NoneSet is the zero member, so it is the default value and the one ClientApplication resets
    ''' to before each call.
    ''' </summary>
    Public Enum EnumTransportStatus
        NoneSet

        ConnectionGranted
        ConnectionDenied
        ConnectionFailed
    End Enum

    ''' <summary>
    ''' No member is zero, so a new instance gets a defined mode only from the field initializer.
    ''' </summary>
    Public Enum EnumTransportProcessMode
        Live = 1
        Testing = 2
    End Enum
    Private _Version As Integer = 1
    Private _Data, _SecurityKey As String
    Private _ConnectionStatus As EnumTransportStatus = EnumTransportStatus.NoneSet
    Private _ProcessMode As EnumTransportProcessMode = EnumTransportProcessMode.Live
    Private _IsSecure As Boolean = False
    Private _Exception As String
    ''' <summary>
    ''' -1 means that no error code is set, and HasErrors treats any other value as an error.
    ''' </summary>
    Private _ExceptionCode As Integer = -1
    ''' <summary>
    ''' VB string comparison treats Nothing and "" as equal, so an empty Exception counts as no
    ''' error. For example, code -1, Exception "" and status ConnectionGranted gives False, while
    ''' status ConnectionFailed alone gives True.
    ''' </summary>
    Public Function HasErrors() As Boolean
        Return _ExceptionCode <> -1 Or _Exception <> Nothing Or Me.ConnectionStatus = EnumTransportStatus.ConnectionDenied _
        Or Me.ConnectionStatus = EnumTransportStatus.ConnectionFailed
    End Function
    Public Property ExceptionCode() As Integer
        Get
            Return _ExceptionCode
        End Get
        Set(ByVal Value As Integer)
            _ExceptionCode = Value
        End Set
    End Property
    Public Property [Exception]() As String
        Get
            Return _Exception
        End Get
        Set(ByVal Value As String)
            _Exception = Value
        End Set
    End Property
    Public Property IsSecure() As Boolean
        Get
            Return _IsSecure
        End Get
        Set(ByVal Value As Boolean)
            _IsSecure = Value
        End Set
    End Property
    Public Property ProcessMode() As EnumTransportProcessMode
        Get
            Return _ProcessMode
        End Get
        Set(ByVal Value As EnumTransportProcessMode)
            _ProcessMode = Value
        End Set
    End Property

    Public Property ConnectionStatus() As EnumTransportStatus
        Get
            Return _ConnectionStatus
        End Get
        Set(ByVal Value As EnumTransportStatus)
            _ConnectionStatus = Value
        End Set
    End Property
    ''' <summary>
    ''' Only the key, data and version are reset; status, mode, security flag and error fields keep
    ''' their values. Assigning Nothing to the Integer field sets Version to 0.
    ''' </summary>
    Public Sub Clear()
        _SecurityKey = Nothing
        _Data = Nothing
        _Version = Nothing
    End Sub
    Public Property SecurityKey() As String
        Get
            Return _SecurityKey
        End Get
        Set(ByVal Value As String)
            _SecurityKey = Value
        End Set
    End Property
    ''' <summary>
    ''' The setter discards its value, so Version is 1 on every new or deserialized instance, and
    ''' only Clear changes it, to 0.
    ''' </summary>
    Public Property Version() As Integer
        Get
            Return _Version
        End Get
        Set(ByVal Value As Integer)
            'Not Supported
        End Set
    End Property
    Public Property Data() As String
        Get
            Return _Data
        End Get
        Set(ByVal Value As String)
            _Data = Value
        End Set
    End Property

End Class
End Namespace
