' Records changes to a text, undoes and redoes them one at a time and as a group.
Module Program
    ''' <summary>
    ''' Text is the state being edited. Change moves it forward, and the undo handler writes it
    ''' back.
    ''' </summary>
    Private Text As String = ""
    Private WithEvents History As New QuaraNor.QuaraNorApplication

    Sub Main()
        Change("Hello")
        History.InsertGroupMarker("words")
        Change("Hello, world")
        Change("Hello, world!")
        History.InsertGroupMarker("words")
        History.Undo()
        Console.WriteLine("Undo of the group: " & Text)
        History.Undo()
        Console.WriteLine("Undo: " & Text)
        History.Redo()
        History.Redo()
        Console.WriteLine("Redo twice: " & Text)
    End Sub

    Private Sub Change(ByVal NewText As String)
        Dim u As New QuaraNor.UndoRedoUnit
        u.Commandkey = "Text"
        ' OldState must be read before Text is reassigned below. Otherwise both states would hold
        ' NewText, and undoing would change nothing.
        u.OldState = Text
        u.NewState = NewText
        History.Add(u)
        Text = NewText
    End Sub

    ''' <summary>
    ''' The history raises this for each unit it undoes or redoes. Whatever GetState returns becomes
    ''' the text, so each printed line shows the state after that step.
    ''' </summary>
    Private Sub History_OnUndoRedoRequest(ByVal e As QuaraNor.UndoRedoUnit) Handles History.OnUndoRedoRequest
        Text = CStr(e.GetState)
    End Sub

    Private Sub History_OnUndoStateChange(ByVal Supported As Boolean) Handles History.OnUndoStateChange
        Console.WriteLine("  undo available: " & Supported)
    End Sub
End Module
