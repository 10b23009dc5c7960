' Central state for a risk workspace: it owns the risk groups, configuration, workspace interface
' and an undo/redo manager, and tells subscribers about changes by raising events. Most operations
' first update a mode or flag and then raise an event inside a Try/Catch that swallows handler
' exceptions, so a failing subscriber does not stop the caller. Dirty notification is suppressed
' while loading: LoadState sets _IsLoading, rebuilds Items from a DataSet or seeds defaults, and
' locks undo history until it finishes. SaveState and ToDataSet produce an in-memory snapshot,
' while SaveWorkspaceAs and SaveDataFile export to a file. Undo/redo requests replace all items
' with a stored DataSet.
Option Strict On
Option Explicit On 

Imports System.Windows.Forms
Imports QuaneDex.Addin.IO
Imports QuaneDex.Addin.Data
Friend Class RiskApplication
    Friend Subject As String
    ''' <summary>
    ''' Draw sets this before raising OnRedraw, so redraw handlers read it to choose between a full
    ''' and a visible-only redraw.
    ''' </summary>
    Friend DrawMode As RenderArgument.EnumRedrawMode = RenderArgument.EnumRedrawMode.Full
    Friend WithEvents UndoRedo As New QuaraNor.QuaraNorApplication
    Friend SelectedKeys As New KeyStructure
    Private _IsLoading As Boolean
    Private _IsDirty As Boolean
    Private _IsSelecting As Boolean
    Private _Configuration As New Configuration
    Private WithEvents _WorkspaceInterface As New WorkspaceInterface
    Private _IsBusy As Boolean = False


    Friend ActionMode As EnumActionMode = EnumActionMode.None
    Friend FocusMode As EnumFocusMode = EnumFocusMode.Workspace
    Friend CurrentEditingItem As RiskRenderableBase
    ''' <summary>
    ''' Set only by BeginEditLabel and cleared at the end of EndEditLabel, so EndEditLabel marks
    ''' dirty and redraws only after a real edit.
    ''' </summary>
    Private PreviouslyEditingLabel As Boolean
    Friend RiskFactorEditorIsOpen As Boolean

    Friend Event RequestHandleFocus()

    Friend Enum EnumContextMenu
        Factor = 1
        GeneralRightClick = 2
    End Enum


    Friend Event OnUndoStateChange(ByVal IsSupported As Boolean)
    Friend Event OnShowContextMenu(ByVal c As EnumContextMenu, ByVal e As RiskRenderableBase)
    Friend Event OnEditRiskFactor(ByVal e As RiskItem)
    Friend Event OnReportStatus(ByVal e As String)
    Friend Event OnItemAdded(ByVal e As RiskRenderableBase)

    Friend Event OnProgress(ByVal e As Integer)
    Friend Event OnScrollIntoView(ByVal e As RiskRenderableBase)
    Friend Event OnItemSelected(ByVal c As RiskRenderableBase)
    Friend Event OnRedoStateChange(ByVal IsSupported As Boolean)
    Friend Event AfterSave()
    Friend Event OnFileSaved(ByVal File As String)
    Friend Event BeforeSave()


    Friend Event OnLoadDataComplete()

    Friend Event OnUpdateTitle()
    Friend Event BeforeLoadDataComplete()
    Friend Event OnRedraw()
    Friend Event OnBeginEditLabel(ByVal e As RiskRenderableBase)
    Friend Event OnIsDirty()
    Friend Event OnEndEditLabel()
    Friend Event OnSetFocus(ByVal e As EnumFocusMode)
    ''' <summary>
    ''' ByRef lets a handler write a title back to the code raising the event.
    ''' </summary>
    Friend Event OnNodeTitleRequest(ByRef Nodetitle As String)


    Friend Enum EnumFocusMode
        Workspace = 1
        ToolBarFocus = 2 
    End Enum

    Friend Enum EnumActionMode
        None = 0
        ChangingRank = 1
        EditingItemLabel = 2
    End Enum

    Friend Sub UpdateTitle()
        ' Risk is recalculated before the event so title handlers see current values.
        Items.CalculateRisk()
        RaiseEvent OnUpdateTitle()
    End Sub


    Friend Sub ScrollIntoView(ByVal e As RiskRenderableBase)
        Try
            RaiseEvent OnScrollIntoView(e)
        Catch

        End Try
    End Sub

    Friend Sub ClearActionMode()
        ActionMode = EnumActionMode.None
    End Sub

    Friend Sub ShowContextMenu(ByVal c As EnumContextMenu, ByVal e As RiskRenderableBase)
        Try
            RaiseEvent OnShowContextMenu(c, e)
        Catch

        End Try
    End Sub

    Friend Sub EditRiskFactor(ByVal e As RiskItem)
        Try
            RaiseEvent OnEditRiskFactor(e)
        Catch

        End Try
    End Sub


    Friend Sub SetFocus()
        ' With no argument, focus goes to the workspace.
        SetFocus(EnumFocusMode.Workspace)
    End Sub

    Friend Sub SetFocus(ByVal e As EnumFocusMode)
        ' The mode is stored before raising, so it stays updated even if a handler throws.
        FocusMode = e
        Try
            RaiseEvent OnSetFocus(e)
        Catch

        End Try
    End Sub

    Friend Sub BeginEditLabel(ByVal e As RiskRenderableBase)
        ' Editing state is set before the event so handlers can read CurrentEditingItem and
        ' ActionMode.
        CurrentEditingItem = e
        PreviouslyEditingLabel = True
        ActionMode = EnumActionMode.EditingItemLabel
        Try
            RaiseEvent OnBeginEditLabel(e)
        Catch

        End Try
    End Sub

    Friend Sub EndEditLabel()
        CurrentEditingItem = Nothing
        ActionMode = EnumActionMode.None
        Try
            RaiseEvent OnEndEditLabel()
        Catch

        End Try
        ' Example: calling EndEditLabel twice after one BeginEditLabel marks dirty and redraws
        ' only once, because the flag is cleared after the first call.
        If PreviouslyEditingLabel Then
            Dirty()
            Redraw()
        End If
        PreviouslyEditingLabel = False
    End Sub


    Private Sub Draw(ByVal m As RenderArgument.EnumRedrawMode)
        ' DrawMode is stored before raising so OnRedraw handlers can read the requested mode.
        DrawMode = m
        Try
            RaiseEvent OnRedraw()
        Catch

        End Try
    End Sub

    Friend Sub Redraw()
        Draw(RenderArgument.EnumRedrawMode.Full)
    End Sub

    Friend Sub RedrawVisible()
        Draw(RenderArgument.EnumRedrawMode.VisibleOnly)
    End Sub

    Friend Sub ReportItemAdded(ByVal e As RiskRenderableBase)
        Try
            RaiseEvent OnItemAdded(e)

        Catch

        End Try
        ' IsBusy also covers loading and selecting, so items added during those phases do not mark
        ' the workspace dirty.
        If Not IsBusy Then
            IsDirty = True
        End If

    End Sub

    Friend Sub SaveWorkspaceAs()

        On Error Resume Next
        Dim OFD As New SaveFileDialog
        Dim s As String
        ' The filter order fixes FilterIndex: 1 is HTML, 2 is XML and 3 is text, which
        ' SaveDataFile maps to an export format.
        s &= "Html (*.htm)|*.htm|"
        s &= "Xml (*.xml)|*.xml|"
        s &= "Text (*.txt)|*.txt"

        With OFD
            .Filter = s
            .Title = "Save As..."
        End With
        ' On cancel the dialog is disposed and nothing is written.
        If OFD.ShowDialog() = DialogResult.Cancel Then
            OFD.Dispose()
            Exit Sub
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        SaveDataFile(OFD.FileName, OFD.FilterIndex)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default


        OFD.Dispose()
    End Sub

    Friend Sub SaveDataFile(ByVal Filename As String, ByVal FileType As Integer)
        Dim Write As New SOSimpleIO
        Dim s As String
        ' FileType is the 1-based filter index; any other value matches no case, so s stays
        ' Nothing when passed to WriteFile.
        Select Case FileType
            Case 1
                s = Items.ToHTMLDirect
            Case 2
                s = Items.ToDataSet.GetXml
            Case 3
                s = Items.ToText
        End Select

        Try
            With Write
                ' OnFileSaved is raised only if both the delete and the write complete without
                ' throwing; a failure is reported instead.
                .DeleteFile(Filename)
                .WriteFile(Filename, s)
            End With

            RaiseEvent OnFileSaved(Filename)

        Catch ex As Exception
            ' A failed save is shown in a message box and not rethrown, so callers do not learn of
            ' it.
            MsgBox("Could not save " & Filename & ": " & ex.Message, MsgBoxStyle.Exclamation, "Save As...")
        End Try

    End Sub


    Friend Property IsDirty() As Boolean
        Get
            Return _IsDirty
        End Get
        Set(ByVal Value As Boolean)
            ' Only a True value outside loading raises OnIsDirty; setting False never raises. The
            ' event fires before the field is stored, so handlers reading IsDirty see the old
            ' value.
            If Value And Not _IsLoading Then RaiseEvent OnIsDirty()
            _IsDirty = Value
        End Set
    End Property

    Friend Property IsLoading() As Boolean
        Get
            Return _IsLoading
        End Get
        Set(ByVal Value As Boolean)
            _IsLoading = Value
        End Set
    End Property

    Friend Property IsSelecting() As Boolean
        Get
            Return _IsSelecting
        End Get
        Set(ByVal Value As Boolean)
            _IsSelecting = Value

        End Set
    End Property

    Friend Property IsBusy() As Boolean
        Get
            ' The getter ORs three flags, so setting IsBusy to False still reads True while
            ' loading or selecting.
            Return _IsBusy Or _IsLoading Or IsSelecting
        End Get

        Set(ByVal Value As Boolean)
            _IsBusy = Value
        End Set
    End Property
    Friend Sub HandleFocus()
        ' Focus handling is skipped during a load.
        If _IsLoading Then Exit Sub
        Try
            RaiseEvent RequestHandleFocus()
        Catch

        End Try

        ' Kept in its own Try so a failing focus handler does not stop the undo/redo state events.
        Try
            UndoRedo.FireUndoRedoStateEvents()
        Catch

        End Try


    End Sub

    ''' <summary>
    ''' Unlike the IsDirty setter, this raises OnIsDirty without changing _IsDirty.
    ''' </summary>
    Friend Sub Dirty()

        Try

            If Not IsLoading Then
                RaiseEvent OnIsDirty()
            End If
        Catch

        End Try

    End Sub


    Friend ReadOnly Property WorkspaceInterface() As WorkspaceInterface
        Get
            ' The field is initialised at declaration, so this only recreates it if it has been
            ' set to Nothing.
            If _WorkspaceInterface Is Nothing Then
                _WorkspaceInterface = New WorkspaceInterface
            End If

            Return _WorkspaceInterface
        End Get
    End Property


    Friend ReadOnly Property Configuration() As Configuration
        Get
            If _Configuration Is Nothing Then
                _Configuration = New Configuration
            End If

            Return _Configuration
        End Get
    End Property

    Private WithEvents _Items As RiskGroups
    Friend ReadOnly Property Items() As RiskGroups
        Get
            ' Created on first use and given this object as Parent. Because the field is
            ' WithEvents, its add, remove and delete events reach the handlers below.
            If _Items Is Nothing Then
                _Items = New RiskGroups
                _Items.Parent = Me
            End If

            Return _Items
        End Get
    End Property
    Friend Sub Progress(ByVal e As Integer)
        RaiseEvent OnProgress(e)

    End Sub

    Friend Sub ReportStatus(ByVal e As String)
        RaiseEvent OnReportStatus(e)

    End Sub


    Private Sub _Items_AfterNewItemAdded(ByVal Key As String) Handles _Items.AfterNewItemAdded
        ' Looks the new item up by key and raises OnItemAdded directly. Unlike ReportItemAdded,
        ' this path does not set IsDirty.
        RaiseEvent OnItemAdded(CType(_Items.Items.Item(Key), RiskRenderableBase))
    End Sub

    Friend Sub Clear()
        WorkspaceInterface.Clear()
        Items.Clear()
        UndoRedo.Clear()

    End Sub


    Friend Sub ActivateDeActivate(ByVal e As Boolean)
        ' Either way the change marks the workspace dirty and redraws only the visible items.
        With Me
            If e Then
                .Items.Activate()
            Else
                .Items.DeActivate()
            End If
            .Dirty()
            .RedrawVisible()
        End With
    End Sub


    Private Sub _Items_AfterNewItemRemoved(ByVal Key As String) Handles _Items.AfterNewItemRemoved
        ' Keeps the workspace interface in step with Items by removing the entry with the same
        ' key.
        WorkspaceInterface.Remove(Key)
        Dirty()
    End Sub


    Friend Function ToDataSet() As DataSet

        Dim ds As DataSet
        Dim dt As DataTable
        Dim h As New SODataHelper

        ' Starts from the items' DataSet and appends a one-row "Subject" table. LoadState reads
        ' its first cell back as Subject.
        ds = Items.ToDataSet
        Try

            dt = New DataTable
            With dt
                .TableName = "Subject"
                .Columns.Add(h.CreateColumn("Subject", SODataTypeEnum.stTTB))
                Dim dr As DataRow
                dr = .NewRow
                dr.Item("Subject") = Subject
                .Rows.Add(dr)

            End With
            ' Errors while building the Subject table are swallowed, so the items are still
            ' returned without it.
            ds.Tables.Add(dt)
        Catch
        End Try
        h.MarkExportTable(New RiskItem().GetTableName, ds)

        Return ds
    End Function

    ''' <summary>
    ''' Clears what a load replaces: the groups and items, the selection and the active group.
    ''' </summary>
    Friend Sub Reset()
        CurrentEditingItem = Nothing
        With Items
            .DeSelectAll()
            .DrawnItems.Clear()
            .Clear()
            .ActiveItemKey = Nothing
        End With
    End Sub

    Friend Function SaveState() As DataSet
        Dim ds As System.Data.DataSet

        Try
            ' Order: BeforeSave, snapshot, clear the dirty flag, then AfterSave. Setting False
            ' never raises OnIsDirty.
            RaiseEvent BeforeSave()
        Catch
        End Try


        ds = ToDataSet()
        IsDirty = False

        Try
            RaiseEvent AfterSave()
        Catch
        End Try


        Return ds
    End Function

    Public Sub New()
        MyBase.New()
    End Sub
    Friend Sub LoadState(ByVal d As System.Data.DataSet)
        Dim t As System.Data.DataTable


        ' History is locked and _IsLoading set before Reset, so rebuilding neither raises
        ' OnIsDirty nor records undo steps.
        UndoRedo.LockHistory()
        _IsLoading = True
        Reset()
        IsDirty = False
        ' A DataSet with no tables starts a new workspace with three risk items and three groups.
        If d.Tables.Count = 0 Then
            With Me.Items
                .AddNewRiskItem()
                .AddNewRiskItem()
                .AddNewRiskItem()
                .AddNewGroup()
                .AddNewGroup()
                .AddNewGroup()
            End With
     
        Else
            Items.FromDataSet(d)
        End If

        Try
            ' If the Subject table or its first row is missing, the catch falls back to "Risk
            ' Assessment".
            t = d.Tables.Item("Subject")
            Subject = CType(t.Rows.Item(0).Item(0), String)
        Catch
            Subject = "Risk Assessment"
        End Try

        ' Raised while _IsLoading is still True, so handler changes do not raise OnIsDirty.
        RaiseEvent BeforeLoadDataComplete()
        _IsLoading = False
        UndoRedo.UnLockHistory()
        ' History is cleared after unlocking, so the loaded state cannot be undone.
        UndoRedo.Clear()

        RaiseEvent OnLoadDataComplete()

    End Sub


    Private Sub _Items_BeforeDeleteSelected() Handles _Items.BeforeDeleteSelected
        ' Any label edit is ended before the selected items are deleted.
        EndEditLabel()
        CurrentEditingItem = Nothing
    End Sub


    Private Sub UndoRedo_OnUndoRedoRequest(ByVal e As QuaraNor.UndoRedoUnit) Handles UndoRedo.OnUndoRedoRequest
        ' Undo or redo replaces all items with the DataSet stored in the unit; Subject and IsDirty
        ' are left unchanged.
        With Items
            .DeSelectAll()
            .Clear()
            .FromDataSet(CType(e.GetState, DataSet))
        End With
    End Sub
End Class
