' Drives mail checking and the message-list actions of the main form. ProcessMail resets shared
' state (the mode flags, the colHeaders cache, the counters and the list view) and hands over to
' CheckNextAccount, which asks cGetMail to download, delete or fetch headers for the current
' account. The Checking flag keeps a second check from starting meanwhile. List rows are named by
' their colHeaders key, so junk training, blocking and ignore actions gather cached messages from
' rows, pass them to clsMarkJunk or cBlocked, and finish with RescanCachedMail. Events from the
' RMP reminder component and the fMailer window are routed into these same routines. Many routines
' log errors through cLog and resume at the next statement.
Imports System.IO
Imports Lorbeto
Imports SJMail.modMailSubs
Imports SJVars.clsShared
Imports RMP3lib.RMPLibrary

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    Private WithEvents Updater As frmUpdater

    ''' <summary>
    ''' Wraps mvarChecking, the flag that gates mail work: ProcessMail, DownloadFromAccount,
    ''' DownloadMail, the filter dialogs, the settings dialog and the F2, F3 and F5 keys all do
    ''' nothing while it is True. CheckNextAccount sets it, and in this file only ProcessMail's
    ''' error handler sets it back to False.
    ''' </summary>
    Private Property Checking() As Boolean
        Get
            Return mvarChecking
        End Get
        Set(ByVal Value As Boolean)
            mvarChecking = Value
        End Set
    End Property

    ''' <summary>
    ''' Ctrl+Space switches to the mailer even during a check, but the function keys are honoured
    ''' only when no check is running. Holding Ctrl with F2 or F5 passes True as vDeleteSpam. So
    ''' Ctrl+F2 downloads from the first active account with spam deletion, while plain F5 fetches
    ''' headers only.
    ''' </summary>
    Private Sub frmMain_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' Here = binds tighter than And, so the test reads Control And (KeyCode = Space).
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.Space Then
            eventArgs.Handled = True
            SwitchToMailer()
        End If

        If Not Checking Then
            Dim ctrl As Boolean
            If eventArgs.Control Then
                ctrl = True
            Else
                ctrl = False
            End If

            If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then
                'F2 - Check mail
                eventArgs.Handled = True
                ProcessMail(ctrl, False, cAccounts.FirstActiveID(), True, False)
            End If

            If eventArgs.KeyCode = System.Windows.Forms.Keys.F3 Then
                'F3 - Send mail
                eventArgs.Handled = True
                UploadMail()
            End If

            If eventArgs.KeyCode = System.Windows.Forms.Keys.F5 Then
                'F5 - Update
                eventArgs.Handled = True
                ProcessMail(ctrl, False, cAccounts.FirstActiveID(), False, False)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Trains the junk filter on the selected rows only. Each row's Name is the key into
    ''' colHeaders, and rows with an empty name or no cached message are left out. The collected
    ''' messages go to clsMarkJunk in one call, and RescanCachedMail then reapplies the results to
    ''' the list. An error is logged and execution resumes at the next statement, so one failing row
    ''' does not stop the rest.
    ''' </summary>
    Private Sub MarkSelectedAsJunkOrNot(ByVal AsJunk As Boolean)
        On Error GoTo PROC_ERR

        cSubs.BusyMouse()

        Dim cMark As clsMarkJunk
        Dim cMessage As SJMail.clsMessage
        Dim msgstore As String
        Dim item As ListViewItem
        Dim colMessages As Collection
        colMessages = New Collection

        For Each item In ListServerMail.SelectedItems
            msgstore = item.Name
            If msgstore <> "" Then
                cMessage = colHeaders(msgstore)

                If Not cMessage Is Nothing Then
                    ' The row name is reused as the collection key.
                    colMessages.Add(cMessage, msgstore)
                End If

            End If
        Next item

        cSubs.NormalMouse()

        cMark = New clsMarkJunk()
        If AsJunk Then
            cMark.MarkAsJunk(colMessages)
        Else
            cMark.MarkAsNotJunk(colMessages)
        End If
        'Temporary fudge...
        colMessages.Clear()


        ' Rescan so the list colours reflect the new training.
        RescanCachedMail()

        Exit Sub

PROC_ERR:
        cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Trains on what the list currently shows. A message coloured SpamColour, SuspiciousColour or
    ''' BlockedColour is marked as junk, and any other colour as not junk. For example, three rows
    ''' in those colours and five normal rows give one MarkAsJunk call with three messages and one
    ''' MarkAsNotJunk call with five.
    ''' </summary>
    Private Sub ReinforceUsingVisible()
        On Error GoTo PROC_ERR

        Dim colMessagesToMarkAsJunk As Collection
        Dim colMessagesToMarkAsNOTJunk As Collection
        colMessagesToMarkAsJunk = New Collection
        colMessagesToMarkAsNOTJunk = New Collection

        cSubs.BusyMouse()

        Dim cMark As clsMarkJunk
        Dim cMessage As SJMail.clsMessage
        Dim msgstore As String
        Dim item As ListViewItem

        ' Every message row in the list is used, not just the selected ones. Each message is trained
        ' one way or the other. Account rows are named after the account, not a message, so they
        ' are skipped.
        For Each item In ListServerMail.Items
            msgstore = item.Name

            ' Contains is checked first because indexing a Collection with a missing key raises an
            ' error.
            If msgstore <> "" AndAlso colHeaders.Contains(msgstore) Then
                cMessage = colHeaders(msgstore)

                If cMessage.Colour = SpamColour Or cMessage.Colour = SuspiciousColour Or cMessage.Colour = BlockedColour Then
                    colMessagesToMarkAsJunk.Add(cMessage)
                Else
                    colMessagesToMarkAsNOTJunk.Add(cMessage)
                End If


            End If
        Next item

        cSubs.NormalMouse()

        cMark = New clsMarkJunk()
        ' Each call is skipped when its set is empty, so a list with no junk-coloured rows only
        ' reinforces the not-junk side.
        If colMessagesToMarkAsJunk.Count > 0 Then
            cMark.MarkAsJunk(colMessagesToMarkAsJunk)
        End If
        If colMessagesToMarkAsNOTJunk.Count > 0 Then
            cMark.MarkAsNotJunk(colMessagesToMarkAsNOTJunk)
        End If

        colMessagesToMarkAsJunk.Clear()
        colMessagesToMarkAsNOTJunk.Clear()

        RescanCachedMail()

        Exit Sub

PROC_ERR:
        cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Writes all settings to yMail.ini inside SETTINGSFOLDER when the reminder component asks.
    ''' </summary>
    Private Sub RMP_SaveSettings() Handles RMP.SaveSettings
        cSettings.SaveSettings(Path.Combine(SETTINGSFOLDER, "yMail.ini"))
    End Sub


    ''' <summary>
    ''' Receives today's reminder events from RMP. A fresh frmReminder is filled with the events,
    ''' and its list text is shown in txtHeaders, the same box that shows message headers. The popup
    ''' appears at most once, guarded by EventPopupShown. The flag is set even when there are no
    ''' events, so a later call that has events will not pop it up. Each call ends with the daily
    ''' alert clear-out.
    ''' </summary>
    Private Sub RMP_TodaysEvents(ByVal TodaysEvents As Collection) Handles RMP.TodaysEvents
        On Error GoTo PROC_ERR

        Dim Event_Renamed As RMP3lib.RMPLibrary.clsEvent
        Dim fReminder As frmReminder
        fReminder = New frmReminder

        txtHeaders.Text = ""
        fReminder.ClearList()
        For Each Event_Renamed In TodaysEvents
            fReminder.AddToList(Event_Renamed)
        Next Event_Renamed
        txtHeaders.Text = fReminder.ListContents()

        If Not EventPopupShown Then
            EventPopupShown = True
            If TodaysEvents.Count > 0 Then
                fReminder.lblHeading.Text = "Today!"
                fReminder.Show()
            End If
        End If
        ClearSentAlerts()

        Exit Sub
PROC_ERR:
        cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Same flow as RMP_TodaysEvents for upcoming events, guarded by its own UpcomingPopupShown
    ''' flag. It has no Today! heading and does not clear sent alerts.
    ''' </summary>
    Private Sub RMP_UpcomingEvents(ByVal Upcoming As Collection) Handles RMP.UpcomingEvents
        On Error GoTo PROC_ERR

        Dim Event_Renamed As RMP3lib.RMPLibrary.clsEvent
        Dim fReminder As frmReminder
        fReminder = New frmReminder

        fReminder.ClearList()
        For Each Event_Renamed In Upcoming
            fReminder.AddToList(Event_Renamed)
        Next Event_Renamed
        txtHeaders.Text = fReminder.ListContents()

        If Not UpcomingPopupShown Then
            UpcomingPopupShown = True
            If Upcoming.Count > 0 Then
                fReminder.Show()
            End If
        End If

        Exit Sub
PROC_ERR:
        cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Sends a reminder email on RMP's behalf from the first active account, whose ReturnAddress
    ''' becomes the sender. With no address configured, the user is told and nothing is spooled.
    ''' Otherwise the message is spooled first, and the spool is uploaded only if spooling
    ''' succeeded.
    ''' </summary>
    Private Sub RMP_MailEvent(ByVal ToEmail As String, ByVal Subject As String, ByVal Message As String) Handles RMP.MailEvent
        On Error GoTo PROC_ERR

        Dim cMessage As SJMail.clsMessage
        Dim SenderName As String
        Dim Account As String = ""
        Dim AccountID As Integer
        Dim Send As Boolean
        Dim StopMailing As Boolean

        If Not StopMailing Then
            cMessage = New SJMail.clsMessage
            SenderName = "RMP"
            AccountID = cAccounts.FirstActiveID
            ' The sender address of the reminder (SpoolMessage's SenderEmail) is the account's address.
            Account = cAccounts.Account(AccountID).ReturnAddress
            If Account = "" Then
                MsgBox("Cannot send reminder email. You must configure a mail account to use this feature.")
                Exit Sub
            End If
            ' Only the first semicolon splits the list. For "a@x;b@y;c@z", InStr gives 4, so
            ' To_Email becomes "a@x" and CC becomes "b@y;c@z".
            If InStr(ToEmail, ";") > 0 Then
                'This bit fools it into thinking it's a bcc. Ultimatly it should just set the To: field.
                cMessage.To_Email = Strings.Left(ToEmail, InStr(ToEmail, ";") - 1)
                cMessage.CC = Mid(ToEmail, InStr(ToEmail, ";") + 1)
            Else
                cMessage.To_Email = ToEmail
            End If
            cMessage.Subject = Subject
            cMessage.MessageBody = Message
            cMessage.FromAccountID = AccountID
            ' SpoolMessage returns True on success; only then is the spool uploaded below.
            If Not fSendmail.SpoolMessage(cMessage, Account, SenderName) Then
                MsgBox("Failed to spool message. Path configuration error?")
            Else
                Send = True
            End If
        End If

        'SPOOL with from RMP if RMP has an account
        If Send Then
            fSendmail.UploadSpooledMail()
        End If

        Exit Sub

PROC_ERR:
        cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Caches the full event list in AllEvents so RMP_Closed can redisplay it. The mailer is
    ''' updated only when its form is loaded.
    ''' </summary>
    Private Sub RMP_AllEvents(ByVal colAllEvents As Collection) Handles RMP.AllEvents
        AllEvents = colAllEvents
        If fMailer.Loaded Then
            fMailer.ShowEvents(AllEvents)
        End If
    End Sub

    ''' <summary>
    ''' Hides RMP's main window while keeping the RMP reference itself.
    ''' </summary>
    Private Sub RMP_ShutDownRMP() Handles RMP.ShutDownRMP
        If RMP Is Nothing = False Then
            RMP.HideMain()
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the mailer's event view from the cached AllEvents when RMP closes.
    ''' </summary>
    Private Sub RMP_Closed() Handles RMP.Closed
        If fMailer.Loaded Then
            fMailer.ShowEvents(AllEvents)
        End If
    End Sub

    Private Sub RMP_CheckForUpdate(ByVal SuppressForm As Boolean, ByVal Beta As Boolean) Handles RMP.CheckForUpdate
        CheckForUpdate(SuppressForm, Beta)
    End Sub

    ''' <summary>
    ''' Clears RMP alert records at most once per calendar day. RMPLastCleared holds today's OLE
    ''' Automation date as a whole number of days. When it differs from today's number, every
    ''' setting whose name starts with RMPALERT_ is removed and today's number is stored. With the
    ''' default of 0, the first call always clears.
    ''' </summary>
    Private Sub ClearSentAlerts()
        On Error GoTo PROC_ERR

        Dim iValue As Integer
        Dim LastClear As Integer
        iValue = 0
        LastClear = cSettings.sGet("RMPLastCleared", 0)

        If LastClear <> CLng(Now.Date.ToOADate) Then
            cSettings.DeleteSettingsStartingWith("RMPALERT_")
            cSettings.sSet("RMPLastCleared", CLng(Now.Date.ToOADate))
        End If


        Exit Sub
PROC_ERR:
        cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod)
        Resume Next
    End Sub

#Region "Mail Processing"

    ''' <summary>
    ''' Headers-only check of one account with spam deletion: vDeleteSpam is True and vDownload is
    ''' False.
    ''' </summary>
    Private Sub ScanAndDeleteSpecific(ByVal SpecificID As Integer)
        ProcessMail(True, True, SpecificID, False, False)
        'Deleting a specific account. Not the whole batch.
    End Sub

    ''' <summary>
    ''' Headers-only check of one account without deleting spam.
    ''' </summary>
    Private Sub ScanAndDisplaySpecific(ByVal SpecificID As Integer)
        ProcessMail(False, True, SpecificID, False, False)
    End Sub

    ''' <summary>
    ''' Full download from one account without deleting spam.
    ''' </summary>
    Private Sub RetrieveMailSpecific(ByVal SpecificID As Integer)
        ProcessMail(False, True, SpecificID, True, False)
    End Sub

    ''' <summary>
    ''' Entry point for every mail check. It refuses to start while Checking is True, or when
    ''' AccountID is zero or negative. The three mode flags are stored in form-level fields that
    ''' CheckNextAccount reads later. Then the stop buttons appear, icon flashing starts, and the
    ''' scan timer stops. The header cache, counters and list are emptied before the first account
    ''' is contacted. StopOnID is the given ID for a single-account run and -1 for a run over all
    ''' accounts.
    ''' </summary>
    Private Sub ProcessMail(ByVal vDeleteSpam As Boolean, ByVal SpecificAccount As Boolean, ByVal AccountID As Integer, ByVal vDownload As Boolean, ByVal vDELETEALLMAIL As Boolean)
        On Error GoTo PROC_ERR

        If Checking = True Then
            Exit Sub
        Else
            'it's false
        End If
        If AccountID <= 0 Then
            'no accounts set up?
            MsgBox("Please set up an account first")
            Exit Sub
        End If


        DeleteMail = vDELETEALLMAIL
        Download = vDownload
        DeleteSpam = vDeleteSpam
        ShowStopButtons()
        NewMail = False
        AllAccountsBlank = True
        StopMailTimer()

        StartIconTimer()

        colHeaders.Clear()
        MailCount = 0
        GoodMailCount = 0
        SetupListView()


        ' Single-account runs pass ForceCheck True to the retrieval call, and full runs pass
        ' False.
        CurrentAccID = AccountID
        If SpecificAccount Then
            StopOnID = AccountID
            CheckNextAccount(True)
        Else
            StopOnID = -1
            CheckNextAccount(False)
        End If

        Exit Sub
' Unlike the other handlers, this one does not resume. It clears Checking so later checks are not
' locked out, logs the error, and leaves the method.
PROC_ERR:
        Checking = False
        cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod)
    End Sub

    ''' <summary>
    ''' Starts retrieval for the account in CurrentAccID, setting Checking before anything else.
    ''' Download takes precedence over DeleteMail, and headers-only retrieval is the fallback when
    ''' neither is set. So a call with both Download and DeleteMail True downloads rather than
    ''' deletes.
    ''' </summary>
    Private Sub CheckNextAccount(ByVal ForceCheck As Boolean)
        On Error GoTo PROC_ERR

        Checking = True

        Dim Account_Renamed As SJMail.clsAccount
        Dim strCCPA As String
        strCCPA = CStr(CurrentAccID)
        ' The per-account counter is reset to 0 by removing and re-adding it, since Collection.Add
        ' raises an error on a key that already exists.
        If colCountPerAccount.Contains(strCCPA) Then colCountPerAccount.Remove(strCCPA)
        colCountPerAccount.Add(0, strCCPA)

        Account_Renamed = cAccounts.Account(CurrentAccID)

        If Download Then
            cGetMail.GetMessages(Account_Renamed, DeleteSpam, ForceCheck)
        ElseIf DeleteMail Then
            cGetMail.DeleteAllMail(Account_Renamed)
        Else
            cGetMail.GetHeaders(Account_Renamed, DeleteSpam, ForceCheck)
        End If

        Exit Sub
PROC_ERR:
        cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod)
        Resume Next
    End Sub

#End Region


    ''' <summary>
    ''' Set once StartProgram has run, so a repeated Load event does not start the program twice.
    ''' </summary>
    Private h As Boolean

    Private Sub frmMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        If Not h Then
            StartProgram()
            h = True
        End If
    End Sub

    ''' <summary>
    ''' Sorting for the clicked column is delegated to lvwColumnSorter.
    ''' </summary>
    Private Sub ListServerMail_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListServerMail.ColumnClick
        lvwColumnSorter.DoSort(ListServerMail, e.Column)
    End Sub

    ''' <summary>
    ''' Opens the chosen message from the server, unless DisableReadOnServer is set.
    ''' ClickedMessageID comes from the preceding MouseUp. The row's acctnum sub-item picks the
    ''' account, and the cached header supplies the message's number on that account.
    ''' </summary>
    Private Sub ListServerMail_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListServerMail.DoubleClick
        On Error GoTo PROC_ERR
        If cSettings.sGet("DisableReadOnServer", False) Then Exit Sub
        If ListServerMail.FocusedItem Is Nothing Then Exit Sub
        If ClickedMessageID <> "" Then
            Dim lAccNum As Integer
            lAccNum = CShort(ListServerMail.FocusedItem.SubItems("acctnum").Text)

            Dim tmpMsgNum As Short
            tmpMsgNum = colHeaders(ClickedMessageID).MessageNumThisAcc

            ' The shared mode flags are set to plain viewing before the request is made.
            ViewSource = False
            ViewMessage = True
            DownloadMessage = False
            ForwardToSpamcop = False
            cGetMail.GetSpecificMessage(cAccounts.Account(lAccNum), tmpMsgNum)
        End If

        Exit Sub
