' Gives one entry point to a set of helper objects, each created on the first read of its property
' and then reused by the same hub. The page and context passed to the second constructor are the
' only shared state. They are handed to the email, file and path helpers when those helpers are
' first built. After the parameterless constructor, both stay Nothing. Each setter replaces the
' cached helper, so a later read returns the replacement instead of building a new one.
Imports System.IO

Public Class UtilityHub
    Public Sub New()
    End Sub
    Public Sub New(ByVal p As System.Web.UI.Page, ByVal c As System.Web.HttpContext)
        oPage = p
        oContext = c
    End Sub
    Private oPage As System.Web.UI.Page
    Private oContext As System.Web.HttpContext
    Private _File As FileOperations
    Private _Path As PathOperations
    Private _Email As EmailClass
    Private _HTML As HTMLOperations
    Private _Icon As IconOperations
    Private _Date As DateOperations
    Private _WebControl As WebControlOperations
    Private _Color As RALMETECColorOperations
    Public Property Color() As RALMETECColorOperations
        Get
            ' Setting any of these properties to Nothing clears the cache, so the next read builds
            ' a fresh instance.
            If _Color Is Nothing Then
                _Color = New RALMETECColorOperations
            End If
            Return _Color
        End Get
        Set(ByVal Value As RALMETECColorOperations)
            _Color = Value
        End Set
    End Property
    Public Property WebControl() As WebControlOperations
        Get
            If _WebControl Is Nothing Then
                _WebControl = New WebControlOperations
            End If
            Return _WebControl
        End Get
        Set(ByVal Value As WebControlOperations)
            _WebControl = Value
        End Set
    End Property
    Public Property [Date]() As DateOperations
        Get
            If _Date Is Nothing Then
                _Date = New DateOperations
            End If
            Return _Date
        End Get
        Set(ByVal Value As DateOperations)
            _Date = Value
        End Set
    End Property
    Public Property Icon() As IconOperations
        Get
            If _Icon Is Nothing Then
                _Icon = New IconOperations
            End If
            Return _Icon
        End Get
        Set(ByVal Value As IconOperations)
            _Icon = Value
        End Set
    End Property
    Public Property HTML() As HTMLOperations
        Get
            If _HTML Is Nothing Then
                _HTML = New HTMLOperations
            End If
            Return _HTML
        End Get
        Set(ByVal Value As HTMLOperations)
            _HTML = Value
        End Set
    End Property
    Public Property Email() As EmailClass
        Get
            If _Email Is Nothing Then
                ' A failure in the EmailClass constructor is swallowed and the getter returns
                ' Nothing. Because the field stays Nothing, every later read tries the
                ' construction again.
                Try
                    _Email = New EmailClass(Me.oContext)
                Catch
                End Try
            End If
            Return _Email
        End Get
        Set(ByVal Value As EmailClass)
            _Email = Value
        End Set
    End Property
    Public Property File() As FileOperations
        Get
            If _File Is Nothing Then
                _File = New FileOperations
                ' The page and context are copied in only when the helper is first created here,
                ' so a helper assigned through the setter keeps whatever it already holds. Each
                ' assignment is guarded on its own so that one failing does not skip the other.
                Try
                    _File.PageObject = oPage
                Catch
                End Try
                Try
                    _File.ContextObject = oContext
                Catch
                End Try
            End If
            Return _File
        End Get
        Set(ByVal Value As FileOperations)
            _File = Value
        End Set
    End Property
    Public Property Path() As PathOperations
        Get
            If _Path Is Nothing Then
                _Path = New PathOperations
                ' Same wiring as File: the page goes in first, then the context, with each attempt
                ' guarded on its own.
                Try
                    _Path.PageObject = oPage
                Catch
                End Try
                Try
                    _Path.ContextObject = oContext
                Catch
                End Try
            End If
            Return _Path
        End Get
        Set(ByVal Value As PathOperations)
            _Path = Value
        End Set
    End Property

End Class
