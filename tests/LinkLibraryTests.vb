' The link library add-in's jobs, run from the host window.
Public Class LinkLibraryTests
    Implements IDisposable

    ''' <summary>
    ''' Field initializers run in declaration order, so Addin and List can read Host; moving them
    ''' above it would make them read Nothing.
    ''' </summary>
    Private Host As QuaneDexHost.HostForm = Start("SOLinkLibrary")
    Private Addin As QuaneDex.Addins.SOLinkLibrary = CType(Host.Addin, QuaneDex.Addins.SOLinkLibrary)
    Private List As ListView = Addin.ListView1

    Public Sub Dispose() Implements IDisposable.Dispose
        Host.Close()
    End Sub

    Private Sub Toolbar(ByVal Button As ToolBarButton)
        ' The button reaches the add-in only inside the ToolBarButtonClickEventArgs raised through
        ' OnButtonClick on ToolBar1.
        Raise(Addin.ToolBar1, "OnButtonClick", New ToolBarButtonClickEventArgs(Button))
    End Sub

    ''' <summary>Adds a link through the editor, as the Add Link button does.</summary>
    Private Sub AddLink(ByVal Title As String, ByVal Location As String, Optional ByVal Category As String = "")
        ' The callback is registered first, since the editor opens during the Toolbar call that
        ' follows.
        WhenDialogOpens(Sub(f)
                            Dim Editor As QuaneDex.Addins.frmLinkLibraryEditor = CType(f, QuaneDex.Addins.frmLinkLibraryEditor)
                            Editor.txtTitle.Text = Title
                            Editor.txtLocation.Text = Location
                            Editor.txtCategory.Text = Category
                            ' Every link gets the memo "memo", which the clipboard and export
                            ' checks expect.
                            Editor.txtMemo.Text = "memo"
                            Editor.btnOK.PerformClick()
                        End Sub)
        Toolbar(Addin.btnAdd)
    End Sub

    Private Sub SelectOnly(ByVal Index As Integer)
        ' Clearing first makes the given row the only selection for the command that follows.
        List.SelectedItems.Clear()
        List.Items(Index).Selected = True
    End Sub

    Private Function Cells(ByVal Index As Integer) As String()
        ' Cell texts in column order: title, location, category, then a date.
        Return List.Items(Index).SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text).ToArray
    End Function

    Private Function Titles() As String()
        ' Titles come from the host's Links table, so they show the stored order and content
        ' rather than only what the list displays.
        Return Rows(Host, "Links").Cast(Of DataRow).Select(Function(r) CStr(r("Title"))).ToArray
    End Function

    <Fact>
    Public Sub ALinkAddedWithTheEditorShowsItsTitleLocationCategoryAndDate()
        AddLink("Docs", "http://example.org/docs/", "Reference")
        Assert.Equal(New String() {"Docs", "http://example.org/docs/", "Reference"}, Cells(0).Take(3).ToArray)
        ' Only the date part is compared, so the time of adding does not matter.
        Assert.Equal(Today, CDate(Cells(0)(3)).Date)
    End Sub

    <Fact>
    Public Sub ALinkIsEditedWithTheEditorAndRenamedInTheList()
        AddLink("Docs", "http://example.org/docs/")
        SelectOnly(0)
        WhenDialogOpens(Sub(f)
                            Dim Editor As QuaneDex.Addins.frmLinkLibraryEditor = CType(f, QuaneDex.Addins.frmLinkLibraryEditor)
                            Assert.Equal("Docs", Editor.txtTitle.Text)
                            Editor.txtLocation.Text = "http://example.org/manual/"
                            Editor.btnOK.PerformClick()
                        End Sub)
        Toolbar(Addin.btnEdit)
        Assert.Equal("http://example.org/manual/", Cells(0)(1))
        ' An empty label is expected to become Untitled.
        Raise(List, "OnAfterLabelEdit", New LabelEditEventArgs(0, "Manual"))
        Assert.Equal(New String() {"Manual"}, Titles)
        Raise(List, "OnAfterLabelEdit", New LabelEditEventArgs(0, ""))
        Assert.Equal("Untitled", List.Items(0).Text)
    End Sub

    <Fact>
    Public Sub SelectedLinksAreRemovedOnlyAfterAConfirmation()
        AddLink("One", "http://example.org/1")
        AddLink("Two", "http://example.org/2")
        SelectOnly(0)
        ' The first confirmation is answered Cancel, so both links remain; the second, answered
        ' OK, removes row 0, One.
        WhenDialogOpens(Sub(f) f.Controls.OfType(Of Button).First(Function(b) b.Text = "Cancel").PerformClick())
        Host.RunCommand(appEditDelete)
        WhenDialogOpens(Sub(f) f.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick())
        Host.RunCommand(appEditDelete)
        Assert.Equal(New String() {"Two"}, Titles)
    End Sub

    <Fact>
    Public Sub CopiedLinksArePastedAndAClipboardFragmentOrUrlBecomesLinks()
        Clipboard.Clear()
        AddLink("Docs", "http://example.org/docs/")
        SelectOnly(0)
        ' The clipboard was cleared at the start, so Paste stays disabled until something is
        ' copied.
        Assert.False(Host.CommandEnabled(appEditPaste))
        Host.RunCommand(appEditCopy)
        Assert.True(Host.CommandEnabled(appEditPaste))
        Dim Copied As IDataObject = Clipboard.GetDataObject
        Assert.Contains("<A HREF='http://example.org/docs/'>Docs</A>", CStr(Copied.GetData(DataFormats.Html)))
        ' CSV fields run title, memo, location, category; the text form puts title and memo on
        ' separate lines.
        Assert.StartsWith("Docs,memo,http://example.org/docs/,,", CStr(Copied.GetData(DataFormats.CommaSeparatedValue)))
        Assert.StartsWith("Docs" & vbCrLf & "memo", CStr(Copied.GetData(DataFormats.Text)))
        Host.RunCommand(appEditPaste)
        ' Pasting the copied link adds a second Docs row.
        Assert.Equal(New String() {"Docs", "Docs"}, Titles)
        Toolbar(Addin.btnCopyLocation)
        Assert.Equal("http://example.org/docs/", Clipboard.GetText)

        Dim Page As String = "<html><body><a href=""guide.html"">Guide</a><img src='/logo.png'></body></html>"
        ' StartHTML and EndHTML are fixed 8-digit fields, so the header formatted with zeros has
        ' its final length, and that length is where Page begins.
        Dim Header As String = "Version:0.9" & vbCrLf & "StartHTML:{0:D8}" & vbCrLf & "EndHTML:{1:D8}" & vbCrLf & "SourceURL:http://example.org/docs/index.html" & vbCrLf
        Dim Start As Integer = String.Format(Header, 0, 0).Length
        Clipboard.SetData(DataFormats.Html, String.Format(Header, Start, Start + Page.Length) & Page)
        Host.RunCommand(appEditPaste)
        Assert.Equal(New String() {"http://example.org/logo.png", "http://example.org/docs/guide.html"}, Titles.Skip(2).ToArray)

        ' A bare URL becomes one link titled by its last path segment, report.pdf.
        Clipboard.SetText("http://example.org/files/report.pdf")
        Host.RunCommand(appEditPaste)
        Assert.Equal("report.pdf", Titles.Last)
        ' The pasted URL has no category, and the Modified column still sorts.
        Assert.Equal("", Cells(List.Items.Count - 1)(2))
        ' No assertion follows; the click passes if it raises no error.
        Raise(List, "OnColumnClick", New ColumnClickEventArgs(3))
    End Sub

    <Fact>
    Public Sub SortingAColumnTwiceReversesItAndTheOrderAndChecksAreSaved()
        AddLink("Beta", "http://example.org/b")
        AddLink("Alpha", "http://example.org/a")
        AddLink("Gamma", "http://example.org/c")
        ' Beta is still row 0 here, in adding order, and its tick has to travel with it through
        ' the sort.
        List.Items(0).Checked = True
        ' The sort state starts as the title column, descending, so a first click on it sorts ascending.
        Raise(List, "OnColumnClick", New ColumnClickEventArgs(0))
        Assert.Equal(New String() {"Alpha", "Beta", "Gamma"}, Titles)
        Raise(List, "OnColumnClick", New ColumnClickEventArgs(0))
        Assert.Equal(New String() {"Gamma", "Beta", "Alpha"}, Titles)
        ' Beta sits in the middle after the descending sort and is the only checked row.
        Assert.Equal(New Boolean() {False, True, False}, Rows(Host, "Links").Cast(Of DataRow).Select(Function(r) CBool(r("Checked"))).ToArray)
    End Sub

    <Fact>
    Public Sub AnAddAnEditAndARenameAreUndoneAndRedone()
        AddLink("Docs", "http://example.org/docs/")
        SelectOnly(0)
        WhenDialogOpens(Sub(f)
                            CType(f, QuaneDex.Addins.frmLinkLibraryEditor).txtTitle.Text = "Manual"
                            CType(f, QuaneDex.Addins.frmLinkLibraryEditor).btnOK.PerformClick()
                        End Sub)
        Toolbar(Addin.btnEdit)
        Raise(List, "OnAfterLabelEdit", New LabelEditEventArgs(0, "Handbook"))
        ' Three steps are undone newest first: the rename to Handbook, then the edit to Manual,
        ' then the add of Docs.
        Host.RunCommand(appEditUndo)
        Assert.Equal("Manual", List.Items(0).Text)
        Host.RunCommand(appEditUndo)
        Assert.Equal("Docs", List.Items(0).Text)
        Host.RunCommand(appEditUndo)
        Assert.Equal(0, List.Items.Count)
        ' Once the whole history is undone, Undo is disabled.
        Assert.False(Host.CommandEnabled(appEditUndo))
        Host.RunCommand(appEditRedo)
        Host.RunCommand(appEditRedo)
        Host.RunCommand(appEditRedo)
        ' Three redos replay add, edit and rename, ending at Handbook with nothing left to redo.
        Assert.Equal(New String() {"Handbook"}, Titles)
        Assert.False(Host.CommandEnabled(appEditRedo))
    End Sub

    <Fact>
    Public Sub ARemovalAndACutAreUndoneAndRedone()
        AddLink("One", "http://example.org/1")
        AddLink("Two", "http://example.org/2")
        SelectOnly(0)
        WhenDialogOpens(Sub(f) Press(f, "OK"))
        Host.RunCommand(appEditDelete)
        SelectOnly(0)
        ' Cut removes Two, the only row left after the delete.
        Host.RunCommand(appEditCut)
        Assert.Empty(Titles)
        Host.RunCommand(appEditUndo)
        Host.RunCommand(appEditUndo)
        ' The first undo restores Two from the cut, the second restores One from the delete; One
        ' comes back after Two in the table.
        Assert.Equal(New String() {"Two", "One"}, Titles)
        Host.RunCommand(appEditRedo)
        ' A single redo repeats only the delete of One.
        Assert.Equal(New String() {"Two"}, Titles)
    End Sub

    <Fact>
    Public Sub ATickMarksTheDocumentChangedAndIsExported()
        AddLink("Docs", "http://example.org/docs/")
        Dim Path As String = IO.Path.GetTempFileName
        ' Saving first means the Dirty check sees the effect of the later tick.
        Host.SaveFile(Path)
        List.Items(0).Checked = True
        Assert.True(Host.Dirty)
        ' Format 1 is the HTML export, and a ticked row is written with [ X ].
        AnswerFileDialog(Path & "1", 1)
        Host.RunCommand(appFileSaveImage)
        Assert.Contains("[ X ]", IO.File.ReadAllText(Path & "1"))
    End Sub

    <Fact>
    Public Sub ASavedLibraryReopensWithItsSubjectSelectionAndSort()
        AddLink("Beta", "http://example.org/b")
        AddLink("Alpha", "http://example.org/a")
        Addin.txtSubject.Text = "Reading"
        ' One click on the title column sorts ascending, so row 1, selected next, is Beta.
        Raise(List, "OnColumnClick", New ColumnClickEventArgs(0))
        SelectOnly(1)
        Toolbar(Addin.btnOpen)
        Dim Path As String = IO.Path.GetTempFileName
        Host.SaveFile(Path)
        Dim Saved As String = Host.SaveData.GetXml
        Dim Reopened As QuaneDexHost.HostForm = Start("SOLinkLibrary")
        Reopened.OpenFile(Path)
        ' The reopened window's SaveData must match the saved XML exactly.
        Assert.Equal(Saved, Reopened.SaveData.GetXml)
        Dim Other As QuaneDex.Addins.SOLinkLibrary = CType(Reopened.Addin, QuaneDex.Addins.SOLinkLibrary)
        Assert.Equal("Reading", Other.txtSubject.Text)
        Assert.Equal(List.Items(1).Text, Other.ListView1.SelectedItems(0).Text)
        ' Tag is compared as well as text, so the selected row is the same row and not just one
        ' with an equal title.
        Assert.Equal(List.Items(1).Tag, Other.ListView1.SelectedItems(0).Tag)
        Reopened.Close()
    End Sub

    <Fact>
    Public Sub TheSaveImageCommandExportsHtmlCsvAndText()
        AddLink("Docs", "http://example.org/docs/", "Reference")
        ' The title holds a comma, quotes and angle brackets, and the location an ampersand, to
        ' exercise escaping in each export.
        AddLink("Tips, ""new"" <b>", "http://example.org/?a=1&b=2")
        Dim Path As String = IO.Path.GetTempFileName
        For Each Format As Integer In New Integer() {1, 2, 3}
            ' Formats 1, 2 and 3 are HTML, CSV and text, each written to the temp path with the
            ' format number appended.
            AnswerFileDialog(Path & Format, Format)
            Host.RunCommand(appFileSaveImage)
        Next
        Assert.Contains("<A HREF='http://example.org/docs/'>Docs</A>", IO.File.ReadAllText(Path & "1"))
        ' The HTML export escapes the ampersand in the attribute and the quotes and brackets in
        ' the text.
        Assert.Contains("<A HREF='http://example.org/?a=1&amp;b=2'>Tips, &quot;new&quot; &lt;b&gt;</A>", IO.File.ReadAllText(Path & "1"))
        Assert.StartsWith("Docs,memo,http://example.org/docs/,Reference,", IO.File.ReadAllText(Path & "2"))
        ' CSV quotes the field that holds a comma and doubles its inner quotes, leaving the
        ' brackets as they are.
        Assert.Contains(vbCrLf & """Tips, """"new"""" <b>"",memo,http://example.org/?a=1&b=2,,", IO.File.ReadAllText(Path & "2"))
        Assert.StartsWith("Docs" & vbCrLf & "memo" & vbCrLf & "http://example.org/docs/" & vbCrLf & "Reference", IO.File.ReadAllText(Path & "3"))
    End Sub

    <Fact>
    Public Sub AnOpenedLinkGoesToTheUrlHandlerAndBecomesTheLastSelected()
        ' A URL handler of our own, first on the PATH, writes down what it is asked to open.
        Dim Folder As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath, IO.Path.GetRandomFileName)).FullName
        Dim Opened As String = IO.Path.Combine(Folder, "opened")
        ' The script writes its first argument to Opened; quoting $1 keeps the path with a space
        ' as one argument.
        IO.File.WriteAllText(IO.Path.Combine(Folder, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" > " & Opened & vbLf)
        Diagnostics.Process.Start("chmod", "+x " & IO.Path.Combine(Folder, "xdg-open")).WaitForExit()
        ' Only this process's PATH changes, and processes it starts later inherit it.
        Environment.SetEnvironmentVariable("PATH", Folder & ":" & Environment.GetEnvironmentVariable("PATH"))
        ' The location holds a space, which must reach the handler unsplit.
        AddLink("Plan", "/tmp/my notes/plan.txt")
        SelectOnly(0)
        Raise(List, "OnItemActivate", EventArgs.Empty)
        Dim Waited As Integer = 0
        ' The handler runs in a separate process, so the test polls for up to 10 seconds in 200 ms
        ' steps.
        While Not IO.File.Exists(Opened) AndAlso Waited < 10000
            Threading.Thread.Sleep(200)
            Waited += 200
        End While
        Assert.Equal("/tmp/my notes/plan.txt", IO.File.ReadAllText(Opened).Trim)
        ' Opening the link is expected to store its Tag as LastSelectedItem in the first Subject
        ' row.
        Assert.Equal(List.Items(0).Tag, Rows(Host, "Subject")(0)("LastSelectedItem"))
    End Sub
End Class
