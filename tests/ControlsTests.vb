' The DrawingPad, FilePicker and proxy settings dialog jobs, run in a window as a user would.
Public Class DrawingPadTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of the class for each Fact and calls Dispose after it, so every
    ''' test starts with its own shown window and its own empty pad.
    ''' </summary>
    Private Window As New Form
    Private Pad As New RALMETEC.Controls.Drawing.DrawingPad.DrawingPad

    ''' <summary>
    ''' The window is shown and its pending messages are run before the red pen of width 5 is set,
    ''' so the pad is laid out to fill the window before any test draws on it.
    ''' </summary>
    Public Sub New()
        Pad.Dock = DockStyle.Fill
        Window.Controls.Add(Pad)
        Window.Show()
        Application.DoEvents()
        Pad.ForeColor = Color.Red
        Pad.PenWidth = 5
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Window.Close()
    End Sub

    ''' <summary>
    ''' Draws one horizontal stroke along row y from x 10 to x 100 with the given button: a press, a
    ''' single move and a release, raised on the canvas by their handler names.
    ''' </summary>
    Private Sub Stroke(ByVal Button As MouseButtons, ByVal y As Integer)
        Raise(Pad.Canvas, "OnMouseDown", New MouseEventArgs(Button, 1, 10, y, 0))
        Raise(Pad.Canvas, "OnMouseMove", New MouseEventArgs(Button, 0, 100, y, 0))
        Raise(Pad.Canvas, "OnMouseUp", New MouseEventArgs(Button, 1, 100, y, 0))
    End Sub

    ''' <summary>
    ''' Reads the canvas image as a Bitmap and gives the colour as ARGB, so it can be compared with
    ''' Color.Red.ToArgb.
    ''' </summary>
    Private Function Pixel(ByVal x As Integer, ByVal y As Integer) As Integer
        Return CType(Pad.Canvas.Image, Bitmap).GetPixel(x, y).ToArgb
    End Function

    <Fact>
    Public Sub TheLeftButtonDrawsInThePensWidthAndColourAndOtherButtonsDrawNothing()
        ' Point (50, 50) lies on the right-button stroke's path, so a right stroke that painted
        ' anything would turn it red.
        Stroke(MouseButtons.Right, 50)
        Assert.False(Pad.ImageChanged)
        Assert.NotEqual(Color.Red.ToArgb, Pixel(50, 50))
        Stroke(MouseButtons.Left, 20)
        Assert.True(Pad.ImageChanged)
        Assert.Equal(Color.Red.ToArgb, Pixel(50, 20))
        ' With a pen of width 5 along row 20, the test expects row 22 inside the line and row 26
        ' outside it.
        Assert.Equal(Color.Red.ToArgb, Pixel(50, 22))
        Assert.NotEqual(Color.Red.ToArgb, Pixel(50, 26))
        ' Resetting clears the changed flag that the left stroke set.
        Pad.ResetImageChangedState()
        Assert.False(Pad.ImageChanged)
    End Sub

    <Fact>
    Public Sub ClearingOrResizingGivesABlankCanvas()
        Stroke(MouseButtons.Left, 20)
        Pad.ClearCanvas()
        Assert.NotEqual(Color.Red.ToArgb, Pixel(50, 20))
        Stroke(MouseButtons.Left, 20)
        ' The pad fills the window, so widening the window by 40 pixels resizes the canvas;
        ' DoEvents lets that layout run before the pixel is read.
        Window.Width += 40
        Application.DoEvents()
        Assert.NotEqual(Color.Red.ToArgb, Pixel(50, 20))
        ' A canvas with no height, as in a minimised window, keeps its drawing.
        Stroke(MouseButtons.Left, 20)
        ' The pad is undocked first, because a pad docked to fill takes its height from the window
        ' on each layout and would not keep a height of 0.
        Pad.Dock = DockStyle.None
        Pad.Height = 0
        Application.DoEvents()
        Assert.Equal(Color.Red.ToArgb, Pixel(50, 20))
    End Sub

    <Fact>
    Public Sub SaveImageWritesTheDrawingOrAnswersFalse()
        Stroke(MouseButtons.Left, 20)
        ' GetTempFileName creates an empty file; adding ".png" gives another path beside it, so
        ' SaveImage writes a new file.
        Dim Path As String = IO.Path.GetTempFileName & ".png"
        Assert.True(Pad.SaveImage(Path, Imaging.ImageFormat.Png))
        ' The Bitmap is disposed before the test ends, because a Bitmap loaded from a path keeps
        ' that file open while it lives.
        Using Saved As New Bitmap(Path)
            Assert.Equal(Color.Red.ToArgb, Saved.GetPixel(50, 20).ToArgb)
        End Using
        ' A path in a folder that does not exist is expected to give False, not an exception.
        Assert.False(Pad.SaveImage("/no/such/folder/pad.png", Imaging.ImageFormat.Png))
    End Sub
