' RALMETEC.Utility's helpers: some on their own, then those that work on a request, run in a web
' folder under the temporary folder.
Module Program
    Sub Main()
        ' CreateDirectory returns the existing folder when it is already there, so repeated runs
        ' reuse it.
        Dim Folder As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath, "utility-example")).FullName
        Dim Files As New RALMETEC.Utility.FileOperations
        Files.WriteToFile(IO.Path.Combine(Folder, "notes.txt"), "notes")
        Files.BackupFile(IO.Path.Combine(Folder, "notes.txt"), 3)
        Console.WriteLine("Folder size: " & Files.FormatSize(Files.GetFolderSize(Folder)))
        Console.WriteLine("This month: {0} to {1}", New RALMETEC.Utility.DateOperations().GetFirstLastDayofTheMonth(Today, True), New RALMETEC.Utility.DateOperations().GetFirstLastDayofTheMonth(Today, False))
        Console.WriteLine("Link: " & New RALMETEC.Utility.HTMLOperations().CreateHyperLink("Example", "http://example.org"))
        Console.WriteLine("Grey of orange: " & New RALMETEC.Utility.RALMETECColorOperations().ConvertToGray(Drawing.Color.Orange).ToString)
        Using Server As New SmtpListener(0)
            Dim Mail As New RALMETEC.Utility.EmailClass(Nothing)
            Mail.MailerInterOp = New SMTPsvg.Mailer
            Mail.SMTPServer = "127.0.0.1:" & Server.Port
            Mail.From = "me@example.org"
            Mail.To = "ann@example.org"
            Mail.Bcc = "bob@example.org;cy@example.org"
            Mail.Subject = "Hello"
            Mail.Send()
            ' Each stored message is a tuple of sender, recipients and text. Item2 lists the RCPT
            ' TO addresses the server received, so it shows where the Bcc addresses ended up.
            For Each Message In Server.Messages
                Console.WriteLine("Mail from {0} to {1}", Message.Item1, String.Join(", ", Message.Item2))
            Next
        End Using
        ' Start must run first. It copies this program's assemblies into web\bin and creates the
        ' application domain that Run sends requests into.
        Dim Site As WebHost = WebHost.Start(IO.Path.Combine(Folder, "web"))
        For Each Page As String In New String() {"path.util", "icon.util", "download.util"}
            Console.WriteLine("--- " & Page)
            Console.WriteLine(Site.Run(Page, ""))
        Next
        Console.WriteLine("--- form.util")
        ' The third argument turns the request into a POST whose body is name=Ann&city=Oslo.
        Console.WriteLine(Site.Run("form.util", "", "name=Ann&city=Oslo"))
    End Sub
End Module
