' Fills an image list by name, looks images up, removes one and shows how the indexes move.
Module Program
    Sub Main()
        Dim List As New QuaneDex.Manager.SOImageListManager(New Size(16, 16))
        For Each Name As String In New String() {"Open", "Save", "OPEN", "Print"}
            List.Add(New Bitmap(16, 16), Name)
        Next
        List.Add(SystemIcons.Warning, "Warning")
        Show(List)
        List.Remove("save")
        Console.WriteLine("After removing Save:")
        Show(List)
    End Sub

    Private Sub Show(ByVal List As QuaneDex.Manager.SOImageListManager)
        For Each Name As String In List.Keys
            Console.WriteLine("  {0} -> {1}", Name, List.GetIndex(Name))
        Next
    End Sub
End Module
