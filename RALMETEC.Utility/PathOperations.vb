' Converts between file-system paths, request URLs and application-relative paths for the current
' web request, and pulls names, extensions and hosts out of path strings. The Request object comes
' from the inherited RALMETECSharedContext, so request-based methods need a page or HttpContext
' set through a constructor or field. UrlToPhysicalPath and PhysicalPathToUrl both build on
' GetProtocolAndHost, which combines GetProtocol, VirtualApplicationPath and
' EnsureValidFolderPath. The results of those conversions are lower-cased.
Imports System.IO
Imports System.Web


Public Class PathOperations
    Inherits RALMETECSharedContext
    Public PathObject As System.IO.Path


    ''' <summary>
    ''' Returns the parent without a trailing separator. With one kind of separator, the -1 from the
    ''' absent one and the +1 cancel. For example, "C:\a\b\" is first cut to "C:\a\b", then to
    ''' "C:\a".
    ''' </summary>
    Function GetParentFolderPath(ByVal Path As String) As String

        Dim iPosition As Integer
        Try
            If Path.EndsWith("\") Or Path.EndsWith("/") Then
                iPosition = Path.LastIndexOf("\") + Path.LastIndexOf("/") + 1
                Path = Path.Substring(0, iPosition)
            End If
        Catch
        End Try

        iPosition = Path.LastIndexOf("\") + Path.LastIndexOf("/") + 1
        Path = Path.Substring(0, iPosition)

        Return Path

    End Function


    ''' <summary>
    ''' Applies the same trailing-separator trim as GetParentFolderPath, then takes the text after
    ''' the last separator, so "C:\a\b\" gives "b". With no separator the index is -1 and the whole
    ''' string comes back.
    ''' </summary>
    Function GetFolderNameFromPath(ByVal Path As String) As String

        Dim iPosition As Integer, strFileName As String
        Try
            If Path.EndsWith("\") Or Path.EndsWith("/") Then
                iPosition = Path.LastIndexOf("\") + Path.LastIndexOf("/") + 1
                Path = Path.Substring(0, iPosition)
            End If
        Catch
        End Try

        Try
            iPosition = Path.LastIndexOf("\") + Path.LastIndexOf("/") + 1
            strFileName = Path.Substring(iPosition + 1)
        Catch
            strFileName = ""
        End Try

        Return strFileName

    End Function

    Public Function GetExtension(ByVal Filename As String) As String
        Try
            Return System.IO.Path.GetExtension(Filename)
        Catch
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' With RemoveDot, "report.PDF" gives "PDF". On Error Resume Next skips any failure, such as a
    ''' Nothing extension, and the value from the one-argument overload is returned as is.
    ''' </summary>
    Public Function GetExtension(ByVal Filename As String, ByVal RemoveDot As Boolean) As String
        On Error Resume Next
        Dim strExtension As String = GetExtension(Filename)
        If RemoveDot And strExtension.StartsWith(".") Then
            strExtension = strExtension.Substring(1)
        End If
        Return strExtension

    End Function

    Public Function GetProtocol() As String

        ' Without a page or context, Request() returns Nothing, so "http" is assumed.
        If Me.Request Is Nothing Then
            Return "http"
        End If

        If Request().IsSecureConnection Then
            Return "https"
        Else
            Return "http"
        End If

    End Function

    Public Function GetProtocolURL(ByVal URL As String, Optional ByVal ReturnDefaultProtocol As Boolean = True) As String

        If URL.IndexOf(":") > -1 Then
            Return URL.Substring(0, URL.IndexOf(":"))
        End If

        If ReturnDefaultProtocol Then
            Return "http"
        End If

        Return Nothing

    End Function
    Public Function GetProtocolAndHostFromURL(ByVal URL As String) As String

        Return GetProtocolURL(URL) & "://" & GetHostFromURL(URL)

    End Function
    Public Function GetHostFromURL(ByVal URL As String) As String

        Dim strProtocol As String = GetProtocolURL(URL)
        If strProtocol <> Nothing Then
            If URL.IndexOf(strProtocol) = 0 Then
                URL = URL.Substring(strProtocol.Length)
            End If
        End If

        If URL.IndexOf("://") > -1 Then
            URL = URL.Replace("://", "")
        End If
        If URL.IndexOf("/") > -1 Then
            URL = URL.Substring(0, URL.IndexOf("/"))
        End If
        Return URL

    End Function
    Public Function GetProtocolAndHost(Optional ByVal IncludeVirtualApplicationPath As Boolean = True) As String

        If IncludeVirtualApplicationPath Then
            Return EnsureValidFolderPath(GetProtocol() & "://" & Request().Url.Authority & VirtualApplicationPath, True)
        Else
            Return EnsureValidFolderPath(GetProtocol() & "://" & Request().Url.Authority, True)
        End If

    End Function

    ''' <summary>
    ''' A root application's path is "/", which becomes "" so that callers can append their own "/"
    ''' without doubling it.
    ''' </summary>
    Public Function VirtualApplicationPath() As String


        On Error Resume Next
        If Request().ApplicationPath.Trim.Length = 1 Then
            Return ""
        End If

        Return Request().ApplicationPath.Trim

    End Function

    Public Function EnsureValidFolderPath(ByVal FolderPath As String, Optional ByVal IsUrl As Boolean = False) As String

        On Error Resume Next
        Dim strFolderDivider As String = "\"
        If IsUrl Then strFolderDivider = "/"
        If Not FolderPath.EndsWith(strFolderDivider) Then FolderPath = FolderPath & strFolderDivider

        Return FolderPath

    End Function

    Public Function GetFileNameFromPath(ByVal Path As String) As String
        Try
            Return System.IO.Path.GetFileName(Path)
        Catch
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' InStrRev is 1-based and returns 0 when a separator is absent, so unlike GetParentFolderPath
    ''' the separator is kept: "C:\a\b.txt" gives "C:\a\". A doubled trailing separator is reduced
    ''' to one before the "\" is ensured.
    ''' </summary>
    Public Function GetPathOnly(ByVal PathAndFileName As String) As String

        On Error Resume Next

        Dim i As Integer, strPath As String

        i = InStrRev(PathAndFileName, "/") + InStrRev(PathAndFileName, "\")

        strPath = Left(PathAndFileName, i)

        If Right(strPath, 2) = "\\" Then
            strPath = Left(strPath, Len(strPath) - 1)

        End If


        If Right(strPath, 2) = "//" Then
            strPath = Left(strPath, Len(strPath) - 1)

        End If


        GetPathOnly = EnsureValidFolderPath(strPath)


    End Function
    ''' <summary>
    ''' With Validate, only strings that IsUrl accepts are converted. Others, such as "/img/a.gif",
    ''' come back unchanged.
    ''' </summary>
    Public Function UrlToPhysicalPath(ByVal URLPath As String, ByVal Validate As Boolean) As String

        If Validate Then
            If IsUrl(URLPath) Then
                Return UrlToPhysicalPath(URLPath)
            Else
                Return URLPath
            End If
        Else
            Return UrlToPhysicalPath(URLPath)
        End If

    End Function
    Public Function UrlToPhysicalPath(ByVal URLPath As String) As String


        Dim strPPath As String, strPhysicalPath As String, strProtocol As String
        strProtocol = GetProtocol()
        Dim strThisURLHost As String = LCase(GetProtocolAndHost())
        strPPath = Request().PhysicalApplicationPath.ToLower
        strPhysicalPath = URLPath.ToLower
        'if this url  contain the application virtual path. ignore it
        If InStr(strPhysicalPath.ToLower, strProtocol) > 0 Then
            strPhysicalPath = strPhysicalPath.Replace(strThisURLHost, strPPath)
        Else
            strPhysicalPath = strPPath & strPhysicalPath
        End If

        strPhysicalPath = Replace(strPhysicalPath, "/", "\")
        strPhysicalPath = Replace(strPhysicalPath, "\\", "\")
        Return Trim(strPhysicalPath)

    End Function
    Public Function PhysicalApplicationPath() As String
        Return Request().PhysicalApplicationPath()
    End Function
    ''' <summary>
    ''' Under "/shop", "/img/a.gif" gives "/shop/img/a.gif". At the root, "" is prepended and the
    ''' path stays as is.
    ''' </summary>
    Public Function VirtualPartialToRealVirtual(ByVal VirtualPathFromWebRoot As String)
        Return String.Concat(VirtualApplicationPath, VirtualPathFromWebRoot).Replace("//", "/")
    End Function
    Public Function PhysicalPathToUrl(ByVal PathAndFileName As String, Optional ByVal ReturnRootVirtualPath As Boolean = False) As String

        Dim strURL As String, strThisURLHost As String

        strThisURLHost = GetProtocolAndHost(True).ToLower
        strURL = PathAndFileName.ToLower.Replace(PhysicalApplicationPath().ToLower, strThisURLHost).Replace("\", "/").ToLower

        If (ReturnRootVirtualPath) Then
            strURL = strURL.Replace(strThisURLHost, VirtualApplicationPath.ToLower & "/").Replace("//", "/")
            Return strURL
        End If


        Return strURL.Trim

    End Function

    ''' <summary>
    ''' Counts the folders above the current page from PATH_INFO and climbs that many levels.
    ''' "/shop/admin/p.aspx" splits into four parts, so two "../" are prefixed and the target
    ''' "/img/a.gif" becomes "../../img/a.gif". For a page at the root, strPath stays Nothing, which
    ''' concatenates as empty.
    ''' </summary>
    Public Function VirtualURLtoRelativeURL(ByVal TargetVirtualPath As String) As String

        Dim strPagePath As String, i As Integer, iFolderHierarchy As Integer, strPath As String, strURL As String

        strPagePath = GetThisPageVirtualPath()
        iFolderHierarchy = strPagePath.Split("/").Length - 2
        If iFolderHierarchy > 0 Then

            For i = 1 To iFolderHierarchy
                strPath = strPath & "../"
            Next i

        End If

        If TargetVirtualPath.StartsWith("/") Then
            TargetVirtualPath = TargetVirtualPath.Substring(1)
        End If
        strURL = strPath & TargetVirtualPath
        Return strURL

    End Function

    ''' <summary>
    ''' For "/shop/p.aspx" the last "/" is at position 6, which leaves the 6 trailing characters
    ''' "p.aspx".
    ''' </summary>
    Public Function GetThisPageName() As String

        Dim strThisPage As String, i As Integer

        strThisPage = Request().ServerVariables("PATH_INFO")
        i = InStrRev(strThisPage, "/") + InStrRev(strThisPage, "\")

        'extract just the page name
        GetThisPageName = Right(strThisPage, Len(strThisPage) - i)


    End Function

    ''' <summary>
    ''' GetThisPagePath returns the same value.
    ''' </summary>
    Public Function GetThisPagePhysicalPath() As String
        Return Request().PhysicalPath
    End Function

    Public Function GetThisPagePath() As String
        Return Request().PhysicalPath()
    End Function

    Public Function GetThisPageVirtualPath() As String
        Return Request().ServerVariables("PATH_INFO")

    End Function


    Public Function GetTheBase(ByVal FilePath As String) As String

        GetTheBase = System.IO.Path.GetFileNameWithoutExtension(FilePath)

    End Function


    ''' <summary>
    ''' Keeps ASCII letters, digits, "_" and "."; a space or non-breaking space becomes "_", and
    ''' anything else becomes "x". For example, "my file-1.txt" gives "my_filex1.txt". An empty
    ''' input returns Nothing.
    ''' </summary>
    Public Function ForceAlphaNumeric(ByVal TextInput As String) As String

        Dim i As Integer, Temp As String
        Dim l As Integer
        Dim Res As String
        l = Len(TextInput)


        For i = 1 To l

            Select Case Asc(Mid(TextInput, i, 1))

                Case _
                48 To 57, _
                65 To 90, _
                97 To 122 ' allow number and letters
                    Temp = Mid(TextInput, i, 1)
                Case 95, 46
                    Temp = Mid(TextInput, i, 1)
                Case 32, 160
                    Temp = "_"
                Case Else
                    Temp = "x"

            End Select
            Res = Res & Temp
        Next i

        ForceAlphaNumeric = Res

    End Function


    ''' <summary>
    ''' Returns True only if a "/" appears after the first character. "img/a.gif" counts as a URL,
    ''' while "/img/a.gif" and "a.gif" do not. Nothing raises an error and gives False.
    ''' </summary>
    Public Function IsUrl(ByVal URL As String) As Boolean

        Try
            Return URL.IndexOf("/") > 0
        Catch
        End Try
        Return False

    End Function
    ''' <summary>
    ''' Request and Response then come from this context.
    ''' </summary>
    Public Sub New(ByVal c As HttpContext)
        Me.ContextObject = c
    End Sub
    Public Sub New(ByVal p As Web.UI.Page)
        Me.PageObject = p
    End Sub
    Public Sub New()

    End Sub

End Class
