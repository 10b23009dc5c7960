' Keeps the in-memory state of a collection of media links and reports changes to the hosting UI
' through events. It touches controls directly only to sort a ListView, sync its order back and
' copy selections. Edits such as add, remove, rename and change are recorded as units in the
' QuaraNor undo history. UndoRedo_OnUndoRedoRequest replays those units through the same edit
' methods. ToDataSet and SaveState write the state to a DataSet with "Links" and "Subject" tables,
' and LoadState reads it back. While loading, IsLoading stops undo recording and dirty
' notifications.
Imports System.DirectoryServices
Imports System.ComponentModel
Imports QuaneDex.Addins.Helpers
Friend Class SOMediaApplication
    ''' <summary>
    ''' Declared WithEvents so the collection's added, removed, cleared and count events reach the
    ''' handlers in this class. The constructor sets its Parent to this instance.
    ''' </summary>
    Private WithEvents _Items As New QuaneDex.Addins.SOMediaItems
    ''' <summary>
    ''' The handlers at the end of the class receive its undo/redo state changes and replay
    ''' requests.
    ''' </summary>
    Friend WithEvents UndoRedo As QuaraNor.QuaraNorApplication
    ''' <summary>
    ''' The parameterless LoadState overload reads its data from this DataSet.
    ''' </summary>
    Friend DataSetPending As DataSet
    Friend Mouse As System.Windows.Forms.MouseEventArgs
    Friend Subject As String
    ''' <summary>
    ''' Key that OpenItem opens next. It is cleared only after an existing item under that key has
    ''' been opened.
    ''' </summary>
    Friend TempSelectedItem As String
    ''' <summary>
    ''' Key of the item opened last. It is saved as column 1 of the Subject table.
    ''' </summary>
    Friend LastSelectedItem As String
    Private _Version As Integer
    Private Const WriteVersion As Short = 1  'Version write ID
    Friend LastURL As String
    Friend LoadUserPreferences As Boolean = False
    Private _UtilityObject As QuaneDex.Addin.Utility.SOUtility
    Private _SplitterPosition As Integer
    Private _ListViewStyle As System.Windows.Forms.View = System.Windows.Forms.View.Details
    ''' <summary>
    ''' While True, undo units are not recorded, OnIsDirty is not raised, and IsBusy reads True.
    ''' </summary>
    Friend IsLoading As Boolean
    Private _IsDirty As Boolean
    Friend IsSelecting As Boolean
    Friend IsLoadingPreferences As Boolean
    Friend ActiveLinkElement As mshtml.IHTMLElement
    Private _FocusMode As EnumFocusMode = EnumFocusMode.ListFocus
    ''' <summary>
    ''' Sort reads and toggles these through the SortDirection and SortColumn properties. ToDataSet
    ''' saves both and LoadState restores them.
    ''' </summary>
    Friend _SortDirection As System.Windows.Forms.SortOrder = Windows.Forms.SortOrder.Descending
    Friend _SortColumn As Integer = 0
    ''' <summary>
    ''' Reset to False at the start of every undo/redo replay. It is set to True when the replay
    ''' only marked an item for removal instead of removing it.
    ''' </summary>
    Friend ItemsRequireRemoving As Boolean = False
    Friend Event OnSplitterChange(ByVal Value As Integer)
    Private _Layout As EnumLayout = EnumLayout.NoneSet
    Private _BrowserIsDragging As Boolean = False
    Private _IsBusy As Boolean = False
    Friend Event BeforeSave()
    Friend Event OnOpenHomePage()
    Friend Event OnListViewStyleChange(ByVal t As View)
    Friend Event AfterMediaItemChange(ByVal o As SOMediaItem)
    Friend Event AfterMediaItemsCountChange(ByVal ListIsEmpty As Boolean)
    Friend Event OnFocusModeChange(ByVal m As EnumFocusMode)
    Friend Event AfterAllMediaItemsCleared()
    Friend Event OnFileSaved(ByVal File As String)
    Friend Event AfterMediaItemRemoved(ByVal Key As String)
    Friend Event BusyStateChange(ByVal e As Boolean)
    Friend Event BeforeMediaItemRemoved(ByVal o As SOMediaItem)
    Friend Event RequestListViewClear()
    Friend Event OnNodeTitleRequest(ByRef title As String)
    Friend Event OnClipBoardChange()

    ''' <summary>
    ''' Clicking the sorted column again flips the direction, while a new column keeps the current
    ''' direction. Example: SortColumn 2 and Descending, then clicking column 2 gives Ascending.
    ''' Clicking column 3 next keeps Ascending and sets SortColumn to 3. The comparer's second
    ''' argument is True only when the header text is exactly "Modified".
    ''' </summary>
    Friend Sub Sort(ByVal lv As ListView, ByVal ColumnIndex As Integer)
        If lv.Items.Count = 0 Then Exit Sub
        If ColumnIndex = SortColumn Then
            If SortDirection = Windows.Forms.SortOrder.Ascending Then
                SortDirection = Windows.Forms.SortOrder.Descending
            Else
                SortDirection = Windows.Forms.SortOrder.Ascending
            End If
        End If
        ' Assigning ListViewItemSorter makes the ListView sort at once, so the new order exists
        ' before SyncToKeyList reads it.
        lv.ListViewItemSorter = New ListViewItemComparer(ColumnIndex, (lv.Columns(ColumnIndex).Text = "Modified"), SortDirection)
        SortColumn = ColumnIndex
        SyncToKeyList(lv)
    End Sub
    ''' <summary>
    ''' Walks the ListView items in display order and copies each checkbox state onto the item whose
    ''' key is in the Tag. It then passes the keys, in that order, to Items.SyncToKeyList. Example:
    ''' Tags "a", "b", "c" build "a,b,c", which splits into {"a","b","c"}. The early exit on an
    ''' empty list means KeyList is never Nothing when Split runs.
    ''' </summary>
    Friend Sub SyncToKeyList(ByVal lv As ListView)
        If lv.Items.Count = 0 Then Exit Sub
        Dim LI As ListViewItem
        Dim KeyList As String
        For Each LI In lv.Items
            Items(CStr(LI.Tag)).Checked = LI.Checked
            ' The first key starts the string, and every later key is appended after a comma.
            If KeyList = Nothing Then KeyList = LI.Tag Else KeyList = KeyList & "," & LI.Tag
        Next
        Items.SyncToKeyList(KeyList.Split(","))
    End Sub
    Friend Event OnSelectedItemRequest(ByRef GUID As String)
    Friend Property SortColumn() As Integer
        Get
            Return _SortColumn
        End Get
        Set(ByVal Value As Integer)
            _SortColumn = Value
        End Set
    End Property
    Friend Property SortDirection() As System.Windows.Forms.SortOrder
        Get
            Return _SortDirection
        End Get
        Set(ByVal Value As Windows.Forms.SortOrder)
            _SortDirection = Value
        End Set
    End Property
    Friend Event OnIsDirty()
    Friend Event OnOpenItemRequest(ByVal URL As String)
    Friend Event OnMediaItemRenamed(ByVal MediaItemKey As String, ByVal oldTitle As String, ByVal NewTitle As String)
    Friend Event OnLoadDataComplete()
    Friend Event OnBeforeLayoutChange(ByVal t As EnumLayout)
    Friend Event BeforeMediaItemChange(ByVal oOld As SOMediaItem, ByRef oNew As SOMediaItem)
    Friend Event RequestHandleFocus()
    Friend Event OnDeselectAll()
    Friend Event AfterSave()
    Friend Event OnUndoStateChange(ByVal IsSupported As Boolean)
    Friend Event OnRedoStateChange(ByVal IsSupported As Boolean)
    Friend Event AfterNewMediaItemAdded(ByVal Key As String)
    ''' <summary>
    ''' The setter raises OnFocusModeChange even when the value is unchanged. The undo/redo handlers
    ''' report undo and redo as available only while this is ListFocus.
    ''' </summary>
    Friend Property FocusMode() As EnumFocusMode
        Get
            Return _FocusMode
        End Get
        Set(ByVal Value As EnumFocusMode)
            _FocusMode = Value
            RaiseEvent OnFocusModeChange(Value)
        End Set
    End Property
    Friend Enum EnumFocusMode
        ListFocus = 1
        ToolBarFocus = 2
    End Enum

    ''' <summary>
    ''' The function's own return value is passed ByRef to OnNodeTitleRequest, so a handler fills it
    ''' in. With no handler, the result is Nothing.
    ''' </summary>
    Friend Function GetNodeTitle() As String
        RaiseEvent OnNodeTitleRequest(GetNodeTitle)
    End Function
    ''' <summary>
    ''' Builds a new collection from the images first, then from the links, resolving each URL
    ''' against the fragment's source URL. An exception inside either loop ends only that loop, and
    ''' items added before it are kept.
    ''' </summary>
    Private Function ConvertHTMLToItems(ByVal HTML As String) As SOMediaItems
        Dim HTMLParsed As New SOHTMLFormatHelper(HTML)
        Dim HTMLObject As SOHTMLHelper = New SOHTMLHelper()
        Dim URLs As ArrayList
        Dim ms As New SOMediaItems
        ms.Parent = Me
        URLs = HTMLObject.ParseHTML(HTMLParsed.FullHTML, SOHTMLHelper.EnumExpressionKey.EnumParseImages)
        If URLs IsNot Nothing Then
            Dim URL As Object
            Try
                For Each URL In URLs
                    ms.Add(New SOMediaItem(HTMLObject.RelativeToURL(URL, HTMLParsed.SourceURL)))
                Next
            Catch
            End Try
        End If
        URLs = HTMLObject.ParseHTML(HTMLParsed.FullHTML, SOHTMLHelper.EnumExpressionKey.EnumParseLinks)
        If URLs IsNot Nothing Then
            Dim URL As Object
            Try
                For Each URL In URLs
                    ms.Add(New SOMediaItem(HTMLObject.RelativeToURL(URL, HTMLParsed.SourceURL)))
                Next
            Catch
            End Try
        End If
        Return ms
    End Function
    ''' <summary>
    ''' LastURL becomes Nothing here, while the constructor starts it at "about:blank".
    ''' RequestListViewClear asks the UI to empty its list to match.
    ''' </summary>
    Friend Sub Clear()
        Items.Clear()
        IsDirty = False
        LastURL = Nothing
        RaiseEvent RequestListViewClear()
    End Sub
    ''' <summary>
    ''' Reading ORs the stored flag with IsLoading and IsSelecting, so setting False still reads
    ''' True during a load. BusyStateChange reports only the value that was set.
    ''' </summary>
    Friend Property IsBusy() As Boolean
        Set(ByVal Value As Boolean)
            _IsBusy = Value
            RaiseEvent BusyStateChange(Value)
        End Set
        Get
            Return _IsBusy Or IsLoading Or IsSelecting
        End Get

    End Property
    Friend Property BrowserIsDragging() As Boolean
        Get
            Return _BrowserIsDragging
        End Get
        Set(ByVal Value As Boolean)
            _BrowserIsDragging = Value
        End Set
    End Property
    Friend Enum EnumLayout
        NoneSet = 0
        ListOverWeb = 1
        WebOverList = 2
    End Enum
    ''' <summary>
    ''' Handlers of OnBeforeLayoutChange see the new value while _Layout still holds the old one.
    ''' Their exceptions are ignored, so the new value is always stored.
    ''' </summary>
    Friend Property Layout() As EnumLayout
        Set(ByVal Value As EnumLayout)
            Try
                RaiseEvent OnBeforeLayoutChange(Value)
            Catch
            End Try
            _Layout = Value
        End Set
        Get
            Return _Layout
        End Get
    End Property
    Friend ReadOnly Property Items() As SOMediaItems
        Get
            Return _Items
        End Get
    End Property
    Friend Sub DeSelectAll()
        RaiseEvent OnDeselectAll()
    End Sub
    ''' <summary>
    ''' Only a change to True outside a load raises OnIsDirty. Clearing the flag is silent.
    ''' </summary>
    Friend Property IsDirty() As Boolean
        Set(ByVal Value As Boolean)
            _IsDirty = Value
            If Value And Not IsLoading Then
                RaiseEvent OnIsDirty()
            End If
        End Set
        Get
            Return _IsDirty
        End Get
    End Property
    Friend Property ListViewStyle() As System.Windows.Forms.View
        Get
            Return _ListViewStyle
        End Get
        Set(ByVal Value As View)
            _ListViewStyle = Value
            RaiseEvent OnListViewStyleChange(Value)
        End Set
    End Property
    Friend Property SplitterPosition() As Integer
        Get
            Return _SplitterPosition
        End Get
        Set(ByVal Value As Integer)
            _SplitterPosition = Value
            RaiseEvent OnSplitterChange(Value)
        End Set
    End Property
    Friend Property AddinExtension() As QuaneDex.Addin.Utility.SOUtility
        Get
            Return _UtilityObject
        End Get
        Set(ByVal Value As QuaneDex.Addin.Utility.SOUtility)
            _UtilityObject = Value
        End Set
    End Property
    Friend Property Version() As Integer
        Get
            Return _Version
        End Get
        Set(ByVal Value As Integer)
            _Version = Value
        End Set
    End Property
    Friend Sub Reset()
        'Does nothing :(
    End Sub
#Region " Constructor "
    ''' <summary>
    ''' The List style is written to the field directly, so OnListViewStyleChange is not raised and
    ''' the Details initializer is overwritten.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        _Items.Parent = Me
        Me._Version = 1
        Me.UndoRedo = New QuaraNor.QuaraNorApplication
        Me.LastURL = "about:blank"
        Me._ListViewStyle = System.Windows.Forms.View.List
        Me._UtilityObject = New QuaneDex.Addin.Utility.SOUtility
        RaiseEvent RequestListViewClear()
    End Sub

