''' <summary>
''' A small SMTP server on 127.0.0.1 that takes every message and keeps it; port 0 takes a free port.
''' </summary>
Public Class SmtpListener
    Implements IDisposable

    ''' <summary>Each message taken: its sender, its recipients and its text.</summary>
    Public ReadOnly Messages As New List(Of Tuple(Of String, List(Of String), String))
    ''' <summary>
    ''' The listener is bound to the loopback address only, and Dispose stops it.
    ''' </summary>
    Private Listener As Net.Sockets.TcpListener

    ''' <summary>
    ''' Start runs before the thread exists, so Port is readable as soon as the constructor returns.
    ''' A client connecting early waits in the backlog. As a background thread, the server does not
    ''' keep the process alive.
    ''' </summary>
    Public Sub New(ByVal Port As Integer)
        Listener = New Net.Sockets.TcpListener(Net.IPAddress.Loopback, Port)
        Listener.Start()
        Dim t As New Threading.Thread(AddressOf Serve)
        t.IsBackground = True
        t.Start()
    End Sub

    Public ReadOnly Property Port() As Integer
        Get
            ' With port 0, LocalEndpoint holds the port the system assigned once Start has run.
            Return CType(Listener.LocalEndpoint, Net.IPEndPoint).Port
        End Get
    End Property

    ''' <summary>
    ''' Clients are served one at a time. AcceptTcpClient throws once Dispose stops the listener,
    ''' and the empty Catch ends the thread on that or any other error.
    ''' </summary>
    Private Sub Serve()
        Try
            Do
                Using Client As Net.Sockets.TcpClient = Listener.AcceptTcpClient, Stream As Net.Sockets.NetworkStream = Client.GetStream
                    Dim Reader As New IO.StreamReader(Stream), Writer As New IO.StreamWriter(Stream)
                    Writer.AutoFlush = True
                    Writer.Write("220 test" & vbCrLf)
                    Dim From As String = Nothing, Rcpt As New List(Of String)
                    Do
                        Dim Line As String = Reader.ReadLine
                        If Line Is Nothing Then Exit Do
                        ' Only the upper-cased copy is matched. Addresses are cut from the
                        ' original Line, so their case is kept.
                        Dim Verb As String = Line.ToUpper
                        If Verb.StartsWith("MAIL FROM:") Then
                            From = Line.Substring(10).Trim(" "c, "<"c, ">"c)
                        ElseIf Verb.StartsWith("RCPT TO:") Then
                            Rcpt.Add(Line.Substring(8).Trim(" "c, "<"c, ">"c))
                        ElseIf Verb = "DATA" Then
                            Writer.Write("354 go" & vbCrLf)
                            Dim Text As New Text.StringBuilder
                            Do
                                Dim DataLine As String = Reader.ReadLine
                                ' A line holding only a period ends the message text, and so does
                                ' the connection closing.
                                If DataLine Is Nothing OrElse DataLine = "." Then Exit Do
                                Text.AppendLine(DataLine)
                            Loop
                            SyncLock Messages
                                ' The tuple keeps a reference to Rcpt, so a new list is made
                                ' afterward instead of clearing this one. This also stops the next
                                ' message's recipients from joining this one.
                                Messages.Add(Tuple.Create(From, Rcpt, Text.ToString))
                            End SyncLock
                            Rcpt = New List(Of String)
                        ElseIf Verb = "QUIT" Then
                            Writer.Write("221 bye" & vbCrLf)
                            Exit Do
                        End If
                        ' Every command except QUIT gets 250, including unknown verbs such as
                        ' EHLO. DATA gets it after its body, following the earlier 354.
                        Writer.Write("250 ok" & vbCrLf)
                    Loop
                End Using
            Loop
        Catch
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Stopping the listener makes the blocked AcceptTcpClient in Serve throw, which ends the
        ' serving loop.
        Listener.Stop()
    End Sub
End Class
