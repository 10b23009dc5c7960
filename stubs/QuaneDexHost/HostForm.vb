' Stand-in for the QuaneDex host window: loads one workspace add-in, raises its start, load,
' save and got-focus events, offers the host commands that the add-in enables, and shows its
' title, status, progress and dirty state.
Public Class HostForm
    Inherits Form

    Public ReadOnly Addin As BaseClasses.SOWorkSpaceAddin
    Public WithEvents Extension As New Core.SOAddInExtensionBase
    Public FilePath As String
    Public Dirty As Boolean

    Private Menu As New MenuStrip
    Private Status As New StatusStrip
    Private StatusText As New ToolStripStatusLabel
    Private Progress As New ToolStripProgressBar
    Private CommandItems As New Dictionary(Of SOAppOptionsCommandEnum, ToolStripMenuItem)

    Public Sub New(ByVal AddinClass As String)
        Dim Assembly As Reflection.Assembly = Reflection.Assembly.Load("QuaneDex.Addins")
        Addin = CType(Activator.CreateInstance(Assembly.GetType("QuaneDex.Addins." & AddinClass, True)), BaseClasses.SOWorkSpaceAddin)
        Addin.AddIn = Extension

        Dim FileMenu As New ToolStripMenuItem("&File")
        FileMenu.DropDownItems.Add("&Open...", Nothing, Sub() OpenFile(AskPath(New OpenFileDialog)))
        FileMenu.DropDownItems.Add("&Save", Nothing, Sub() SaveFile(If(FilePath, AskPath(New SaveFileDialog))))
        FileMenu.DropDownItems.Add("Save &As...", Nothing, Sub() SaveFile(AskPath(New SaveFileDialog)))
        AddCommand(FileMenu, "Save &Image...", SOAppOptionsCommandEnum.appFileSaveImage)
        FileMenu.DropDownItems.Add("&Render HTML...", Nothing, AddressOf RenderHTMLMenu_Click)
        FileMenu.DropDownItems.Add("&Print", Nothing, Sub() Print(Arguments.SOPrintArguments.PrintMode.SOPrintImmediate))
        FileMenu.DropDownItems.Add("Print Pre&view", Nothing, Sub() Print(Arguments.SOPrintArguments.PrintMode.SOPrintPreview))
        FileMenu.DropDownItems.Add("E&xit", Nothing, Sub() Close())
        Dim EditMenu As New ToolStripMenuItem("&Edit")
        AddCommand(EditMenu, "&Undo", SOAppOptionsCommandEnum.appEditUndo)
        AddCommand(EditMenu, "&Redo", SOAppOptionsCommandEnum.appEditRedo)
        AddCommand(EditMenu, "Cu&t", SOAppOptionsCommandEnum.appEditCut)
        AddCommand(EditMenu, "&Copy", SOAppOptionsCommandEnum.appEditCopy)
        AddCommand(EditMenu, "&Paste", SOAppOptionsCommandEnum.appEditPaste)
        AddCommand(EditMenu, "&Delete", SOAppOptionsCommandEnum.appEditDelete)
        AddCommand(EditMenu, "Select &All", SOAppOptionsCommandEnum.appEditSelectAll)
        AddCommand(EditMenu, "&Spell Check", SOAppOptionsCommandEnum.appEditSpellCheck)
        EditMenu.DropDownItems.Add("&Find...", Nothing, Sub() Find(InputBox("Find what:", "Find")))
        Menu.Items.AddRange(New ToolStripItem() {FileMenu, EditMenu})
        Status.Items.AddRange(New ToolStripItem() {StatusText, Progress})

        Addin.Dock = DockStyle.Fill
        Addin.RaiseAddinStart()
        Addin.RaiseSessionStart()
        Dim Load As New Arguments.SOIOLoadArgument
        Load.AddinData = New DataSet
        Addin.RaiseDataLoadRequest(Load)
        Addin.RaiseAfterAllLoadEventsComplete()

        Size = New Size(900, 650)
        Controls.Add(Addin)
        Controls.Add(Menu)
        Controls.Add(Status)
        MainMenuStrip = Menu
        Dirty = False
        ShowTitle()
    End Sub

    Private Sub AddCommand(ByVal Parent As ToolStripMenuItem, ByVal Text As String, ByVal Command As SOAppOptionsCommandEnum)
        Dim Item As New ToolStripMenuItem(Text, Nothing, Sub() RunCommand(Command))
        Item.Enabled = False
        CommandItems(Command) = Item
        Parent.DropDownItems.Add(Item)
    End Sub

    ''' <summary>The file chosen in the dialog, or Nothing when it is cancelled.</summary>
    Private Function AskPath(ByVal Dialog As FileDialog) As String
        Dialog.Filter = "QuaneDex document (*.xml)|*.xml|All files|*.*"
        If Dialog.ShowDialog(Me) <> DialogResult.OK Then Return Nothing
        Return Dialog.FileName
    End Function

    Public Function CommandEnabled(ByVal Command As SOAppOptionsCommandEnum) As Boolean
        Return CommandItems(Command).Enabled
    End Function

    Public Sub RunCommand(ByVal Command As SOAppOptionsCommandEnum)
        Addin.RaiseOptionCommandRequest(Command)
    End Sub

    ''' <summary>
    ''' Reads a document saved by SaveFile, the DataSet with its schema, into the add-in. A file
    ''' that can't be read as one is reported, and the open document stays.
    ''' </summary>
    Public Sub OpenFile(ByVal Path As String)
        If Path Is Nothing Then Exit Sub
        Dim Load As New Arguments.SOIOLoadArgument
        Load.AddinData = New DataSet
        Try
            Load.AddinData.ReadXml(Path, XmlReadMode.ReadSchema)
        Catch ex As Exception
            MessageBox.Show(Me, Path & " is not a QuaneDex document: " & ex.Message, "Open")
            Exit Sub
        End Try
        Addin.RaiseDataLoadRequest(Load)
        Addin.RaiseAfterAllLoadEventsComplete()
        FilePath = Path
        Dirty = False
        ShowTitle()
    End Sub

    Public Function SaveData() As DataSet
        Dim Save As New Arguments.SOIOSaveArgument
        Addin.RaiseDataSaveRequest(Save)
        If Save.Cancel Then Return Nothing
        Return Save.AddinData
    End Function

    Public Sub SaveFile(ByVal Path As String)
        If Path Is Nothing Then Exit Sub
        Dim Data As DataSet = SaveData()
        If Data Is Nothing Then Exit Sub
        Data.WriteXml(Path, XmlWriteMode.WriteSchema)
        FilePath = Path
        Dirty = False
        ShowTitle()
    End Sub

    Public Sub RenderHTML(ByVal Path As String)
        Dim Render As New Arguments.SOIOHTMLRender
        Render.AddinData = SaveData()
        Render.HTMLPagePath = Path
        Addin.Addin_RenderHTML(Render)
    End Sub

    Private Sub RenderHTMLMenu_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim Dialog As New SaveFileDialog
        Dialog.Filter = "HTML page (*.htm)|*.htm"
        If Dialog.ShowDialog(Me) = DialogResult.OK Then RenderHTML(Dialog.FileName)
    End Sub

    Public Sub Print(ByVal Mode As Arguments.SOPrintArguments.PrintMode)
        Dim e As New Arguments.SOPrintArguments
        e.Mode = Mode
        Addin.RaiseOnPrintRequest(e)
    End Sub

    Public Sub Find(ByVal FindExpression As String)
        If FindExpression = Nothing Then Exit Sub
        Dim e As New Utility.SOSearchCriteria
        e.FindExpression = FindExpression
        Addin.RaiseFindReplaceRequest(e)
    End Sub

    Private Sub ShowTitle()
        Text = Extension.Title & If(Dirty, " *", "") & " - QuaneDex"
    End Sub

    Private Sub Extension_TitleChanged(ByVal Title As String) Handles Extension.TitleChanged
        ShowTitle()
    End Sub

    Private Sub Extension_DirtyReported() Handles Extension.DirtyReported
        Dirty = True
        ShowTitle()
    End Sub

    Private Sub Extension_StatusReported(ByVal Text As String) Handles Extension.StatusReported
        StatusText.Text = Text
    End Sub

    Private Sub Extension_ProgressReported(ByVal Percent As Integer) Handles Extension.ProgressReported
        Progress.Value = Math.Max(0, Math.Min(100, Percent))
    End Sub

    Private Sub Extension_FileSaved(ByVal File As String) Handles Extension.FileSaved
        StatusText.Text = "Saved " & File
    End Sub

    Private Sub Extension_OptionCommandSupportChanged(ByVal Command As SOAppOptionsCommandEnum, ByVal Supported As Boolean) Handles Extension.OptionCommandSupportChanged
        If CommandItems.ContainsKey(Command) Then CommandItems(Command).Enabled = Supported
    End Sub

    Protected Overrides Sub OnActivated(ByVal e As EventArgs)
        MyBase.OnActivated(e)
        Addin.RaiseAfterAddinGotFocus()
    End Sub

    Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
        Addin.RaiseSessionEnd()
        MyBase.OnFormClosed(e)
    End Sub
End Class
