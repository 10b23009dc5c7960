' A FilePicker over the folder given on the command line (or the current one) for *.txt and *.doc
' files, with a PropertyGrid to change its settings; the chosen file shows in the title.
Module Program
    Sub Main(ByVal Args() As String)
        Dim Picker As New QuaneDex.Controls.FilePicker
        Picker.Dock = DockStyle.Fill
        Picker.FilterTitle = "Documents"
        Picker.Filter = "*.txt;*.doc"
        Picker.View = View.Details
        Picker.RootFolder = If(Args.Length > 0, Args(0), IO.Directory.GetCurrentDirectory)
        Dim Grid As New PropertyGrid
        Grid.Dock = DockStyle.Right
        Grid.Width = 260
        Grid.SelectedObject = Picker
        Dim Window As New Form
        Window.Text = "FilePicker"
        Window.Size = New Size(900, 500)
        AddHandler Picker.AfterFileSelected, Sub(Path) Window.Text = "FilePicker - " & Path
        AddHandler Picker.AfterNoFileSelected, Sub() Window.Text = "FilePicker - no file"
        Window.Controls.Add(Picker)
        Window.Controls.Add(Grid)
        Application.Run(Window)
    End Sub
End Module
