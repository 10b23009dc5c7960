' RALMETEC.Utility's helpers that need no web request. Paths are written with "/", as Mono returns
' them; the helpers add "\", which MONO_IOMAP maps.
Public Class FileOperationsTests
    ''' <summary>
    ''' xUnit builds a new instance of this class for each test, so every test gets its own random
    ''' folder under the temp path and starts from an empty tree.
    ''' </summary>
    Private Root As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath, IO.Path.GetRandomFileName)).FullName
    ''' <summary>
    ''' WithEvents lets the two handlers below answer the helper's BeforeFileDelete and
    ''' BeforeFileCopy events with a ByRef Cancel flag.
    ''' </summary>
    Private WithEvents Files As New RALMETEC.Utility.FileOperations
    ''' <summary>
    ''' Refused is the name ending that both handlers cancel on; its starting text ends no file name
    ''' used here, so nothing is held back until a test changes it.
    ''' </summary>
    Private Refused As String = "nothing is refused"

    Private Function PathOf(ByVal Name As String) As String
        Return IO.Path.Combine(Root, Name)
    End Function

    ''' <summary>
    ''' Setting Cancel to True asks the helper to skip this delete; the first test relies on this to
    ''' keep renamed.txt through a "*.*" delete.
    ''' </summary>
    Private Sub Files_BeforeFileDelete(ByVal FilePath As String, ByRef Cancel As Boolean) Handles Files.BeforeFileDelete
        Cancel = FilePath.EndsWith(Refused)
    End Sub

    ''' <summary>
    ''' The check is on the target, not the source, so a copy is refused by where it would land, as
    ''' with one.txt copied to c/refused.txt.
    ''' </summary>
    Private Sub Files_BeforeFileCopy(ByVal SourcePath As String, ByVal TargetPath As String, ByRef Cancel As Boolean) Handles Files.BeforeFileCopy
        Cancel = TargetPath.EndsWith(Refused)
    End Sub

    <Fact>
    Public Sub FilesAndFoldersAreCreatedCopiedMovedRenamedAndDeletedUnlessCancelled()
        Files.AddNewFolder(Root, "a")
        Files.CreateFolder(PathOf("a/sub"))
        Files.WriteToFile(PathOf("a/one.txt"), "one")
        Files.WriteToFile(PathOf("a/two.log"), "two")
        Files.WriteToFile(PathOf("a/sub/three.txt"), "three")
        Files.CopyFolder(PathOf("a"), PathOf("b"))
        Files.CopySubFolders(PathOf("a"), PathOf("b"))
        Assert.True(Files.FileExist(PathOf("b/two.log")) And Files.FileExist(PathOf("b/sub/three.txt")))
        ' Copying by pattern into a folder that does not exist yet is expected to do nothing, so c
        ' must still be missing afterwards.
        Files.CopyFile(PathOf("a"), PathOf("c"), "*.txt")
        Assert.False(Files.FolderExist(PathOf("c")))
        Files.CreateFolder(PathOf("c"))
        ' Now that c exists, "*.txt" picks only the top-level one.txt: two.log fails the pattern
        ' and sub/three.txt is not copied, so the listing holds exactly one name.
        Files.CopyFile(PathOf("a"), PathOf("c"), "*.txt")
        Assert.Equal(New String() {"one.txt"}, IO.Directory.GetFiles(PathOf("c")).Select(Function(f) IO.Path.GetFileName(f)).ToArray)
        ' With Refused set, the copy handler cancels this copy, so no file may appear at the
        ' target.
        Refused = "refused.txt"
        Files.CopyFile(PathOf("a/one.txt"), PathOf("c/refused.txt"))
        Assert.False(Files.FileExist(PathOf("c/refused.txt")))
        Files.MoveFile(PathOf("c/one.txt"), PathOf("c/moved.txt"))
        ' RenameFile takes only the new name and keeps the file in its folder; the content "one"
        ' traces back through the move to the original one.txt.
        Files.RenameFile(PathOf("c/moved.txt"), "renamed.txt")
        Assert.Equal("one", Files.ReadAllTextFile(PathOf("c/renamed.txt")))
        ' Given folders and a pattern, MoveFile moves b/two.log into c.
        Files.MoveFile(PathOf("b"), PathOf("c"), "*.log")
        Assert.True(Files.FileExist(PathOf("c/two.log")))
        ' With renamed.txt refused, the "*.*" delete removes two.log but the handler keeps
        ' renamed.txt, leaving one name in c.
        Refused = "renamed.txt"
        Files.DeleteFile(PathOf("c"), "*.*")
        Assert.Equal(New String() {"renamed.txt"}, IO.Directory.GetFiles(PathOf("c")).Select(Function(f) IO.Path.GetFileName(f)).ToArray)
        ' Although Refused still names renamed.txt, the test expects c to end with no files at
        ' all, so this call is not held back by the delete handler.
        Files.DeleteFolderContents(PathOf("c"))
        Assert.False(Files.FilesExist(PathOf("c")))
        ' Only the sub-folder goes here while b stays, so the final DeleteFolder has a folder to
        ' remove.
        Files.DeleteSubFolders(PathOf("b"))
        Assert.False(Files.FolderExist(PathOf("b/sub")))
        Files.DeleteFolder(PathOf("b"))
        Assert.False(Files.FolderExist(PathOf("b")))
    End Sub

    <Fact>
    Public Sub SizesAreSummedFormattedAndParsed()
        ' Fixing en-US makes the formatted sizes use "." as the decimal separator.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
        IO.File.WriteAllBytes(PathOf("big.bin"), New Byte(2047) {})
        IO.Directory.CreateDirectory(PathOf("sub"))
        IO.File.WriteAllBytes(PathOf("sub/small.bin"), New Byte(99) {})
        ' 2048 bytes in big.bin plus 100 in sub/small.bin give 2148, so the size counts files in
        ' sub-folders too.
        Assert.Equal(2148, Files.GetFolderSize(Root))
        Assert.Equal("2.00 KB", Files.FormatSize(2048))
        ' 1.5 * 1024 * 1024 = 1572864 bytes, written with two decimals and the MB unit.
        Assert.Equal("1.50 MB", Files.FormatSize(1.5 * 1024 * 1024))
        Assert.Equal(2048, Files.FormatStringAsBytes("2.00 KB"))
        ' 3 * 1024 ^ 3 = 3221225472 is too large for an Integer, so the final 1024.0 keeps the
        ' expected product a Double.
        Assert.Equal(3 * 1024 * 1024 * 1024.0, Files.FormatStringAsBytes("3 GB"))
        Assert.Equal(2.5, Files.ConvertBytesToMegs(Files.ConvertMegsToBytes(2.5)))
    End Sub

    <Fact>
    Public Sub BackupsRotateUpToTheirCountOrTakeAUniqueNameInAFolder()
        ' Four versions are backed up with a count of 3, so the fourth backup has to fit within
        ' three numbered slots.
        Dim Source As String = PathOf("data.xml")
        For Each Version As String In New String() {"v1", "v2", "v3", "v4"}
            IO.File.WriteAllText(Source, Version)
            Files.BackupFile(Source, 3)
        Next
        ' Names are the source name plus ".bk" and a two-digit number; only bk01 to bk03 may
        ' exist.
        Assert.Equal(New String() {"data.xml.bk01", "data.xml.bk02", "data.xml.bk03"}, IO.Directory.GetFiles(Root, "data.xml.bk*").Select(Function(f) IO.Path.GetFileName(f)).OrderBy(Function(f) f).ToArray)
        ' The newest content, v4, is expected in bk03, the highest number allowed.
        Assert.Equal("v4", IO.File.ReadAllText(Source & ".bk03"))
        ' Backing up with a count of 2 must leave two backups, so existing backups past the new
        ' count are removed.
        Files.BackupFile(Source, 2)
        Assert.Equal(2, IO.Directory.GetFiles(Root, "data.xml.bk*").Length)
        IO.Directory.CreateDirectory(PathOf("old"))
        ' Backing up into a folder gives a unique name by adding "_n" before the extension:
        ' data.xml twice becomes data_1.xml and data_2.xml, notes without an extension becomes
        ' notes_1, and a.b.c becomes a.b_1.c, so only the last dot starts the extension.
        Files.BackupFile(Source, PathOf("old"))
        Files.BackupFile(Source, PathOf("old"))
        Files.WriteToFile(PathOf("notes"), "n")
        Files.BackupFile(PathOf("notes"), PathOf("old"))
        Files.WriteToFile(PathOf("a.b.c"), "abc")
        Files.BackupFile(PathOf("a.b.c"), PathOf("old"))
        Assert.Equal(New String() {"a.b_1.c", "data_1.xml", "data_2.xml", "notes_1"}, IO.Directory.GetFiles(PathOf("old")).Select(Function(f) IO.Path.GetFileName(f)).OrderBy(Function(f) f).ToArray)
        ' A failed copy is passed on, so a backup is not deleted after it.
        Assert.ThrowsAny(Of Exception)(Sub() Files.CopyFile(PathOf("none.xml"), PathOf("none.xml.bk01")))
    End Sub

    <Fact>
    Public Sub TextDataSetsTablesAndObjectsAreWrittenAndReadBack()
        ' The table is named "Row" so that ReadInToDataSet returns a table under that same name.
        Dim Table As New DataTable("Row")
        Table.Columns.Add("Name")
        Table.Rows.Add("alpha")
        Files.WriteToFile(PathOf("table.xml"), Table)
        Assert.Equal("alpha", Files.ReadInToDataSet(PathOf("table.xml")).Tables("Row").Rows(0)("Name"))
        ' The list mixes a String and an Integer, and the read-back array must keep both values
        ' and types; ReadObject returns Object, hence the cast.
        Files.WriteObject(PathOf("list.bin"), New ArrayList From {"x", 2})
        Assert.Equal(New Object() {"x", 2}, CType(Files.ReadObject(PathOf("list.bin")), ArrayList).ToArray)
        ' The accented é checks that writing and reading agree on the text encoding.
        Files.WriteToFile(PathOf("text.txt"), "héllo")
        Assert.Equal("héllo", Files.ReadAllTextFile(PathOf("text.txt")))
        ' Failures are passed on.
        Assert.ThrowsAny(Of Exception)(Sub() Files.WriteObject(PathOf("list.bin"), New ArrayList From {Me}))
        ' Writing into a folder that does not exist is expected to throw rather than create the
        ' folder.
        Assert.ThrowsAny(Of Exception)(Sub() Files.WriteToFile(PathOf("missing/text.txt"), "x"))
    End Sub
