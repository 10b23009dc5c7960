' Stand-in for the QuaneDex host's file helper.
Namespace IO

    Public Class SOSimpleIO
        Public Sub WriteFile(ByVal Path As String, ByVal Text As String)
            System.IO.File.WriteAllText(Path, Text)
        End Sub

        ''' <summary>A missing file is not an error.</summary>
        Public Sub DeleteFile(ByVal Path As String)
            If System.IO.File.Exists(Path) Then System.IO.File.Delete(Path)
        End Sub
    End Class
End Namespace