PROC_ERR:
        cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' A left click on empty space, or on a row with no acctnum sub-item such as an account row,
    ''' runs the RMP event scan, or clears the header box when there is no RMP. For a message row,
    ''' the row name becomes ClickedMessageID, which the double-click handler and IgnoreOrNot rely
    ''' on. Only a left click also copies the cached headers into txtHeaders. Exceptions are logged,
    ''' not shown.
    ''' </summary>
    Private Sub ListServerMail_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles ListServerMail.MouseUp
        Try
            If eventArgs.Button = System.Windows.Forms.MouseButtons.Left Then
                If ListServerMail.FocusedItem Is Nothing Then
                    If RMP IsNot Nothing Then
                        RMP.ScanEvents()
                    Else
                        txtHeaders.Text = ""
                    End If
                    Exit Sub
                ElseIf ListServerMail.FocusedItem.SubItems("acctnum") Is Nothing Then
                    If RMP IsNot Nothing Then
                        RMP.ScanEvents()
                    Else
                        txtHeaders.Text = ""
                    End If
                    Exit Sub
                End If
            End If

            ' Cleared first, so a failure while reading the focused item leaves no earlier ID
            ' behind.
            ClickedMessageID = ""
            ClickedMessageID = ListServerMail.FocusedItem.Name
            If ClickedMessageID = "" Then Exit Sub
            If ListServerMail.FocusedItem Is Nothing Then Exit Sub
            ' Rows lacking a msgonacct value stop here, with only ClickedMessageID set.
            If Not ListServerMail.FocusedItem.SubItems.ContainsKey("msgonacct") Then Exit Sub
            If ListServerMail.FocusedItem.SubItems("msgonacct").Text = "" Then Exit Sub

            Dim strServer As String
            strServer = cSettings.sGet("Server" & ListServerMail.Items.Item(ClickedMessageID).SubItems("acctnum").Text, "Server")
            If eventArgs.Button = System.Windows.Forms.MouseButtons.Left Then
                txtHeaders.Text = ""
                If colHeaders.Contains(ClickedMessageID) Then txtHeaders.Text = colHeaders(ClickedMessageID).Headers
            End If

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Blocks or unblocks the sender address of every selected row, then rescans the cache so the
    ''' list reflects the change. The address is taken from the From field with ExtractEmail, and
    ''' blank results are skipped. Here colHeaders is indexed by the row's msgnum text converted to
    ''' Integer.
    ''' </summary>
    Private Sub BlockOrUnblockSender(ByVal Unblock As Boolean)
        On Error GoTo PROC_ERR

        Dim strEmail As String
        Dim item As ListViewItem
        Dim MessageID As Integer
        For Each item In ListServerMail.Items
            If item.Selected Then
                MessageID = CInt(item.SubItems("msgnum").Text)
                strEmail = ExtractEmail(colHeaders(MessageID).From)
                'Addtolist and sort
                If Trim(strEmail) <> "" Then
                    If Unblock Then
                        'Removetoblock
                        cBlocked.UnBlockSender(strEmail)
                    Else
                        'Addtoblock and remove from spamlist
                        cBlocked.BlockSender(strEmail)
                    End If
                End If
            End If
        Next item

        RescanCachedMail()

        Exit Sub

PROC_ERR:
        cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Same loop as BlockOrUnblockSender but for the sender's domain. The From field is passed as
    ''' stored, without ExtractEmail and without a blank check.
    ''' </summary>
    Private Sub BlockOrUnblockDomain(ByVal Unblock As Boolean)
        On Error GoTo PROC_ERR

        Dim item As ListViewItem
        Dim MessageID As Integer

        For Each item In ListServerMail.Items
            If item.Selected Then
                MessageID = CInt(item.SubItems("msgnum").Text)
                'Addtolist and sort
                If Unblock Then
                    'Removetoblock
                    cBlocked.UnBlockSenderDomain(colHeaders(MessageID).From)
                Else
                    'Addtoblock and remove from spamlist
                    cBlocked.BlockSenderDomain(colHeaders(MessageID).From)
                End If
            End If
        Next item

        RescanCachedMail()

        Exit Sub

PROC_ERR:
        cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Blocks or unblocks the recipient domain of each selected row, passing the To_Email field as
    ''' stored, then rescans.
    ''' </summary>
    Private Sub BlockOrUnblockRecipDomain(ByVal Unblock As Boolean)
        On Error GoTo PROC_ERR

        Dim item As ListViewItem
        Dim MessageID As Integer

        For Each item In ListServerMail.Items
            If item.Selected Then
                MessageID = CInt(item.SubItems("msgnum").Text)

                If Unblock Then
                    cBlocked.UnBlockRecipDomain(colHeaders(MessageID).To_Email)
                Else
                    cBlocked.BlockRecipDomain(colHeaders(MessageID).To_Email)
                End If
            End If
        Next item

        RescanCachedMail()

        Exit Sub

PROC_ERR:
        cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Walks SelectedItems directly rather than testing every row. The extracted recipient must
    ''' contain @ to be passed on: for example, "list-server" is skipped while "a@x" is blocked or
    ''' unblocked.
    ''' </summary>
    Private Sub BlockOrUnblockRecip(ByVal Unblock As Boolean)
        On Error GoTo PROC_ERR

        Dim item As ListViewItem
        Dim MessageID As Integer
        Dim strRecip As String
        For Each item In ListServerMail.SelectedItems
            MessageID = CInt(item.SubItems("msgnum").Text)
            strRecip = ExtractEmail(colHeaders(MessageID).To_Email)
            'Like as not, a recipient without an @ is a number server or a list or something.
            'blockrecip should only be used for individual email addresses.
            If InStr(strRecip, "@") <> 0 Then
                If Unblock Then
                    cBlocked.UnBlockRecip(strRecip)
                Else
                    cBlocked.BlockRecip(strRecip)
                End If
            End If
        Next item

        RescanCachedMail()

        Exit Sub

