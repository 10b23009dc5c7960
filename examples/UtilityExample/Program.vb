' RALMETEC.Utility's helpers: some on their own, then those that work on a request, run in a web
' folder under the temporary folder.
Module Program
    Sub Main()
        Dim Folder As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath, "utility-example")).FullName
        Dim Files As New RALMETEC.Utility.FileOperations
        Files.WriteToFile(IO.Path.Combine(Folder, "notes.txt"), "notes")
        Files.BackupFile(IO.Path.Combine(Folder, "notes.txt"), 3)
        Console.WriteLine("Folder size: " & Files.FormatSize(Files.GetFolderSize(Folder)))
        Console.WriteLine("This month: {0} to {1}", New RALMETEC.Utility.DateOperations().GetFirstLastDayofTheMonth(Today, True), New RALMETEC.Utility.DateOperations().GetFirstLastDayofTheMonth(Today, False))
        Console.WriteLine("Link: " & New RALMETEC.Utility.HTMLOperations().CreateHyperLink("Example", "http://example.org"))
        Console.WriteLine("Grey of orange: " & New RALMETEC.Utility.RALMETECColorOperations().ConvertToGray(Drawing.Color.Orange).ToString)
        Dim Site As WebHost = WebHost.Start(IO.Path.Combine(Folder, "web"))
        For Each Page As String In New String() {"path.util", "icon.util", "download.util"}
            Console.WriteLine("--- " & Page)
            Console.WriteLine(Site.Run(Page, ""))
        Next
        Console.WriteLine("--- form.util")
        Console.WriteLine(Site.Run("form.util", "", "name=Ann&city=Oslo"))
    End Sub
End Module