#End Region

#Region "Copy and paste"
    ''' <summary>
    ''' True when the clipboard holds text, HTML, or the format named after the collection's type,
    ''' which CopySelectedItems writes. If the clipboard throws, the function returns the default
    ''' False.
    ''' </summary>
    Friend Function ClipBoardFormatIsValid() As Boolean
        Try
            Return Clipboard.GetDataObject.GetDataPresent(DataFormats.Text) Or Clipboard.GetDataObject.GetDataPresent(Items.GetType.FullName) Or Clipboard.GetDataObject.GetDataPresent(DataFormats.Html)
        Catch
        End Try
    End Function
    ''' <summary>
    ''' These three handlers pass the collection's events on unchanged to this class's listeners.
    ''' </summary>
    Private Sub _Items_AfterAllMediaItemsCleared() Handles _Items.AfterAllMediaItemsCleared
        RaiseEvent AfterAllMediaItemsCleared()
    End Sub
    Private Sub _Items_AfterMediaItemRemoved(ByVal Key As String) Handles _Items.AfterMediaItemRemoved
        RaiseEvent AfterMediaItemRemoved(Key)
    End Sub
    Private Sub _Items_AfterMediaItemsCountChange(ByVal IsEmpty As Boolean) Handles _Items.AfterMediaItemsCountChange
        RaiseEvent AfterMediaItemsCountChange(IsEmpty)
    End Sub
    ''' <summary>
    ''' Performs a real removal, not a mark-only one.
    ''' </summary>
    Friend Overloads Sub RemoveItem(ByVal Key As String, ByVal Prompt As Boolean)
        RemoveItem(Key, Prompt, False)
    End Sub


    ''' <summary>
    ''' An unknown key returns with no effect. Prompt asks OK/Cancel using the item's title, and
    ''' Cancel leaves everything unchanged, including IsDirty. MarkOnly only flags the item through
    ''' MarkAsRequiresRemoval, with no events and no undo unit; the undo/redo replay uses this path.
    ''' Both kinds of removal set IsDirty.
    ''' </summary>
    Friend Overloads Sub RemoveItem(ByVal Key As String, ByVal _
    Prompt As Boolean, ByVal MarkOnly As Boolean)
        Dim choice As Boolean = True
        If _Items(Key) Is Nothing Then Exit Sub
        If Prompt Then
            Dim Title As String = _Items.Item(Key).Title
            choice = (MsgBox(("Remove Item " & Title & "?"), _
            MsgBoxStyle.OKCancel + MsgBoxStyle.Question, _
            "Remove link") = MsgBoxResult.Ok)
        End If
        If choice Then
            If MarkOnly Then
                _Items.MarkAsRequiresRemoval(Key)
            Else
                Try
                    ' Exceptions from handlers are ignored so that the removal still goes ahead.
                    RaiseEvent BeforeMediaItemRemoved(_Items(Key))
                Catch
                End Try
                ' The removal is recorded as NewMediaItemAdded records an add. An item that undo
                ' or redo marked is not, as its removal completes that step.
                If Not IsLoading And Not _Items(Key).RequiresRemoval Then
                    ' Both states hold a full copy of the item. Undo can then re-add it from the
                    ' state, and redo can find it again by its key.
                    Dim u As New QuaraNor.UndoRedoUnit
                    With u
                        .Commandkey = "MediaItemRemoved"
                        .OldState = _Items.Item(Key).CopyTo
                        .NewState = _Items.Item(Key).CopyTo
                    End With
                    Me.UndoRedo.Add(u)
                End If
                ' If the removal fails, AfterMediaItemRemoved is still raised and IsDirty is still
                ' set.
                Try : _Items.Remove(Key) : Catch
                End Try

                Try : RaiseEvent AfterMediaItemRemoved(Key) : Catch
                End Try
            End If
            IsDirty = True
        End If

    End Sub
    Friend Sub LoadState()
        LoadState(DataSetPending)
    End Sub

    ''' <summary>
    ''' The history is cleared and locked, and IsLoading is set, before any item is added. Without
    ''' this, every loaded row would become an undo unit and raise OnIsDirty. A missing Links table
    ''' ends the row loop silently.
    ''' </summary>
    Friend Sub LoadState(ByVal d As DataSet)
        UndoRedo.Clear()
        UndoRedo.LockHistory()
        IsLoading = True
        Reset()
        IsDirty = False
        Dim MediaItem As SOMediaItem
        Dim R As DataRow
        Dim dt As DataTable
        Try
            dt = d.Tables("Links")
            For Each R In dt.Rows
                Try
                    ' Title, MediaLocation, Key and Modified are required, and a missing or DBNull
                    ' value in any of them skips the whole row. Memo, Checked and Category are
                    ' each optional on their own.
                    MediaItem = New SOMediaItem
                    With MediaItem
                        .Title = R("Title")
                        .MediaLocation = R("MediaLocation")
                        .Key = R("Key")
                        .Modified = R("Modified")
                        Try : .Memo = R("Memo") : Catch : : End Try
                        Try : .Checked = R("Checked") : Catch : : End Try
                        Try : .Category = R("Category") : Catch : : End Try
                    End With
                    _Items.Add(MediaItem)
                Catch
                End Try
            Next
        Catch
        End Try
        ' The Subject row is read by position: 0 Subject, 1 LastSelectedItem, 2 SortDirection, 3
        ' SortColumn, the order ToDataSet writes. A missing subject becomes " ". If SortDirection
        ' fails to read, SortColumn is not read either.
        Try
            Subject = d.Tables("Subject").Rows(0)(0)
        Catch
            Subject = " "
        End Try
        Try
            LastSelectedItem = d.Tables("Subject").Rows(0)(1)
            TempSelectedItem = LastSelectedItem
        Catch
            LastSelectedItem = Nothing
        End Try
        Try
            SortDirection = d.Tables("Subject").Rows(0)(2)
            SortColumn = d.Tables("Subject").Rows(0)(3)
        Catch
        End Try
        ' The history is unlocked and cleared once more so that the loaded state is the start of
        ' the history. OnLoadDataComplete comes last, after all flags are restored.
        IsLoading = False
        With UndoRedo
            .UnLockHistory()
            .Clear()
        End With
        RaiseEvent OnLoadDataComplete()
    End Sub
    ''' <summary>
    ''' The Links table gets one row per item in collection order, with Key as its primary key. The
    ''' single-row Subject table stores SortDirection as an Integer. If building Subject fails, the
    ''' DataSet holds only Links.
    ''' </summary>
    Friend Function ToDataSet() As DataSet
        Dim d As New DataSet
        Dim c As QuaneDex.Addin.Data.SODataHelper = New QuaneDex.Addin.Data.SODataHelper
        Dim m As SOMediaItem
        Dim r As DataRow
        Dim dt As New DataTable
        dt.TableName = "Links"
        With dt.Columns
            .Add(c.CreateColumn("Key", QuaneDex.Addin.Data.SODataTypeEnum.DataString))
            .Add(c.CreateColumn("Title", QuaneDex.Addin.Data.SODataTypeEnum.DataString))
            .Add(c.CreateColumn("Memo", QuaneDex.Addin.Data.SODataTypeEnum.DataString))
            .Add(c.CreateColumn("MediaLocation", QuaneDex.Addin.Data.SODataTypeEnum.DataString500))
            .Add(c.CreateColumn("Modified", QuaneDex.Addin.Data.SODataTypeEnum.dataDate))
            .Add(c.CreateColumn("Checked", QuaneDex.Addin.Data.SODataTypeEnum.DataBoolean))
            .Add(c.CreateColumn("Category", QuaneDex.Addin.Data.SODataTypeEnum.DataString))
        End With
        For Each m In _Items
            With m
                r = dt.NewRow
                r("Key") = .Key
                r("Title") = .Title
                r("Memo") = .Memo
                r("MediaLocation") = .MediaLocation
                r("Modified") = .Modified
                r("Checked") = .Checked
                r("Category") = .Category
            End With
            dt.Rows.Add(r)
        Next
        c.MarkColumnAsPrimaryKey(dt, "Key")
        d.Tables.Add(dt)
        Try
            dt = New DataTable
            dt.TableName = "Subject"
            With dt.Columns
                .Add(c.CreateColumn("Subject", QuaneDex.Addin.Data.SODataTypeEnum.DataString))
                .Add(c.CreateColumn("LastSelectedItem", QuaneDex.Addin.Data.SODataTypeEnum.DataString))
                .Add(c.CreateColumn("SortDirection", QuaneDex.Addin.Data.SODataTypeEnum.DataInteger))
                .Add(c.CreateColumn("SortColumn", QuaneDex.Addin.Data.SODataTypeEnum.DataInteger))
            End With
            r = dt.NewRow
            r("Subject") = Subject
            r("LastSelectedItem") = LastSelectedItem
            r("SortDirection") = CInt(SortDirection)
            r("SortColumn") = SortColumn
            dt.Rows.Add(r)
            d.Tables.Add(dt)
        Catch
        End Try
        c.MarkExportTable("Links", d)
        Return d
    End Function
    ''' <summary>
    ''' Exceptions from BeforeSave and AfterSave handlers are ignored. IsDirty is cleared once the
    ''' snapshot is taken, although writing the DataSet out is left to the caller.
    ''' </summary>
    Friend Function SaveState() As DataSet
        Try
            RaiseEvent BeforeSave()
        Catch : End Try
        Dim d As DataSet
        d = ToDataSet()
        IsDirty = False
        Try
            RaiseEvent AfterSave()
        Catch
        End Try
        Return d
    End Function


    ''' <summary>
    ''' OldState is copied before the title changes and NewState after, so the unit holds both
    ''' titles. The undo replay calls this with FireChangeEvent True so that the UI shows the
    ''' restored title. OldTitle is captured first so that the event can report it.
    ''' </summary>
    Friend Sub RenameMediaItem(ByVal MediaItemKey As String, ByVal NewTitle As String, Optional ByVal FireChangeEvent As Boolean = False)
        Dim u As New QuaraNor.UndoRedoUnit
        Dim OldTitle As String = _Items.Item(MediaItemKey).Title


        With u
            .Commandkey = "RenameMediaItem"
            .OldState = _Items.Item(MediaItemKey).CopyTo
            _Items.Item(MediaItemKey).Title = NewTitle
            .NewState = _Items.Item(MediaItemKey).CopyTo
        End With

        Me.UndoRedo.Add(u)
        If FireChangeEvent Then
            RaiseEvent OnMediaItemRenamed(MediaItemKey, OldTitle, NewTitle)
        End If
        IsDirty = True
    End Sub
    ''' <summary>
    ''' Plain text that is a URL becomes a single item, titled with the file-name part of the path,
    ''' or with the whole text when that part is empty. Any other text is parsed as HTML. Any
    ''' exception is ignored, and nothing is pasted if it happens before Paste(ms).
    ''' </summary>
    Friend Overloads Sub Paste(ByVal HTML As String, ByVal IsPlainText As Boolean)
        Dim ms As New SOMediaItems
        Try
            If IsPlainText Then
                If ((New RALMETEC.Utility.PathOperations).IsUrl(HTML)) Then
                    Dim t As String = (New RALMETEC.Utility.PathOperations).GetFileNameFromPath(HTML)
                    If t = Nothing Then t = HTML
                    ms.Add(New SOMediaItem(t, HTML))
                Else
                    ms = ConvertHTMLToItems(HTML)
                End If
            Else
                ms = ConvertHTMLToItems(HTML)
            End If
            Paste(ms)
        Catch
        End Try
    End Sub
    Friend Overloads Sub Paste(ByVal HTML As String)
        Paste(HTML, False)
    End Sub
    ''' <summary>
    ''' The group markers on both sides make all the pasted items one undo step. Each item gets a
    ''' fresh GUID key, so pasting the same data twice never repeats an existing key. The undo units
    ''' themselves come from _Items_AfterNewMediaItemAdded.
    ''' </summary>
    Friend Overloads Sub Paste(ByVal m As SOMediaItems)
        UndoRedo.InsertGroupMarker()
        Dim o As SOMediaItem
        For Each o In m
            o.Key = Items.CreateGUID
            Add(o)
        Next
        UndoRedo.InsertGroupMarker()
    End Sub

