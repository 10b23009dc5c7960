' RALMETEC.Utility's helpers that work on a request, run in the UtilityExample's web host, and the
' web control renderers.
Public Class WebSite
    ''' <summary>
    ''' IClassFixture makes xUnit build one WebSite for the whole test class, so a single host in
    ''' its own temp folder serves every test.
    ''' </summary>
    Public ReadOnly Site As UtilityExample.WebHost = UtilityExample.WebHost.Start(IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath, IO.Path.GetRandomFileName)).FullName)
End Class

Public Class WebHelperTests
    Implements IClassFixture(Of WebSite)

    Private Site As UtilityExample.WebHost

    Public Sub New(ByVal Web As WebSite)
        Site = Web.Site
    End Sub

    ''' <summary>
    ''' Only "key=value" lines without "&lt;" are kept, which skips the page's markup; the split is
    ''' at the first "=", so a value may itself hold "=", but a repeated key would make ToDictionary
    ''' throw.
    ''' </summary>
    Private Function Values(ByVal Page As String) As Dictionary(Of String, String)
        Return Site.Run(Page, "").Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries).Where(Function(l) l.Contains("=") And Not l.Contains("<")).ToDictionary(Function(l) l.Substring(0, l.IndexOf("=")), Function(l) l.Substring(l.IndexOf("=") + 1))
    End Function

    <Fact>
    Public Sub AFileIsSentAsAnAttachmentWithItsContentType()
        ' The response text carries the headers as well as the body.
        Dim Response As String = Site.Run("download.util", "")
        Assert.Contains("Content-Disposition: attachment; filename=""report.txt""", Response)
        Assert.Contains("Content-Type: text/plain", Response)
        ' LF becomes CRLF, and the CR CR this makes from an existing CRLF collapses back to one,
        ' so the body must follow a CRLF whatever line ending the host uses.
        Assert.EndsWith(vbCrLf & "quarterly report", Response.Replace(vbLf, vbCrLf).Replace(vbCr & vbCr, vbCr))
    End Sub

    <Fact>
    Public Sub PathsOfTheRequestAndItsApplication()
        Dim v = Values("path.util")
        Assert.Equal("http", v("Protocol"))
        Assert.Equal("http://127.0.0.1:8080/app/", v("ProtocolAndHost"))
        Assert.Equal("/app", v("ApplicationPath"))
        Dim Root As String = v("PhysicalApplicationPath")
        ' The physical path is expected with "\" separators, so the expected value is built from
        ' the root by replacing "/".
        Assert.Equal((Root & "files/report.txt").Replace("/", "\"), v("UrlToPhysicalPath"))
        Assert.Equal(v("UrlToPhysicalPath"), v("FullUrlToPhysicalPath"))
        Assert.Equal("http://127.0.0.1:8080/app/files/report.txt", v("PhysicalPathToUrl"))
        Assert.Equal("../files/report.txt", v("RelativeURL"))
        Assert.Equal("path.util", v("PageName"))
        Assert.Equal("/app/path.util", v("PageVirtualPath"))
        Assert.Equal(Root & "path.util", v("PagePhysicalPath"))
    End Sub

    <Fact>
    Public Sub AFilesIconIsItsExtensionsGifOrTheDefault()
        Dim v = Values("icon.util")
        Assert.Equal("http://127.0.0.1:8080/app/icons/icon_pdf.gif", v("Pdf"))
        Assert.Equal("http://127.0.0.1:8080/app/icons/icon_default.gif", v("Other"))
    End Sub

    <Fact>
    Public Sub PostedFormFieldsAreRenderedAgainAsHiddenFields()
        ' The third argument is posted as the form body.
        Dim Page As String = Site.Run("form.util", "", "name=Ann&city=Oslo")
        Assert.Contains("<input type=""hidden"" name=""name"" id=""name"" value=""Ann"" />", Page)
        Assert.Contains("<input type=""hidden"" name=""city"" id=""city"" value=""Oslo"" />", Page)
        ' The first request has no posted step, so the page's own step field renders with value 1.
        Assert.Contains("<input type=""hidden"" name=""step"" id=""step"" value=""1"" />", Page)
        ' On a postback, the named field keeps its posted value and the page's state is not doubled.
        Dim State As String = Text.RegularExpressions.Regex.Match(Page, "__VIEWSTATE"" value=""([^""]*)""").Groups(1).Value
        ' Posting the view state from the first page back makes this request a postback.
        Page = Site.Run("form.util", "", "step=2&__VIEWSTATE=" & Uri.EscapeDataString(State))
        Assert.Contains("<input type=""hidden"" name=""step"" id=""step"" value=""2"" />", Page)
        ' Exactly one __VIEWSTATE field may appear in the page.
        Assert.Single(Text.RegularExpressions.Regex.Matches(Page, "name=""__VIEWSTATE""").Cast(Of Object))
    End Sub
End Class

Public Class WebControlOperationsTests
    Public Class Card
        ''' <summary>
        ''' AbstractToHTML is expected to return exactly what this method writes,
        ''' "&lt;b&gt;card&lt;/b&gt;".
        ''' </summary>
        Public Sub RenderAbstract(ByVal Writer As Web.UI.HtmlTextWriter)
            Writer.RenderBeginTag(Web.UI.HtmlTextWriterTag.B)
            Writer.Write("card")
            Writer.RenderEndTag()
        End Sub
    End Class

    <Fact>
    Public Sub ControlsTablesAndAbstractsRenderToHtml()
        Dim Web As New RALMETEC.Utility.WebControlOperations
        Dim Label As New System.Web.UI.WebControls.Label
        Label.Text = "Hi"
        Assert.Equal("<span>Hi</span>", Web.ControlToHTML(Label))
        Dim Table As New DataTable
        Table.Columns.Add("Name")
        Table.Rows.Add("Ann")
        Dim Grid As String = Web.TableToHTMLGrid(Table)
        ' By default the header row with the column name is left out; passing True adds it.
        Assert.DoesNotContain("<td>Name</td>", Grid)
        Assert.Contains("<td>Ann</td>", Grid)
        Assert.Contains("<td>Name</td>", Web.TableToHTMLGrid(Table, True))
        Assert.StartsWith("<table", Web.TableToHTMLDataList(Table))
        Assert.Equal("<b>card</b>", Web.AbstractToHTML(New Card))
        Dim Writer As Web.UI.HtmlTextWriter = Web.CreateNewHtmlTextWriter
        Writer.Write("text")
        Assert.Equal("text", Web.HtmlTextWriterToString(Writer))
    End Sub

    <Fact>
    Public Sub TheHubHandsOutEachHelperWithItsPageAndContext()
        Dim Page As New Web.UI.Page
        Dim Hub As New RALMETEC.Utility.UtilityHub(Page, Nothing)
        Assert.Same(Page, Hub.File.PageObject)
        Assert.Same(Page, Hub.Path.PageObject)
        ' Repeated reads of Path are expected to return the same instance.
        Assert.Same(Hub.Path, Hub.Path)
        Assert.NotNull(Hub.Date)
        Assert.NotNull(Hub.HTML)
        Assert.NotNull(Hub.Icon)
        Assert.NotNull(Hub.WebControl)
        Assert.NotNull(Hub.Color)
        Assert.NotNull(Hub.Email)
    End Sub
End Class