PROC_ERR:
        cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod)
        Resume Next
    End Sub

    Private Sub fMailer_CheckForUpdate() Handles fMailer.CheckForUpdate
        CheckForUpdate(False, False)
    End Sub

    Private Sub fMailer_ClientSizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fMailer.ClientSizeChanged

    End Sub

    Private Sub fMailer_ReadServerMessage(ByVal MsgID As String) Handles fMailer.ReadServerMessage
        ClickedMessageID = MsgID
        ReadMessageFromServer()
    End Sub

    Private Sub fMailer_ViewMessageSource(ByVal MsgID As String) Handles fMailer.ViewMessageSource
        ClickedMessageID = MsgID
        ViewSelectedSource()
    End Sub

    ''' <summary>
    ''' Lets the mailer window reuse BlockOrUnblockRecip, which reads its selection from
    ''' ListServerMail. Each row whose msgnum equals one of the passed numbers is selected, and rows
    ''' with a missing or empty msgnum are skipped. Each number scans the whole list, so the work
    ''' grows with the count of numbers times the count of rows.
    ''' </summary>
    Private Sub fMailer_BlockOrUnblockRecip(ByVal Unblock As Boolean, ByRef cMessageNumbers As Collection) Handles fMailer.BlockOrUnblockRecip
        Dim j As Short

        'Firstly, clear the selection on the main ListServerMail control
        cSubs.BusyMouse()
        For j = 0 To ListServerMail.Items.Count - 1
            ListServerMail.Items(CInt(j)).Selected = False
        Next

        For j = 1 To cMessageNumbers.Count
            Dim item As ListViewItem
            For Each item In ListServerMail.Items
                If item.SubItems("msgnum") Is Nothing = False Then
                    If item.SubItems("msgnum").Text <> "" Then
                        If CShort(item.SubItems("msgnum").Text) = cMessageNumbers.Item(j) Then
                            item.Selected = True
                        End If
                    End If
                End If
            Next item
        Next j
        cSubs.NormalMouse()
        'Then, simulate the selection operation of the main control.
        BlockOrUnblockRecip(Unblock)

    End Sub

    Private Sub fMailer_BounceMessage(ByRef cMessage As SJMail.clsMessage, ByVal ToWhom As String) Handles fMailer.BounceMessage
        Bounce(cMessage, ToWhom)
    End Sub

    ''' <summary>
    ''' Starts a download over all accounts with spam deletion off, then uploads spooled mail.
    ''' </summary>
    Private Sub fMailer_UploadAndDownloadMail() Handles fMailer.UploadAndDownloadMail
        DownloadMail(False)
        UploadMail()
    End Sub

    Private Sub fMailer_DownloadMailNoUpload() Handles fMailer.DownloadMailNoUpload
        DownloadMail(False)
    End Sub

    ''' <summary>
    ''' Downloads from the chosen account with spam deletion on, then uploads spooled mail.
    ''' </summary>
    Private Sub fMailer_UpDownWithClearFrom(ByVal AccountID As Integer) Handles fMailer.UpDownWithClearFrom
        DownloadFromAccount(True, AccountID)
        UploadMail()
    End Sub

    ''' <summary>
    ''' Full download over all accounts with spam deletion, then upload.
    ''' </summary>
    Private Sub fMailer_UpDownWithClear() Handles fMailer.UpDownWithClear
        DownloadMail(True)
        UploadMail()
    End Sub

    Private Sub fMailer_DLWithClear() Handles fMailer.DLWithClear
        DownloadMail(True)
    End Sub

    Private Sub fMailer_DLWithClearFrom(ByVal AccountID As Integer)
        DownloadFromAccount(True, AccountID)
    End Sub

    Private Sub fMailer_DLFrom(ByVal AccountID As Integer) Handles fMailer.DLFrom
        DownloadFromAccount(False, AccountID)
    End Sub

    ''' <summary>
    ''' The Checking test matches the one inside ProcessMail, so a request made during a check is
    ''' simply ignored.
    ''' </summary>
    Private Sub DownloadFromAccount(ByVal WithDeleteSpam As Boolean, ByVal AccountID As Integer)
        Try
            If Not Checking Then
                ProcessMail(WithDeleteSpam, True, AccountID, True, False)
            End If

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Runs over all accounts (SpecificAccount is False), starting from the first active one.
    ''' </summary>
    Private Sub DownloadMail(ByVal WithDeleteSpam As Boolean)
        If Not Checking Then
            ProcessMail(WithDeleteSpam, False, cAccounts.FirstActiveID(), True, False)
        End If
    End Sub

    Private Sub fMailer_UploadMail() Handles fMailer.UploadMail
        UploadMail()
    End Sub

    ''' <summary>
    ''' Sending is raised before the spool upload starts.
    ''' </summary>
    Private Sub UploadMail()
        Sending = True
        fSendmail.UploadSpooledMail()
    End Sub

    ''' <summary>
    ''' Opens the local filter editor modally, and is unavailable during a check. Once the editor
    ''' closes, the list is rebuilt from the changed filters. DisplayFilters(True) selects local
    ''' filters, while ServerFilters passes False on a separate form.
    ''' </summary>
    Private Sub LocalFilters()
        On Error GoTo PROC_ERR
        If Checking Then Exit Sub
        fLocalFilters.DisplayFilters(True)
        fLocalFilters.ShowDialog()
        RefillList()

        Exit Sub