#End Region
#Region "Add/Change Media Items"

    Friend Overloads Sub Add(ByVal o As SOMediaItem)
        Add(o, False)
    End Sub
    ''' <summary>
    ''' With the dialog, the item is added only on OK, and then it is the editor's item with
    ''' ItemType derived from its location. Cancel adds nothing. Either way, the collection's
    ''' AfterNewMediaItemAdded event records the undo unit.
    ''' </summary>
    Friend Overloads Sub Add(ByVal o As SOMediaItem, ByVal ShowURLInputBox As Boolean)
        If ShowURLInputBox Then
            Dim f As New frmLinkLibraryEditor
            f.Text = "Add link"
            Select Case f.StartUp(o)
                Case DialogResult.OK
                    o = f.GetInnerMediaItem
                    o.ItemType = o.GetMediaType(o.MediaLocation)
                    _Items.Add(o)
                Case DialogResult.Cancel
            End Select
            Try
                f.Dispose()
            Catch
            End Try
        Else
            _Items.Add(o)
        End If
    End Sub
    ''' <summary>
    ''' In Visual Basic, comparing with Nothing is True for an empty string too, so both "" and
    ''' Nothing become "New Link".
    ''' </summary>
    Friend Overloads Sub Add(ByVal Title As String, ByVal LinkURL As String, ByVal ShowURLInputBox As Boolean)
        Dim mlink As New SOMediaItem
        If Title = Nothing Then Title = "New Link"
        With mlink
            .Title = Title
            .MediaLocation = LinkURL
        End With
        Add(mlink, ShowURLInputBox)
    End Sub
    ''' <summary>
    ''' BeforeMediaItemChange receives the new item ByRef, so a handler can replace it before it is
    ''' recorded or applied. NewState is copied before Modified is stamped with Now, so the recorded
    ''' state keeps the previous timestamp. CopyFrom then writes the changes into the stored item
    ''' under the same key.
    ''' </summary>
    Friend Sub ChangeMediaItem(ByVal o As SOMediaItem)
        RaiseEvent BeforeMediaItemChange(_Items.Item(o.Key), o)

        Dim u As New QuaraNor.UndoRedoUnit
        With u
            .Commandkey = "ChangeMediaItem"
            .NewState = o.CopyTo
            .OldState = _Items.Item(o.Key).CopyTo
        End With

        Me.UndoRedo.Add(u)

        o.Modified = Now()
        _Items.Item(o.Key).CopyFrom(o)
        RaiseEvent AfterMediaItemChange(o)
        IsDirty = True
    End Sub
    ''' <summary>
    ''' Process.Start passes the location to the shell, which opens it with the default handler.
    ''' Failures are ignored.
    ''' </summary>
    Friend Sub OpenInNewWindow(ByVal Key As String)
        Try
            System.Diagnostics.Process.Start(_Items.Item(Key).MediaLocation)
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' The editor works on a copy, so Cancel leaves the stored item untouched. OK goes through
    ''' ChangeMediaItem, which records the undo unit. On Error Resume Next skips any statement that
    ''' fails and moves on.
    ''' </summary>
    Friend Sub EditMediaItem(ByVal Key As String)
        On Error Resume Next
        If _Items.Item(Key) Is Nothing Then Exit Sub
        Dim o As New SOMediaItem
        o.CopyFrom(_Items.Item(Key))
        Dim f As New frmLinkLibraryEditor
        f.Text = "Edit link"
        Select Case f.StartUp(o)
            Case DialogResult.OK
                ChangeMediaItem(f.GetInnerMediaItem)
            Case DialogResult.Cancel
        End Select
        f.Dispose()
    End Sub

    ''' <summary>
    ''' Raises nothing while loading.
    ''' </summary>
    Friend Sub FireMediaItemRemoved(ByVal MediaItemKey As String, Optional ByVal CategoryKey As String = "")
        If Not IsLoading Then RaiseEvent AfterMediaItemRemoved(MediaItemKey)
    End Sub
    ''' <summary>
    ''' Skipped while loading. It resets the cursor, asks the UI to take focus, then re-raises the
    ''' undo/redo state so the toolbar matches this instance's history.
    ''' </summary>
    Friend Sub HandleFocus()
        If IsLoading Then Exit Sub
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Try
            RaiseEvent RequestHandleFocus()
        Catch
        End Try
        Try
            UndoRedo.FireUndoRedoStateEvents()
        Catch
        End Try
    End Sub
    Friend Sub FireClipBoardChange()
        RaiseEvent OnClipBoardChange()
    End Sub
    ''' <summary>
    ''' LastURL and LastSelectedItem are updated after the open request is raised.
    ''' </summary>
    Friend Sub FireOpenItem(ByVal o As SOMediaItem, Optional ByVal ForceOpen As Boolean = False)
        RaiseEvent OnOpenItemRequest(o.MediaLocation)
        LastURL = o.MediaLocation
        LastSelectedItem = o.Key
    End Sub
    ''' <summary>
    ''' A missing or unknown pending key opens "_", which makes OpenItem(Key) ask a handler for the
    ''' key. TempSelectedItem is cleared only when its item was found.
    ''' </summary>
    Friend Sub OpenItem()
        If Items(TempSelectedItem) Is Nothing Then
            OpenItem("_")
        Else
            OpenItem(TempSelectedItem)
            TempSelectedItem = Nothing
        End If

    End Sub
    ''' <summary>
    ''' Raises OnOpenHomePage when there is no existing pending item.
    ''' </summary>
    Friend Sub OpenItemOrHomePage()
        If Items(TempSelectedItem) Is Nothing Then
            RaiseEvent OnOpenHomePage()
        Else
            OpenItem()
        End If

    End Sub
    ''' <summary>
    ''' For an unknown key, OnSelectedItemRequest gets Key ByRef so a handler can substitute one.
    ''' Example: OpenItem("_") can become the currently selected item's key, and the item under that
    ''' key is then opened.
    ''' </summary>
    Friend Sub OpenItem(ByVal Key As String)
        If Items(Key) Is Nothing Then
            RaiseEvent OnSelectedItemRequest(Key)
        End If
        FireOpenItem(Items(Key), False)
    End Sub
    ''' <summary>
    ''' This unit stores the text forms from ToText, while the other edit units store copies made by
    ''' CopyTo.
    ''' </summary>
    Friend Sub FireBeforeMediaItemChange(ByVal oOld As SOMediaItem, ByVal oNew As SOMediaItem)

        Dim u As New QuaraNor.UndoRedoUnit
        With u
            .Commandkey = "MediaItemChange"
            .OldState = oOld.ToText
            .NewState = oNew.ToText
        End With

        Me.UndoRedo.Add(u)


        RaiseEvent BeforeMediaItemChange(oOld, oNew)
    End Sub
    Friend Sub FireAfterMediaItemChange(ByVal Key As String)
        RaiseEvent AfterMediaItemChange(_Items(Key))
    End Sub

