' Hosts a risk assessment workspace as an add-in: a RiskApplication model is created at add-in and
' session start, and host commands, toolbar buttons, context menus, mouse, keyboard and text-box
' events become calls on its Items collection, each followed by a redraw. The model answers
' through events for redraw, title update, scroll into view, label editing, context menus and
' undo/redo state, and these become control updates and host notices such as enabled commands and
' the add-in title. Each paint sizes the scroll bar from the content height and passes a
' RenderArgument to Items.Draw. Hit testing uses MousePoint and MouseDownPoint, which the mouse
' handlers keep current. Spell checking walks a short-lived queue of groups and items in step with
' the host spell checker's events.
Imports RALMETEC.Printing
Imports QuaneDex.Addin.Core
Imports QuaneDex.Addin.Core.SOAddInExtensionBase.SOAppOptionsCommandEnum

Partial Public NotInheritable Class SORiskAssessment
    Inherits Addin.BaseClasses.SOWorkSpaceAddin

    ''' <summary>
    ''' Last position seen by MouseMove. Click, DoubleClick, MouseUp, Rename and the factor menu
    ''' hit-test with it, so they act on the item under the pointer at the last move, not at their
    ''' own event position.
    ''' </summary>
    Private MousePoint As System.Drawing.Point
    ''' <summary>
    ''' Where the last button press happened. A rank drag measures its horizontal offset from here,
    ''' and context menus open here.
    ''' </summary>
    Private MouseDownPoint As System.Drawing.Point

    ''' <summary>
    ''' Passes the model's change notice on to the host, so the host knows there is unsaved work.
    ''' </summary>
    Private Sub _App_OnIsDirty() Handles _App.OnIsDirty
        AddIn.IsDirty()
    End Sub

    ''' <summary>
    ''' Runs when a load finishes. It undoes the wait cursor and "Loading..." status set by the data
    ''' load handler, shows the loaded subject and redraws.
    ''' </summary>
    Private Sub _App_BeforeLoadDataComplete() Handles _App.BeforeLoadDataComplete
        _App.HandleFocus()
        AddIn.ReportProgress(0)
        ' Setting the text raises txtSubject_TextChanged, which writes the same value back to
        ' _App.Subject and updates the title.
        Me.txtSubject.Text = _App.Subject
        _App.UpdateTitle()
        Cursor.Current = Cursors.Default
        AddIn.ReportStatus("")
        _App.Redraw()
    End Sub

    ''' <summary>
    ''' The queue is 1-based, so Item(1) is always the entry under check. The cast fails on an empty
    ''' queue, so callers check Count first.
    ''' </summary>
    Private Function GetCurrentSpellCheckItem() As RiskRenderableBase
        Return CType(SpellCheckCollection.Item(1), RiskRenderableBase)
    End Function

    ''' <summary>
    ''' Copies the corrected text from the hidden txtSpellCheck box back into the current group or
    ''' item title. A "Subject" entry is skipped because the checker edited txtSubject directly.
    ''' </summary>
    Private Sub oSpellCheck_AfterChange() Handles oSpellCheck.AfterChange
        If txtSpellCheckCurrentKey.Text = "Subject" Then Exit Sub

        GetCurrentSpellCheckItem.Title = txtSpellCheck.Text
        _App.RedrawVisible()
    End Sub

    ''' <summary>
    ''' Selects the entry being corrected so the user sees which title will change.
    ''' </summary>
    Private Sub oSpellCheck_BeforeChange() Handles oSpellCheck.BeforeChange
        GetCurrentSpellCheckItem.Selected = True
        _App.RedrawVisible()
    End Sub

    ''' <summary>
    ''' Moves the queue on. The first call keeps the head; each later call deselects and drops the
    ''' previous head first. Example: with queue [G1, I1], call one checks G1, call two removes G1
    ''' and checks I1, and call three removes I1 and returns on the empty queue.
    ''' </summary>
    Private Sub oSpellCheck_BeforeNextSpellCheckControl() Handles oSpellCheck.BeforeNextSpellCheckControl
        If SpellCheckCollection.Count = 0 Then Exit Sub
        If Not IsFirstTimeSpellCheck Then
            GetCurrentSpellCheckItem.Selected = False
            SpellCheckCollection.Remove(1)
        End If

        If (SpellCheckCollection.Count = 0) Then Exit Sub

        Dim mGroup As RiskRenderableBase = GetCurrentSpellCheckItem()
        ' A "Subject" entry is checked in place in txtSubject. Any other entry is scrolled into
        ' view and selected, and its title is copied into txtSpellCheck for the checker to edit;
        ' AfterChange writes it back.
        If mGroup.Key = "Subject" Then
            AddIn.SpellCheck.AddControl(txtSubject)
        Else
            mGroup.ScrollIntoView()
            mGroup.Selected = True
            _App.RedrawVisible()

            txtSpellCheck.Text = mGroup.Title
            AddIn.SpellCheck.AddControl(txtSpellCheck)
        End If

        IsFirstTimeSpellCheck = False
    End Sub

    ''' <summary>
    ''' Set only inside DoSpellCheck, so the spell check handlers above fire only during a check
    ''' started here.
    ''' </summary>
    Private WithEvents oSpellCheck As Addin.Utility.SOSpellCheck
    ''' <summary>
    ''' Queue of groups and items keyed by their Key, consumed from the front by
    ''' BeforeNextSpellCheckControl.
    ''' </summary>
    Private SpellCheckCollection As CollectionBase
    ''' <summary>
    ''' True until the first BeforeNextSpellCheckControl, so the first entry is checked before
    ''' anything is removed.
    ''' </summary>
    Private IsFirstTimeSpellCheck As Boolean

    ''' <summary>
    ''' Queues every group followed by its own items, in display order, then runs the host spell
    ''' checker, which raises the events above. After the call, controls are released and the
    ''' WithEvents reference is dropped, so later host checks no longer reach these handlers. With
    ''' ReloadControl False the queue stays empty and the per-control handler returns at once.
    ''' </summary>
    Private Sub DoSpellCheck(ByVal ReloadControl As Boolean)
        ' Clears selection first so only the entry under check shows as selected.
        _App.Items.DeSelectAll()
        _App.Redraw()
        oSpellCheck = AddIn.SpellCheck
        SpellCheckCollection = New CollectionBase
        IsFirstTimeSpellCheck = True

        If ReloadControl Then
            Dim oGroup As RiskGroup
            Dim oItem As RiskItem
            For Each oGroup In _App.Items.Items
                SpellCheckCollection.Add(oGroup, oGroup.Key)
                For Each oItem In oGroup.Items
                    SpellCheckCollection.Add(oItem, oItem.Key)
                Next
            Next
        End If
        AddIn.SpellCheck.DoSpellCheck(True)
        AddIn.SpellCheck.ReleaseControls()
        oSpellCheck = Nothing
        SpellCheckCollection.Clear()
        SpellCheckCollection = Nothing
        _App.Redraw()
    End Sub

    ''' <summary>
    ''' Mirrors the model's redo availability onto the host's Redo command.
    ''' </summary>
    Private Sub _App_OnRedoStateChange(ByVal Supported As Boolean) Handles _App.OnRedoStateChange
        AddIn.SupportsOptionCommand(appEditRedo, Supported)
    End Sub

    ''' <summary>
    ''' Mirrors the model's undo availability onto the host's Undo command.
    ''' </summary>
    Private Sub _App_OnUndoStateChange(ByVal Supported As Boolean) Handles _App.OnUndoStateChange
        AddIn.SupportsOptionCommand(appEditUndo, Supported)
    End Sub

    ''' <summary>
    ''' Recomputes the enabled host commands from the current selection and clipboard. It is skipped
    ''' while IsLoading is set, so a half-loaded model does not drive command state. Copy, cut,
    ''' delete and btnRemove need a selection, paste needs a valid clipboard format and print needs
    ''' at least one group. Save stays off while Save As stays on.
    ''' </summary>
    Private Sub _App_RequestHandleFocus() Handles _App.RequestHandleFocus
        If _App.IsLoading Then Exit Sub
        Dim HasSelection As Boolean = _App.Items.SelectedItems.Count > 0
        With AddIn
            .SupportsOptionCommand(appEditSpellCheck, True)
            .SupportsOptionCommand(appEditCopy, HasSelection)
            .SupportsOptionCommand(appEditDelete, HasSelection)
            'choose File| Page Setup from the options box.
            .SupportsOptionCommand(appFilePageSetup, False)
            .SupportsOptionCommand(appEditCut, HasSelection)
            .SupportsOptionCommand(appEditPaste, _App.Items.ClipBoardFormatIsValid)
            .SupportsOptionCommand(appFileSaveImage, True)
            .SupportsOptionCommand(appEditSelectAll, True)
            .SupportsOptionCommand(appFilePrint, (_App.Items.Items.Count > 0))
            .SupportsOptionCommand(appEditCreateLink, False)
            .SupportsOptionCommand(appEditSpellCheck, True)
            .SupportsOptionCommand(appFileSave, False)
            .SupportsOptionCommand(appFileSaveAs, True)
            .SupportsOptionCommand(appFileExport, True)
        End With

        btnRemove.Enabled = HasSelection
    End Sub

    ''' <summary>
    ''' Sets the model's focus mode (Workspace by default), then host focus, then refreshes command
    ''' state. Any exception from these calls is discarded.
    ''' </summary>
    Private Sub SetAddinFocus(Optional ByVal i As RiskApplication.EnumFocusMode = RiskApplication.EnumFocusMode.Workspace)
        Try
            _App.FocusMode = i
            AddIn.SetFocus()
            _App.HandleFocus()
        Catch
        End Try
    End Sub

    ' This event will be fired each time the addin when the addin is activated by the user.
    ' This event can be used to set addin focus when the user selects the addin.
    ' Some thing like SetAddinFocus() can be custed in the event
    ' Generally when the user selects the addinn the application level focus is fired which can be used if need be.
    Private Sub SORiskAssessment_Addin_AfterAddinGotFocus() Handles MyBase.Addin_AfterAddinGotFocus
        _App.HandleFocus()
    End Sub

    ' This event will be fired each time a predefined toolbar item is clicked.
    ' Predefined toolbar items consist of common toolbar items such as save,
    ' print, undo etc.
    Private Sub SORiskAssessment_Addin_OptionCommandRequest(ByVal t As SOAddInExtensionBase.SOAppOptionsCommandEnum) Handles MyBase.Addin_OptionCommandRequest
        ' Each host command has its single implementation here; toolbar, context menu and
        ' menu-item handlers call it with the matching value. Cut and delete act only in Workspace
        ' focus mode and otherwise do nothing, while copy and paste do not check the mode. Values
        ' not listed are ignored.
        Select Case t
            Case appEditSpellCheck
                DoSpellCheck(True)
            Case appEditCopy
                _App.Items.Copy()
                _App.HandleFocus()
            Case appEditCut
                If _App.FocusMode = RiskApplication.EnumFocusMode.Workspace Then
                    _App.Items.Cut()
                    _App.HandleFocus()
                    _App.Redraw()
                End If
            Case appEditPaste
                _App.Items.Paste()
                _App.Redraw()
            Case appEditDelete
                If _App.FocusMode = RiskApplication.EnumFocusMode.Workspace Then
                    _App.Items.DeleteSelected()
                    _App.Redraw()
                End If
            Case appFileSaveImage
                _App.SaveWorkspaceAs()
            Case appEditSelectAll
                _App.Items.SelectAll()
                ' Select all changes only highlighting, so redrawing the visible area is enough.
                _App.RedrawVisible()

            Case appEditUndo
                _App.UndoRedo.Undo()
                _App.Redraw()
            Case appEditRedo
                _App.UndoRedo.Redo()
                _App.Redraw()
        End Select
    End Sub

    ' Start up addin
    Private Sub StartNewApplication()
        ' IsLoading stays True until AfterAllLoadEventsComplete, which keeps RequestHandleFocus
        ' from touching commands mid-load. The interface, selection and undo/redo objects are
        ' stored in WithEvents fields, so assigning them binds this class's handlers to the new
        ' model's objects.
        _App = New RiskApplication
        _App.IsLoading = True
        _Interface = _App.WorkspaceInterface
        _SelectedItems = _App.Items.SelectedItems
        UndoRedo = _App.UndoRedo 'Must be called after _App is set.
        UndoRedo.Clear()
    End Sub

    ' This event will be fired when the session end
    Private Sub SORiskAssessment_Addin_SessionEnd() Handles MyBase.Addin_SessionEnd
        ' Clearing the WithEvents fields unhooks the handlers from the ended session's model.
        _SelectedItems = Nothing
        _Interface = Nothing
        UndoRedo = Nothing
        _App = Nothing
    End Sub

    ' This event will be fired when the session starts
    Private Sub SORiskAssessment_Addin_SessionStart() Handles MyBase.Addin_SessionStart
        ' A fresh model is made for each session. btnRemove stays disabled until a selection
        ' exists, and paste-after is enabled once here.
        StartNewApplication()
        btnRemove.Enabled = False
        AddIn.SupportsOptionCommand(appEditPasteAfter, True)
        _App.Clear()
    End Sub

    ' This event will be triggered after both load and the addin to
    ' to host has completed
    Private Sub SORiskAssessment_Addin_AfterAllLoadEventsComplete() Handles MyBase.Addin_AfterAllLoadEventsComplete
        ' From here on, RequestHandleFocus updates command state.
        _App.IsLoading = False
    End Sub

    ' This event is triggered when the user clicks the containers toolbar
    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        ' On Error Resume Next means an error in any branch is skipped and the handler carries on.
        ' Tags are compared as strings, and an unknown tag does nothing.
        On Error Resume Next
        Select Case e.Button.Tag
            Case "AddGroup"
                _App.Items.AddNewGroup()
                _App.Redraw()
            Case "New"
                _App.Items.AddNewRiskItem()
                _App.Redraw()
            Case "Delete", "Remove"
                ' Delete and Remove share the host delete command, so its Workspace focus rule
                ' applies here too.
                SORiskAssessment_Addin_OptionCommandRequest(appEditDelete)
        End Select
    End Sub

    Private Sub SORiskAssessment_Addin_OnPrintRequest(ByVal eP As QuaneDex.Addin.Arguments.SOPrintArguments) Handles MyBase.Addin_OnPrintRequest
        Dim mProvider As New PrintCoreAdapter
        '       Here we set cancel property of the event to true. If this event is not overridden then
        '       QuaneDex will complete the print process and print each cell of the grid
        eP.Cancel = True
        ' Renders the model's text export onto one bitmap and hands that to the print adapter. The
        ' 1x1 bitmap exists only to get a Graphics object for measuring.
        Dim PrintText As String = _App.Items.ToText
        Dim gr As Graphics = Graphics.FromImage(New Bitmap(1, 1))
        Dim sizef As SizeF = gr.MeasureString(PrintText, New RiskItem().Style.Font)

        ' CInt rounds the measured size, so a 120.6 by 48.2 text becomes a 121 by 48 bitmap. The
        ' font is the default style of a fresh RiskItem, matching the measurement.
        Dim img As Image = New Bitmap(CInt(sizef.Width), CInt(sizef.Height))

        gr = Graphics.FromImage(img)

        gr.Clear(Color.White)
        gr.DrawString(PrintText, New RiskItem().Style.Font, New SolidBrush(Color.Black), 0, 0)

        ' Only immediate print and preview send the image on; any other mode builds it and prints
        ' nothing.
        Select Case eP.Mode
            Case QuaneDex.Addin.Arguments.SOPrintArguments.PrintMode.SOPrintImmediate
                mProvider.PrintImage(img, AddIn.Title)
            Case QuaneDex.Addin.Arguments.SOPrintArguments.PrintMode.SOPrintPreview
                mProvider.PrintPreviewImage(img, AddIn.Title)
        End Select
    End Sub

    ''' <summary>
    ''' Passes the saved file path on to the host.
    ''' </summary>
    Private Sub _App_OnFileSaved(ByVal File As String) Handles _App.OnFileSaved
        AddIn.SendNewFileSavedNotice(File)
    End Sub

    ' This event will be fired when the addin is required to load data
    Private Sub SORiskAssessment_Addin_DataLoadRequest(ByVal e As QuaneDex.Addin.Arguments.SOIOLoadArgument) Handles MyBase.Addin_DataLoadRequest
        ' The wait cursor and status set here are reset by BeforeLoadDataComplete. Any exception
        ' from LoadState is discarded.
        Cursor.Current = Cursors.WaitCursor
        AddIn.ReportStatus("Loading...")
        Try
            _App.LoadState(e.AddinData)
        Catch
        End Try
    End Sub

    ' This event will be fired when the addin is required to save
    ' data in to the local host in which the addin is hosted.
    Private Sub SORiskAssessment_Addin_DataSaveRequest(ByVal e As QuaneDex.Addin.Arguments.SOIOSaveArgument) Handles MyBase.Addin_DataSaveRequest
        ' If SaveState throws, the save is cancelled so the host keeps nothing from this attempt.
        Try
            'Save all data into e.AddinData

            e.AddinData = _App.SaveState
        Catch
            e.Cancel = True
        End Try
    End Sub

    ''' <summary>
    ''' Sets the menu entries just before the menu opens. Edit entries and Rename need a selection,
    ''' paste needs a valid clipboard format, and select, collapse and expand all need at least one
    ''' group.
    ''' </summary>
    Private Sub ContextMenu1_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenu1.Popup
        Dim HasSelection As Boolean = _App.Items.SelectedItems.Count > 0
        With _App.Items
            MenuItemPaste.Enabled = .ClipBoardFormatIsValid
            MenuItemCut.Enabled = HasSelection
            MenuItemCopy.Enabled = HasSelection
            MenuItemDelete.Enabled = HasSelection
            MenuItemSelectAll.Enabled = .Items.Count > 0
            MenuCollapseAll.Enabled = MenuItemSelectAll.Enabled
            MenuExpandAll.Enabled = MenuItemSelectAll.Enabled
            MenuRename.Enabled = HasSelection
        End With
    End Sub

    ''' <summary>
    ''' Context menu edits go through the command dispatcher, so they follow the same focus mode
    ''' rules as the toolbar.
    ''' </summary>
    Private Sub MenuItemPaste_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemPaste.Click
        SORiskAssessment_Addin_OptionCommandRequest(appEditPaste)
    End Sub

    Private Sub MenuItemDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemDelete.Click
        SORiskAssessment_Addin_OptionCommandRequest(appEditDelete)
    End Sub

    Private Sub MenuItemCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemCopy.Click
        SORiskAssessment_Addin_OptionCommandRequest(appEditCopy)
    End Sub

    Private Sub MenuItemCut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemCut.Click
        SORiskAssessment_Addin_OptionCommandRequest(appEditCut)
    End Sub

    Private Sub MenuItemSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemSelectAll.Click
        SORiskAssessment_Addin_OptionCommandRequest(appEditSelectAll)
    End Sub

    ''' <summary>
    ''' The model is built before InitializeComponent, so _App already exists if control setup
    ''' raises events whose handlers use it.
    ''' </summary>
    Private Sub SORiskAssessment_Addin_AddinStart() Handles MyBase.Addin_AddinStart
        StartNewApplication()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' ByRef return: the model takes the host add-in title as its node title.
    ''' </summary>
    Private Sub _App_OnNodeTitleRequest(ByRef Nodetitle As String) Handles _App.OnNodeTitleRequest
        Nodetitle = AddIn.Title
    End Sub

    ''' <summary>
    ''' Keeps the title in step on every key release in the subject box.
    ''' </summary>
    Private Sub txtSubject_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSubject.KeyUp
        _App.UpdateTitle()
    End Sub

    ''' <summary>
    ''' Entering the subject box clears the item selection and turns off the form's KeyPreview, so
    ''' keys go to the box rather than to form-level handling. LostFocus turns KeyPreview back on.
    ''' </summary>
    Private Sub txtSubject_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSubject.GotFocus
        _App.Items.DeSelectAll()
        _App.Redraw()
        SetAddinFocus()
        Me.FindForm.KeyPreview = False
    End Sub

    ''' <summary>
    ''' Starts in-place editing of a list view item. Nothing is ignored and any exception is
    ''' discarded.
    ''' </summary>
    Friend Sub EditSelectedItem(ByVal o As ListViewItem)
        Try
            If o Is Nothing Then Exit Sub
            o.BeginEdit()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Each subject edit updates the model subject and then the title; the title handler marks the
    ''' model dirty when the combined title changes.
    ''' </summary>
    Private Sub txtSubject_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSubject.TextChanged
        With _App
            .Subject = txtSubject.Text
            .UpdateTitle()
        End With
    End Sub

    Private Sub txtSubject_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtSubject.DragOver
        ' Make sure the Data is text before allowing a drop.
        If e.Data.GetDataPresent(DataFormats.Text) Then
            e.Effect = DragDropEffects.All
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' Dropped text is cut to its first 75 characters. Substring throws on shorter text, and the
    ''' inner Try swallows that, so shorter text is kept whole. Example: 100 characters become 75,
    ''' while 40 characters stay 40.
    ''' </summary>
    Private Sub txtSubject_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtSubject.DragDrop
        If e.Data.GetDataPresent(DataFormats.Text) Then
            Try
                Dim mData As String = CStr(e.Data.GetData(DataFormats.Text))
                Try : mData = mData.Substring(0, 75) : Catch : End Try
                txtSubject.Text = mData
                _App.UpdateTitle()
            Catch
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Gaining focus anywhere on the add-in resets the focus mode to Workspace.
    ''' </summary>
    Private Sub SORiskAssessment_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus
        SetAddinFocus()
    End Sub

    ''' <summary>
    ''' Without a replacement expression, every group and item whose title matches is selected and
    ''' scrolled to. A matching item also expands its parent group so it can be seen. A replace
    ''' request only clears the selection. EndOfSearch is always set, so the host treats one pass as
    ''' the whole search.
    ''' </summary>
    Private Sub SORiskAssessment_Addin_FindReplaceRequest(ByVal e As Addin.Utility.SOSearchCriteria) Handles MyBase.Addin_FindReplaceRequest
        _App.Items.DeSelectAll()
        If e.ReplaceExpression = Nothing Then
            Dim mGroup As RiskGroup
            Dim mItem As RiskItem

            For Each mGroup In _App.Items.Items
                If AddIn.Data.Find(mGroup.Title, e.FindExpression).Count > 0 Then
                    mGroup.Selected = True
                    mGroup.ScrollIntoView()
                End If
                For Each mItem In mGroup.Items
                    If AddIn.Data.Find(mItem.Title, e.FindExpression).Count > 0 Then
                        mItem.Selected = True
                        mItem.Parent.Expanded = True
                        mItem.ScrollIntoView()
                    End If
                Next
            Next
            _App.Redraw()
        End If
        e.EndOfSearch = True
    End Sub

    Public Overrides ReadOnly Property AddinInformation() As QuaneDex.Addin.Core.SOAddinClassInfo
        Get
            ' A new info object is built on every read of the property.
            Dim mInfo As New Addin.Core.SOAddinClassInfo
            With mInfo
                .Description = "QuaneDex Risk Assessment, provides a graphical application to rate, measure and summarize risk of various items."
                .Publisher = "Example Software"
                .PublisherContact = "addins@vendor.example"
                .PublisherSite = "http://www.vendor.example"
                .Title = "Risk Assessment"
                .DownloadURL = "http://www.vendor.example/Download/Addins/Central/"
                .SupportURL = "http://www.vendor.example"
                .UniqueGUID = "D59FF655-F525-4c14-91C6-D95F4D4D020E"
                .DefaultInstallFolderName = "SOAddins"
                .ToolbarGroupKey = "QuaneDexBusiness"
                .ToolbarGroupTitle = "QuaneDex Business"
            End With
            Return mInfo
        End Get
    End Property

    ''' <summary>
    ''' Turns KeyPreview back on when leaving the subject box. FindForm is Nothing when the control
    ''' is not on a form.
    ''' </summary>
    Private Sub txtSubject_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSubject.LostFocus
        Try
            If Me.FindForm Is Nothing Then Exit Sub
            Me.FindForm.KeyPreview = True
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Clicking the risk title resets focus to Workspace mode.
    ''' </summary>
    Private Sub Title_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Title.GotFocus
        SetAddinFocus()
    End Sub

    ''' <summary>
    ''' Builds HTML from stored data without touching the live model. A separate RiskApplication
    ''' loads the data and calculates risk before export. A failed file write is discarded, while a
    ''' failed load or calculation falls back to the base class rendering.
    ''' </summary>
    Public Overrides Sub Addin_RenderHTML(ByVal e As QuaneDex.Addin.Arguments.SOIOHTMLRender)
        Try
            Dim mApp As New RiskApplication
            mApp.LoadState(e.AddinData)
            mApp.Items.CalculateRisk()
            Try
                Dim IO As New Addin.IO.SOSimpleIO
                IO.WriteFile(e.HTMLPagePath, mApp.Items.ToHTMLDirect)
            Catch
            End Try
        Catch
            Try
                MyBase.Addin_RenderHTML(e)
            Catch
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Layout and scroll range depend on the workspace height, so a resize forces a repaint.
    ''' </summary>
    Private Sub WorkSpace_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Workspace.Resize
        Workspace.Invalidate()
    End Sub

    ''' <summary>
    ''' Each paint rebuilds the scroll bar from the content height. Example: content 1000 and view
    ''' 400 give Maximum 600 and Round(2.5)=2 (banker's rounding), so LargeChange is 300, Maximum
    ''' grows to 900, Value is clamped to 0..601, and SmallChange is 150. Visible means the ratio is
    ''' over 1, so the rounded divisor is at least 1.
    ''' </summary>
    Private Sub WorkSpace_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Workspace.Paint
        Dim mRenderArgs As New RenderArgument
        Dim TotalHeight As Integer = _App.Items.GetTotalHeight
        ' Lowering Maximum below can pull Value down with it, so the position is put back below.
        Dim ScrollPosition As Integer = VScrollBar1.Value
        With VScrollBar1
            .Minimum = 0
            .Maximum = TotalHeight - Workspace.Height
            .Visible = TotalHeight > Workspace.Height
        End With
        With mRenderArgs
            If VScrollBar1.Visible Then
                VScrollBar1.LargeChange = VScrollBar1.Maximum / Math.Round(TotalHeight / Workspace.Height)
                VScrollBar1.Maximum += VScrollBar1.LargeChange
                VScrollBar1.Value = Math.Max(0, Math.Min(ScrollPosition, VScrollBar1.Maximum - VScrollBar1.LargeChange + 1))
                .ScrollValue = VScrollBar1.Value
                ' The drawing area is narrowed by the scroll bar width so items are not drawn
                ' under it.
                .WorkSpace = New Rectangle(Workspace.Bounds.X, Workspace.Bounds.Y, Workspace.Bounds.Width - VScrollBar1.Width, Workspace.Bounds.Height)
                VScrollBar1.SmallChange = CInt(VScrollBar1.LargeChange / 2)
            Else
                .ScrollValue = 0
                .WorkSpace = Workspace.Bounds
            End If
            ' Layout starts at y = -ScrollValue, so scrolling by N pixels moves all content up by
            ' N.
            .ParentBounds = New Rectangle(0, 0 - .ScrollValue, .WorkSpace.Width, 0)
            .Graphics = e.Graphics
            .DrawMode = _App.DrawMode

        End With
        _App.Items.Draw(mRenderArgs)
        ' The title is refreshed after every paint, so the risk title follows what was just drawn.
        _App.UpdateTitle()
    End Sub

    ''' <summary>
    ''' Repaints at once when the model's interface is cleared.
    ''' </summary>
    Private Sub _Interface_OnClear() Handles _Interface.OnClear
        Workspace.Refresh()
    End Sub

    ''' <summary>
    ''' Records the press point and ends any pending action or label edit before hit-testing. A
    ''' press on empty space clears the selection and, with the right button, opens the general
    ''' menu. A press on an item is passed to that item.
    ''' </summary>
    Private Sub WorkSpace_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Workspace.MouseDown
        MouseDownPoint = New Point(e.X, e.Y)
        With _App
            .SetFocus()
            .ClearActionMode()
            .EndEditLabel()
        End With
        Dim mItem As RiskRenderableBase = _App.Items.GetItemAtPoint(MouseDownPoint)
        If mItem Is Nothing Then
            _App.Items.DeSelectAll()
            _App.Redraw()
            If e.Button = MouseButtons.Right Then
                ContextMenu1.Show(Workspace, MouseDownPoint)
            End If
        Else
            'On Mouse Down
            mItem.MouseDown(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Hit-tests at MousePoint, then clears the action mode on every release, so a rank drag ends
    ''' even when released over empty space.
    ''' </summary>
    Private Sub WorkSpace_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Workspace.MouseUp
        Dim mItem As RiskRenderableBase = _App.Items.GetItemAtPoint(MousePoint)
        If mItem IsNot Nothing Then mItem.MouseUp(sender, e)
        _App.ClearActionMode()
        _App.UpdateTitle()
    End Sub

    ''' <summary>
    ''' While ChangingRank, the editing item's rank moves by the total horizontal offset from the
    ''' press. Example: a press at x=100 and a move to x=130 pass 30; a move to x=80 passes -20. The
    ''' cast assumes a RiskItem is being edited in this mode. Otherwise the cursor turns into a hand
    ''' over items.
    ''' </summary>
    Private Sub WorkSpace_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Workspace.MouseMove
        MousePoint = New Point(e.X, e.Y)
        Dim mItem As RiskRenderableBase = _App.Items.GetItemAtPoint(MousePoint)
        Select Case _App.ActionMode
            Case RiskApplication.EnumActionMode.ChangingRank
                CType(_App.CurrentEditingItem, RiskItem).AdjustRankBy(MousePoint.X - MouseDownPoint.X)
            Case Else
                If mItem Is Nothing Then
                    Me.Cursor = Cursors.Default
                Else
                    Me.Cursor = Cursors.Hand
                    mItem.MouseMove(sender, e)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Moves keyboard focus to WorkSpace2, whose key handlers do Delete and track modifier keys.
    ''' </summary>
    Private Sub WorkSpace_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Workspace.Click
        WorkSpace2.Focus()
        With _App
            .SetFocus()
            .EndEditLabel()
        End With
        Dim mItem As RiskRenderableBase = _App.Items.GetItemAtPoint(MousePoint)
        If mItem Is Nothing Then
            _App.Items.DeSelectAll()
            _App.Redraw()
        Else
            mItem.Click(sender, e, MousePoint)
        End If
    End Sub

    ''' <summary>
    ''' Ends any action or label edit, then hands the double click to the item under the last mouse
    ''' position.
    ''' </summary>
    Private Sub WorkSpace_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Workspace.DoubleClick
        With _App
            .ClearActionMode()
            .EndEditLabel()
        End With
        Dim mItem As RiskRenderableBase = _App.Items.GetItemAtPoint(MousePoint)
        If mItem IsNot Nothing Then mItem.DoubleClick(sender, e, MousePoint)

    End Sub

    Private Sub _App_OnScrollIntoView(ByVal e As RiskRenderableBase) Handles _App.OnScrollIntoView
        ' A paint lays out every group and every item of an expanded group, drawn or not, so
        ' CurrentBounds then says where the item stands against the visible area.
        Workspace.Refresh()
        If VScrollBar1.Visible And (e.CurrentBounds.Top < 0 Or e.CurrentBounds.Bottom > Workspace.Height) Then
            ' Shifts the scroll value by the item's Top, clamped to the reachable range. Example:
            ' Value 200 and Top -50 give 150; Top 500 in a 400-high view gives 700, capped at
            ' Maximum - LargeChange + 1. The second refresh draws at the new position.
            VScrollBar1.Value = Math.Max(0, Math.Min(VScrollBar1.Maximum - VScrollBar1.LargeChange + 1, VScrollBar1.Value + e.CurrentBounds.Top))
            Workspace.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Invalidate queues a repaint, while Refresh in the scroll handler paints at once.
    ''' </summary>
    Private Sub _App_OnRedraw() Handles _App.OnRedraw
        Workspace.Invalidate()
    End Sub

    ''' <summary>
    ''' Lays TextItemEditor over the item's title. TitleBounds are in workspace coordinates, so
    ''' Workspace.Left and Top are added to place the editor in the container.
    ''' </summary>
    Private Sub _App_OnBeginEditLabel(ByVal e As RiskRenderableBase) Handles _App.OnBeginEditLabel
        With TextItemEditor
            .BringToFront()
            .Location = New Point(e.TitleBounds.X + Workspace.Left, e.TitleBounds.Y + Workspace.Top)
            .Height = e.TitleBounds.Height
            .Width = 375
            .Font = e.Style.Font
            .MaxLength = 50
            .Visible = True
            .Text = e.Title
            .Focus()
            .SelectAll()
        End With
    End Sub

    ''' <summary>
    ''' The model title follows every keystroke. An empty box puts "New Risk Item" in the model, so
    ''' a title is never empty there even while the box is.
    ''' </summary>
    Private Sub TextItemEditor_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextItemEditor.TextChanged
        If _App.CurrentEditingItem IsNot Nothing Then
            _App.CurrentEditingItem.Title = TextItemEditor.Text
            If TextItemEditor.Text = Nothing Then _App.CurrentEditingItem.Title = "New Risk Item"
        End If
    End Sub
    ''' <summary>
    ''' Hides the editor when label editing ends.
    ''' </summary>
    Private Sub _App_OnEndEditLabel() Handles _App.OnEndEditLabel
        TextItemEditor.Visible = False
    End Sub
    ''' <summary>
    ''' Whenever the model takes focus, the host is told to focus the add-in as well.
    ''' </summary>
    Private Sub _App_OnSetFocus(ByVal e As QuaneDex.Addins.RiskApplication.EnumFocusMode) Handles _App.OnSetFocus
        AddIn.SetFocus()
    End Sub

    ''' <summary>
    ''' Focusing the workspace tells the model, which asks the host for focus via OnSetFocus.
    ''' </summary>
    Private Sub WorkSpace_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Workspace.GotFocus
        _App.SetFocus()
    End Sub

    ''' <summary>
    ''' OnUpdateTitle sets this text and so calls back in here. Control.Text raises TextChanged only
    ''' when the value differs, so the loop ends once GetRiskTitle returns the same text twice.
    ''' </summary>
    Private Sub Title_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Title.TextChanged
        _App.UpdateTitle()
    End Sub

    ''' <summary>
    ''' Assigning these WithEvents fields rebinds every handler above to the new model.
    ''' </summary>
    Private WithEvents _App As RiskApplication
    Private WithEvents _Interface As WorkspaceInterface

#Region "Selected Items Collection Changes"
    ''' <summary>
    ''' Any change to the selection calls HandleFocus, so focus-dependent state follows the
    ''' selection.
    ''' </summary>
    Private WithEvents _SelectedItems As CollectionBase
    Private Sub _SelectedItems_AfterNewItemAdded(ByVal Key As String) Handles _SelectedItems.AfterNewItemAdded
        _App.HandleFocus()
    End Sub

    Private Sub _SelectedItems_AfterItemRemoved(ByVal Key As String) Handles _SelectedItems.AfterItemRemoved
        _App.HandleFocus()
    End Sub

    Private Sub _SelectedItems_AfterAllItemsCleared() Handles _SelectedItems.AfterAllItemsCleared
        _App.HandleFocus()
    End Sub
#End Region

    ''' <summary>
    ''' Copies the modifier key state into the model for selection logic. It runs on both key down
    ''' and key up, so releasing a modifier clears it.
    ''' </summary>
    Private Sub SelectedKeys(ByVal e As System.Windows.Forms.KeyEventArgs)
        With _App.SelectedKeys
            .Alt = e.Alt
            .Control = e.Control
            .Shift = e.Shift
        End With
    End Sub

    ''' <summary>
    ''' Delete deletes the selection directly, without the dispatcher's Workspace focus check.
    ''' </summary>
    Private Sub WorkSpace2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles WorkSpace2.KeyDown
        SelectedKeys(e)
        Select Case e.KeyCode
            Case Keys.Delete
                _App.Items.DeleteSelected()
                _App.Redraw()
        End Select
    End Sub

    Private Sub WorkSpace2_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles WorkSpace2.KeyUp
        SelectedKeys(e)
    End Sub

    ''' <summary>
    ''' The editor sits at fixed coordinates and would no longer line up after a scroll, so editing
    ''' ends first.
    ''' </summary>
    Private Sub VScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar1.Scroll
        _App.EndEditLabel()
        _App.Redraw()
    End Sub

    ''' <summary>
    ''' Adds a group and redraws, same as the toolbar AddGroup button.
    ''' </summary>
    Private Sub MenuAddGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuAddGroup.Click
        _App.Items.AddNewGroup()
        _App.Redraw()
    End Sub

    ''' <summary>
    ''' Adds a risk item and redraws, same as the toolbar New button.
    ''' </summary>
    Private Sub MenuAddRiskItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuAddRiskItem.Click
        _App.Items.AddNewRiskItem()
        _App.Redraw()
    End Sub

    ''' <summary>
    ''' Attached at run time by OnShowContextMenu. The entry text is the factor number, read back
    ''' with CInt. The target is found by hit-testing MousePoint and cast to RiskItem.
    ''' </summary>
    Private Sub FactorMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim mFactor As RiskItem = CType(_App.Items.GetItemAtPoint(MousePoint), RiskItem)
        mFactor.Factor = CInt(CType(sender, MenuItem).Text)
        _App.Dirty()
        _App.Redraw()
    End Sub

    ''' <summary>
    ''' The item to edit travels in the menu entry's Tag.
    ''' </summary>
    Private Sub EditRiskMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim mForm As New frmFactorManager
        mForm.StartUp(_App, CType(CType(sender, MenuItem).Tag, RiskItem))
    End Sub

    ''' <summary>
    ''' The factor menu gets one entry per whole number from FactorLow to FactorHigh inclusive, with
    ''' the current factor checked, followed by Edit Risk. Example: range 1..5 with factor 3 gives
    ''' five number entries with 3 checked. A new menu is built on each request.
    ''' </summary>
    Private Sub _App_OnShowContextMenu(ByVal c As QuaneDex.Addins.RiskApplication.EnumContextMenu, ByVal e As QuaneDex.Addins.RiskRenderableBase) Handles _App.OnShowContextMenu
        Select Case c
            Case QuaneDex.Addins.RiskApplication.EnumContextMenu.Factor
                Dim mContext As New ContextMenu
                Dim mItem As RiskItem = CType(e, RiskItem)
                For Factor As Integer = mItem.Range.FactorLow To mItem.Range.FactorHigh
                    Dim mMenuItem As New MenuItem
                    mMenuItem.Text = Factor
                    If Factor = mItem.Factor Then mMenuItem.Checked = True
                    AddHandler mMenuItem.Click, AddressOf FactorMenu_Click
                    mContext.MenuItems.Add(mMenuItem)
                Next
                Dim mEditRisk As New MenuItem("Edit Risk")
                mEditRisk.Tag = mItem
                AddHandler mEditRisk.Click, AddressOf EditRiskMenu_Click
                mContext.MenuItems.Add(mEditRisk)
                mContext.Show(Workspace, MouseDownPoint)
            Case QuaneDex.Addins.RiskApplication.EnumContextMenu.GeneralRightClick
                ContextMenu1.Show(Workspace, MouseDownPoint)
        End Select
    End Sub

    ''' <summary>
    ''' Expand all marks the model dirty, so expansion state counts as a change.
    ''' </summary>
    Private Sub MenuExpandAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuExpandAll.Click
        With _App
            .Items.ExpandAll()
            .Dirty()
            .Redraw()
        End With
    End Sub

    ''' <summary>
    ''' Collapse all marks the model dirty, like expand all.
    ''' </summary>
    Private Sub MenuCollapseAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuCollapseAll.Click
        With _App
            .Items.CollapseAll()
            .Dirty()
            .Redraw()
        End With
    End Sub

    ''' <summary>
    ''' Renames whatever item is under the last mouse position.
    ''' </summary>
    Private Sub MenuRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuRename.Click
        _App.BeginEditLabel(_App.Items.GetItemAtPoint(MousePoint))
    End Sub

    ''' <summary>
    ''' Its undo and redo handlers do the same as the _App state handlers; either route updates the
    ''' host.
    ''' </summary>
    Private WithEvents UndoRedo As QuaraNor.QuaraNorApplication

    Private Sub UndoRedo_OnUndoStateChange(ByVal Supported As Boolean) Handles UndoRedo.OnUndoStateChange
        AddIn.SupportsOptionCommand(appEditUndo, Supported)
    End Sub

    Private Sub UndoRedo_OnRedoStateChange(ByVal Supported As Boolean) Handles UndoRedo.OnRedoStateChange
        AddIn.SupportsOptionCommand(appEditRedo, Supported)
    End Sub

    ''' <summary>
    ''' Both activate and deactivate call one model method with a flag.
    ''' </summary>
    Private Sub MenuActivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuActivate.Click
        _App.ActivateDeActivate(True)
    End Sub

    Private Sub MenuDeactivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuDeactivate.Click
        _App.ActivateDeActivate(False)
    End Sub

    ''' <summary>
    ''' The host title is the subject, " - ", then the risk title; for example "Launch" and "Medium"
    ''' give "Launch - Medium". Nothing is sent while the model is busy. Only a real change marks
    ''' the model dirty, so the update after every paint does not keep dirtying it.
    ''' </summary>
    Private Sub _App_OnUpdateTitle() Handles _App.OnUpdateTitle
        With Title
            .Text = _App.Items.GetRiskTitle(True)
        End With
        If _App.IsBusy Then Exit Sub
        Dim mTitle As String = txtSubject.Text & " - " & Title.Text

        If mTitle <> AddIn.Title Then
            AddIn.Title = mTitle
            'comment out the below line to allow dirty flag in root file.
            _App.Dirty()
        End If
    End Sub
End Class
