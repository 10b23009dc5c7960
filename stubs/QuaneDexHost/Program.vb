' Stand-in for the QuaneDex host: starts one add-in in a HostForm.
Module Program
    ''' <summary>
    ''' QuaneDex ADDINCLASS [FILE]: the add-in class of the QuaneDex.Addins assembly, such as
    ''' SORiskAssessment, and a saved document to open.
    ''' </summary>
    Public Sub Main(ByVal Args() As String)
        If Args.Length = 0 Then
            Console.Error.WriteLine("usage: QuaneDex ADDINCLASS [FILE]")
            Environment.Exit(2)
        End If
        Application.EnableVisualStyles()
        Dim Host As New HostForm(Args(0))
        If Args.Length > 1 Then Host.OpenFile(Args(1))
        Application.Run(Host)
    End Sub
End Module
