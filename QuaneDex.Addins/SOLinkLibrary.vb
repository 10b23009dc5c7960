Imports QuaneDex.Addin.Core.SOAddInExtensionBase.SOAppOptionsCommandEnum

''' <summary>
''' The link library add-in: a list of links, one row per SOMediaItem of a SOMediaApplication, each
''' row's Tag and Name its Key.
''' </summary>
Partial Public NotInheritable Class SOLinkLibrary
    Inherits Addin.BaseClasses.SOWorkSpaceAddin

    ''' <summary>
    ''' The session handlers create this object and later set it to Nothing. Because the field is
    ''' WithEvents, each assignment attaches or detaches every Handles _App handler below. Those
    ''' handlers and the control events assume a session is running.
    ''' </summary>
    Private WithEvents _App As SOMediaApplication

    Public Overrides ReadOnly Property AddinInformation() As QuaneDex.Addin.Core.SOAddinClassInfo
        Get
            Dim mInfo As New Addin.Core.SOAddinClassInfo
            With mInfo
                .Title = "Link Library"
                .Description = "QuaneDex Link Library, keeps a list of links with their categories and notes."
                .Publisher = "Example Software"
                .ToolbarGroupKey = "QuaneDexBusiness"
                .ToolbarGroupTitle = "QuaneDex Business"
            End With
            Return mInfo
        End Get
    End Property

    ''' <summary>
    ''' InitializeComponent builds the form's controls when the add-in starts, before any session
    ''' creates _App.
    ''' </summary>
    Private Sub SOLinkLibrary_Addin_AddinStart() Handles MyBase.Addin_AddinStart
        InitializeComponent()
    End Sub

    Private Sub SOLinkLibrary_Addin_SessionStart() Handles MyBase.Addin_SessionStart
        _App = New SOMediaApplication
    End Sub

    Private Sub SOLinkLibrary_Addin_SessionEnd() Handles MyBase.Addin_SessionEnd
        _App = Nothing
    End Sub

    Private Sub SOLinkLibrary_Addin_AfterAllLoadEventsComplete() Handles MyBase.Addin_AfterAllLoadEventsComplete
        ' Command states are refreshed once all loading events are done. HandleFocus returns at
        ' once while IsLoading is True.
        _App.HandleFocus()
    End Sub

    ' A load replaces the whole list.
    Private Sub SOLinkLibrary_Addin_DataLoadRequest(ByVal e As QuaneDex.Addin.Arguments.SOIOLoadArgument) Handles MyBase.Addin_DataLoadRequest
        ' Clear empties the items, resets IsDirty and LastURL and raises RequestListViewClear, so
        ' the rows are gone before LoadState adds each stored link back through
        ' AfterNewMediaItemAdded.
        _App.Clear()
        _App.LoadState(e.AddinData)
    End Sub

    Private Sub SOLinkLibrary_Addin_DataSaveRequest(ByVal e As QuaneDex.Addin.Arguments.SOIOSaveArgument) Handles MyBase.Addin_DataSaveRequest
        ' SaveState first raises BeforeSave, which is handled below by writing the check boxes and
        ' row order into the items. It then builds the data set and clears IsDirty.
        e.AddinData = _App.SaveState
    End Sub

    Private Sub SOLinkLibrary_Addin_OptionCommandRequest(ByVal t As Addin.Core.SOAddInExtensionBase.SOAppOptionsCommandEnum) Handles MyBase.Addin_OptionCommandRequest
        Select Case t
            Case appEditCopy
                CopySelectedItems()
            Case appEditCut
                CopySelectedItems()
                ' The copy happens first, so cut links stay on the clipboard even though
                ' RemoveItem then deletes them without a prompt and records each removal for undo.
                RemoveSelectedItems(False)
            Case appEditPaste
                Paste()
            Case appEditDelete
                RemoveSelectedItems(True)
            Case appEditSelectAll
                ' Each row's selection change raises SelectedIndexChanged, which refreshes command
                ' states every time.
                For Each Row As ListViewItem In ListView1.Items
                    Row.Selected = True
                Next
            Case appEditUndo
                ' Undoing an add or redoing a removal only marks items, so RemoveMarkedItems must
                ' follow both calls.
                _App.UndoRedo.Undo()
                RemoveMarkedItems()
            Case appEditRedo
                _App.UndoRedo.Redo()
                RemoveMarkedItems()
            Case appFileSaveImage
                _App.SaveWorkspaceAs()
        End Select
    End Sub

    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        ' The button Tag picks the action. Add opens the editor, and a link is stored only when
        ' the editor returns OK. Add and Remove also reach the second Select Case, which matches
        ' neither tag.
        Select Case CStr(e.Button.Tag)
            Case "Add"
                _App.Add(New SOMediaItem, True)
            Case "Remove"
                RemoveSelectedItems(True)
        End Select
        ' The other buttons act on the first selected link.
        If ListView1.SelectedItems.Count = 0 Then Exit Sub
        ' Each row's Tag holds its item key, set when the row is added.
        Dim Key As String = CStr(ListView1.SelectedItems(0).Tag)
        Select Case CStr(e.Button.Tag)
            Case "Edit"
                _App.EditMediaItem(Key)
            Case "Open"
                _App.OpenItem(Key)
            Case "CopyLocation"
                _App.CopySelectedItemLocation(ListView1)
        End Select
    End Sub

    Private Sub CopySelectedItems()
        ' Nothing comes back when no row is selected or copying fails, and the clipboard is then
        ' left unchanged.
        Dim d As DataObject = _App.CopySelectedItems(ListView1)
        If d Is Nothing Then Exit Sub
        Clipboard.SetDataObject(d, True)
        ' The clipboard-change event is handled below by HandleFocus, which re-checks whether
        ' Paste can be enabled.
        _App.FireClipBoardChange()
    End Sub

    ' The list's own format first, then an HTML fragment, then plain text such as a URL.
    Private Sub Paste()
        Dim d As IDataObject = Clipboard.GetDataObject
        If d Is Nothing Then Exit Sub
        ' This is the format name CopySelectedItems writes, holding the ToText form that the
        ' SOMediaItems constructor reads back.
        Dim OwnFormat As String = GetType(SOMediaItems).FullName
        If d.GetDataPresent(OwnFormat) Then
            ' Pasted items get fresh keys and are added between undo group markers.
            _App.Paste(New SOMediaItems(CStr(d.GetData(OwnFormat))))
        ElseIf d.GetDataPresent(DataFormats.Html) Then
            ' Every img src and then every a href in the fragment becomes a link.
            _App.Paste(CStr(d.GetData(DataFormats.Html)))
        ElseIf d.GetDataPresent(DataFormats.Text) Then
            _App.Paste(CStr(d.GetData(DataFormats.Text)), True)
        End If
    End Sub

    Private Sub RemoveSelectedItems(ByVal Prompt As Boolean)
        ' The keys are gathered first, as each removal changes the selection.
        Dim Keys As New ArrayList
        For Each Row As ListViewItem In ListView1.SelectedItems
            Keys.Add(CStr(Row.Tag))
        Next
        For Each Key As String In Keys
            ' With Prompt True each link gets its own OK/Cancel box, and cancelling skips only
            ' that link.
            _App.RemoveItem(Key, Prompt)
        Next
    End Sub

    ' An undone add or a redone removal only marks its item; it is removed here.
    Private Sub RemoveMarkedItems()
        ' ItemsRequireRemoving is set in the undo/redo request handler when it marks an item.
        If Not _App.ItemsRequireRemoving Then Exit Sub
        Dim Keys As New ArrayList
        ' Keys are gathered first so that Items is not changed while it is enumerated.
        For Each o As SOMediaItem In _App.Items
            If o.RequiresRemoval Then Keys.Add(o.Key)
        Next
        For Each Key As String In Keys
            ' RemoveItem records no undo unit for an item already marked RequiresRemoval, so this
            ' completes the undo or redo step without adding history.
            _App.RemoveItem(Key, False)
        Next
        _App.ItemsRequireRemoving = False
    End Sub

    Private Sub ShowItem(ByVal Row As ListViewItem, ByVal o As SOMediaItem)
        Row.SubItems.Clear()
        ' The columns are title, location, category and modified. Sort treats a column as dates
        ' only when its header text is Modified.
        Row.Text = o.Title
        ' A missing value is shown as empty text, so every row has all its columns.
        Row.SubItems.AddRange(New String() {o.MediaLocation & "", o.Category & "", CStr(o.Modified)})
        Row.Checked = o.Checked
    End Sub

#Region "Application events"
    Private Sub _App_RequestListViewClear() Handles _App.RequestListViewClear
        ListView1.Items.Clear()
    End Sub

    Private Sub _App_AfterNewMediaItemAdded(ByVal Key As String) Handles _App.AfterNewMediaItemAdded
        Dim Row As New ListViewItem
        Row.Tag = Key
        ' Name equals the key, so Items(Key), ContainsKey and RemoveByKey can find the row.
        Row.Name = Key
        ShowItem(Row, _App.Items(Key))
        ListView1.Items.Add(Row)
        ' While loading, IsDirty is left alone. Setting it True otherwise also raises OnIsDirty.
        If Not _App.IsLoading Then _App.IsDirty = True
    End Sub

    Private Sub _App_AfterMediaItemRemoved(ByVal Key As String) Handles _App.AfterMediaItemRemoved
        ' RemoveByKey finds the row by the Name set when it was added.
        ListView1.Items.RemoveByKey(Key)
    End Sub

    Private Sub _App_AfterMediaItemChange(ByVal o As SOMediaItem) Handles _App.AfterMediaItemChange
        ShowItem(ListView1.Items(o.Key), o)
    End Sub

    Private Sub _App_OnMediaItemRenamed(ByVal MediaItemKey As String, ByVal oldTitle As String, ByVal NewTitle As String) Handles _App.OnMediaItemRenamed
        ' Only RenameMediaItem with FireChangeEvent True raises this, as undo and redo do. A label
        ' edit updates its row itself.
        ListView1.Items(MediaItemKey).Text = NewTitle
    End Sub

    Private Sub _App_OnLoadDataComplete() Handles _App.OnLoadDataComplete
        ' Setting the text raises TextChanged. That sets the add-in title, but Subject already
        ' matches, so IsDirty is not set.
        txtSubject.Text = _App.Subject
        ' Comparing a string to Nothing is also True for an empty string, so an empty remembered
        ' key selects nothing.
        If _App.LastSelectedItem = Nothing Then Exit Sub
        If ListView1.Items.ContainsKey(_App.LastSelectedItem) Then ListView1.Items(_App.LastSelectedItem).Selected = True
    End Sub

    Private Sub _App_OnIsDirty() Handles _App.OnIsDirty
        AddIn.IsDirty()
    End Sub

    Private Sub _App_OnUndoStateChange(ByVal IsSupported As Boolean) Handles _App.OnUndoStateChange
        ' IsSupported is already False unless the list has focus.
        AddIn.SupportsOptionCommand(appEditUndo, IsSupported)
    End Sub

    Private Sub _App_OnRedoStateChange(ByVal IsSupported As Boolean) Handles _App.OnRedoStateChange
        AddIn.SupportsOptionCommand(appEditRedo, IsSupported)
    End Sub

    Private Sub _App_OnFileSaved(ByVal File As String) Handles _App.OnFileSaved
        AddIn.SendNewFileSavedNotice(File)
    End Sub

    Private Sub _App_OnSelectedItemRequest(ByRef GUID As String) Handles _App.OnSelectedItemRequest
        ' GUID is ByRef. With no selection it keeps the key OpenItem passed in.
        If ListView1.SelectedItems.Count > 0 Then GUID = CStr(ListView1.SelectedItems(0).Tag)
    End Sub

    ' The system's URL handler opens the link. Mono's shell start hands no URL on, so there the
    ' desktop's handler, xdg-open, is asked directly.
    Private Sub _App_OnOpenItemRequest(ByVal URL As String) Handles _App.OnOpenItemRequest
        Try
            System.Diagnostics.Process.Start(URL)
        Catch
            Try
                ' The URL is quoted so that spaces keep it one argument. If both starts fail,
                ' nothing is reported.
                System.Diagnostics.Process.Start("xdg-open", """" & URL & """")
            Catch
            End Try
        End Try
    End Sub

    ' The check boxes and the order of the list are saved with the links.
    Private Sub _App_BeforeSave() Handles _App.BeforeSave
        ' SyncToKeyList copies each row's Checked into its item and reorders Items by the row
        ' Tags. An empty list is skipped.
        _App.SyncToKeyList(ListView1)
    End Sub

    ' Paste follows what was just copied or cut.
    Private Sub _App_OnClipBoardChange() Handles _App.OnClipBoardChange
        _App.HandleFocus()
    End Sub

    Private Sub _App_RequestHandleFocus() Handles _App.RequestHandleFocus
        ' Copy, cut and delete need a selection. Paste needs text, HTML or the list's own format
        ' on the clipboard.
        Dim HasSelection As Boolean = ListView1.SelectedItems.Count > 0
        With AddIn
            .SupportsOptionCommand(appEditCopy, HasSelection)
            .SupportsOptionCommand(appEditCut, HasSelection)
            .SupportsOptionCommand(appEditDelete, HasSelection)
            .SupportsOptionCommand(appEditPaste, _App.ClipBoardFormatIsValid)
            .SupportsOptionCommand(appEditSelectAll, True)
            .SupportsOptionCommand(appFileSaveImage, True)
        End With
    End Sub
#End Region

#Region "Control events"
    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        _App.HandleFocus()
    End Sub

    Private Sub ListView1_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.LabelEditEventArgs) Handles ListView1.AfterLabelEdit
        ' Label is Nothing when the edit was cancelled.
        If e.Label Is Nothing Then Exit Sub
        ' RenameMediaItem records an undo unit and sets IsDirty. FireChangeEvent defaults to
        ' False, so no rename event comes back to this form.
        Dim Key As String = CStr(ListView1.Items(e.Item).Tag)
        _App.RenameMediaItem(Key, e.Label)
        ' The row shows the stored title, which is never empty.
        e.CancelEdit = True
        ListView1.Items(e.Item).Text = _App.Items(Key).Title
    End Sub

    ' A tick changes the link and marks the document changed. A row that is loaded or shown again
    ' already holds its link's state.
    Private Sub ListView1_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles ListView1.ItemChecked
        If _App.IsLoading Then Exit Sub
        ' o is Nothing when the row's Tag matches no stored item.
        Dim o As SOMediaItem = _App.Items(CStr(e.Item.Tag))
        ' The equality check skips the ItemChecked events the list raises when ShowItem sets
        ' Checked to the stored value.
        If o Is Nothing OrElse o.Checked = e.Item.Checked Then Exit Sub
        o.Checked = e.Item.Checked
        _App.IsDirty = True
    End Sub

    Private Sub ListView1_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick
        ' Clicking the same column again flips the direction, and Items is reordered to match the
        ' rows.
        _App.Sort(ListView1, e.Column)
    End Sub

    Private Sub ListView1_ItemActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.ItemActivate
        ' The first selected row is opened. OpenItem raises OnOpenItemRequest, which reaches
        ' _App_OnOpenItemRequest above.
        _App.OpenItem(CStr(ListView1.SelectedItems(0).Tag))
    End Sub

    Private Sub txtSubject_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSubject.TextChanged
        ' The title follows every change, including the text set after loading. Subject and
        ' IsDirty change only when the text differs from the stored Subject.
        AddIn.Title = txtSubject.Text
        If _App.Subject = txtSubject.Text Then Exit Sub
        _App.Subject = txtSubject.Text
        _App.IsDirty = True
    End Sub
#End Region
End Class