PROC_ERR:
        cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Server-side counterpart of LocalFilters, with the same Checking guard and list refill.
    ''' </summary>
    Private Sub ServerFilters()
        On Error GoTo PROC_ERR

        If Checking Then Exit Sub
        fFilters.DisplayFilters(False)
        fFilters.ShowDialog()
        RefillList()

        Exit Sub
PROC_ERR:
        cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod)
        Resume Next
    End Sub

    Private Sub fmailer_QuitProg() Handles fMailer.QuitProg
        ExitProg()
    End Sub

    ''' <summary>
    ''' Adds the recipient of the last clicked message to the ignore list, or removes it.
    ''' ClickedMessageID is set by MouseUp, and the address is extracted from To_Email. The cache is
    ''' then rescanned.
    ''' </summary>
    Private Sub IgnoreOrNot(ByVal Ignore As Boolean)
        On Error GoTo PROC_ERR

        Dim strEmail As String
        strEmail = ExtractEmail(colHeaders(ClickedMessageID).To_Email)
        'Addtolist and sort
        If Ignore Then
            'Removetoblock
            cBlocked.IgnoreRecipient(strEmail)
        Else
            cBlocked.UnIgnoreRecipient(strEmail)
        End If

        RescanCachedMail()

        Exit Sub

PROC_ERR:
        cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod)
        Resume Next
    End Sub

    Public Sub fMailer_ShowSettings() Handles fMailer.ShowSettings
        ShowSettings()
    End Sub

    ''' <summary>
    ''' Refuses to open during a check. The scan timer is stopped while the modal settings form is
    ''' open. Afterwards the account menus, form translation and settings are reloaded. Then either
    ''' a headers-only scan of all accounts runs at once (when ScanOnStart is set), or the scan
    ''' timer restarts.
    ''' </summary>
    Private Sub ShowSettings()
        If Checking Then Exit Sub
        On Error GoTo PROC_ERR

        StopMailTimer()


        Dim fSettings1 As frmSettings
        fSettings1 = New frmSettings
        fSettings1.ShowDialog()
        SetupAccountMenus(tsMain)
        cLang.TranslateForm(Me)
        ReadSettings()

        If cSettings.sGet("ScanOnStart", False) = True Then
            ProcessMail(False, False, cAccounts.FirstActiveID(), False, False)
        Else
            StartMailScanTimer()
        End If

        Exit Sub