End Class

Public Class FilePickerTests
    Implements IDisposable

    Private Window As New Form
    Private Picker As New QuaneDex.Controls.FilePicker
    ''' <summary>
    ''' Each test gets its own new folder with a random name under the temp folder, so tests do not
    ''' see each other's files.
    ''' </summary>
    Private Root As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath, IO.Path.GetRandomFileName)).FullName
    Private Selected As New List(Of String)
    Private NoneSelected As Integer

    Public Sub New()
        ' Four files in three folders; with the filter "*.doc;*.txt", docs holds two matching
        ' files, notes one and images none.
        For Each File As String In New String() {"docs/a.doc", "docs/b.txt", "notes/c.txt", "images/d.png"}
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(IO.Path.Combine(Root, File)))
            IO.File.WriteAllText(IO.Path.Combine(Root, File), "x")
        Next
        Picker.Dock = DockStyle.Fill
        Window.Controls.Add(Picker)
        Window.Show()
        ' The handlers are attached before any setting, so an event raised while the picker is set
        ' up is also recorded.
        AddHandler Picker.AfterFileSelected, Sub(Path) Selected.Add(Path)
        AddHandler Picker.AfterNoFileSelected, Sub() NoneSelected += 1
        Picker.FilterTitle = "Documents"
        Picker.Filter = "*.doc;*.txt"
        Picker.View = View.Details
        ' RootFolder is set last, after the title, filter and view it is to use.
        Picker.RootFolder = Root
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Window.Close()
    End Sub

    ''' <summary>
    ''' Finds the picker's inner tab control by its control name, searching nested controls too.
    ''' </summary>
    Private Function Tabs() As TabControl
        Return CType(Picker.Controls.Find("TabControl1", True)(0), TabControl)
    End Function

    <Fact>
    Public Sub ARootFolderShowsATabPerFolderWithMatchingFilesAndTheirFiles()
        Dim Titles As String() = Tabs.TabPages.Cast(Of TabPage).Select(Function(t) t.Text).ToArray
        ' The two folder tabs are sorted before they are compared, so their order does not matter;
        ' images has no tab, as d.png does not match the filter.
        Assert.Equal(New String() {"docs", "notes"}, Titles.Take(2).OrderBy(Function(t) t).ToArray)
        ' After the folder tabs, "Browse..." must be the only other tab.
        Assert.Equal(New String() {"Browse..."}, Titles.Skip(2).ToArray)
        Tabs.SelectedIndex = Array.IndexOf(Titles, "docs")
        Assert.Equal(New String() {"a.doc", "b.txt"}, Picker.List.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).OrderBy(Function(t) t).ToArray)
        ' The second column of a file's row must show its last write time in DateTime's default
        ' text form.
        Assert.Equal(IO.File.GetLastWriteTime(IO.Path.Combine(Root, "docs/a.doc")).ToString, Picker.List.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "a.doc").SubItems(1).Text)
        ' A folder that does not exist is expected to leave the earlier root in place, which the
        ' picker gives back with a trailing backslash.
        Picker.RootFolder = "/no/such/folder"
        Assert.Equal(Root & "\", Picker.RootFolder)
    End Sub

    <Fact>
    Public Sub SelectingAFileRaisesItsPathOnceAndABrowsePickItsPathOrNoFile()
        Tabs.SelectedIndex = Tabs.TabPages.Cast(Of TabPage).ToList.FindIndex(Function(t) t.Text = "notes")
        ' c.txt is the only matching file in notes, so it is item 0 of the list.
        Picker.List.Items(0).Selected = True
        ' Clicking the selected file again raises the list's change once more.
        Raise(Picker.List, "OnSelectedIndexChanged", EventArgs.Empty)
        ' The selection and the repeated change give c.txt once between them, not twice.
        Assert.Equal(New String() {IO.Path.Combine(Root, "notes/c.txt")}, Selected.ToArray)
        ' Clearing the selection raises the no-file event once and raises no path.
        Picker.List.Items(0).Selected = False
        Assert.Equal(1, NoneSelected)
        Assert.Single(Selected)
        Picker.ShowBrowseInternet = True
        Assert.True(Picker.ShowBrowseInternet)
        ' The last tab is "Browse...", the one that holds the locate button.
        Tabs.SelectedIndex = Tabs.TabCount - 1
        ' The answer is registered before the click, because the click opens a modal dialog and
        ' does not return until the dialog closes; cancelling it counts as no file.
        WhenDialogOpens(Sub(f) Press(f, "Cancel"))
        CType(Picker.Controls.Find("btnLocateFile", True)(0), Button).PerformClick()
        Assert.Equal(2, NoneSelected)
        ' This time the dialog is answered with b.txt, which the picker raises and whose file name
        ' it shows in lblFileTitle.
        AnswerFileDialog(IO.Path.Combine(Root, "docs/b.txt"), 1)
        CType(Picker.Controls.Find("btnLocateFile", True)(0), Button).PerformClick()
        Assert.Equal(IO.Path.Combine(Root, "docs/b.txt"), Selected.Last)
        Assert.Equal("b.txt", Picker.Controls.Find("lblFileTitle", True)(0).Text)
    End Sub

    <Fact>
    Public Sub APickerGivenItsFolderBeforeItIsShownLaysOutBelowTheTabHeaders()
        ' This picker gets its RootFolder before it is added to a form and shown, unlike the one
        ' the constructor sets up.
        Dim Other As New Form
        Dim Early As New QuaneDex.Controls.FilePicker
        Early.Dock = DockStyle.Fill
        Early.RootFolder = Root
        Other.Controls.Add(Early)
        Other.Show()
        Application.DoEvents()
        Dim Headers As TabControl = CType(Early.Controls.Find("TabControl1", True)(0), TabControl)
        Dim Panel As Control = Early.Controls.Find("GroupBox1", True)(0)
        ' The list and GroupBox1 must start below the tab headers: at least the tab control's top
        ' plus the top of its DisplayRectangle, and no lower than its bottom.
        Assert.InRange(Early.List.Top, Headers.Top + Headers.DisplayRectangle.Top, Headers.Bottom)
        Assert.InRange(Panel.Top, Headers.Top + Headers.DisplayRectangle.Top, Headers.Bottom)
        ' Dispose closes only Window, so this second form is closed here.
        Other.Close()
    End Sub

    <Fact>
    Public Sub BrowseForFileFiltersByTheFilterAndRaisesTheChosenFile()
        Dim Shown As String = Nothing
        ' The answer reads the file type box, the drop-down-list combo, into Shown, types the path
        ' into the editable combo and presses the dialog's accept button.
        WhenDialogOpens(Sub(f)
                            Dim Boxes As List(Of ComboBox) = f.Controls.OfType(Of ComboBox).ToList
                            Shown = Boxes.First(Function(b) b.DropDownStyle = ComboBoxStyle.DropDownList).Text
                            Boxes.First(Function(b) b.DropDownStyle <> ComboBoxStyle.DropDownList).Text = IO.Path.Combine(Root, "docs/a.doc")
                            CType(f.AcceptButton, Button).PerformClick()
                        End Sub)
        Picker.BrowseForFile()
        ' The file type shown is the filter title followed by the patterns in parentheses.
        Assert.Equal("Documents (*.doc;*.txt)", Shown)
        Assert.Equal(New String() {IO.Path.Combine(Root, "docs/a.doc")}, Selected.ToArray)
    End Sub

    <Fact>
    Public Sub TheRootFolderEditorSetsTheFolderChosenInItsDialog()
        ' Gets the UITypeEditor that the RootFolder property declares and calls it as a designer
        ' would, with no context or provider and Folder as the current value.
        Dim Editor As Drawing.Design.UITypeEditor = CType(ComponentModel.TypeDescriptor.GetProperties(Picker)("RootFolder").GetEditor(GetType(Drawing.Design.UITypeEditor)), Drawing.Design.UITypeEditor)
        Dim Folder As String = IO.Path.Combine(Root, "notes")
        WhenDialogOpens(Sub(f) Press(f, "OK"))
        Picker.RootFolder = CStr(Editor.EditValue(Nothing, Nothing, Folder))
        Assert.Equal(Folder & "\", Picker.RootFolder)
    End Sub
End Class

Public Class ProxySettingsTests
    ''' <summary>
    ''' Builds new settings on each call, so edits made in one dialog never reach the settings of
    ''' another.
    ''' </summary>
    Private Function Given() As RALMETEC.WebServices.Abstracts.WebProxyArgument
        Dim Settings As New RALMETEC.WebServices.Abstracts.WebProxyArgument
        Settings.UseProxy = True
        Settings.WebProxy = New Net.WebProxy("proxy.example", 8080)
        Settings.NetWorkCredential = New Net.NetworkCredential("user", "secret", "office")
        Return Settings
    End Function

    ''' <summary>Opens the dialog, runs Answer on it, and returns what the dialog returns.</summary>
    Private Function Edit(ByVal Settings As RALMETEC.WebServices.Abstracts.WebProxyArgument, ByVal Answer As Action(Of Form)) As RALMETEC.WebServices.Abstracts.WebProxyArgument
        Dim Host As New Form
        Host.Show()
        WhenDialogOpens(Answer)
        Edit = New RALMETEC.WebServices.Client.ClientApplication("").ShowProxySettingDialog(Settings)
        Host.Close()
    End Function

    Private Shared Function Field(ByVal f As Form, ByVal Name As String) As Control
        Return f.Controls.Find(Name, True)(0)
    End Function

    <Fact>
    Public Sub TheDialogShowsTheSettingsAndOkReturnsTheEditedOnes()
        Dim Result = Edit(Given, Sub(f)
                                     ' The five boxes must show the address, port, user name,
                                     ' password and domain from Given, in that order.
                                     Assert.Equal("proxy.example|8080|user|secret|office", String.Join("|", {"SettingAddress", "SettingPort", "SettingUsername", "SettingPassword", "SettingDomain"}.Select(Function(n) Field(f, n).Text)))
                                     Assert.True(CType(Field(f, "cbUseProxy"), CheckBox).Checked)
                                     Field(f, "SettingAddress").Text = "cache.example"
                                     Field(f, "SettingPassword").Text = ""
                                     CType(Field(f, "btnOK"), Button).PerformClick()
                                 End Sub)
        Assert.True(Result.UseProxy)
        ' The returned proxy address takes the new host and keeps port 8080 from Given.
        Assert.Equal(New Uri("http://cache.example:8080/"), Result.WebProxy.Address)
        ' Without a password no credentials are kept.
        Assert.Equal("", Result.NetWorkCredential.UserName)
    End Sub

    <Fact>
    Public Sub CancelReturnsTheGivenSettingsAndABadPortTurnsTheProxyOff()
        Dim Settings = Given()
        ' Cancel must give back the very object passed in, with its proxy unchanged.
        Assert.Same(Settings, Edit(Settings, Sub(f) CType(Field(f, "btnCancel"), Button).PerformClick()))
        Assert.Equal("proxy.example", Settings.WebProxy.Address.Host)
        Dim Result = Edit(Given, Sub(f)
                                     Field(f, "SettingPort").Text = ""
                                     ' An empty port must leave OK disabled.
                                     Assert.False(Field(f, "btnOK").Enabled)
                                     Field(f, "SettingPort").Text = "eighty"
                                     CType(Field(f, "btnOK"), Button).PerformClick()
                                 End Sub)
        ' For a port that is not a number, the test expects the returned settings to have the
        ' proxy turned off.
        Assert.False(Result.UseProxy)
    End Sub
End Class
