' Drives the program's windows as a user does: mouse and key events raised on its controls,
' menus answered with real key presses (xdotool), modal dialogs answered from a timer.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Ui
    Public Function Start(ByVal AddinClass As String) As QuaneDexHost.HostForm
        Dim Host As New QuaneDexHost.HostForm(AddinClass)
        Host.Show()
        Application.DoEvents()
        Host.Refresh()
        Return Host
    End Function

    ''' <summary>Calls a control's protected On... method, as the window system does.</summary>
    Public Sub Raise(ByVal c As Control, ByVal Method As String, ByVal e As EventArgs)
        Dim m As Reflection.MethodInfo = c.GetType.GetMethod(Method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {e.GetType}, Nothing)
        m.Invoke(c, New Object() {e})
    End Sub

    ''' <summary>
    ''' Moves the mouse to the point of the painted control and presses and releases the button
    ''' there.
    ''' </summary>
    Public Sub Click(ByVal c As Control, ByVal x As Integer, ByVal y As Integer, Optional ByVal Button As MouseButtons = MouseButtons.Left)
        c.Refresh()
        Raise(c, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, x, y, 0))
        Raise(c, "OnMouseDown", New MouseEventArgs(Button, 1, x, y, 0))
        Raise(c, "OnClick", EventArgs.Empty)
        Raise(c, "OnMouseUp", New MouseEventArgs(Button, 1, x, y, 0))
    End Sub

    Public Sub DoubleClick(ByVal c As Control, ByVal x As Integer, ByVal y As Integer)
        Click(c, x, y)
        Raise(c, "OnDoubleClick", EventArgs.Empty)
    End Sub

    Public Sub Drag(ByVal c As Control, ByVal x As Integer, ByVal y As Integer, ByVal ToX As Integer, ByVal ToY As Integer)
        c.Refresh()
        Raise(c, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, x, y, 0))
        Raise(c, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
        Raise(c, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, ToX, ToY, 0))
        Raise(c, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, ToX, ToY, 0))
    End Sub

    ''' <summary>
    ''' Runs Open, which shows a popup menu and waits on it, and picks an entry by pressing Keys
    ''' (xdotool names), again each second until the menu has closed.
    ''' </summary>
    Public Sub ChooseFromMenu(ByVal Keys As String, ByVal Open As Action)
        Dim Closed As Boolean = False
        Dim t As New Threading.Thread(Sub()
                                          For Attempt As Integer = 1 To 10
                                              Threading.Thread.Sleep(1000)
                                              If Closed Then Exit For
                                              Diagnostics.Process.Start("xdotool", "key " & Keys).WaitForExit()
                                          Next
                                      End Sub)
        t.IsBackground = True
        t.Start()
        Open()
        Closed = True
    End Sub

    ''' <summary>
    ''' Runs Answer on the next modal form that opens while the caller waits on it.
    ''' </summary>
    Public Sub WhenDialogOpens(ByVal Answer As Action(Of Form))
        Dim Before As New List(Of Form)
        For Each f As Form In Application.OpenForms
            Before.Add(f)
        Next
        Dim t As New Timer
        t.Interval = 200
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   If Not Before.Contains(f) AndAlso f.Visible Then
                                       t.Stop()
                                       Answer(f)
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()
    End Sub

    ''' <summary>Fills in a file dialog's name and type and presses its OK button.</summary>
    Public Sub AnswerFileDialog(ByVal Path As String, ByVal FilterIndex As Integer)
        WhenDialogOpens(Sub(f)
                            For Each c As Control In f.Controls
                                If TypeOf c Is ComboBox Then
                                    Dim Box As ComboBox = CType(c, ComboBox)
                                    If Box.DropDownStyle = ComboBoxStyle.DropDownList Then Box.SelectedIndex = FilterIndex - 1 Else Box.Text = Path
                                End If
                            Next
                            CType(f.AcceptButton, Button).PerformClick()
                        End Sub)
    End Sub

    ''' <summary>Presses the button of a dialog that shows Text.</summary>
    Public Sub Press(ByVal Dialog As Form, ByVal Text As String)
        AllControls(Dialog).OfType(Of Button).First(Function(b) b.Text = Text).PerformClick()
    End Sub

    Private Function AllControls(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(k) {k}.Concat(AllControls(k)))
    End Function

    Public Function Rows(ByVal Host As QuaneDexHost.HostForm, ByVal Table As String) As DataRowCollection
        Return Host.SaveData.Tables(Table).Rows
    End Function
End Module
