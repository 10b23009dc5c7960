''' <summary>
''' Does the ASP.NET host's part for the helpers that work on a request: a web folder whose bin/
''' holds this program and its libraries, an application domain made for it by
''' CreateApplicationHost, and requests run with a worker request that also writes the response
''' headers into the output.
''' </summary>
Public Class WebHost
    Inherits MarshalByRefObject

    ''' <summary>
    ''' Lays out the web folder (bin/, web.config, icons/ and files/) under Folder and starts the
    ''' application at the virtual path /app.
    ''' </summary>
    Public Shared Function Start(ByVal Folder As String) As WebHost
        Dim Bin As String = IO.Directory.CreateDirectory(IO.Path.Combine(Folder, "bin")).FullName
        For Each File As String In IO.Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory)
            If File.EndsWith(".dll") Or File.EndsWith(".exe") Then IO.File.Copy(File, IO.Path.Combine(Bin, IO.Path.GetFileName(File)), True)
        Next
        IO.File.WriteAllText(IO.Path.Combine(Folder, "web.config"), "<configuration><system.web><httpHandlers>" &
            "<add verb=""*"" path=""*.util"" type=""UtilityExample.UtilityPage, UtilityExample"" />" &
            "</httpHandlers></system.web></configuration>")
        IO.Directory.CreateDirectory(IO.Path.Combine(Folder, "icons"))
        IO.File.WriteAllText(IO.Path.Combine(Folder, "icons", "icon_pdf.gif"), "GIF89a")
        IO.File.WriteAllText(IO.Path.Combine(Folder, "icons", "icon_default.gif"), "GIF89a")
        IO.Directory.CreateDirectory(IO.Path.Combine(Folder, "files"))
        IO.File.WriteAllText(IO.Path.Combine(Folder, "files", "report.txt"), "quarterly report")
        Return CType(Hosting.ApplicationHost.CreateApplicationHost(GetType(WebHost), "/app", Folder), WebHost)
    End Function

    ''' <summary>
    ''' Runs one request for Page with Query (and a posted form, if given) and returns the response
    ''' headers, a blank line and the body.
    ''' </summary>
    Public Function Run(ByVal Page As String, ByVal Query As String, Optional ByVal Form As String = Nothing) As String
        Dim Output As New IO.StringWriter
        HttpRuntime.ProcessRequest(New Request(Page, Query, Output, Form))
        Return Output.ToString
    End Function

    Private Class Request
        Inherits Hosting.SimpleWorkerRequest

        Private Form() As Byte
        Private Headers As New Text.StringBuilder
        Private Body As IO.TextWriter

        Public Sub New(ByVal Page As String, ByVal Query As String, ByVal Output As IO.TextWriter, ByVal Form As String)
            MyBase.New(Page, Query, New IO.StringWriter)
            Body = Output
            If Form IsNot Nothing Then Me.Form = Text.Encoding.ASCII.GetBytes(Form)
        End Sub

        Public Overrides Function GetHttpVerbName() As String
            Return If(Form Is Nothing, "GET", "POST")
        End Function

        Public Overrides Function GetKnownRequestHeader(ByVal index As Integer) As String
            If Form Is Nothing Then Return MyBase.GetKnownRequestHeader(index)
            If index = HeaderContentType Then Return "application/x-www-form-urlencoded"
            If index = HeaderContentLength Then Return CStr(Form.Length)
            Return MyBase.GetKnownRequestHeader(index)
        End Function

        ' The site is served on port 8080, as a development server is, so URLs carry the port.
        Public Overrides Function GetLocalPort() As Integer
            Return 8080
        End Function

        ' A web server such as IIS gives the page's virtual path as PATH_INFO.
        Public Overrides Function GetPathInfo() As String
            Return GetFilePath()
        End Function

        Public Overrides Function GetPreloadedEntityBody() As Byte()
            Return Form
        End Function

        Public Overrides Sub SendKnownResponseHeader(ByVal index As Integer, ByVal value As String)
            Headers.AppendLine(GetKnownResponseHeaderName(index) & ": " & value)
        End Sub

        Public Overrides Sub SendUnknownResponseHeader(ByVal name As String, ByVal value As String)
            Headers.AppendLine(name & ": " & value)
        End Sub

        Public Overrides Sub SendResponseFromMemory(ByVal data() As Byte, ByVal length As Integer)
            Body.Write(Text.Encoding.UTF8.GetString(data, 0, length))
        End Sub

        Public Overrides Sub SendResponseFromFile(ByVal filename As String, ByVal offset As Long, ByVal length As Long)
            Body.Write(IO.File.ReadAllText(filename).Substring(CInt(offset), CInt(If(length < 0, New IO.FileInfo(filename).Length - offset, length))))
        End Sub

        Public Overrides Sub EndOfRequest()
            Dim Text As String = Body.ToString
            CType(Body, IO.StringWriter).GetStringBuilder.Clear().Append(Headers.ToString & Environment.NewLine & Text)
        End Sub
    End Class
End Class
