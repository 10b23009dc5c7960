' Stand-in for the SMTPsvg.Mailer mail component: the members that EmailClass calls, sending one
' message to all its recipients through SMTP with the framework's SmtpClient. RemoteHost may name a
' port as "host:port". Recipients and attachments stay until they are cleared.
<System.Runtime.InteropServices.ProgId("SMTPsvg.Mailer")>
Public Class Mailer
    Public RemoteHost As String
    Public FromAddress As String
    Public Subject As String
    Public BodyText As String
    Public ContentType As String = "text/plain"

    Private Recipients As New List(Of Net.Mail.MailAddress)
    Private Attachments As New List(Of String)

    Public Sub AddRecipient(ByVal Name As String, ByVal Address As String)
        Recipients.Add(New Net.Mail.MailAddress(Address, Name))
    End Sub

    Public Sub AddAttachment(ByVal Path As String)
        Attachments.Add(Path)
    End Sub

    Public Sub ClearRecipients()
        Recipients.Clear()
    End Sub

    Public Sub ClearAttachments()
        Attachments.Clear()
    End Sub

    ''' <summary>
    ''' True when the SMTP server took the message.
    ''' </summary>
    Public Function SendMail() As Boolean
        Try
            Using Message As New Net.Mail.MailMessage
                Message.From = New Net.Mail.MailAddress(FromAddress)
                For Each Recipient As Net.Mail.MailAddress In Recipients
                    Message.To.Add(Recipient)
                Next
                Message.Subject = Subject
                Message.Body = BodyText
                Message.IsBodyHtml = (ContentType = "text/html")
                For Each Path As String In Attachments
                    Message.Attachments.Add(New Net.Mail.Attachment(Path))
                Next
                Dim Host() As String = RemoteHost.Split(":"c)
                Using Client As New Net.Mail.SmtpClient(Host(0), If(Host.Length > 1, CInt(Host(1)), 25))
                    Client.Send(Message)
                End Using
            End Using
            Return True
        Catch
            Return False
        End Try
    End Function
End Class
