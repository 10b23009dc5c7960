' Groups a proxy, its credential and a flag for whether to use them, for the proxy settings
' dialog.
Imports System.Net
Namespace Abstracts
Public Class WebProxyArgument

    Public WebProxy As WebProxy = New WebProxy
    Public NetWorkCredential As New NetworkCredential
    Public UseProxy As Boolean = False
End Class
End Namespace
