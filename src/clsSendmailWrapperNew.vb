' Queues outgoing messages as .eml files in the outbox and later uploads them over SMTP on a
' BackgroundWorker. SpoolMessage writes one file per message, with the sending account's ID as the
' name prefix. UploadSpooledMail starts a worker that walks the accounts and hands each account
' that has prefixed files to the nested sender, which connects once and sends them in turn. Each
' upload that succeeds comes back through SentMessage, which moves the message into sent items and
' raises UpdateCache. SendingMail blocks overlapping runs, and TotalSent builds up across accounts
' until SendingFinished reports it.
Imports SJMail
Imports SJVars
Imports System.ComponentModel

Friend Class clsSendmailWrapperNew
    Private WithEvents cSpool As clsSpool
    Private WithEvents poSendMail As New clsSendMailNew
    Public Event Progress(ByVal StatusMsg As String)
    Public Event Failed(ByVal FailString As String)
    Public Event SendingFinished(ByVal TotalSent As Integer)
    Public Event UpdateCache(ByVal OldMessageFilename As String, ByVal NewMessageFilename As String, ByRef cMessage As clsMessage)

    Dim Connected As Boolean
    ''' <summary>
    ''' True from UploadSpooledMail until RunWorkerCompleted; it is the only check that stops a
    ''' second worker from starting.
    ''' </summary>
    Dim SendingMail As Boolean
    ''' <summary>
    ''' Reset at the start of each run and summed per account from the sender's Progress event.
    ''' </summary>
    Dim TotalSent As Integer

    ''' <summary>
    ''' Asks the running upload to stop before its next account. The flag that UploadSpooledMail
    ''' checks is cleared when the worker ends, so a new run can start after that.
    ''' </summary>
    Public Sub CancelSend()
        If BGW IsNot Nothing AndAlso BGW.IsBusy Then BGW.CancelAsync()
    End Sub

    Public Function SpoolMessage(ByVal cMessage As clsMessage) As Boolean
        Return SpoolMessage(cMessage, "", "")
    End Function
    ''' <summary>
    ''' Returns True only when SpoolToFile succeeds. Any exception is logged and gives False. The
    ''' one-argument form passes empty sender values, which leave cSpool.From and FromDisplayName
    ''' untouched.
    ''' </summary>
    Public Function SpoolMessage(ByVal cMessage As clsMessage, ByVal SenderEmail As String, ByVal SenderName As String) As Boolean
        Dim retval As Boolean = False
        Dim AttachList As String
        Dim cAccount As clsAccount
        Dim strRecipients As String
        Dim strDisplayNames As String
        Dim i As Integer
        Dim AttIndex As Short

        Try
            cAccount = cAccounts.Account(cMessage.FromAccountID)
            cSpool = New clsSpool(cAccount)
            strRecipients = ""
            strDisplayNames = ""

            Dim outfile As String = ""

            cMessage.From = ExtractEmail(cMessage.From)
            cMessage.To_Email = cMessage.To_Email

            AttachList = ""
            If Not cMessage.AttachmentNames Is Nothing Then
                ' AttachmentNames is read by index from 1 to Count, and empty entries are skipped.
                For AttIndex = 1 To cMessage.AttachmentNames.Count
                    If cMessage.AttachmentNames.Item(AttIndex) <> "" Then
                        AttachList = AttachList & cMessage.AttachmentNames.Item(AttIndex) & ";"
                    End If
                Next

                ' Drops the trailing separator, so names a.pdf and b.doc give a.pdf;b.doc; and
                ' then a.pdf;b.doc. If every name was empty, Attachment is set to an empty string.
                If Len(AttachList) > 1 Then
                    If AttachList.EndsWith(";") Then
                        AttachList = Left(AttachList, Len(AttachList) - 1)
                    End If
                End If
                cSpool.Attachment = AttachList
            End If

            ' i starts at 0 and goes up until the name is unused. For example, account 3 with
            ' 3_outbound_0.eml and 3_outbound_1.eml already queued gets 3_outbound_2.eml. The
            ' ID-and-underscore prefix is what MailForAccount and SendSpooled match on later.
            outfile = IO.Path.Combine(OUTBOXFOLDER, cMessage.FromAccountID & "_outbound_" & Trim$(i) & ".eml")
            While clsShared.cFile.FileExists(outfile)
                i = i + 1
                outfile = IO.Path.Combine(OUTBOXFOLDER, cMessage.FromAccountID & "_outbound_" & Trim$(i) & ".eml")
            End While

            cSpool.Recipient = ExtractEmail(cMessage.To_Email)
            cSpool.RecipientDisplayName = ExtractName(cMessage.To_Email)
            cSpool.Subject = cMessage.Subject
            cSpool.InReplyTo = cMessage.InReplyTo
            cSpool.Message = cMessage.MessageBody
            ' SplitCC fills the two strings. The CC values are copied into cSpool before the BCC
            ' call reuses the same variables, and for BCC only the addresses are kept.
            SplitCC(cMessage.CC, strRecipients, strDisplayNames)
            cSpool.CcRecipient = strRecipients
            cSpool.CcDisplayName = strDisplayNames
            SplitCC(cMessage.BCC, strRecipients, strDisplayNames)
            cSpool.BccRecipient = strRecipients

            If SenderEmail <> "" Then
                cSpool.From = SenderEmail
            End If
            If SenderName <> "" Then
                cSpool.FromDisplayName = SenderName
            End If
            If cSpool.SpoolToFile(outfile) Then
                retval = True
            End If
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            retval = False
        End Try

        Return retval
    End Function
    Private Sub poSendMail_Connected() Handles poSendMail.Connected
        Connected = True
    End Sub

    Private Sub poSendMail_Disconnected() Handles poSendMail.Disconnected
    End Sub

    ''' <summary>
    ''' Raised once per account, at the end of SendSpooled. If an account's run ends by exception,
    ''' failed connection or cancel, this is never raised, so that account adds nothing to
    ''' TotalSent.
    ''' </summary>
    Private Sub poSendMail_Progress(ByVal pTotalSent As Integer, ByVal pTotalToSend As Integer) Handles poSendMail.Progress
        TotalSent = TotalSent + pTotalSent
        RaiseEvent Progress("Sending " & pTotalSent & " of " & pTotalToSend)
    End Sub

    ''' <summary>
    ''' Reached for a failed connection, a failed upload, an exception in SendSpooled, or an error
    ''' or cancel from the SMTP client.
    ''' </summary>
    Private Sub poSendMail_SendFailed(ByVal Explanation As String) Handles poSendMail.SendError
        Try
            clsShared.cLog.AddAction(Explanation, "", "")
            RaiseEvent Progress(Explanation)
            RaiseEvent Failed(Explanation)
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        Finally
            ' Runs even if a handler throws. The busy flag stays set until the worker ends, as
            ' it may go on with the remaining accounts.
            Connected = False
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the worker thread, like the events it raises. The message is saved to sent items
    ''' before the outbox file is erased. If saving throws, the file stays in the outbox and the
    ''' error is only logged.
    ''' </summary>
    Private Sub poSendMail_SentMessage(ByVal Filename As String) Handles poSendMail.SentMessage
        Dim CharPos As Integer
        Dim RawText As String
        Dim OutputFolder As String
        Dim cMessage As clsMessage
        Dim tempstr As String

        Try
            ' tempstr, taken from the spooled path through FileOnly and Fileroot, is the name stem
            ' given to GetUnusedFilename.
            tempstr = clsShared.cFile.FileOnly(clsShared.cFile.Fileroot(Filename))

            OutputFolder = SENTITEMSFOLDER

            cMessage = ReadFullMessage(Filename)
            cMessage.SendDate = Now()
            RawText = cMessage.RawMessage

            ' CharPos is the 1-based start of the first blank line, which ends the headers. If
            ' there is no blank line, the text is left as is.
            CharPos = InStr(RawText, vbNewLine & vbNewLine)
            'Add date to existing
            If CharPos > 0 Then
                ' Searches back from there, ignoring case, for a Date: header that follows a
                ' carriage return. If none is found, a Date line is added. For example, with
                ' Subject: x, a blank line, then Hi, CharPos is 11: Left keeps the 10 header
                ' characters and Mid from 15 skips the four separator characters.
                If InStrRev(RawText, vbCr & "Date:", CharPos, CompareMethod.Text) = 0 Then
                    RawText = Left(RawText, CharPos - 1) & vbCrLf & "Date: " & Format(Now, "yyyy-MM-dd HH:mm:ss") & vbCrLf & vbCrLf & Mid(RawText, CharPos + 4)
                    cMessage.ReplaceRawMessage(RawText)
                End If
            End If

            cMessage.Filename = GetUnusedFilename(True, OutputFolder, tempstr, ".eml")

            cMessage.Read = True
            SaveMessage(cMessage)

            clsShared.cFile.EraseFile(Filename)

            RaiseEvent Progress("Sent " & cMessage.Subject & " to " & cMessage.To_Email)

            RaiseEvent UpdateCache(Filename, cMessage.Filename, cMessage)
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub poSendMail_Status(ByVal Status As String) Handles poSendMail.Status
        RaiseEvent Progress(Status)
    End Sub

    Public Sub UploadSpooledMail()
        Try
            ' Prevents overlapping runs. The flag is cleared in RunWorkerCompleted.
            If SendingMail Then
                clsShared.cLog.AddAction("Already sending mail", System.Reflection.MethodBase.GetCurrentMethod)
                RaiseEvent Progress("Already sending mail.")
                Exit Sub
            End If

            SendingMail = True
            TotalSent = 0

            clsShared.cLog.AddAction("Beginning sendmail", System.Reflection.MethodBase.GetCurrentMethod)

            ' A new worker is made for each run. Assigning it to the WithEvents field attaches the
            ' handlers below. Cancellation support is required, or CancelAsync in CancelSend would
            ' throw.
            BGW = New BackgroundWorker
            BGW.WorkerSupportsCancellation = True
            BGW.RunWorkerAsync()
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True at the first outbox file whose name starts with the ID and an underscore. The
    ''' underscore keeps account 1 from matching 12_outbound_0.eml. Any exception is logged and
    ''' gives False.
    ''' </summary>
    Private Function MailForAccount(ByVal AccountID As Integer) As Boolean
        Dim i As Integer
        Dim filelist As New Collection

        MailForAccount = False

        Try
            clsShared.cFile.FillFiles(OUTBOXFOLDER, "*.eml", filelist)

            For i = 1 To filelist.Count
                If clsShared.cFile.FileOnly(filelist.Item(i)).StartsWith(AccountID & "_") Then
                    MailForAccount = True
                    Exit Function
                End If
            Next
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Function
    Private WithEvents BGW As BackgroundWorker

    ''' <summary>
    ''' Runs on a worker thread, so events from the sender and those this class raises from them
    ''' reach their handlers on that thread. Each account has its own Try, so a failure in one does
    ''' not stop the rest.
    ''' </summary>
    Private Sub BGW_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BGW.DoWork
        Dim cAccount As clsAccount

        For Each cAccount In cAccounts
            If BGW.CancellationPending Then Exit For
            Try
                If MailForAccount(cAccount.ID) Then
                    poSendMail.SendSpooled(OUTBOXFOLDER, cAccount)
                End If
            Catch ex As Exception
                clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Runs once DoWork returns, whether cancelled or not. This is what clears the busy flag and
    ''' lets the next run start.
    ''' </summary>
    Private Sub BGW_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BGW.RunWorkerCompleted
        SendingMail = False
        clsShared.cLog.AddAction("Finished sendmail", System.Reflection.MethodBase.GetCurrentMethod)
        RaiseEvent SendingFinished(TotalSent)
    End Sub


    'New sendmail

    Private Class clsSendMailNew
        Private WithEvents cSMTP As New SMTPSSL.clsSMTPWithSSL
        Private colErrors As New Collection
        Private colMailFilenames As New Collection
        Private cServer As clsServer
        Private cAccount As clsAccount
        ''' <summary>
        ''' Set by the SMTP client's error or cancel handlers and checked before each message.
        ''' SendSpooled also clears it when it starts and when it stops because of it.
        ''' </summary>
        Private Cancel As Boolean = False
        Private mvarTotalToSend As Integer = 0
        Private mvarTotalSent As Integer = 0

        Public Event Progress(ByVal TotalSent As Integer, ByVal TotalToSend As Integer)                 'Amount of mail sent so far
        Public Event Status(ByVal strStatus As String)                                                  'Current status
        Public Event SendError(ByVal strErrorMessage As String)                                         'An error has occured
        Public Event SentMessage(ByVal Filename As String)                                              'A message has been uploaded
        Public Event Connected()                                                                        'We have connected to the server
        Public Event Disconnected()                                                                     'We have disconnected from the server
        Public Event SendingFinished()

        Public ReadOnly Property MailCount() As Integer
            Get
                MailCount = colMailFilenames.Count
            End Get
        End Property
        Public ReadOnly Property TotalSent() As Integer
            Get
                TotalSent = mvarTotalSent
            End Get
        End Property

        ''' <summary>
        ''' Uses cServer, which only SendSpooled sets. A failed connect still raises Disconnected
        ''' through Disconnect.
        ''' </summary>
        Public Sub Connect()
            If cSMTP.Connect(cServer) Then
                RaiseEvent Connected()
            Else
                Me.Disconnect()
            End If
        End Sub

        Public Sub Disconnect()
            cSMTP.CloseConnection()
            RaiseEvent Disconnected()
        End Sub

        ''' <summary>
        ''' Resets the per-run counts, takes the server from the account's SMTPID, and keeps spool
        ''' files that start with the ID and an underscore, ignoring case. The first failed upload
        ''' raises SendError and ends the loop. Progress then reports the counts before the final
        ''' disconnect.
        ''' </summary>
        Public Sub SendSpooled(ByVal SpoolFolder As String, ByVal MailAccount As clsAccount)
            Dim tempCol As Collection
            Dim FileName As String
            Dim counter As Integer
            Dim cMessage As clsMessage

            Try
                colMailFilenames.Clear()
                mvarTotalSent = 0
                mvarTotalToSend = 0
                Cancel = False
                colErrors.Clear()
                cAccount = MailAccount
                cServer = cSMTPServers.Server(cAccount.SMTPID)

                tempCol = New Collection

                clsShared.cFile.FillFiles(SpoolFolder, "*.eml", tempCol)

                'Iterate through collection and add files we will upload to the top-level collection
                For Each FileName In tempCol
                    If FileName.StartsWith(cAccount.ID & "_", StringComparison.CurrentCultureIgnoreCase) Then
                        colMailFilenames.Add(IO.Path.Combine(SpoolFolder, FileName))
                    End If
                Next

                tempCol.Clear()

                mvarTotalToSend = colMailFilenames.Count

                If mvarTotalToSend > 0 Then
                    If cSMTP.Connect(cServer) Then
                        counter = 0
                        For Each FileName In colMailFilenames
                            ' Its handler has already disconnected. Exiting here skips Progress
                            ' for this account.
                            If Cancel Then
                                Cancel = False
                                Exit Sub
                            End If

                            counter += 1
                            RaiseEvent Status("Sending message " & CStr(counter))
                            cMessage = ReadFullMessage(FileName)

                            If Not cSMTP Is Nothing Then
                                If cSMTP.SendEmail(cMessage) Then
                                    mvarTotalSent = mvarTotalSent + 1
                                    RaiseEvent Status("Uploaded message " & cMessage.Subject)
                                    RaiseEvent SentMessage(FileName)
                                Else
                                    RaiseEvent SendError("Failed to send message with subject: " & cMessage.Subject)
                                    Me.Disconnect()
                                    Exit For
                                End If
                            End If
                        Next
                        RaiseEvent Progress(mvarTotalSent, mvarTotalToSend)
                        Me.Disconnect()
                    Else
                        RaiseEvent SendError("Could not connect to server " & cServer.TitleAndUser)
                        Me.Disconnect()
                    End If
                End If
            Catch ex As Exception
                RaiseEvent SendError(ex.Message)
                Me.Disconnect()
            Finally
            End Try

        End Sub

        ''' <summary>
        ''' Both handlers add the account title to the message, so they depend on cAccount, which is
        ''' set only once SendSpooled has begun.
        ''' </summary>
        Private Sub cSMTP_SendCancelled() Handles cSMTP.SendCancelled
            Cancel = True
            RaiseEvent SendError(cAccount.Title & ": Cancelled by user")
            Me.Disconnect()
        End Sub

        Private Sub cSMTP_SendError(ByVal strErrorMessage As String) Handles cSMTP.SendError
            Cancel = True
            RaiseEvent SendError(cAccount.Title & ": " & strErrorMessage)
            Me.Disconnect()
        End Sub
        Private Sub csmtp_Status(ByVal strStatus As String) Handles cSMTP.Status
            RaiseEvent Status(strStatus)
        End Sub
    End Class
End Class