#End Region


    ''' <summary>
    ''' Returns the MsgBoxResult of a Yes/No/Cancel box. Example: Subject "Print" asks "Do you want
    ''' to print all categories?" under the title "Print Options".
    ''' </summary>
    Friend Function QuestionAskForPrintType(ByVal Subject As String) As Object
        Dim StringAsk As String
        StringAsk = StringAsk & "Do you want to " & LCase(Subject) & " all categories?" & vbCrLf & vbCrLf
        StringAsk = StringAsk & "Yes      - All categories" & vbCrLf
        StringAsk = StringAsk & "No       - Selected category only " & vbCrLf
        StringAsk = StringAsk & "Cancel  - Do not " & LCase(Subject) & ""
        Return MsgBox(StringAsk, MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, Subject & " Options")
    End Function


    ''' <summary>
    ''' Looks for the focused A or IMG element and stores it in ActiveLinkElement, searching frame
    ''' by frame when the document has more than one frame. The search stops at the first match. On
    ''' Error Resume Next skips failing statements, such as a frame whose document cannot be read.
    ''' </summary>
    Friend Sub LocateActiveLink(ByVal d As mshtml.HTMLDocumentClass, Optional ByVal FirstTimeInLoop As Boolean = False)
        On Error Resume Next
        'Recursive
        If Not FirstTimeInLoop Then ActiveLinkElement = Nothing
        If ActiveLinkElement IsNot Nothing Then Exit Sub
        Dim i As Integer
        If d.frames.length > 1 Then
            For i = 0 To d.frames.length - 1
                LocateActiveLink(d.frames.item(i).document, False)
                If ActiveLinkElement IsNot Nothing Then Exit Sub
            Next
        ElseIf UCase(d.activeElement.tagName) = "A" Or UCase(d.activeElement.tagName) = "IMG" Then
            ActiveLinkElement = d.activeElement
        End If
    End Sub

    ''' <summary>
    ''' For a URL source, the title is the file name, "@", and the protocol and host. Any other
    ''' source keeps the plain file name. ForceReturnBaseFilename replaces either result with
    ''' GetTheBase of the source.
    ''' </summary>
    Friend Function CreateImageLinkTitle(ByVal iImg As mshtml.HTMLImg, Optional ByVal ForceReturnBaseFilename As Boolean = False) As String
        Dim u As New RALMETEC.Utility.PathOperations
        Dim T As String
        T = u.GetFileNameFromPath(iImg.src)
        If u.IsUrl(iImg.src) And Not ForceReturnBaseFilename Then
            T = u.GetFileNameFromPath(iImg.src) & "@" & u.GetProtocolAndHostFromURL(iImg.src)
        End If
        If ForceReturnBaseFilename Then T = u.GetTheBase(iImg.src)
        Return T
    End Function


    ''' <summary>
    ''' Undo and redo are reported as available only while the list has focus.
    ''' </summary>
    Private Sub UndoRedo_OnRedoStateChange(ByVal Supported As Boolean) Handles UndoRedo.OnRedoStateChange
        RaiseEvent OnRedoStateChange(Supported And FocusMode = EnumFocusMode.ListFocus)
    End Sub

    Private Sub UndoRedo_OnUndoStateChange(ByVal Supported As Boolean) Handles UndoRedo.OnUndoStateChange
        RaiseEvent OnUndoStateChange(Supported And FocusMode = EnumFocusMode.ListFocus)
    End Sub

    ''' <summary>
    ''' ReturnMode decides the direction for adds and removals. Undoing an add, or redoing a
    ''' removal, only marks the item and sets ItemsRequireRemoving. Undoing a removal, or redoing an
    ''' add, adds the stored copy back. Change and rename units apply e.GetState in either
    ''' direction. On Error Resume Next makes sure IsBusy is reset even when a step fails.
    ''' </summary>
    Private Sub UndoRedo_OnUndoRedoRequest(ByVal e As QuaraNor.UndoRedoUnit) Handles UndoRedo.OnUndoRedoRequest
        On Error Resume Next
        Dim o As SOMediaItem
        IsBusy = True
        ItemsRequireRemoving = False
        o = New SOMediaItem
        Select Case e.Commandkey
            Case "NewMediaItemAdded"
                Select Case e.ReturnMode
                    Case QuaraNor.UndoRedoUnit.StateMode.RedoMode
                        o.CopyFrom(e.GetState)
                        Add(o, False)
                    Case QuaraNor.UndoRedoUnit.StateMode.UndoMode
                        o.CopyFrom(e.GetState)
                        RemoveItem(o.Key, False, True)
                        ItemsRequireRemoving = True
                End Select
            Case "ChangeMediaItem"
                ChangeMediaItem(e.GetState)
            Case "RenameMediaItem"
                o.CopyFrom(e.GetState)
                RenameMediaItem(o.Key, o.Title, True)
            Case "MediaItemRemoved"

                Select Case e.ReturnMode
                    Case QuaraNor.UndoRedoUnit.StateMode.RedoMode
                        o.CopyFrom(e.GetState)
                        RemoveItem(o.Key, False, True)
                        ItemsRequireRemoving = True
                    Case QuaraNor.UndoRedoUnit.StateMode.UndoMode
                        o.CopyFrom(e.GetState)
                        Add(o, False)
                End Select
        End Select
        IsBusy = False
    End Sub
    ''' <summary>
    ''' Records an undo unit with a full copy of the new item, except while loading. The event is
    ''' passed on in every case.
    ''' </summary>
    Private Sub _Items_AfterNewMediaItemAdded(ByVal Key As String) Handles _Items.AfterNewMediaItemAdded
        If Not IsLoading Then
            Dim u As New QuaraNor.UndoRedoUnit
            With u
                .Commandkey = "NewMediaItemAdded"
                .OldState = _Items.Item(Key).CopyTo
                .NewState = _Items.Item(Key).CopyTo
            End With

            Me.UndoRedo.Add(u)
        End If
        RaiseEvent AfterNewMediaItemAdded(Key)
    End Sub
    ''' <summary>
    ''' Filter indexes 1, 2 and 3 are HTML, CSV and Text, matching the FileType cases in
    ''' SaveDataFile. Cancel returns with nothing written.
    ''' </summary>
    Friend Sub SaveWorkspaceAs()
        On Error Resume Next

        Dim dlg As New SaveFileDialog
        Dim vFilter As String
        vFilter &= "HTML (*.htm)|*.htm|"
        vFilter &= "CSV (*.CSV)|*.CSV|"
        vFilter &= "Text (*.txt)|*.txt"
        With dlg
            .Filter = vFilter
            .Title = "Save As..."
        End With
        If dlg.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        SaveDataFile(dlg.FileName, dlg.FilterIndex)
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' FileType picks the text form: 1 HTML, 2 CSV, 3 plain text. Any other value leaves s as
    ''' Nothing.
    ''' </summary>
    Friend Sub SaveDataFile(ByVal Filename As String, ByVal FileType As Integer)
        Dim s As String
        Dim sio As New QuaneDex.Addin.IO.SOSimpleIO
        Select Case FileType
            Case 1
                s = Items.ToHTMLDisplay
            Case 2
                s = Items.ToCSV
            Case 3
                s = Items.ToTextDisplay
        End Select
        Try
            With sio
                ' Any existing file is deleted before writing. On failure, OnFileSaved is not
                ' raised and the failure is reported.
                .DeleteFile(Filename)
                .WriteFile(Filename, s)
            End With
            RaiseEvent OnFileSaved(Filename)
        Catch ex As Exception
            MsgBox("Could not save " & Filename & ": " & ex.Message, MsgBoxStyle.Exclamation, "Save As...")
        End Try
    End Sub

    ''' <summary>
    ''' Only the first selected item's location is copied, as text. With nothing selected,
    ''' SelectedItems(0) throws and the function returns False. The True argument keeps the data on
    ''' the clipboard after the application exits.
    ''' </summary>
    Friend Function CopySelectedItemLocation(ByVal l As ListView) As Boolean
        Dim d As New DataObject
        Try
            Dim m As SOMediaItem
            m = Items(CStr(l.SelectedItems(0).Tag))
            d.SetData(DataFormats.Text, m.MediaLocation)
            If d IsNot Nothing Then
                Clipboard.SetDataObject(d, True)
            End If
            FireClipBoardChange()
            Return True
        Catch
        End Try
    End Function
    ''' <summary>
    ''' Builds a DataObject in four formats: HTML, the collection's own type-name format holding
    ''' ToText, plain text and CSV. The copies get new GUID keys. It returns Nothing when nothing is
    ''' selected or an error occurs, and the caller puts the result on the clipboard.
    ''' </summary>
    Friend Function CopySelectedItems(ByVal l As ListView) As DataObject
        Try
            Dim ReturnData As New DataObject
            Dim llist As New SOMediaItems
            For Each i As System.Windows.Forms.ListViewItem In l.SelectedItems
                Dim o As SOMediaItem = Items.Item(CStr(i.Tag)).CopyTo
                o.Key = Items.CreateGUID
                llist.Add(o)
            Next
            If llist.Count > 0 Then
                With ReturnData
                    .SetData(DataFormats.Html, llist.ToHTMLDisplay)
                    .SetData(llist.GetType.FullName, llist.ToText)
                    .SetData(DataFormats.Text, llist.ToTextDisplay)
                    .SetData(DataFormats.CommaSeparatedValue, llist.ToCSV)
                End With
                Return ReturnData
            Else
                Return Nothing
            End If
        Catch
            Return Nothing
        End Try
    End Function


End Class