End Class

Public Class PathOperationsTests
    <Fact>
    Public Sub PathsAndUrlsAreTakenApart()
        Dim Paths As New RALMETEC.Utility.PathOperations
        ' The trailing "/" is ignored: the parent of docs is /srv/site, with no trailing
        ' separator.
        Assert.Equal("/srv/site", Paths.GetParentFolderPath("/srv/site/docs/"))
        Assert.Equal("docs", Paths.GetFolderNameFromPath("/srv/site/docs/"))
        Assert.Equal("report.pdf", Paths.GetFileNameFromPath("/srv/site/report.pdf"))
        ' With True the extension is expected without its dot.
        Assert.Equal("pdf", Paths.GetExtension("/srv/site/report.pdf", True))
        Assert.Equal("report", Paths.GetTheBase("/srv/site/report.pdf"))
        ' The folder part keeps its trailing "/" and gets "\" added, so the expected text ends
        ' with both.
        Assert.Equal("/srv/site/\", Paths.GetPathOnly("/srv/site/report.pdf"))
        ' A space becomes "_", "_" and "." stay, and each of "#" and "!" becomes "x".
        Assert.Equal("My_File_v1.0xx", Paths.ForceAlphaNumeric("My File_v1.0#!"))
        Assert.True(Paths.IsUrl("http://example.org/a"))
        Assert.False(Paths.IsUrl("report.pdf"))
        Assert.Equal("https://example.org", Paths.GetProtocolAndHostFromURL("https://example.org/docs/a.html"))
        ' An address with no scheme gives "http".
        Assert.Equal("http", Paths.GetProtocolURL("example.org/a"))
    End Sub
End Class

Public Class DateOperationsTests
    Private Dates As New RALMETEC.Utility.DateOperations

    Public Sub New()
        ' The constructor runs before each test, so every test here starts in en-US, where month
        ' names are English and "12/15/2026" reads month first.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
    End Sub

    <Fact>
    Public Sub ListsAreBuiltAndADayPastTheMonthsEndResolvesToItsLastDay()
        ' Item 2 is February, so months are counted from 1.
        Assert.Equal("Feb", Dates.BuildDateMonthsInYearList()(2))
        Assert.Equal("February", Dates.BuildDateMonthsInYearList(RALMETEC.Utility.DateOperations.MonthStyle.MonthLongName)(2))
        ' 2024 is a leap year, so February has 29 days.
        Assert.Equal(29, Dates.BuildDateDaysInMonthList(#2/10/2024#).Count)
        ' Starting in 2020 with 3 gives four Integer keys, 2020 to 2023: the start year plus three
        ' more.
        Assert.Equal(Enumerable.Range(2020, 4).ToArray, Dates.BuildDateYearsList(#6/1/2020#, 3).Keys.Cast(Of Integer).ToArray)
        ' Day 31 in February 2024 resolves to the month's last day, the 29th.
        Assert.Equal(#2/29/2024#, Dates.ResolveDate(2, 31, 2024))
        ' Month 14 is expected to fall back to December of the same year, not roll into the next
        ' year.
        Assert.Equal(#12/5/2023#, Dates.ResolveDate(14, 5, 2023))
        Assert.True(Dates.DateIsValid("12/15/2026"))
        Assert.False(Dates.DateIsValid("not a date"))
    End Sub

    <Fact>
    Public Sub TheFirstAndLastMinuteOfADayWeekMonthAndYear()
        ' The pivot is a Wednesday, so its week runs from Monday 14 to Sunday 20 December.
        Dim Pivot As Date = #12/16/2026 3:00:00 PM#
        Dim Scope As Type = GetType(RALMETEC.Utility.DateOperations.DateRangeScopeEnum)
        ' Range bounds sit one minute inside midnight: 12:01 AM to start and 11:59 PM to end.
        Assert.Equal(#12/16/2026 12:01:00 AM#, Dates.GetStartEndDateBasedOnViewStyle(Pivot, RALMETEC.Utility.DateOperations.DateRangeScopeEnum.iDay, True))
        Assert.Equal(#12/16/2026 11:59:00 PM#, Dates.GetStartEndDateBasedOnViewStyle(Pivot, RALMETEC.Utility.DateOperations.DateRangeScopeEnum.iDay, False))
        Assert.Equal(#12/14/2026 12:01:00 AM#, Dates.GetStartEndDateBasedOnViewStyle(Pivot, RALMETEC.Utility.DateOperations.DateRangeScopeEnum.iWeek, True))
        Assert.Equal(#12/20/2026 11:59:00 PM#, Dates.GetStartEndDateBasedOnViewStyle(Pivot, RALMETEC.Utility.DateOperations.DateRangeScopeEnum.iWeek, False))
        ' 9 March 2025 is a Sunday, and its week is expected to start on Monday 3 March, so Sunday
        ' ends its week.
        Assert.Equal(#3/3/2025 12:01:00 AM#, Dates.GetFirstLastDayofTheWeek(#3/9/2025#, True))
        Assert.Equal(#12/1/2026 12:01:00 AM#, Dates.GetStartEndDateBasedOnViewStyle(Pivot, RALMETEC.Utility.DateOperations.DateRangeScopeEnum.iMonth, True))
        Assert.Equal(#12/31/2026 11:59:00 PM#, Dates.GetStartEndDateBasedOnViewStyle(Pivot, RALMETEC.Utility.DateOperations.DateRangeScopeEnum.iMonth, False))
        Assert.Equal(#1/1/2026 12:01:00 AM#, Dates.GetStartEndDateBasedOnViewStyle(Pivot, RALMETEC.Utility.DateOperations.DateRangeScopeEnum.iYear, True))
        ' iToday ignores the pivot and starts at 12:01 AM of the current day.
        Assert.Equal(Today.AddMinutes(1), Dates.GetStartEndDateBasedOnViewStyle(Pivot, RALMETEC.Utility.DateOperations.DateRangeScopeEnum.iToday, True))
        ' A day-first culture gives the same dates.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
        ' Under day-first en-GB the same month and year bounds are expected, so these helpers do
        ' not depend on the culture's date order.
        Assert.Equal(#12/1/2026 12:01:00 AM#, Dates.GetFirstLastDayofTheMonth(Pivot, True))
        Assert.Equal(#12/31/2026 11:59:00 PM#, Dates.GetFirstLastDayofTheYear(Pivot, False))
        Assert.Equal(#2/29/2024#, Dates.ResolveDate(2, 31, 2024))
    End Sub
End Class

Public Class HTMLOperationsTests
    <Fact>
    Public Sub DateDropDownsAreFilledAndSetToTheDate()
        ' en-US gives the month item text "Mar".
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
        Dim Month As New Web.UI.WebControls.DropDownList, Day As New Web.UI.WebControls.DropDownList, Year As New Web.UI.WebControls.DropDownList
        Call New RALMETEC.Utility.HTMLOperations().BuildDateDropDown(Month, Day, Year, #3/7/2025#)
        Assert.Equal(12, Month.Items.Count)
        Assert.Equal("Mar", Month.SelectedItem.Text)
        Assert.Equal("7", Day.SelectedValue)
        ' The year list runs from the date's year, 2025, to 2030; only its first and last items
        ' are checked.
        Assert.Equal(New String() {"2025", "2030"}, {Year.Items(0).Text, Year.Items(Year.Items.Count - 1).Text})
        Assert.Equal("2025", Year.SelectedValue)
    End Sub

    <Fact>
    Public Sub LinksSafeTextPagesBodiesAndTags()
        Dim Html As New RALMETEC.Utility.HTMLOperations
        ' The expected markup is exact, spaces around TARGET's "=" included.
        Assert.Equal("<A HREF='http://example.org' TARGET = '_blank' >Example</A>", Html.CreateHyperLink("Example", "http://example.org"))
        Assert.Equal("&lt;b&gt;x&lt;/b&gt;", Html.ConvertToSafeHTML("<b>x</b>"))
        Assert.Equal("<b>x</b>", Html.ConvertFromSafeHTML("&lt;b&gt;x&lt;/b&gt;"))
        Dim Page As String = Html.WrapHTMLPartWithHTMLTags("<p>Hi</p>")
        Assert.StartsWith("<HTML>", Page)
        ' The body is expected back with one trailing space after the wrapped part.
        Assert.Equal("<p>Hi</p> ", Html.InnerHTMLBody(Page))
        ' Naming the tag replaces both its opening and its closing tag.
        Assert.Equal("x [b]y[b]", Html.ReplaceHTMLTags("x <b>y</b>", "b", "[b]"))
        Assert.Equal("x y", Html.RemoveHTMLTags("x <b>y</b>", "<b>"))
        ' Removing by the name "b" drops <b class='k'> and </b> but keeps <br>, so the match is on
        ' the whole tag name, not its first letter.
        Assert.Equal("x y<br>", Html.RemoveHTMLTags("x <b class='k'>y</b><br>", "b"))
        Assert.Equal("Hi", Html.RemoveAllHTMLTags("<p class='a'>Hi</p>"))
    End Sub
End Class

Public Class ColorOperationsTests
    <Fact>
    Public Sub ColoursAreGreyedBlendedAndBrightened()
        Dim Colors As New RALMETEC.Utility.RALMETECColorOperations
        ' The expected 100 is the plain mean (50 + 100 + 150) / 3 of the channels.
        Assert.Equal(Color.FromArgb(100, 100, 100).ToArgb, Colors.ConvertToGray(Color.FromArgb(50, 100, 150)).ToArgb)
        ' A 50 percent blend of blue and red is expected as red 128 and blue 127.
        Assert.Equal(Color.FromArgb(128, 0, 127).ToArgb, Colors.BlendColor(Color.FromArgb(0, 0, 255), Color.FromArgb(255, 0, 0), 50).ToArgb)
        ' 20 is added to each channel and 240 + 20 is capped at 255, giving 255, 30, 25.
        Assert.Equal(Color.FromArgb(255, 30, 25).ToArgb, Colors.AdjustBrightness(Color.FromArgb(240, 10, 5), 20).ToArgb)
    End Sub
End Class