PROC_ERR:
        cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod)
        Resume Next
    End Sub


    ''' <summary>
    ''' Each tick toggles the tray icon; ProcessMail starts this timer through StartIconTimer.
    ''' </summary>
    Private Sub TimerIconFlash_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TimerIconFlash.Tick
        SwapTrayIcon()
    End Sub

    ''' <summary>
    ''' Empties the result list on this form, and on the mailer too when it is loaded, before a new
    ''' check fills them.
    ''' </summary>
    Private Sub SetupListView()
        On Error GoTo PROC_ERR

        ListServerMail.BeginUpdate()
        ' The sorter is detached while the items are cleared. It is then reattached with the order
        ' reset to ascending for the new results, unless the list is shown unsorted.
        ListServerMail.ListViewItemSorter = Nothing
        ListServerMail.Items.Clear()
        ListServerMail.EndUpdate()
        ListServerMail.ListViewItemSorter = lvwColumnSorter
        If lvwColumnSorter.Order <> System.Windows.Forms.SortOrder.None Then lvwColumnSorter.Order = System.Windows.Forms.SortOrder.Ascending
        If fMailer Is Nothing = False Then
            If fMailer.Loaded Then
                ' The mailer's list is left without a sorter after clearing; only this form's list
                ' gets lvwColumnSorter back.
                fMailer.ListServerMail.BeginUpdate()
                fMailer.ListServerMail.ListViewItemSorter = Nothing
                fMailer.ListServerMail.Items.Clear()
                fMailer.ListServerMail.EndUpdate()
            End If
        End If


        Exit Sub
PROC_ERR:
        cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod)
        Resume Next
    End Sub

End Class
