' Records a history of state changes and replays it by raising events. Callers Add an UndoRedoUnit
' holding a command key plus old and new state; the application object stores a copy on an undo
' list and discards the redo list. Undo and Redo move units between the two lists, newest first,
' and raise OnUndoRedoRequest so a handler can call GetState and apply the result, while Add is
' ignored so the handler's own changes are not recorded. Group markers bracket runs of units that
' move together, and state and title events are raised after each change.
Option Strict On

Public Class UndoRedoUnit ' Generic UndoRedo Class Unit
    ''' <summary>
    ''' Defaults to 0, which is neither StateMode value, so GetState returns Nothing until
    ''' ProcessUndo or ProcessRedo sets it.
    ''' </summary>
    Dim _ReturnMode As StateMode
    Dim _NewState As Object
    Dim _OldState As Object
    Dim _GroupKey As String
    Dim _Commandkey As String
    Dim _MasterKey As String
    Dim _FriendlyTitle As String

    Public Function UsesFriendlyNames() As Boolean
        Return _FriendlyTitle IsNot Nothing
    End Function

    Public Property FriendlyTitle() As String
        Get
            Return _FriendlyTitle
        End Get
        Set(ByVal value As String)
            _FriendlyTitle = value
        End Set
    End Property


    Public Property MasterKey() As String
        Get
            Return _MasterKey
        End Get
        Set(ByVal value As String)
            ' Stored lowercased so that RemoveHistoryByMasterKey, which lowercases its argument,
            ' matches keys without regard to case.
            If value IsNot Nothing Then value = value.ToLower
            _MasterKey = value
        End Set
    End Property

    Public Property Commandkey() As String
        Get
            Return _Commandkey
        End Get
        Set(ByVal Value As String)
            _Commandkey = Value
        End Set
    End Property

    Public Property GroupKey() As String
        Get
            Return _GroupKey
        End Get
        Set(ByVal Value As String)
            _GroupKey = Value
        End Set
    End Property

    Public Property OldState() As Object
        Get
            Return _OldState
        End Get
        Set(ByVal Value As Object)
            _OldState = Value
        End Set
    End Property
    Public Property NewState() As Object
        Get
            Return _NewState
        End Get
        Set(ByVal Value As Object)
            _NewState = Value
        End Set
    End Property

    Public Property ReturnMode() As StateMode
        Get
            Return _ReturnMode
        End Get
        Set(ByVal Value As StateMode)
            _ReturnMode = Value
        End Set
    End Property

    Public Enum StateMode
        UndoMode = 1
        RedoMode = 2
    End Enum

    Public Function GetState() As Object
        Select Case Me.ReturnMode
            Case StateMode.UndoMode
                Return OldState
            Case StateMode.RedoMode
                Return NewState
            Case Else
                Return Nothing
        End Select
    End Function

    Public Function IsPopulated() As Boolean
        ' VB string comparison treats Nothing and "" as equal, so a unit with an empty Commandkey
        ' also counts as not populated.
        Return (Commandkey <> Nothing)
    End Function

    ''' <summary>
    ''' Copies every property except ReturnMode; OldState and NewState are object references, so the
    ''' copy shares those state objects with the source.
    ''' </summary>
    Public Sub CopyFrom(ByVal o As UndoRedoUnit)
        MasterKey = o.MasterKey
        Commandkey = o.Commandkey
        GroupKey = o.GroupKey
        OldState = o.OldState
        NewState = o.NewState
        FriendlyTitle = o.FriendlyTitle
    End Sub

    Public Sub New(ByVal o As UndoRedoUnit)
        MyBase.New()
        CopyFrom(o)
    End Sub

    Public Sub New()
        MyBase.New()

    End Sub
End Class

