' EmailClass sending through the SMTPsvg.Mailer stand-in and through System.Web.Mail, both to the
' utility example's SMTP listener on 127.0.0.1.
Public Class EmailTests
    Implements IDisposable

    ''' <summary>
    ''' The constructor builds SMTPServer from Server.Port, so mail goes to whatever port this
    ''' listener reports, not to the 0 passed in.
    ''' </summary>
    Private Server As New UtilityExample.SmtpListener(0)
    Private WithEvents Mail As New RALMETEC.Utility.EmailClass(Nothing)
    ''' <summary>
    ''' Recipient whose delivery the BeforeEmailSend handler cancels; no address used here matches
    ''' this default until a test sets it.
    ''' </summary>
    Private CancelFor As String = "nobody"

    Public Sub New()
        Mail.MailerInterOp = New SMTPsvg.Mailer
        Mail.SMTPServer = "127.0.0.1:" & Server.Port
        Mail.From = "me@example.org"
        Mail.Subject = "Minutes"
        Mail.Body = "See the minutes."
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Server.Dispose()
    End Sub

    Private Sub Mail_BeforeEmailSend(ByVal ToEmail As String, ByVal FromEmail As String, ByRef CancelDelivery As Boolean) Handles Mail.BeforeEmailSend
        ' The ByRef flag is how the handler answers, and it is set only when ToEmail equals
        ' CancelFor.
        CancelDelivery = (ToEmail = CancelFor)
    End Sub

    Private Function Recipients() As String()
        ' Gives one entry per received message: its recipient list (Item2) joined with commas, so
        ' addresses that shared a message show up together.
        Return Server.Messages.Select(Function(m) String.Join(",", m.Item2)).ToArray
    End Function

    <Fact>
    Public Sub ToAndCcGoInOneMessageEachBccAloneAndTheSenderGetsACopy()
        Mail.To = "a@example.org;me@example.org"
        Mail.Cc = "c@example.org"
        Mail.Bcc = "d@example.org;e@example.org"
        Mail.Send()
        Assert.Equal(RALMETEC.Utility.EmailClass.EnumEmailStatus.Success, Mail.EmailStatus)
        ' Expected split: Cc plus the other To address share a message, the sender's own address
        ' gets a message of its own, then each Bcc address gets one.
        Assert.Equal(New String() {"c@example.org,a@example.org", "me@example.org", "d@example.org", "e@example.org"}, Recipients)
        ' The sender's copy is expected to report MySelf. in front of the From address in Item1.
        Assert.Equal("MySelf.me@example.org", Server.Messages(1).Item1)
        Assert.Contains("Subject: Minutes", Server.Messages(0).Item3)
    End Sub

    <Fact>
    Public Sub BeforeEmailSendCanCancelAndAMissingServerIsReported()
        Mail.To = "a@example.org"
        CancelFor = "a@example.org"
        Mail.Send()
        ' Cancelling the only recipient means no message reaches the listener at all.
        Assert.Empty(Server.Messages)
        Mail.SMTPServer = Nothing
        Mail.Send()
        ' In the default error mode a missing server does not throw; the reason is left in
        ' ErrorMessage.
        Assert.Equal("SMTP Server not set", Mail.ErrorMessage)
        Mail.ErrorMode = RALMETEC.Utility.EmailClass.EnumEmailErrorMode.ShowErrorsInClient
        Assert.Equal("SMTP Server not set", Assert.Throws(Of Exception)(Sub() Mail.Send()).Message)
    End Sub

    <Fact>
    Public Sub AttachmentsGoToAndFromStrings()
        Dim Files As String() = {IO.Path.GetTempFileName, IO.Path.GetTempFileName}
        Mail.AttachmentsFromString(Files)
        Assert.True(Mail.HasAttachments)
        Assert.Equal(Files, Mail.AttachmentsToString)
        Mail.To = "a@example.org"
        Mail.Send()
        ' Item3 is the raw message text, and the header is matched ignoring case.
        Assert.Contains("attachment; filename=" & IO.Path.GetFileName(Files(1)), Server.Messages(0).Item3, StringComparison.OrdinalIgnoreCase)
    End Sub

    <Fact>
    Public Sub TheCdoProcessorSendsThroughSystemWebMail()
        ' System.Web.Mail always uses the SMTP port, 25.
        Using Port25 As New UtilityExample.SmtpListener(25)
            Mail.EmailProcessor = RALMETEC.Utility.EmailClass.EnumEmailProcessor.CDOMail
            ' A bare host, unlike the host:port form the constructor sets for the default
            ' processor.
            Mail.SMTPServer = "127.0.0.1"
            Mail.To = "a@example.org"
            Mail.Bcc = "b@example.org"
            Mail.Send()
            Assert.Equal(RALMETEC.Utility.EmailClass.EnumEmailStatus.Success, Mail.EmailStatus)
            ' With this processor, To and Bcc are expected to arrive in one single message.
            Assert.Equal(New String() {"a@example.org", "b@example.org"}, Port25.Messages.Single.Item2.ToArray)
        End Using
        ' With no server listening, the send fails and says why.
        Mail.Send()
        ' End Using has disposed the port 25 listener, so this Send must fail.
        Assert.Equal(RALMETEC.Utility.EmailClass.EnumEmailStatus.Failed, Mail.EmailStatus)
        Assert.False(String.IsNullOrEmpty(Mail.ErrorMessage))
    End Sub
End Class
