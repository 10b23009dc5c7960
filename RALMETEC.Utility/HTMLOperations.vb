' Builds small HTML fragments, reads parts out of existing markup with string and regex work, and
' fills three ASP.NET drop-down lists with month, day and year choices. The methods are
' independent, except that RemoveAllHTMLTags and RemoveHTMLTags both pass their work to
' ReplaceHTMLTags. ConvertFromSafeHTML undoes exactly the escaping that ConvertToSafeHTML applies.
' No state is kept between calls.
Imports System.Text.RegularExpressions
Imports RALMETEC.Utility.DateOperations


Public Class HTMLOperations
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Each list is cleared before binding, so repeated calls do not stack items or keep an earlier
    ''' selection. Months bind Value as text and Key as value, while days and years bind the other
    ''' way round. The day list always has 31 entries, whatever the month.
    ''' </summary>
    Public Sub BuildDateDropDown(ByVal webCtrlMonth As Web.UI.WebControls.DropDownList, ByVal webCtrlDay As Web.UI.WebControls.DropDownList, ByVal webCtrlYear As Web.UI.WebControls.DropDownList, ByVal TargetDisplayDate As Date, Optional ByVal UseTargetDate As Boolean = True, Optional ByVal MonthStyle As DateOperations.MonthStyle = DateOperations.MonthStyle.MonthShortName, Optional ByVal YearStyle As DateOperations.YearStyle = DateOperations.YearStyle.YearLong)
        Dim DateLib As New DateOperations
        webCtrlMonth.Items.Clear()
        webCtrlDay.Items.Clear()
        webCtrlYear.Items.Clear()
        webCtrlMonth.DataSource = DateLib.BuildDateMonthsInYearList(MonthStyle)
        webCtrlMonth.DataTextField = "Value"
        webCtrlMonth.DataValueField = "Key"
        webCtrlMonth.DataBind()

        webCtrlDay.DataSource = DateLib.BuildDateDaysInMonthList(31)
        webCtrlDay.DataTextField = "Key"
        webCtrlDay.DataValueField = "Value"
        webCtrlDay.DataBind()


        ' With UseTargetDate False the year range is built around the current date, and no item is
        ' selected afterwards.
        If UseTargetDate Then
            webCtrlYear.DataSource = DateLib.BuildDateYearsList(TargetDisplayDate, 5)
        Else
            webCtrlYear.DataSource = DateLib.BuildDateYearsList(Now, 5)
        End If
        webCtrlYear.DataTextField = "Key"
        webCtrlYear.DataValueField = "Value"
        webCtrlYear.DataBind()



        ' FindByValue returns Nothing when no item has the date part (for example "3" for March)
        ' as its value. The Try swallows the resulting error, so that list keeps its default
        ' selection.
        If UseTargetDate Then
            Try
                webCtrlMonth.Items.FindByValue(TargetDisplayDate.Month.ToString).Selected = True
            Catch
            End Try
            Try
                webCtrlDay.Items.FindByValue(TargetDisplayDate.Day.ToString).Selected = True
            Catch

            End Try
            Try
                webCtrlYear.Items.FindByValue(TargetDisplayDate.Year.ToString).Selected = True
            Catch
            End Try
        End If

    End Sub
    ''' <summary>
    ''' The pieces are joined as given, with no encoding: ("Home", "/x") gives &lt;A HREF='/x'
    ''' TARGET = '_blank' &gt;Home&lt;/A&gt;.
    ''' </summary>
    Public Function CreateHyperLink(ByVal Title As String, ByVal URL As String, Optional ByVal Target As String = "_blank") As String

        Return "<A HREF='" & URL & "' TARGET = '" & Target & "' >" & Title & "</A>"

    End Function
    Public Function ConvertToSafeHTML(ByVal HTMLCode As String) As String
        ' The ampersand and angle brackets are escaped; ConvertFromSafeHTML reverses exactly these.
        Return HTMLCode.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;")
    End Function
    ''' <summary>
    ''' "&amp;amp;" is undone last so that escaped text round-trips. "&amp;lt;" becomes
    ''' "&amp;amp;lt;" going in and comes back as "&amp;lt;", not "&lt;".
    ''' </summary>
    Public Function ConvertFromSafeHTML(ByVal SafeHTMLCode As String) As String
        Return SafeHTMLCode.Replace("&lt;", "<").Replace("&gt;", ">").Replace("&amp;", "&")
    End Function
    Public Function WrapHTMLPartWithHTMLTags(ByVal HTMLCodePart As String) As String

        Dim strReturn As String

        ' strReturn starts as Nothing, and &= treats it as an empty string.
        strReturn &= "<HTML>"
        strReturn &= "<HEAD> "
        strReturn &= "<TITLE></TITLE> "
        strReturn &= "</HEAD>"
        strReturn &= "<BODY LINK='#000000' VLINK='#808080' ALINK='#FF0000'>"
        strReturn &= HTMLCodePart
        strReturn &= " </BODY>"
        strReturn &= " </HTML>"

        Return strReturn


    End Function

    Public Function InnerHTMLBody(ByVal EntireHTMLPage As String) As String
        Dim StartPos As Integer = 0
        Dim EndPos As Integer = 0

        Try
            ' The upper-cased copy is only for a case-insensitive search, and its indices are used
            ' on the original. Without a "<BODY" the search start is -1, so IndexOf throws and
            ' StartPos stays 0.
            StartPos = EntireHTMLPage.IndexOf(">", EntireHTMLPage.ToUpper.IndexOf("<BODY")) + 1
        Catch
        End Try
        Try
            EndPos = EntireHTMLPage.ToUpper.IndexOf("</BODY")
        Catch
        End Try
        Dim strBodyHTML As String
        Try
            ' Without "</BODY", EndPos is -1, Substring throws, and the whole page is returned.
            ' For example, "<html><body class=x>Hi</body>" yields "Hi".
            strBodyHTML = EntireHTMLPage.Substring(StartPos, EndPos - StartPos)
        Catch
            strBodyHTML = EntireHTMLPage
        End Try

        Return strBodyHTML

    End Function
    Public Function ReplaceHTMLTags(ByVal HTML As String, ByVal TagID As String, ByVal ReplaceString As String) As String

        ' TagID is used as regex text. "b" matches "<b>", "<b class='x'>" and "</b>" but not
        ' "<br>", and an empty TagID matches every tag.
        Return Regex.Replace(HTML, "<" & If(TagID = "", "", "/?" & TagID & "\b") & "[^>]*>", ReplaceString, RegexOptions.IgnoreCase)


    End Function
    Public Function RemoveHTMLTags(ByVal HTML As String, ByVal TagID As String) As String

        ' Angle brackets are stripped so that "<b>" and "b" are treated alike. A Nothing or empty
        ' TagID compares equal to "" in VB, so it removes every tag.
        If TagID <> Nothing Then
            TagID = TagID.Replace("<", "").Replace(">", "")
        End If

        Return ReplaceHTMLTags(HTML, TagID, "")

    End Function
    Public Function RemoveAllHTMLTags(ByVal HTML As String) As String
        ' For example, "a<b>c</b>" becomes "ac".
        Return RemoveHTMLTags(HTML, "")

    End Function
End Class