Public Class QuaraNorApplication


    ''' <summary>
    ''' VB Collections are 1-based and the item at index Count is the next one to undo or redo, so
    ''' each list works as a stack.
    ''' </summary>
    Dim m_UndoCol As New Collection
    Dim m_RedoCol As New Collection

    ''' <summary>
    ''' HistoryProtected is set only while undo or redo runs, while Locked is set by callers and
    ''' lasts until UnLockHistory or Clear; either one makes Add ignore new units.
    ''' </summary>
    Dim HistoryProtected As Boolean = False
    Dim Locked As Boolean = False
    ''' <summary>
    ''' Sentinel Commandkey for group markers; any unit given this key is treated as a marker.
    ''' </summary>
    Const URGroupMarker = "10369lpg"

    Public Function IsGroupMarker(ByVal o As UndoRedoUnit) As Boolean
        Try
            ' A Nothing unit throws here and the Catch turns that into False.
            Return o.Commandkey = URGroupMarker
        Catch
            Return False
        End Try
    End Function

    Private Sub ProtectHistory()
        HistoryProtected = True
    End Sub

    Private Sub UnProtectHistory()
        HistoryProtected = False
    End Sub


    Public Function IsProcessing() As Boolean
        Return HistoryProtected
    End Function

    Public Function IsLocked() As Boolean
        Return Locked
    End Function

    Public Sub LockHistory()
        Locked = True
    End Sub

    Public Sub RemoveHistoryByMasterKey(ByVal MasterKey As String)
        MasterKey = LCase(MasterKey)

        Dim i As Integer
        Dim o As UndoRedoUnit

        ' Walks backwards so that removing item i does not shift the indices still to be visited.
        For i = m_RedoCol.Count To 1 Step -1
            o = CType(m_RedoCol.Item(i), UndoRedoUnit)
            If o.MasterKey = MasterKey Then
                m_RedoCol.Remove(i)
            End If
        Next

        For i = m_UndoCol.Count To 1 Step -1
            o = CType(m_UndoCol.Item(i), UndoRedoUnit)
            If o.MasterKey = MasterKey Then
                m_UndoCol.Remove(i)
            End If
        Next

        FireActionStateSupport()
    End Sub

    Public Sub UnLockHistory()
        Locked = False
    End Sub

    Public Sub InsertGroupMarker()
        InsertGroupMarker(Nothing)
    End Sub

    Public Sub InsertGroupMarker(ByVal GroupKey As String)
        InsertGroupMarker(GroupKey, Nothing)
    End Sub


    Public Function LastUnitIsGroupMarker() As Boolean
        Try
            ' On an empty list Item(0) throws, which the Catch reports as False.
            Dim o As UndoRedoUnit = CType(m_UndoCol.Item(GetNextUndoIndex), UndoRedoUnit)
            If o Is Nothing Then
                Return False
            End If
            Return o.Commandkey = URGroupMarker
        Catch
            Return False
        End Try
    End Function


    ''' <summary>
    ''' A group is recorded as marker, units, marker, with both markers sharing a GroupKey; Undo and
    ''' Redo move the whole run at once, and markers never raise OnUndoRedoRequest.
    ''' </summary>
    Public Sub InsertGroupMarker(ByVal GroupKey As String, ByVal FriendlyTitle As String)
        Dim o As New UndoRedoUnit
        o.Commandkey = URGroupMarker
        o.GroupKey = GroupKey
        o.FriendlyTitle = FriendlyTitle
        Add(o)
    End Sub


#Region "UndoRedoUnit Collection stuff"
    Public Sub Add(ByVal o As UndoRedoUnit)
        ' Dropped while protected so that changes a handler makes during undo or redo are not
        ' recorded as new history.
        If HistoryProtected Or Locked Then Exit Sub
        Try
            ' Exceptions from handlers of this event are swallowed so they cannot stop the unit
            ' being recorded.
            RaiseEvent BeforeAdd(o)
        Catch
        End Try


        ' A copy is stored so later edits to the caller's unit do not alter the history; AfterAdd
        ' still receives the caller's original.
        m_UndoCol.Add(New UndoRedoUnit(o))


        ' add a unit... so clear out the previous redos

        m_RedoCol = New Collection


        Try
            RaiseEvent AfterAdd(o)
        Catch
        End Try
        FireActionStateSupport()
    End Sub


    Private Function GetNextRedoItem() As UndoRedoUnit
        Try
            ' On an empty list Item(0) throws and Nothing is returned.
            Return CType(m_RedoCol.Item(GetNextRedoIndex), UndoRedoUnit)
        Catch
            Return Nothing
        End Try
    End Function

    Private Function GetNextUndoItem() As UndoRedoUnit
        Try
            Return CType(m_UndoCol.Item(GetNextUndoIndex), UndoRedoUnit)
        Catch
            Return Nothing
        End Try
    End Function

    Private Function GetNextRedoIndex() As Integer
        Return m_RedoCol.Count
    End Function

    Private Function GetNextUndoIndex() As Integer
        Return m_UndoCol.Count
    End Function

    Public Event BeforeAdd(ByVal u As UndoRedoUnit)
    Public Event AfterAdd(ByVal u As UndoRedoUnit)
    ' When undo and redo process... they remove them from one list and add it to the next.
    Private Sub ProcessUndo(Optional ByRef LastMasterKey As String = "")
        ' With an empty list Item(0) fails, o stays Nothing and nothing moves; errors raised by
        ' handlers are skipped the same way.
        On Error Resume Next
        Dim WasProtected As Boolean = HistoryProtected
        ProtectHistory()
        Dim o As UndoRedoUnit

        o = CType(m_UndoCol.Item(GetNextUndoIndex), UndoRedoUnit)
        If o IsNot Nothing Then
            m_RedoCol.Add(o)
            m_UndoCol.Remove(GetNextUndoIndex)
            If o.Commandkey <> URGroupMarker Then
                ' Tells the handler's GetState call to return OldState.
                o.ReturnMode = UndoRedoUnit.StateMode.UndoMode
                RaiseEvent OnUndoRedoRequest(o)
            End If
            ' Passed back ByRef so Undo can report the MasterKey of the last unit it moved.
            LastMasterKey = o.MasterKey
        End If
        ' Undo and Redo keep the history protected until their own handlers have run.
        If Not WasProtected Then UnProtectHistory()
    End Sub

    Private Sub ProcessRedo(Optional ByRef LastMasterKey As String = "")
        On Error Resume Next
        Dim WasProtected As Boolean = HistoryProtected
        ProtectHistory()
        Dim o As UndoRedoUnit
        o = CType(m_RedoCol.Item(GetNextRedoIndex), UndoRedoUnit)

        If o IsNot Nothing Then
            m_UndoCol.Add(o)
            m_RedoCol.Remove(GetNextRedoIndex)
            If o.Commandkey <> URGroupMarker Then
                ' Tells the handler's GetState call to return NewState.
                o.ReturnMode = UndoRedoUnit.StateMode.RedoMode
                RaiseEvent OnUndoRedoRequest(o)
            End If
            LastMasterKey = o.MasterKey
        End If
        ' Undo and Redo keep the history protected until their own handlers have run.
        If Not WasProtected Then UnProtectHistory()
    End Sub

#End Region

#Region "Actions"
    Public Event BeforeUndo()
    Public Event AfterUndo(ByVal MasterKey As String)
    Public Sub Undo()
        On Error Resume Next
        ' Protection covers the whole operation, including the BeforeUndo and AfterUndo handlers,
        ' and is lifted unconditionally at the end.
        ProtectHistory()

        ' When we do an undo...
        ' we are state-full... if it is a group, we must find the last item in the group and undo everything until
        ' we encounter the group item 'again

        ' the goal of undo is to fire the Undo Event.

        RaiseEvent BeforeUndo()
        Dim GroupKey As String
        Dim GroupMarkerEncountered As Boolean
        Dim o As UndoRedoUnit
        Dim LastMasterKey As String

        If m_UndoCol.Count > 0 Then
            o = CType(m_UndoCol.Item(GetNextUndoIndex), UndoRedoUnit)
            If o IsNot Nothing Then
                If o.Commandkey = URGroupMarker Then
                    GroupKey = o.GroupKey
                    GroupMarkerEncountered = True
                    ' Example: undo list [M(g), A, B, M(g)] moves M, B, A, then M into the redo
                    ' list, which ends up as [M, B, A, M], and stops after the second marker.
                    While m_UndoCol.Count <> 0
                        o = GetNextUndoItem()
                        If o Is Nothing Then Exit While
                        ProcessUndo(LastMasterKey)
                        ' GroupMarkerEncountered is True only on the first pass, so the closing
                        ' marker just moved does not end the loop. Markers with another GroupKey
                        ' are moved and passed over, and if no matching opening marker exists the
                        ' loop empties the list.
                        If o.Commandkey = URGroupMarker And o.GroupKey = GroupKey And Not GroupMarkerEncountered Then
                            Exit While
                        End If
                        GroupMarkerEncountered = False
                    End While
                Else
                    ProcessUndo(LastMasterKey)
                End If
            End If
        End If
        ' LastMasterKey stays Nothing when nothing moved; after a group it is the opening marker's
        ' key, which InsertGroupMarker never sets.
        RaiseEvent AfterUndo(LastMasterKey)
        FireActionStateSupport()
        UnProtectHistory()
    End Sub

    Private Sub NotifyFriendlyTitles()
        Dim RedoTitle As String
        Try
            ' With an empty list GetNextRedoItem returns Nothing, so the member access throws and
            ' the title stays Nothing. After a group undo, the redo title comes from the group's
            ' opening marker.
            RedoTitle = GetNextRedoItem.FriendlyTitle
        Catch
        End Try
        Dim UndoTitle As String
        Try
            UndoTitle = GetNextUndoItem.FriendlyTitle
        Catch
        End Try
        RaiseEvent OnFriendlyTitleChange(UndoTitle, RedoTitle)
    End Sub
    Public Event BeforeRedo()
    Public Event AfterRedo(ByVal MasterKey As String)
    Public Sub Redo()
        On Error Resume Next
        ProtectHistory()

        RaiseEvent BeforeRedo()

        Dim GroupKey As String
        Dim GroupMarkerEncountered As Boolean
        Dim LastMasterKey As String
        Dim o As UndoRedoUnit

        ' When we do a redo...
        ' we are state-full... if it is a group, we must find the last item in the group and redo everything until
        ' we encounter the group item 'again

        ' the goal of redo is to fire the Redo Event.
        If m_RedoCol.Count > 0 Then
            ' After a group undo the top of the redo list is the opening marker, so this walks
            ' forward to the closing marker with the same key.
            o = CType(m_RedoCol.Item(GetNextRedoIndex), UndoRedoUnit)
            If o IsNot Nothing Then
                If o.Commandkey = URGroupMarker Then
                    GroupKey = o.GroupKey
                    GroupMarkerEncountered = True
                    While m_RedoCol.Count <> 0
                        o = GetNextRedoItem()
                        If o Is Nothing Then Exit While
                        ProcessRedo(LastMasterKey)
                        ' Same stop rule as Undo: the first pass is the marker that began the
                        ' walk, so only a later marker with this GroupKey ends it.
                        If o.Commandkey = URGroupMarker And o.GroupKey = GroupKey And Not GroupMarkerEncountered Then
                            Exit While
                        End If
                        GroupMarkerEncountered = False
                    End While
                Else
                    ProcessRedo(LastMasterKey)
                End If
            End If
        End If
        RaiseEvent AfterRedo(LastMasterKey)
        FireActionStateSupport()
        UnProtectHistory()
    End Sub

    Public Sub FireUndoRedoStateEvents()
        FireActionStateSupport()
    End Sub

#End Region

#Region "Events "
    Public Event OnUndoRedoRequest(ByVal e As UndoRedoUnit)

    Public Event OnUndoStateChange(ByVal Supported As Boolean)
    Public Event OnRedoStateChange(ByVal Supported As Boolean)
    Public Event OnFriendlyTitleChange(ByVal UndoTitle As String, ByVal RedoTitle As String)

    Private Sub FireActionStateSupport()
        ' Redo state is reported first, then undo state, then the titles of the new top units.
        FireStateEvent(UndoRedoUnit.StateMode.RedoMode, m_RedoCol.Count > 0)
        FireStateEvent(UndoRedoUnit.StateMode.UndoMode, m_UndoCol.Count > 0)
        NotifyFriendlyTitles()
    End Sub

    ''' <summary>
    ''' Any mode other than UndoMode or RedoMode raises nothing.
    ''' </summary>
    Public Sub FireStateEvent(ByVal iMode As UndoRedoUnit.StateMode, ByVal IsSupported As Boolean)
        Select Case iMode
            Case UndoRedoUnit.StateMode.UndoMode
                RaiseEvent OnUndoStateChange(IsSupported)
            Case UndoRedoUnit.StateMode.RedoMode
                RaiseEvent OnRedoStateChange(IsSupported)
        End Select
    End Sub

    Public Event BeforeClear()
    Public Event AfterClear()
#End Region

    Public Sub Clear()
        Try
            RaiseEvent BeforeClear()
        Catch
        End Try

        ' Clear also lifts protection and the caller's lock, so new units are recorded again
        ' afterwards.
        UnProtectHistory()
        Locked = False
        m_UndoCol = New Collection
        m_RedoCol = New Collection
        FireActionStateSupport()
        Try
            RaiseEvent AfterClear()
        Catch
        End Try

    End Sub

End Class
