' Presents the files under a root folder as a tabbed picker. Each immediate subfolder that holds
' at least one file matching the filter gets a tab, and the selected tab's ListView shows that
' folder's files with shell icons and last-write times. An optional last "Browse..." tab swaps the
' list for a panel where a local file or an internet address can be picked instead. Property
' setters call UpdateView, which rebuilds the tabs and then the list, or UpdateFilelist, which
' rebuilds only the list; both end with a call to ResizeControls. Picks go through SelectFile or
' SelectNoFile, which keep LastFileSelected and raise AfterFileSelected or AfterNoFileSelected.
Option Strict Off
Imports System.IO
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.Drawing.Design

Public Class FilePicker

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' When True, SelectFile raises AfterFileSelected only if the path differs from
    ''' LastFileSelected, so clicking the same file again stays silent.
    ''' </summary>
    <CategoryAttribute("FilePicker"), _
    BrowsableAttribute(True)> Public Property AllowSingleSelectOnly() As Boolean
        Get
            Return _AllowSingleSelectOnly
        End Get
        Set(ByVal Value As Boolean)
            _AllowSingleSelectOnly = Value
        End Set
    End Property
    Private _AllowSingleSelectOnly As Boolean = True


    ''' <summary>
    ''' Holds the path last passed to SelectFile, or "" after SelectNoFile; it is Nothing until the
    ''' first pick. BrowseForFile does not update it.
    ''' </summary>
    <CategoryAttribute("FilePicker"), _
    BrowsableAttribute(True)> Public ReadOnly Property LastFileSelected() As String
        Get
            Return _LastFileSelected
        End Get
    End Property

    Private _LastFileSelected As String

    <CategoryAttribute("FilePicker"), _
    BrowsableAttribute(True)> Public Property ShowBrowseInternet() As Boolean
        Get
            ' Control.Visible reads False while any parent is hidden, so the set value is kept
            ' apart from the button.
            Return _ShowBrowseInternet
        End Get
        Set(ByVal Value As Boolean)
            _ShowBrowseInternet = Value
            Me.btnLocateURL.Visible = Value
        End Set
    End Property

    Private _ShowBrowseInternet As Boolean = True

    ''' <summary>
    ''' Tag of the "Browse..." tab; folder tabs carry their folder name, so comparing a page's Tag
    ''' with this value tells the two kinds apart.
    ''' </summary>
    Private _BrowseTabKey As Object = "_@#!!!!"

    ''' <summary>
    ''' Setting this rebuilds the tabs through UpdateView, which adds or drops the "Browse..." tab.
    ''' </summary>
    <CategoryAttribute("FilePicker"), _
    BrowsableAttribute(True)> Public Property ShowBrowseLocalFiles() As Boolean
        Get
            Return _ShowBrowseLocalFiles
        End Get
        Set(ByVal Value As Boolean)
            _ShowBrowseLocalFiles = Value
            UpdateView()
        End Set
    End Property

    Private _ShowBrowseLocalFiles As Boolean = True
    ''' <summary>
    ''' When True, every file gets its own icon entry keyed by full path; when False, files share
    ''' one entry per extension, so "a.txt" and "b.txt" reuse the icon first extracted for ".txt".
    ''' </summary>
    <CategoryAttribute("FilePicker"), _
    BrowsableAttribute(True)> Public Property UseFullPathAsIconKey() As Boolean
        Get
            Return _UseFullPathAsIconKey
        End Get
        Set(ByVal Value As Boolean)
            _UseFullPathAsIconKey = Value
            UpdateFilelist()
        End Set
    End Property

    Private _UseFullPathAsIconKey As Boolean = True


    Private _RootFolder As String
    <CategoryAttribute("FilePicker"), _
    BrowsableAttribute(True), _
    EditorAttribute(GetType(FilePickerUITypeEditor), GetType(UITypeEditor))> _
    Public Property RootFolder() As String
        Get
            Return _RootFolder
        End Get
        Set(ByVal Value As String)
            ' A path that doesn't exist, or one that makes Directory.Exists throw, is silently
            ' ignored, and the previous root is kept.
            Try
                If Directory.Exists(Value) Then
                    ' The trailing backslash lets BuildFiles append a folder name directly:
                    ' "C:\Data" is stored as "C:\Data\", so tab "Sub" gives "C:\Data\Sub".
                    If Not Value.EndsWith("\") Then
                        Value = Value & "\"
                    End If
                    _RootFolder = Value
                    UpdateView()
                End If
            Catch
            End Try
        End Set
    End Property

    Private _Filter As String = "*.*"

    <CategoryAttribute("FilePicker"), _
    System.ComponentModel.Description("Sample *.doc or *.doc;*.txt;*.jpg")> _
    Public Property Filter() As String
        Get
            Return _Filter
        End Get
        Set(ByVal Value As String)
            ' In VB, comparing a string with Nothing is also True for "", so an empty filter is
            ' reset to "*.*" as well.
            If Not Value = Nothing Then
                _Filter = Value
            Else
                _Filter = "*.*"
            End If
            ' The tabs and the current tab's list are rebuilt for the new filter.
            UpdateView()

        End Set
    End Property


    <CategoryAttribute("FilePicker")> _
    Public ReadOnly Property List() As ListView
        Get
            Return Me.ListView1
        End Get
    End Property

    Private _FilterTitle As String = "All files"
    <CategoryAttribute("FilePicker")> _
    Public Property FilterTitle() As String
        Get
            Return _FilterTitle
        End Get
        Set(ByVal Value As String)
            ' As with Filter, both Nothing and "" restore the default title.
            If Not Value = Nothing Then
                _FilterTitle = Value
            Else
                _FilterTitle = "All files"
            End If
            UpdateFilelist()
        End Set
    End Property

    ''' <summary>
    ''' Rebuilds the tabs from scratch: one per subfolder of RootFolder that has a match for any of
    ''' the wildcards, then the "Browse..." tab if ShowBrowseLocalFiles is set. Folders with no
    ''' match, and folders whose listing throws, get no tab.
    ''' </summary>
    Private Sub BuildTabs()

        Me.TabControl1.TabPages.Clear()

        Dim tPage As TabPage

        'grab the wildcards as an array:
        Dim wildcards() As String = Nothing
        Try
            wildcards = GetFilterListAsArray()
        Catch
        End Try

        Try
            'loop thru each directory:
            For Each dir As String In Directory.GetDirectories(RootFolder)

                For Each wildcard As String In wildcards
                    Try

                        Dim bresults() As String = Directory.GetFiles(dir, wildcard)
                        If bresults.Length > 0 Then

                            tPage = New TabPage
                            tPage.Tag = Path.GetFileName(dir)
                            tPage.Text = tPage.Tag
                            Me.TabControl1.TabPages.Add(tPage)
                            ' One match is enough, so this leaves the wildcard loop and keeps a
                            ' folder from getting a tab for each pattern that matches.
                            Exit For
                        End If
                    Catch
                    End Try
                Next
            Next
        Catch
        End Try

        'add the filepicker tab to this control
        'this allows us to show local file browser and UI
        Try
            If Me.ShowBrowseLocalFiles Then
                tPage = New TabPage
                tPage.Tag = _BrowseTabKey
                tPage.Text = "Browse..."

                Me.TabControl1.TabPages.Add(tPage)
            End If
        Catch

        End Try

    End Sub

    ''' <summary>
    ''' Cache from icon key (full path or extension) to the image index, kept as a string, in both
    ''' image lists.
    ''' </summary>
    Dim IconCollection As New System.Collections.Specialized.NameValueCollection

    ''' <summary>
    ''' Extracts the 16- and 32-pixel icons for the file and adds one to each list in the same
    ''' order. This keeps the two lists index-aligned, so a single ImageIndex serves every ListView
    ''' view. The icons are disposed once copied to bitmaps.
    ''' </summary>
    Private Sub AddIcon(ByVal Path As String, ByVal ImageKey As String)
        Dim i As System.Drawing.Image
        Dim ic As System.Drawing.Icon = RALMETECIcon.ExtractIcon(Path, RALMETEC.Graphics.IconExtractor.enumIconSize.IconSize_16, 0)
        i = ic.ToBitmap
        ic.Dispose()
        Me.ImageList16.Images.Add(i)

        ic = RALMETECIcon.ExtractIcon(Path, RALMETEC.Graphics.IconExtractor.enumIconSize.IconSize_32, 0)
        i = ic.ToBitmap
        ic.Dispose()
        Me.ImageList32.Images.Add(i)

        ' The new index is the last slot of ImageList16; for example, with three images already
        ' cached, this key maps to "3".
        IconCollection.Add(ImageKey, CStr(Me.ImageList16.Images.Count - 1))
    End Sub

    Private Function GetListItemIcon(ByVal f As FileInfo) As Integer

        ' If extraction fails, execution carries on: the key stays uncached, CInt(Nothing) yields
        ' 0, and the item shows the first image.
        On Error Resume Next
        Dim key As String
        If Me._UseFullPathAsIconKey Then
            key = f.FullName
        Else
            key = f.Extension
        End If
        If IconCollection(key) Is Nothing Then
            AddIcon(f.FullName, key)
        End If

        GetListItemIcon = CInt(IconCollection(key))
    End Function

    ''' <summary>
    ''' Builds one list row: the file name with its icon, the full path in Tag for
    ''' GetSelectedFilePath, and the last-write time as the second column.
    ''' </summary>
    Private Sub AddFile(ByVal Path As String)

        Dim f As New FileInfo(Path)
        Dim s As New ListViewItem

        s.Text = f.Name

        s.ImageIndex = GetListItemIcon(f)
        s.Tag = f.FullName
        Dim lsi As New ListViewItem.ListViewSubItem
        lsi.Text = f.LastWriteTime
        s.SubItems.Add(lsi)
        ListView1.Items.Add(s)
    End Sub

    ''' <summary>
    ''' Disposes every image in the list and then empties it. Each step has its own Try, so a
    ''' failure while disposing still lets the clear run.
    ''' </summary>
    Private Sub CloseImageImageList(ByRef IL As System.Windows.Forms.ImageList)

        Try

            Dim sImg As System.Drawing.Image
            For Each sImg In IL.Images
                sImg.Dispose()
            Next
        Catch
        End Try
        Try
            IL.Images.Clear()
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Turns the filter into patterns: "*.doc;*.txt" becomes "*.doc,*.txt" in GetFilterList and
    ''' then the array {"*.doc", "*.txt"}.
    ''' </summary>
    Private Function GetFilterListAsArray() As String()
        Try

            Return Me.GetFilterList().Split(","c)
        Catch
        End Try
    End Function

    Private Function GetFilterList() As String
        Try
            Return Me._Filter.Replace(";", ",")
        Catch
            Return _Filter
        End Try
    End Function

    ''' <summary>
    ''' Fills the list with the files of one tab's folder, running a separate GetFiles for each
    ''' pattern. A pattern whose lookup throws, for example because the folder is missing, adds
    ''' nothing, and the remaining patterns still run.
    ''' </summary>
    Private Sub BuildFiles(ByVal Folder As String)
        ' A fresh extractor is created for each rebuild.
        RALMETECIcon = New RALMETEC.Graphics.IconExtractor


        Dim File As String
        Dim FullFolder As String = RootFolder & Folder

        Me.ListView1.Items.Clear()

        Dim aFilters() As String

        Try
            aFilters = GetFilterListAsArray()
        Catch
        End Try

        For Each filterPattern As String In aFilters
            Try

                For Each File In Directory.GetFiles(FullFolder, filterPattern)

                    AddFile(File)

                Next
            Catch
            End Try

        Next
    End Sub


    ''' <summary>
    ''' With no selected tab, the first page stands in. If that page is the "Browse..." tab, its tag
    ''' names no real folder, so GetFiles throws for each pattern and the list ends up empty.
    ''' </summary>
    Public Sub UpdateFilelist()

        'Builds the list of files based on the currently selected tab in the tab control
        Try
            If Me.TabControl1.SelectedTab Is Nothing Then
                If Me.TabControl1.TabPages.Count > 0 Then
                    BuildFiles(CStr(TabControl1.TabPages(0).Tag))
                Else
                    Me.ListView1.Items.Clear()
                End If
            Else
                BuildFiles(CStr(TabControl1.SelectedTab.Tag))
            End If
        Catch

        End Try


        ResizeControls()
    End Sub

    ''' <summary>
    ''' Shows the ListView for folder tabs and GroupBox1, which holds the local/URL browser, for the
    ''' "Browse..." tab, and brings the visible one to the front.
    ''' </summary>
    Private Sub ShowControlsPerTab()
        'shows and hides controls depending on which tab is selected.
        Try
            Dim Tag As Object

            Tag = Me.TabControl1.SelectedTab.Tag

            Dim b As Boolean = Not (Tag = _BrowseTabKey)

            Me.ListView1.Visible = b
            Me.GroupBox1.Visible = Not b

            If Me.GroupBox1.Visible Then
                Me.GroupBox1.BringToFront()
                Me.GroupBox1.Refresh()
                Me.PanelLocalBrowser.Refresh()
            End If

            If Me.ListView1.Visible Then
                Me.ListView1.BringToFront()
                Me.ListView1.Refresh()
            End If

        Catch
        End Try

    End Sub

    Public Sub UpdateView()

        'Used to rebuild all tabs and the File List.
        Try

            ' Layout is suspended while pages are cleared and re-added, so the control lays out
            ' once instead of after each page.
            TabControl1.SuspendLayout()
            BuildTabs()
            TabControl1.ResumeLayout()
            UpdateFilelist()
        Catch
        End Try
    End Sub

    Private RALMETECIcon As New RALMETEC.Graphics.IconExtractor

    ''' <summary>
    ''' Builds an OpenFileDialog filter, for example "All files (*.doc;*.txt)|*.doc;*.txt", whose
    ''' pattern part accepts the semicolon list as typed.
    ''' </summary>
    Private Function CreateFilter() As String

        Return Me.FilterTitle & " (" & Me.Filter & ")|" & Me.Filter
    End Function

    ''' <summary>
    ''' Raises AfterFileSelected directly instead of through SelectFile, so LastFileSelected is not
    ''' updated and the single-select check does not apply.
    ''' </summary>
    Public Sub BrowseForFile()
        Dim ofd As New OpenFileDialog
        With ofd
            .Filter = CreateFilter()
            .CheckFileExists = True
            .CheckPathExists = True

        End With
        Dim d As DialogResult = ofd.ShowDialog()
        Dim FilePath As String = ofd.FileName
        If d = DialogResult.OK Then

            RaiseEvent AfterFileSelected(FilePath)

        End If
    End Sub

    ''' <summary>
    ''' The two columns show only in Details view. Both image lists are set to 8-bit depth at their
    ''' own sizes before any icon is added by AddIcon.
    ''' </summary>
    Private Sub FilePicker_Load(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles MyBase.Load
        Me.ListView1.Columns.Add("Filename", 200, HorizontalAlignment.Center)
        Me.ListView1.Columns.Add("Last Modified", 70, HorizontalAlignment.Center)
        With Me.ImageList16
            .ColorDepth = ColorDepth.Depth8Bit
            .ImageSize = New Size(16, 16)

        End With

        With Me.ImageList32
            .ColorDepth = ColorDepth.Depth8Bit
            .ImageSize = New Size(32, 32)

        End With

        Me.ListView1.LargeImageList = Me.ImageList32
        Me.ListView1.SmallImageList = Me.ImageList16
    End Sub


    Private _View As View = View.LargeIcon
    Public Property View() As View
        Get
            Return _View
        End Get
        Set(ByVal Value As View)
            ' The list is rebuilt after the view changes.
            _View = Value
            Me.ListView1.View = Value
            UpdateFilelist()
        End Set
    End Property

    Private Sub TabControl1_SelectedIndexChanged( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Try
            ShowControlsPerTab()
            ' The browse tab has no folder, so its list is not rebuilt.
            If TabControl1.SelectedTab.Tag = _BrowseTabKey Then
                Exit Sub
            End If

            BuildFiles(CStr(Me.TabControl1.SelectedTab.Tag))

        Catch

        End Try

    End Sub

    ''' <summary>
    ''' Fits both panes inside the tab page area with an 8-pixel margin. For a 300x200 tab control
    ''' whose page Top is 22, the list is placed at Left 8, Top 38, with width 284 and height 154.
    ''' </summary>
    Private Sub ResizeControls()
        Try
            'This expands the listview to the size of the tab control.
            Const Margin As Integer = 8
            If TabControl1.TabPages.Count = 0 Then
                Exit Sub
            End If

            ' Selecting the first page gives SelectedTab.Top a value for the sums below.
            If TabControl1.SelectedTab Is Nothing Then
                TabControl1.SelectedTab = Me.TabControl1.TabPages(0)
            End If

            Try
                With Me.ListView1
                    .Top = TabControl1.SelectedTab.Top + (Margin * 2)
                    .Height = Me.TabControl1.Height - TabControl1.SelectedTab.Top - (Margin * 3)
                    .Width = Me.TabControl1.Width - (Margin * 2)
                    .Left = Margin
                End With
            Catch
            End Try

            'this resizes the panel that hosts the location button
            Try
                With Me.GroupBox1
                    .Top = TabControl1.SelectedTab.Top + Margin
                    ' The height depends on ListView1.Top, so the list must be positioned first.
                    ' In the example above it is 200 - 38 - 8 = 154.
                    .Height = Me.TabControl1.Height - ListView1.Top - Margin
                    .Width = Me.TabControl1.Width - (Margin * 2)
                    .Left = Margin
                End With
            Catch
            End Try
        Catch

        End Try
    End Sub

    Private Sub TabControl1_Resize( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles TabControl1.Resize
        ResizeControls()
    End Sub

    ''' <summary>
    ''' SelectedItems(0) throws when nothing is selected, and that case becomes Nothing. Otherwise
    ''' the result is the full path that AddFile stored in Tag.
    ''' </summary>
    Private Function GetSelectedFilePath() As Object
        Try
            Return ListView1.SelectedItems(0).Tag
        Catch
            Return Nothing
        End Try
    End Function

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged

        Try
            ' A deselection gives Nothing here, and raises AfterNoFileSelected.
            Dim Path As Object = GetSelectedFilePath()
            If Path Is Nothing Then SelectNoFile() Else SelectFile(CStr(Path))
        Catch
        End Try
    End Sub

    Private Sub TabControl1_TabIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.TabIndexChanged
        ' These checks use the tab control's own Tag, not the tag of its selected page. When the
        ' result is not the browse key, the list is rebuilt and AfterNoFileSelected is raised.
        Me.ListView1.Visible = Not (Me.TabControl1.Tag = _BrowseTabKey)
        Me.GroupBox1.Visible = (Me.TabControl1.Tag = _BrowseTabKey)
        If Me.TabControl1.Tag <> _BrowseTabKey Then
            UpdateFilelist()
            SelectNoFile()
        End If
    End Sub


    ' Layout comes again once the tab control has placed its pages, whose Top is 0 before that.
    Private Sub TabControl1_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SizeChanged, TabControl1.Layout
        ResizeControls()
    End Sub

    ''' <summary>
    ''' Fills the browse panel with a 32x32 type icon, the full path and the last path segment as
    ''' the title.
    ''' </summary>
    Private Sub SetBrowsePanel(ByVal FilePath As String)
        RALMETECIcon = New RALMETEC.Graphics.IconExtractor

        Me.FilePicture.Width = 32
        Me.FilePicture.Height = 32
        ' The type's icon comes from the shell. Where it can't be had, the picture stays empty.
        Try
            Me.FilePicture.Image = RALMETECIcon.ExtractIconByType( _
                FilePath, RALMETEC.Graphics.IconExtractor.SHGFIIconSize.IconSize_Large).ToBitmap
        Catch
        End Try
        Me.lblFilePath.Text = FilePath
        Try
            ' Only one separator kind usually appears, so the other LastIndexOf returns -1 and the
            ' sum is the last separator's index plus one. For "C:\docs\a.txt" that is 7 - 1 + 2 =
            ' 8, giving "a.txt".
            Me.lblFileTitle.Text = FilePath.Substring(FilePath.LastIndexOf("\") + FilePath.LastIndexOf("/") + 2)
        Catch
        End Try
    End Sub


    Private Sub btnLocateFile_Click( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles btnLocateFile.Click
        With OpenFileDialog1
            ' CheckFileExists is False, so a name typed for a file that does not exist is still
            ' accepted, as long as its folder exists.
            .CheckFileExists = False
            .CheckPathExists = True
            .Filter = CreateFilter()
        End With
        If Me.OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            SetBrowsePanel(Me.OpenFileDialog1.FileName)
            SelectFile(Me.OpenFileDialog1.FileName)
        Else
            ' Cancelling the dialog counts as clearing the choice.
            SelectNoFile()
        End If
    End Sub

    Private Sub SelectNoFile()

        Try
            ' The event is raised before the field is cleared, so handlers still see the previous
            ' path in LastFileSelected.
            RaiseEvent AfterNoFileSelected()
        Catch
        End Try

        ' After this reset, picking the same file again raises AfterFileSelected even in
        ' single-select mode.
        _LastFileSelected = ""

    End Sub

    Private Sub SelectFile(ByVal Path As String)
        Try

            If Me._AllowSingleSelectOnly Then
                If Me._LastFileSelected = Path Then
                    Exit Sub
                End If
            End If

            _LastFileSelected = Path
            RaiseEvent AfterFileSelected(Path)

        Catch
            ' If a handler of AfterFileSelected throws, the pick is undone and AfterNoFileSelected
            ' is raised instead.
            SelectNoFile()
        End Try
    End Sub

    Private Sub ButtonLocateURL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLocateURL.Click
        Dim s As String = InputBox("Enter Internet Form", "Web Form", "http://")
        If s <> "http://" And s <> Nothing Then
            SetBrowsePanel(s)
            SelectFile(s)
        End If
    End Sub

    Public Event AfterNoFileSelected()
    Public Event AfterFileSelected(ByVal FilePath As String)
End Class
