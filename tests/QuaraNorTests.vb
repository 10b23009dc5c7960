''' <summary>
''' Checks an undo/redo history whose units carry an old and a new state, where each undo or redo
''' raises OnUndoRedoRequest and the handler records the unit's state in Replayed. The handlers also
''' try to add units during and after each replay, so every replay check doubles as a check that
''' such adds are not recorded. Undo and redo availability is followed through the two state-change
''' events, and tests assert on the last value raised. xUnit builds a fresh instance for each test,
''' so History and the lists start empty every time.
''' </summary>
Public Class QuaraNorTests
    Private WithEvents History As New QuaraNor.QuaraNorApplication
    Private Replayed As New List(Of Object)
    Private UndoStates As New List(Of Boolean)
    Private RedoStates As New List(Of Boolean)

    Private Sub History_OnUndoRedoRequest(ByVal e As QuaraNor.UndoRedoUnit) Handles History.OnUndoRedoRequest
        ' GetState gives the old state on undo and the new one on redo, as the first test's
        ' expected sequence shows.
        Replayed.Add(e.GetState)
        ' A handler that records a change while a replay runs must not add history.
        History.Add(Unit("during replay", "x", "y"))
    End Sub

    Private Sub History_AfterUndoOrRedo(ByVal MasterKey As String) Handles History.AfterUndo, History.AfterRedo
        ' Nor one that records a change once the undo or redo is done.
        History.Add(Unit("after replay", "x", "y"))
    End Sub

    Private Sub History_OnUndoStateChange(ByVal Supported As Boolean) Handles History.OnUndoStateChange
        UndoStates.Add(Supported)
    End Sub

    Private Sub History_OnRedoStateChange(ByVal Supported As Boolean) Handles History.OnRedoStateChange
        RedoStates.Add(Supported)
    End Sub

    ''' <summary>
    ''' MasterKey defaults to m, so units share one key unless a test passes another.
    ''' </summary>
    Private Shared Function Unit(ByVal Key As String, ByVal OldState As Object, ByVal NewState As Object, Optional ByVal MasterKey As String = "m") As QuaraNor.UndoRedoUnit
        Dim u As New QuaraNor.UndoRedoUnit
        u.Commandkey = Key
        u.MasterKey = MasterKey
        u.OldState = OldState
        u.NewState = NewState
        Return u
    End Function

    <Fact>
    Public Sub UndoAndRedoHandBackTheOldAndNewState()
        History.Add(Unit("a", "1", "2"))
        History.Add(Unit("b", "2", "3"))
        History.Undo()
        History.Undo()
        History.Redo()
        ' Undo b gives 2, undo a gives 1, and redo a gives 2 again.
        Assert.Equal(New Object() {"2", "1", "2"}, Replayed.ToArray)
        Assert.True(UndoStates.Last)
        Assert.True(RedoStates.Last)
        History.Redo()
        Assert.False(RedoStates.Last)
        ' After both units are redone, nothing is left to redo, and the last replay is b's new
        ' state, 3.
        Assert.Equal("3", Replayed.Last)
    End Sub

    <Fact>
    Public Sub AGroupIsUndoneAndRedoneAsOneStep()
        History.Add(Unit("before", "0", "1"))
        ' Two markers with the same name bracket a and b; the before unit stays outside the group.
        History.InsertGroupMarker("g")
        History.Add(Unit("a", "1", "2"))
        History.Add(Unit("b", "2", "3"))
        History.InsertGroupMarker("g")
        History.Undo()
        ' One undo replays both grouped units, newest first: b's old state 2, then a's old state
        ' 1.
        Assert.Equal(New Object() {"2", "1"}, Replayed.ToArray)
        Replayed.Clear()
        History.Redo()
        ' Redo replays them oldest first, as new states 2 then 3.
        Assert.Equal(New Object() {"2", "3"}, Replayed.ToArray)
        Assert.True(History.LastUnitIsGroupMarker)
    End Sub

    <Fact>
    Public Sub AddIsIgnoredWhileLockedAndANewAddClearsRedo()
        History.LockHistory()
        History.Add(Unit("a", "1", "2"))
        ' The add made while locked raised no undo state change.
        Assert.False(UndoStates.Any)
        History.UnLockHistory()
        History.Add(Unit("b", "1", "2"))
        History.Undo()
        ' Only b is replayed, since the locked add of a was never kept, and undo then runs out.
        Assert.Equal(1, Replayed.Count)
        Assert.False(UndoStates.Last)
        History.Add(Unit("c", "1", "2"))
        ' Adding c after an undo drops the redo entry for b.
        Assert.False(RedoStates.Last)
    End Sub

    <Fact>
    Public Sub RemoveHistoryByMasterKeyIgnoresCase()
        History.Add(Unit("a", "1", "2", "Item1"))
        History.Add(Unit("b", "2", "3", "Item2"))
        ' The upper-case ITEM2 still removes the unit keyed Item2, leaving only a.
        History.RemoveHistoryByMasterKey("ITEM2")
        History.Undo()
        Assert.Equal(New Object() {"1"}, Replayed.ToArray)
        Assert.False(UndoStates.Last)
    End Sub

    <Fact>
    Public Sub ClearEmptiesBothStacksAndDropsTheLock()
        History.Add(Unit("a", "1", "2"))
        History.Add(Unit("b", "2", "3"))
        History.Undo()
        History.LockHistory()
        ' Clear empties both stacks and also unlocks, so the add of c afterwards is recorded.
        History.Clear()
        Assert.False(UndoStates.Last)
        Assert.False(RedoStates.Last)
        History.Add(Unit("c", "3", "4"))
        Assert.True(UndoStates.Last)
    End Sub
End Class
