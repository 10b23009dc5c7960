' The Risk Assessment add-in's jobs, run from the host window. Workspace points below are those of
' a new assessment: the group "New Group" at y 1-25 with its three expanded items at y 28, 106 and
' 184 (78 high), then three "New Risk Group" groups at y 261, 287 and 313.
Public Class RiskAssessmentTests
    Implements IDisposable

    ''' <summary>
    ''' Field initializers run in order, so Addin and Workspace read the Host set just above them.
    ''' </summary>
    Private Host As QuaneDexHost.HostForm = Start("SORiskAssessment")
    Private Addin As QuaneDex.Addins.SORiskAssessment = CType(Host.Addin, QuaneDex.Addins.SORiskAssessment)
    Private Workspace As Control = Addin.Workspace

    Public Sub Dispose() Implements IDisposable.Dispose
        Host.Close()
    End Sub

    Private Function Titles(ByVal Table As String) As String()
        Return Rows(Host, Table).Cast(Of DataRow).Select(Function(r) CStr(r("Title"))).ToArray
    End Function

    ''' <summary>The title after the workspace has painted, which updates it.</summary>
    Private Function Title() As String
        ' Refresh paints at once instead of waiting for the message loop, so the title is current
        ' when read.
        Workspace.Refresh()
        Return Host.Extension.Title
    End Function

    Private Function Item(ByVal Index As Integer) As DataRow
        Return Rows(Host, "RiskItem")(Index)
    End Function

    <Fact>
    Public Sub ANewAssessmentHoldsThreeRiskItemsAndShowsTheTotalRisk()
        Assert.Equal(New String() {"New Group", "New Risk Group", "New Risk Group", "New Risk Group"}, Titles("RiskGroup"))
        ' In a new assessment every item title ends with a space.
        Assert.Equal(3, Titles("RiskItem").Count(Function(t) t = "New Risk Item "))
        Assert.Equal("Risk Assessment -  0% Risk", Title)
        Assert.False(Host.CommandEnabled(appEditCopy))
        ' y 40 falls inside the first item (28 to 105), and a selection enables Copy.
        Click(Workspace, 100, 40)
        Assert.True(Host.CommandEnabled(appEditCopy))
    End Sub

    <Fact>
    Public Sub GroupsAndRiskItemsAreAddedFromTheToolbarAndTheContextMenu()
        Raise(Addin.ToolBar1, "OnButtonClick", New ToolBarButtonClickEventArgs(Addin.btnAddGroup))
        Addin.MenuAddGroup.PerformClick()
        Raise(Addin.ToolBar1, "OnButtonClick", New ToolBarButtonClickEventArgs(Addin.btnNew))
        Addin.MenuAddRiskItem.PerformClick()
        ' One group and one item each come from the toolbar and the menu: 4 groups become 6 and 3
        ' items become 5.
        Assert.Equal(6, Titles("RiskGroup").Length)
        Assert.Equal(5, Titles("RiskItem").Length)
    End Sub

    <Fact>
    Public Sub AClickSelectsAndAnAltClickAddsToTheSelection()
        ' y 40, 120 and 200 hit the three items; the plain click at 120 replaces the first
        ' selection, and the Alt click adds the third.
        Click(Workspace, 100, 40)
        Click(Workspace, 100, 120)
        Raise(Addin.WorkSpace2, "OnKeyDown", New KeyEventArgs(Keys.Alt Or Keys.Menu))
        Click(Workspace, 100, 200)
        Raise(Addin.WorkSpace2, "OnKeyUp", New KeyEventArgs(Keys.Menu))
        Host.RunCommand(appEditDelete)
        ' Deleting the second and third items leaves only the first.
        Assert.Equal(1, Titles("RiskItem").Length)
    End Sub

    <Fact>
    Public Sub TheBoxADoubleClickAndTheMenuExpandAndCollapse()
        ' 44,39 is 11 pixels into the first item, where clicking collapses it.
        Click(Workspace, 44, 39)
        Assert.False(CBool(Item(0)("Expanded")))
        ' A double click at y 110, inside the second item, collapses it.
        DoubleClick(Workspace, 300, 110)
        Assert.False(CBool(Item(1)("Expanded")))
        Addin.MenuExpandAll.PerformClick()
        Assert.True(Rows(Host, "RiskItem").Cast(Of DataRow).All(Function(r) CBool(r("Expanded"))))
        Addin.MenuCollapseAll.PerformClick()
        Assert.False(Rows(Host, "RiskGroup").Cast(Of DataRow).Any(Function(r) CBool(r("Expanded"))))
    End Sub

    <Fact>
    Public Sub ATitleIsRenamedInPlaceAndAnEmptiedTitleBecomesNewRiskItem()
        ' 75,36 is on the first item's title; the double click opens the in-place editor, and a
        ' click at 500,500, outside every shape, commits it.
        DoubleClick(Workspace, 75, 36)
        Assert.True(Addin.TextItemEditor.Visible)
        Addin.TextItemEditor.Text = "Flood"
        Click(Workspace, 500, 500)
        Assert.Equal("Flood", Item(0)("Title"))
        Click(Workspace, 75, 114)
        Addin.MenuRename.PerformClick()
        Addin.TextItemEditor.Text = ""
        Click(Workspace, 500, 500)
        ' The emptied title becomes New Risk Item, with no trailing space, unlike the titles of a
        ' new assessment.
        Assert.Equal("New Risk Item", Item(1)("Title"))
    End Sub

    <Fact>
    Public Sub RankFactorAndActivationSetTheWeightedTotalRisk()
        ' A 20-pixel drag to the right at y 76 in the first item sets its Rank to 80 and the total
        ' to 27%.
        Drag(Workspace, 141, 76, 161, 76)
        Assert.Equal(80, CInt(Item(0)("Rank")))
        Assert.EndsWith(" 27% Risk", Title)
        ' The factor menu lists 0 to 10 and Edit Risk; the fourth entry is 3.
        ChooseFromMenu("Down Down Down Down Return", Sub() Click(Workspace, 240, 75))
        Assert.Equal(3, CInt(Item(0)("Factor")))
        Assert.EndsWith(" 48% Risk", Title)
        ' y 120 selects the second item for the menu commands that follow.
        Click(Workspace, 300, 120)
        Addin.MenuDeactivate.PerformClick()
        Assert.False(CBool(Item(1)("Enabled")))
        ' Leaving the second item out raises the total from 48% to 60%, and activating it again
        ' restores 48%.
        Assert.EndsWith(" 60% Risk", Title)
        Addin.MenuActivate.PerformClick()
        Assert.EndsWith(" 48% Risk", Title)
    End Sub

    <Fact>
    Public Sub CopyCutPasteDeleteAndSelectAll()
        ' y 10 is on the New Group header, so copy takes the group with its three items; paste
        ' makes 5 groups and 6 items.
        Click(Workspace, 300, 10)
        Host.RunCommand(appEditCopy)
        Host.RunCommand(appEditPaste)
        Assert.Equal(5, Titles("RiskGroup").Length)
        Assert.Equal(6, Titles("RiskItem").Length)
        ' An item whose group was not copied is pasted into the active group.
        Click(Workspace, 300, 120)
        ' Cutting and pasting the second item leaves the count at 6.
        Host.RunCommand(appEditCut)
        Assert.Equal(5, Titles("RiskItem").Length)
        Host.RunCommand(appEditPaste)
        Assert.Equal(6, Titles("RiskItem").Length)
        Click(Workspace, 300, 40)
        Raise(Addin.WorkSpace2, "OnKeyDown", New KeyEventArgs(Keys.Delete))
        Click(Workspace, 300, 40)
        Raise(Addin.ToolBar1, "OnButtonClick", New ToolBarButtonClickEventArgs(Addin.btnRemove))
        ' The Delete key and then the Remove button each delete the item then at y 40, so 6
        ' becomes 4.
        Assert.Equal(4, Titles("RiskItem").Length)
        Host.RunCommand(appEditSelectAll)
        Host.RunCommand(appEditDelete)
        ' Select All followed by Delete removes every group as well as the items.
        Assert.Empty(Titles("RiskGroup"))
    End Sub

    <Fact>
    Public Sub TheHostsPasteIsEnabledRightAfterCopyAndInAnotherWindowWhenItIsActivated()
        Clipboard.Clear()
        Dim Other As QuaneDexHost.HostForm = Start("SORiskAssessment")
        ' The second top-level menu is taken as Edit; after the group is clicked, its entries 3
        ' and 4 add one group, the effect of copy then paste.
        Dim Edit As ToolStripMenuItem = CType(Host.MainMenuStrip.Items(1), ToolStripMenuItem)
        Click(Workspace, 300, 10)
        Edit.DropDownItems(3).PerformClick()
        Edit.DropDownItems(4).PerformClick()
        Assert.Equal(5, Titles("RiskGroup").Length)
        ' The other window was started before the copy and keeps Paste disabled until it is
        ' activated.
        Assert.False(Other.CommandEnabled(appEditPaste))
        ' Xvfb has no window manager to activate windows, so the test raises the activation as one would.
        Raise(Other, "OnActivated", EventArgs.Empty)
        Assert.True(Other.CommandEnabled(appEditPaste))
        Other.Close()
    End Sub

    <Fact>
    Public Sub AFileThatIsNotADocumentIsReportedAndTheOpenDocumentStays()
        Dim Path As String = IO.Path.GetTempFileName
        ' Saving gives the host a FilePath that must survive the failed open.
        Host.SaveFile(Path)
        Addin.txtSubject.Text = "Plant"
        Dim NotADocument As String = IO.Path.GetTempFileName
        IO.File.WriteAllText(NotADocument, "plain text")
        Dim Message As String = Nothing
        WhenDialogOpens(Sub(f)
                            ' Whatever dialog appears, its caption is captured and it is closed.
                            Message = f.Text
                            f.Close()
                        End Sub)
        Host.OpenFile(NotADocument)
        Assert.Equal("Open", Message)
        Assert.Equal(Path, Host.FilePath)
        ' The unsaved subject edit is kept as well.
        Assert.StartsWith("Plant - ", Title)
    End Sub

    <Fact>
    Public Sub ASavedAssessmentReopensTheSame()
        Addin.txtSubject.Text = "Plant"
        Drag(Workspace, 141, 76, 161, 76)
        ' 44,117 is 11 pixels into the second item, the same spot that collapses the first at y
        ' 39, so the saved data holds a changed rank and a collapsed item.
        Click(Workspace, 44, 117)
        Dim Path As String = IO.Path.GetTempFileName
        Host.SaveFile(Path)
        Dim Saved As String = Host.SaveData.GetXml
        Dim Reopened As QuaneDexHost.HostForm = Start("SORiskAssessment")
        Reopened.OpenFile(Path)
        ' DoEvents lets messages queued while opening run before the data and title are read.
        Application.DoEvents()
        Assert.Equal(Saved, Reopened.SaveData.GetXml)
        Assert.StartsWith("Plant - ", Reopened.Extension.Title)
        Reopened.Close()
    End Sub

    <Fact>
    Public Sub TheSaveImageCommandExportsHtmlXmlAndText()
        Drag(Workspace, 141, 76, 161, 76)
        Dim Path As String = IO.Path.GetTempFileName
        For Each Format As Integer In New Integer() {1, 2, 3}
            AnswerFileDialog(Path & Format, Format)
            Host.RunCommand(appFileSaveImage)
        Next
        Assert.StartsWith("<html>", IO.File.ReadAllText(Path & "1"))
        Assert.Contains("<RiskItem>", IO.File.ReadAllText(Path & "2"))
        Assert.Contains("   New Risk Item  - 0% Risk  [ 1 x Factor ]", IO.File.ReadAllText(Path & "3"))
        Host.RenderHTML(Path & "page")
        ' The rendered summary carries the same 27% total the drag produced.
        Assert.Contains("Risk Assessment Risk Summary -  27% Risk", IO.File.ReadAllText(Path & "page"))
        Assert.Contains("New Risk Item  - 80% Risk", IO.File.ReadAllText(Path & "page"))
        ' Rendering loads the data into an assessment of its own, which is then no longer loading.
        Dim Rendered As New QuaneDex.Addins.RiskApplication
        Rendered.LoadState(Host.SaveData)
        Assert.False(Rendered.IsLoading)
        ' A file that can't be written is reported.
        Dim Reported As String = Nothing
        WhenDialogOpens(Sub(f)
                            WhenDialogOpens(Sub(m)
                                                Reported = m.Text
                                                m.Close()
                                            End Sub)
                            ' The combo that is not a drop-down list is the file-name box; a path
                            ' under /proc can't be created, so saving there fails.
                            f.Controls.OfType(Of ComboBox).First(Function(b) b.DropDownStyle <> ComboBoxStyle.DropDownList).Text = "/proc/summary.htm"
                            CType(f.AcceptButton, Button).PerformClick()
                        End Sub)
        Host.RunCommand(appFileSaveImage)
        ' The failure is reported in a message box captioned Save As....
        Assert.Equal("Save As...", Reported)
    End Sub

    <Fact>
    Public Sub SpellCheckCorrectsGroupAndItemTitles()
        ' 45,10 is the group header's title and 75,36 the first item's; the later click at 500,500
        ' commits the edit.
        DoubleClick(Workspace, 45, 10)
        Addin.TextItemEditor.Text = "Elektric Failyre"
        DoubleClick(Workspace, 75, 36)
        Addin.TextItemEditor.Text = "Mashine"
        Click(Workspace, 500, 500)
        Host.RunCommand(appEditSpellCheck)
        ' No dialog is answered, yet both titles come back corrected.
        Assert.Equal("Electric Failure", Titles("RiskGroup")(0))
        Assert.Equal("Machine", Titles("RiskItem")(0))
    End Sub

    <Fact>
    Public Sub FindSelectsTheMatchesAndScrollsThemIntoView()
        ' Eight more items make the workspace tall enough to need scrolling.
        For i As Integer = 1 To 8
            Addin.MenuAddRiskItem.PerformClick()
        Next
        ' Nothing is selected yet, so no dark blue pixels are found.
        Assert.Equal(0, SelectedGroupEdge())
        Host.Find("risk group")
        Assert.True(Addin.VScrollBar1.Value > 0)
        ' Three selected groups, each outlined in dark blue along its straight left edge.
        Assert.InRange(SelectedGroupEdge(), 3 * 10, 3 * 24)
    End Sub

    ''' <summary>The number of dark blue pixels on the left edge of the painted groups.</summary>
    Private Function SelectedGroupEdge() As Integer
        ' The workspace is drawn into a bitmap of its own size, and column x 1 is scanned from top
        ' to bottom.
        Dim Image As New Bitmap(Workspace.Width, Workspace.Height)
        Workspace.DrawToBitmap(Image, Workspace.ClientRectangle)
        ' ToArgb compares exact colour values, so blended pixels do not count.
        Return Enumerable.Range(0, Image.Height).Count(Function(y) Image.GetPixel(1, y).ToArgb = Color.DarkBlue.ToArgb)
    End Function

    <Fact>
    Public Sub TypedOrDroppedTextBecomesTheSubject()
        Addin.txtSubject.Text = "Plant"
        Assert.StartsWith("Plant - ", Title)
        ' "Warehouse " is 10 characters plus 190, 200 in all, and both the title and the stored
        ' subject are expected cut to the first 75.
        Dim Dropped As String = "Warehouse " & New String("x"c, 190)
        Dim Data As New DataObject(DataFormats.Text, Dropped)
        ' The drop arrives as a DragEventArgs holding text data, with no drag-enter raised first.
        Raise(Addin.txtSubject, "OnDragDrop", New DragEventArgs(Data, 0, 0, 0, DragDropEffects.All, DragDropEffects.All))
        Assert.StartsWith(Dropped.Substring(0, 75) & " - ", Title)
        Assert.Equal(Dropped.Substring(0, 75), Rows(Host, "Subject")(0)("Subject"))
    End Sub
    <Fact>
    Public Sub TheTextSummaryIsPrintedAndPreviewed()
        ' The default printer is CUPS's PDF printer, which writes each job to ~/PDF.
        Dim Folder As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        ' Files are counted before printing, so only a new file shows that the job was written.
        Dim Before As Integer = If(IO.Directory.Exists(Folder), IO.Directory.GetFiles(Folder).Length, 0)
        Host.Print(QuaneDex.Addin.Arguments.SOPrintArguments.PrintMode.SOPrintImmediate)
        Dim Waited As Integer = 0
        ' Polls for up to 30 seconds in half-second steps.
        While Waited < 30000 AndAlso Not (IO.Directory.Exists(Folder) AndAlso IO.Directory.GetFiles(Folder).Length > Before)
            Threading.Thread.Sleep(500)
            Waited += 500
        End While
        Assert.True(IO.Directory.GetFiles(Folder).Length > Before)
        Dim Previewed As PrintPreviewDialog = Nothing
        WhenDialogOpens(Sub(f)
                            Previewed = CType(f, PrintPreviewDialog)
                            f.Close()
                        End Sub)
        Host.Print(QuaneDex.Addin.Arguments.SOPrintArguments.PrintMode.SOPrintPreview)
        ' The preview's document is named after the window title.
        Assert.Equal(Host.Extension.Title, Previewed.Document.DocumentName)
    End Sub

    <Fact>
    Public Sub TheRiskFactorManagerChangesTheFactorPointsThatAreSaved()
        WhenDialogOpens(Sub(f)
                            Dim Graph As Control = CType(f, QuaneDex.Addins.frmFactorManager).WorkSpace
                            Dim Shape As New QuaneDex.Addins.RiskItem
                            ' The drag starts at the first curve point of a RiskItem's factor
                            ' graph, computed for the dialog's graph bounds.
                            Dim Grip As Point = Shape.GetCurvePoints(Shape.GetFactorGraphBounds(Graph.Bounds))(0)
                            ' The top of the graph is factor 10 and three quarters down is 0.
                            Drag(Graph, Grip.X, Grip.Y, Grip.X, CInt(Graph.Height * 0.75 / 2))
                            f.Close()
                        End Sub)
        ' The factor menu lists 0 to 10, then Edit Risk.
        ChooseFromMenu("Down Down Down Down Down Down Down Down Down Down Down Down Return", Sub() Click(Workspace, 240, 75))
        ' The stored points are expected to begin with 0,5, the dragged first point now at factor
        ' 5.
        Assert.StartsWith("0,5;25,1;", CStr(Item(0)("FactorPointsList")))
    End Sub
End Class
