' Renders ASP.NET controls and data to HTML strings and re-emits posted form values as hidden
' fields. Each render method builds its own StringBuilder, StringWriter and HtmlTextWriter chain
' and returns the builder's text. The two table methods bind a DataTable to a grid or list control
' and pass it through ControlToHTML. CreateNewHtmlTextWriter and HtmlTextWriterToString work as a
' pair.
Imports System.Web.UI
Imports System.Web
Imports System.IO
Imports System.Collections.Specialized
Imports System.Text
Imports System.Web.UI.WebControls


Public Class WebControlOperations


    Public Sub CaptureFormFieldsAndRenderHidden(ByVal p As System.Web.UI.Page, _
ByVal hiddenFieldName As String, _
ByVal hiddenFieldInitialValue As String)

        Dim key As String
        ' Every posted field is registered again under its own name with its posted value, but for
        ' the page's own state fields ("__VIEWSTATE" and the like), which the page renders itself.
        For Each key In p.Request.Form.Keys
            If Left(key, 2) <> "__" Then RenderHiddenFields(p, key, p.Request.Form(key))
        Next
        ' The named field starts with its initial value; once posted, it keeps the posted one.
        If hiddenFieldName <> vbNullString AndAlso p.Request.Form(hiddenFieldName) Is Nothing Then
            RenderHiddenFields(p, hiddenFieldName, hiddenFieldInitialValue)
        End If


    End Sub
    Public Sub RenderHiddenFields(ByVal p As System.Web.UI.Page, ByVal FieldName As String, ByVal FieldValue As String)
        ' RegisterHiddenField failures are swallowed, so a field that cannot be registered is
        ' silently left out of the page.
        Try
            p.RegisterHiddenField(FieldName, FieldValue)
        Catch
        End Try
    End Sub
    Public Function CreateNewHtmlTextWriter() As HtmlTextWriter
        Dim oSB As New StringBuilder()
        Dim oSW As New StringWriter(oSB)
        Dim oHTW As New HtmlTextWriter(oSW)
        Return oHTW
    End Function
    Public Function HtmlTextWriterToString(ByVal Output As HtmlTextWriter) As String
        ' The cast succeeds only when the inner writer is a StringWriter, as with one from
        ' CreateNewHtmlTextWriter; any other writer raises InvalidCastException.
        Return CType(Output.InnerWriter, StringWriter).ToString
    End Function
    Public Function ControlToHTML(ByVal oControl As Control) As String
        Dim oSB As New StringBuilder()
        Dim oSW As New StringWriter(oSB)
        Dim oHTW As New HtmlTextWriter(oSW)
        oControl.RenderControl(oHTW)
        Return oSB.ToString
    End Function
    Public Function AbstractToHTML(ByVal oAbstract As Object) As String
        Dim oSB As New StringBuilder()
        Dim oSW As New StringWriter(oSB)
        Dim oHTW As New HtmlTextWriter(oSW)

        Try
            ' Late-bound call, so any object with a RenderAbstract member taking the writer is
            ' accepted. If the member is missing or throws, the error is swallowed and whatever
            ' was already written, possibly nothing, is returned.
            oAbstract.RenderAbstract(oHTW)
        Catch
        End Try


        Return oSB.ToString
    End Function
    Public Function TableToHTMLGrid(ByVal oTable As DataTable, Optional ByVal ShowHeader As Boolean = False, Optional ByVal SampleControl As DataGrid = Nothing) As String
        Dim oTempControl As New DataGrid
        ' A supplied sample grid is used itself rather than copied, so its ShowHeader and
        ' DataSource are overwritten and it stays bound to this table.
        If SampleControl IsNot Nothing Then
            oTempControl = SampleControl
        End If

        oTempControl.ShowHeader = ShowHeader
        oTempControl.DataSource = oTable
        oTempControl.DataBind()

        Return ControlToHTML(oTempControl)

    End Function
    Public Function TableToHTMLDataList(ByVal oTable As DataTable, Optional ByVal RepeatColumns As Integer = 3, Optional ByVal SampleControl As DataList = Nothing) As String
        Dim oTempControl As New DataList
        ' RepeatColumns is set on the new list before the sample check. When a sample list is
        ' given, it keeps its own column count and this argument has no effect: passing 5 with a
        ' sample set to 2 renders 2 columns.
        oTempControl.RepeatColumns = RepeatColumns
        If SampleControl IsNot Nothing Then
            oTempControl = SampleControl
        Else
            oTempControl.Visible = True
            oTempControl.RepeatLayout = RepeatLayout.Table

        End If

        oTempControl.DataSource = oTable
        oTempControl.DataBind()

        Return ControlToHTML(oTempControl)
    End Function
End Class
