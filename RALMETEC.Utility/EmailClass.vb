' Extends the framework MailMessage so one object holds a message and sends it by one of two
' routes, chosen by EmailProcessor. Send dispatches either to SendASPMail4, which drives a
' late-bound mailer object, or to SendCDO, which copies the fields into a fresh MailMessage for
' SmtpMail. Both routes raise BeforeEmailSend so a handler can cancel, and both record the outcome
' in EmailStatus and ErrorMessage, with ErrorMode deciding whether a failure is also thrown.
' SMTPServer must be set first, and the mailer route also needs either MailerInterOp or the
' HttpContext given to the constructor.
Imports System.Web.Mail
Public Class EmailClass
    Inherits System.Web.Mail.MailMessage

    ''' <summary>
    ''' Quiet only records a failure in ErrorMessage, while ShowErrorsInClient also throws it as an
    ''' exception.
    ''' </summary>
    Public Enum EnumEmailErrorMode
        Quiet = 1
        ShowErrorsInClient = 2
    End Enum

    Public Enum EnumEmailStatus
        NotSet = 1
        Success = 2
        Failed = 3
    End Enum

    Public Enum EnumEmailProcessor
        CDOMail = 1
        ASPMail4 = 2
    End Enum

    ''' <summary>
    ''' CancelDelivery is ByRef, so a handler that sets it to True stops the send. The event is
    ''' raised only while FireEvents is True.
    ''' </summary>
    Public Event BeforeEmailSend(ByVal ToEmail As String, ByVal FromEmail As String, ByRef CancelDelivery As Boolean)
    Private mvarSMTPServer As String
    Private _EmailStatus As EnumEmailStatus = EnumEmailStatus.NotSet
    Private _EmailProcessor As EnumEmailProcessor = EnumEmailProcessor.ASPMail4
    Private _ErrorMessage As String
    ''' <summary>
    ''' Set only by the constructor, and used only to create the mailer when MailerInterOp is
    ''' Nothing.
    ''' </summary>
    Private Context As System.Web.HttpContext

    Private _ErrorMode As EnumEmailErrorMode = EnumEmailErrorMode.Quiet
    Private _FireEvents As Boolean = True
    Private _MailerInterOp As Object
    ''' <summary>
    ''' When set, this object is reused for every mailer send instead of one created through
    ''' Context. It is late bound, so it must expose each member that SendASPMail4 calls or sets.
    ''' </summary>
    Public Property MailerInterOp() As Object
        Get
            Return _MailerInterOp
        End Get
        Set(ByVal Value As Object)
            _MailerInterOp = Value
        End Set
    End Property
    Public Property FireEvents() As Boolean
        Get
            Return _FireEvents
        End Get
        Set(ByVal Value As Boolean)
            _FireEvents = Value
        End Set
    End Property
    Public ReadOnly Property ErrorMessage() As String
        Get
            Return _ErrorMessage
        End Get
    End Property
    Public ReadOnly Property HasAttachments() As Boolean
        Get
            Return (Attachments.Count > 0)

        End Get
    End Property
    Public Sub AddAttachment(ByVal oAttachment As System.Web.Mail.MailAttachment)
        Attachments.Add(oAttachment)
    End Sub
    Public Sub AddAttachment(ByVal FileName As String)
        AddAttachment(New System.Web.Mail.MailAttachment(FileName, MailEncoding.Base64))
    End Sub
    ''' <summary>
    ''' Returns Nothing when there are no attachments. Otherwise it returns one file name per
    ''' attachment, in list order, which AttachmentsFromString can turn back into attachments.
    ''' </summary>
    Public Function AttachmentsToString() As String()
        Dim oItem As MailAttachment
        Dim sValue As String
        Dim sReturn() As String
        If HasAttachments Then

            For Each oItem In Attachments
                ' The names are joined with a character that no path holds, so a comma stays.
                If sValue = vbNullString Then
                    sValue = oItem.Filename
                Else
                    sValue = sValue & ControlChars.NullChar & oItem.Filename
                End If
            Next
            Try
                sReturn = sValue.Split(ControlChars.NullChar)
            Catch
            End Try

        End If
        Return sReturn
    End Function

    ''' <summary>
    ''' Each name becomes a new Base64 attachment appended to any already present, so passing the
    ''' same names twice duplicates them.
    ''' </summary>
    Public Sub AttachmentsFromString(ByVal Files() As String)
        Dim ofile As String
        For Each ofile In Files
            AddAttachment(ofile)
        Next
    End Sub
    Public Property ErrorMode() As EnumEmailErrorMode
        Get
            Return _ErrorMode
        End Get
        Set(ByVal Value As EnumEmailErrorMode)
            _ErrorMode = Value
        End Set
    End Property
    Public Property EmailProcessor() As EnumEmailProcessor
        Get
            Return _EmailProcessor
        End Get
        Set(ByVal Value As EnumEmailProcessor)
            _EmailProcessor = Value
        End Set
    End Property
    Public ReadOnly Property EmailStatus() As EnumEmailStatus
        Get
            Return _EmailStatus
        End Get
    End Property
    Public Property SMTPServer() As String
        Get
            Return mvarSMTPServer
        End Get
        Set(ByVal Value As String)
            mvarSMTPServer = Value
        End Set
    End Property
    Public Sub Send()
        Select Case _EmailProcessor
            Case EnumEmailProcessor.ASPMail4
                If [To] = vbNullString And Cc = vbNullString And Bcc = vbNullString Then
                    _EmailStatus = EmailClass.EnumEmailStatus.Failed
                    Exit Sub
                End If

                ' Send the email feedback to all the addressess on the TO: list
                SendASPMail4()

                ' if any email were specified on the BCC LIST: then send it one by one
                If Bcc <> vbNullString Then
                    Dim str As String
                    ' The list is split before the loop clears Bcc, so the clearing does not stop
                    ' the iteration. Afterwards the message keeps To set to the last Bcc address
                    ' with Cc and Bcc empty, and EmailStatus reflects only the last send.
                    Dim ArrStr() As String = Bcc.Split(";")

                    For Each str In ArrStr
                        If str <> vbNullString Then
                            'fire off the email one by one to the Bcc list
                            Cc = ""
                            Bcc = ""
                            [To] = str
                            SendASPMail4()
                        End If

                    Next


                End If
            Case EnumEmailProcessor.CDOMail
                SendCDO()

        End Select

    End Sub
    ''' <summary>
    ''' Sends To and Cc in one mailer call. Bcc is not read here, because Send handles it by
    ''' repeating this call once per address.
    ''' </summary>
    Private Sub SendASPMail4()
        Dim CancelDelivery As Boolean
        Dim str As String
        Dim ArrStr() As String
        Dim oObject As Object
        Dim HasRecipients As Boolean
        Dim SendCopyToSender As Boolean


        If Me.SMTPServer = vbNullString Then
            _ErrorMessage = "SMTP Server not set"
            If ErrorMode = EnumEmailErrorMode.ShowErrorsInClient Then
                Throw New Exception(_ErrorMessage)
            End If

            Exit Sub
        End If

        ' A mailer created through Context.Server is new on each call and needs no clearing. The
        ' shared MailerInterOp object is cleared in the other branch.
        If _MailerInterOp Is Nothing Then

            If Context Is Nothing Then
                _ErrorMessage = "Context object not set."
                If ErrorMode = EnumEmailErrorMode.ShowErrorsInClient Then
                    Throw New Exception(_ErrorMessage)
                End If
                Exit Sub
            End If

            Try
                oObject = Context.Server.CreateObject("SMTPsvg.Mailer")
            Catch
                _ErrorMessage = "SMTPsvg.Mailer - ASPMail4 doesn't exist on server. Context.Server.CreateObject('SMTPsvg.Mailer') add aspcompat=true in the @page directive"
                If ErrorMode = EnumEmailErrorMode.ShowErrorsInClient Then
                    Throw New Exception(_ErrorMessage)
                End If
                Exit Sub

            End Try

        Else

            oObject = _MailerInterOp
            ' The same mailer serves every send, so the last send's recipients and files go.
            oObject.ClearRecipients()
            oObject.ClearAttachments()

        End If

        ' The status is reset only here, after the server and mailer checks, so the early exits
        ' above leave the previous status in place.
        _EmailStatus = EnumEmailStatus.NotSet

        If Cc <> vbNullString Then
            ArrStr = Cc.Split(";")
            ' Each address has its own Try, so one rejected address does not stop the rest.
            ' HasRecipients records that at least one recipient was added. Without it, SendMail is
            ' not called.
            For Each str In ArrStr
                Try
                    ' An address equal to From after trimming is not added as a recipient. It only
                    ' sets SendCopyToSender, which later sends the sender a separate copy.
                    If From = str.Trim Then
                        SendCopyToSender = True
                    Else
                        oObject.AddRecipient(str.Trim, str.Trim)
                        HasRecipients = True
                    End If
                Catch
                End Try
            Next
        End If
        If [To] <> vbNullString Then
            ArrStr = [To].Split(";")
            For Each str In ArrStr
                Try
                    If From = str.Trim Then
                        SendCopyToSender = True

                    Else
                        oObject.AddRecipient(str.Trim, str.Trim)
                        HasRecipients = True
                    End If
                Catch
                End Try
            Next
        End If

        If HasAttachments Then
            Dim oFile As MailAttachment
            For Each oFile In Attachments
                oObject.AddAttachment(oFile.Filename)
            Next
        End If


        With oObject
            .RemoteHost = mvarSMTPServer
            .BodyText = Body
            If BodyFormat = MailFormat.Html Then
                .ContentType = "text/html"
            End If
            .FromAddress = From
            .Subject = Subject
        End With
        CancelDelivery = False
        ' The event receives To, or Cc when To is empty. If neither is set, as when Send is called
        ' with only Bcc filled, the status becomes Failed and Send then mails each Bcc address
        ' itself.
        If Cc <> vbNullString Or [To] <> vbNullString Then
            If [To] = vbNullString Then
                FireBeforeEmailSend(Cc, From, CancelDelivery)
            Else
                FireBeforeEmailSend([To], From, CancelDelivery)
            End If
            If Not CancelDelivery Then
                Try
                    ' When the sender's own address was the only one listed, no recipient was
                    ' added and SendMail is skipped. The status then stays NotSet unless the copy
                    ' below changes it.
                    If HasRecipients Then

                        If oObject.SendMail() Then
                            _EmailStatus = EmailClass.EnumEmailStatus.Success
                        Else
                            _EmailStatus = EmailClass.EnumEmailStatus.Failed

                        End If
                    End If

                    If SendCopyToSender Then
                        ' The addresses are parked in a spare MailMessage and restored after the
                        ' copy. The copy goes To the original From, with From prefixed by
                        ' "MySelf.", so in the nested Send From no longer matches To and no
                        ' further copy is triggered. The nested send overwrites EmailStatus, and
                        ' its exceptions are swallowed.
                        Dim SavedAddresses As New System.Web.Mail.MailMessage
                        With SavedAddresses
                            .To = Me.To
                            .From = From
                            .Cc = Cc
                            .Bcc = Bcc
                        End With
                        Bcc = ""
                        Cc = ""
                        [To] = From
                        From = "MySelf." & From

                        Try
                            Send()
                        Catch
                        End Try
                        [To] = SavedAddresses.To
                        From = SavedAddresses.From
                        Cc = SavedAddresses.Cc
                        Bcc = SavedAddresses.Bcc

                    End If

                Catch
                    _ErrorMessage = "Could not send email. Reason unknown : Check ASPCompat setting"
                    If ErrorMode = EnumEmailErrorMode.ShowErrorsInClient Then
                        Throw New Exception(_ErrorMessage)
                    End If
                    _EmailStatus = EmailClass.EnumEmailStatus.Failed

                End Try
            End If
        Else
            _EmailStatus = EmailClass.EnumEmailStatus.Failed

        End If


    End Sub
    ''' <summary>
    ''' SmtpMail.SmtpServer is shared, so assigning it here changes the server for every other
    ''' SmtpMail use in the process.
    ''' </summary>
    Private Sub SendCDO()
        Dim CDO As System.Web.Mail.MailMessage
        Dim CancelDelivery As Boolean

        CDO = New System.Web.Mail.MailMessage
        _EmailStatus = EnumEmailStatus.NotSet

        With CDO
            .Bcc = Bcc
            .Body = Body
            .BodyEncoding = BodyEncoding
            .BodyFormat = BodyFormat
            .Cc = Cc
            .From = From
            .Priority = Priority
            .Subject = Subject
            .To = [To]
            .UrlContentBase = UrlContentBase
            .UrlContentLocation = UrlContentLocation

        End With
        System.Web.Mail.SmtpMail.SmtpServer = mvarSMTPServer
        CancelDelivery = False
        ' When the server is empty or no recipient list is set, nothing is sent, no error is
        ' recorded and EmailStatus stays NotSet. The event gets To even when only Cc or Bcc is
        ' filled.
        If mvarSMTPServer <> vbNullString And (Cc <> vbNullString Or Bcc <> vbNullString Or [To] <> vbNullString) Then
            FireBeforeEmailSend([To], From, CancelDelivery)
            If Not CancelDelivery Then
                Try
                    SmtpMail.Send(CDO)
                    _EmailStatus = EmailClass.EnumEmailStatus.Success
                Catch ex As Exception
                    _ErrorMessage = ex.Message
                    If ErrorMode = EnumEmailErrorMode.ShowErrorsInClient Then
                        Throw New Exception(_ErrorMessage, ex)
                    End If
                    _EmailStatus = EmailClass.EnumEmailStatus.Failed

                End Try
            End If
        End If
    End Sub
    Private Sub FireBeforeEmailSend(ByVal ToEmail As String, ByVal FromEmail As String, ByRef CancelDelivery As Boolean)
        If _FireEvents Then
            RaiseEvent BeforeEmailSend(ToEmail, FromEmail, CancelDelivery)
        End If
    End Sub
    ''' <summary>
    ''' Context may be Nothing when MailerInterOp is supplied or only the SmtpMail route is used.
    ''' New messages start as plain text with normal priority.
    ''' </summary>
    Public Sub New(ByVal oContext As System.Web.HttpContext)
        Context = oContext
        Priority = MailPriority.Normal
        BodyFormat = MailFormat.Text
    End Sub

End Class
