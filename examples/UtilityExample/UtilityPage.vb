''' <summary>
''' The page that the web folder maps *.util to. Each page name runs one helper on this request and
''' writes what it gives, a line each.
''' </summary>
Public Class UtilityPage
    Inherits Page

    ''' <summary>
    ''' Results are collected during OnLoad and written out in Render.
    ''' </summary>
    Private Lines As New Text.StringBuilder

    Private Sub Show(ByVal Name As String, ByVal Value As Object)
        ' A Nothing value shows as empty text after the equals sign.
        Lines.AppendLine(Name & "=" & CStr(Value))
    End Sub

    Protected Overrides Sub OnInit(ByVal e As EventArgs)
        MyBase.OnInit(e)
        ' The page has no markup, so this form created in code is its only form.
        Controls.Add(New HtmlControls.HtmlForm)
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        Dim Hub As New RALMETEC.Utility.UtilityHub(Me, Context)
        ' The requested file name without its extension picks the case, so /app/path.util runs
        ' "path". Any other name writes no lines.
        Select Case IO.Path.GetFileNameWithoutExtension(Request.FilePath)
            Case "download"
                ' MapPath resolves against the requested page's folder. WebHost.Start creates
                ' files/report.txt there.
                Hub.File.DownLoadFile(Server.MapPath("files/report.txt"), "report.txt", "text/plain")
            Case "path"
                With Hub.Path
                    Show("Protocol", .GetProtocol)
                    Show("ProtocolAndHost", .GetProtocolAndHost)
                    Show("ApplicationPath", .VirtualApplicationPath)
                    Show("PhysicalApplicationPath", .PhysicalApplicationPath)
                    Show("UrlToPhysicalPath", .UrlToPhysicalPath("files/report.txt"))
                    Show("FullUrlToPhysicalPath", .UrlToPhysicalPath(.GetProtocolAndHost & "files/report.txt"))
                    Show("PhysicalPathToUrl", .PhysicalPathToUrl(.PhysicalApplicationPath & "files/report.txt"))
                    Show("RelativeURL", .VirtualURLtoRelativeURL("/files/report.txt"))
                    Show("PageName", .GetThisPageName)
                    Show("PageVirtualPath", .GetThisPageVirtualPath)
                    Show("PagePhysicalPath", .GetThisPagePhysicalPath)
                End With
            Case "icon"
                ' WebHost.Start creates icon_pdf.gif and icon_default.gif but no icon for .xyz.
                ' The two lines therefore contrast an extension that has an icon file with one
                ' that has none.
                Show("Pdf", Hub.Icon.GetIconAsURL(Me, "icons", "report.pdf", "icon_", "icon_default.gif"))
                Show("Other", Hub.Icon.GetIconAsURL(Me, "icons", "report.xyz", "icon_", "icon_default.gif"))
            Case "form"
                ' Only the form page is requested with a posted body, name=Ann&city=Oslo, so only
                ' it has fields to capture.
                Hub.WebControl.CaptureFormFieldsAndRenderHidden(Me, "step", "1")
        End Select
    End Sub

    Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)
        ' The collected lines are written before MyBase.Render, so they precede the form's markup
        ' in the response.
        writer.Write(Lines.ToString)
        MyBase.Render(writer)
    End Sub
End Class
