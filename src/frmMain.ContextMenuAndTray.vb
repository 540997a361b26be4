' Drives the right-click menu of the server mail list, the tray icon, the status-strip items, and
' several startup and registration helpers. ctxRightClick_Opening records the focused item's key
' in ClickedMessageID, and the later menu handlers read that value instead of looking at the list
' again. Fetching a message sets the shared flags ViewSource, ViewMessage, DownloadMessage and
' ForwardToSpamcop together and then calls cGetMail.GetSpecificMessage. Downloads are queued in
' MsgsToDownload and taken off one at a time by DownloadQueuedMessages. Status text goes through
' UpdateTssDownload, which runs the change on the form's thread.
Option Strict Off
Option Explicit On
Imports SJMail

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
#End Region
	
#Region "Private Constants and Variables"
#End Region
    ''' <summary>
    ''' Decides whether the menu acts on a message. ZeroItem becomes true when nothing is focused,
    ''' the key is not in the list, or the item has no "msgonacct" subitem. In that case every
    ''' dropdown item is disabled except Unsorted and Edit Filters.
    ''' </summary>
    Private Sub ctxRightClick_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ctxRightClick.Opening
        Dim Msg As String
        Dim AccNum As Short
        Dim ZeroItem As Boolean
        Dim AccName As String

        If ListServerMail.FocusedItem Is Nothing Then
            ZeroItem = True
            ClickedMessageID = ""
        Else
            ' Items are enabled first, so a focused item that fails the checks below is disabled
            ' again by the ZeroItem branch.
            SJVars.clsShared.cMenuSubs.EnableDropdownItems(ctxRightClick)
            ClickedMessageID = ListServerMail.FocusedItem.Name
        End If

        If ListServerMail.Items.ContainsKey(ClickedMessageID) Then
            If ListServerMail.Items(ClickedMessageID).SubItems.ContainsKey("msgonacct") Then
                ' AccNum is the message's number on its account, taken from the item's "msgonacct"
                ' column.
                AccNum = CShort(ListServerMail.Items(ClickedMessageID).SubItems("msgonacct").Text)
            Else
                ZeroItem = True
            End If
        Else
            ZeroItem = True
        End If

        If ZeroItem Then
            SJVars.clsShared.cMenuSubs.DisableDropdownItems(ctxRightClick)
            UnsortedToolStripMenuItem.Enabled = True
            ctxEditFilters.Enabled = True
        Else
            ' The second argument of sGet is the fallback. For an acctnum column of "2" the key is
            ' "Server2", and "Server" is returned when that key is missing.
            AccName = SJVars.clsShared.cSettings.sGet("Server" & ListServerMail.Items(ClickedMessageID).SubItems("acctnum").Text, "Server")
            ' With AccNum 5 and account name "Home", the item reads "Read Message 5 on Home".
            ctxReadMessage.Text = "Read Message " & AccNum & " on " & AccName
            ctxViewSource.Text = "View Message " & AccNum & " Source"

            Msg = ListServerMail.Items(ClickedMessageID).SubItems("filter").Text
            ' Filter names that begin with "Bayes" hide the edit item. Any other name is shown
            ' inside quotes in the caption.
            If Not Msg.StartsWith("Bayes") Then
                ctxEditThisFilter.Text = "Edit Filter '" & Msg & "'"
                ctxEditThisFilter.Visible = True
            Else
                ctxEditThisFilter.Visible = False
            End If
        End If

    End Sub

    Private Sub ViewSourceToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ctxViewSource.Click
        ViewSelectedSource()
    End Sub

    ''' <summary>
    ''' Refuses to run while a check or send is in progress and only posts a busy message.
    ''' </summary>
    Private Sub ViewSelectedSource()
        If Checking Or Sending Then
            UpdateTssDownload("BUSY: Cannot open message")
            Exit Sub
        End If

        UpdateTssDownload("Fetching selected message")
        ' The error handler is set after the busy check. Any error from here on is logged and
        ' execution continues at the next statement.
        On Error GoTo ErrorHandler

        ' Exactly one of the four mode flags is set, so GetSpecificMessage runs in source-view
        ' mode. DownloadQueuedMessages sets the same flags for download mode.
        ViewSource = True
        ViewMessage = False
        DownloadMessage = False
        ForwardToSpamcop = False

        ' With an empty ClickedMessageID nothing is fetched, and the status stays at "Fetching
        ' selected message".
        If ClickedMessageID <> "" Then
            'Have a valid message so call for the body from the server
            Dim cm As clsMessage = CType(colHeaders.Item(ClickedMessageID), clsMessage)
            ' The header's account ID and its per-account message number identify the message on
            ' the server.
            Dim AccID As Short = CShort(cm.FromAccountID)
            Dim MsgNum As Short = cm.MessageNumThisAcc
            cGetMail.GetSpecificMessage(cAccounts.Account(AccID), MsgNum)
        End If

        Return

ErrorHandler:
        SJVars.clsShared.cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod)
        Resume Next

    End Sub

    ''' <summary>
    ''' Takes the keys of all selected list items and passes them to the shared download path.
    ''' </summary>
    Private Sub DownloadToInboxToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ctxDownloadToInbox.Click
        Dim colIDs As Collection
        colIDs = SelectedMessageIDs()
        DownloadCopyToInbox(colIDs)
    End Sub

    ''' <summary>
    ''' Adds each header found in colHeaders to MsgsToDownload and then starts the queue.
    ''' fMailer_DownloadCopyToInbox uses the same path.
    ''' </summary>
    Private Sub DownloadCopyToInbox(ByVal colIDs As Collection)

        On Error GoTo ErrorHandler
        ' While checking or sending, the call returns before anything is queued.
        If Checking Or Sending Then Exit Sub

        Dim cMsg As clsMessage
        Dim ID As String

        'For each ID, find the message associated with that ID and download it
        For Each ID In colIDs
            cMsg = CType(colHeaders.Item(ID), clsMessage)
            ' IDs whose header is Nothing are skipped rather than queued.
            If Not cMsg Is Nothing Then
                MsgsToDownload.Add(cMsg)
            End If
        Next
        ' DownloadQueuedMessages fetches only the first queued message per call. The others stay
        ' in MsgsToDownload.
        DownloadQueuedMessages()

        Return

ErrorHandler:
        SJVars.clsShared.cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod)
        Resume Next

    End Sub


    ''' <summary>
    ''' Walks every list item and tests Selected on each one. Every selected item with a non-empty
    ''' key is bounced to the address that ExtractEmail takes from its From field.
    ''' </summary>
    Private Sub BounceSelectedToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ctxBounceSelected.Click
        Dim cMessage As clsMessage
        Dim ID As String
        For Each i As System.Windows.Forms.ListViewItem In ListServerMail.Items
            If i.Selected Then
                ID = i.Name
                If ID <> "" Then
                    cMessage = CType(colHeaders.Item(ID), clsMessage)
                    Bounce(cMessage, ExtractEmail(cMessage.From))
                End If
            End If
        Next
        ' The notice is shown whether or not any message was selected.
        MsgBox("Selected messages have been bounced. If you change your mind, delete the outbound messages before you do another 'send/receive mail'")
    End Sub

    ''' <summary>
    ''' The Boolean passed to the block helpers means "unblock": False blocks and True unblocks. The
    ''' same sense holds for the sender, domain and recipient handlers below.
    ''' </summary>
    Private Sub BlockSendersAddressToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BlockSendersAddressToolStripMenuItem.Click
        BlockOrUnblockSender(False)
    End Sub

    Private Sub UnblockSendersEmailToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles UnblockSendersEmailToolStripMenuItem.Click
        BlockOrUnblockSender(True)
    End Sub

    Private Sub BlockSendersDomainToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BlockSendersDomainToolStripMenuItem.Click
        BlockOrUnblockDomain(False)
    End Sub

    Private Sub UnblockSendersDomainToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles UnblockSendersDomainToolStripMenuItem.Click
        BlockOrUnblockDomain(True)
    End Sub

    Private Sub BlockUnblockToolStripMenuItem_DropDownOpening(ByVal sender As Object, ByVal e As EventArgs) Handles BlockUnblockToolStripMenuItem.DropDownOpening

    End Sub

    ''' <summary>
    ''' The recipient variants follow the same convention: False blocks and True unblocks.
    ''' </summary>
    Private Sub BlockRecipientEmailToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BlockRecipientEmailToolStripMenuItem.Click
        BlockOrUnblockRecip(False)
    End Sub

    Private Sub UnblockRecipientEmailToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles UnblockRecipientEmailToolStripMenuItem.Click
        BlockOrUnblockRecip(True)
    End Sub

    Private Sub BlockRecipientDomainToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BlockRecipientDomainToolStripMenuItem.Click
        BlockOrUnblockRecipDomain(False)
    End Sub

    Private Sub UnblockRecipientDomainToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles UnblockRecipientDomainToolStripMenuItem.Click
        BlockOrUnblockRecipDomain(True)
    End Sub

    ''' <summary>
    ''' IgnoreOrNot uses the opposite sense from the block helpers: True ignores the recipient.
    ''' </summary>
    Private Sub IgnoreRecipientToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles IgnoreRecipientToolStripMenuItem.Click
        IgnoreOrNot(True)
    End Sub

    Private Sub DontIgnoreRecipientToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DontIgnoreRecipientToolStripMenuItem.Click
        IgnoreOrNot(False)
    End Sub

    ''' <summary>
    ''' Uses the message recorded by ctxRightClick_Opening rather than the current selection.
    ''' </summary>
    Private Sub ShowBayesAnalysisToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ShowBayesAnalysisToolStripMenuItem.Click
        Dim cMessage As clsMessage
        cMessage = CType(colHeaders.Item(ClickedMessageID), clsMessage)
        ShowBayesBreakdown(cMessage)
    End Sub

    Private Sub CreateFilterFromMessageToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CreateFilterFromMessageToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        MsgBox("Not Implemented")
        Exit Sub
ErrorHandler:
        SJVars.clsShared.cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Reads the filter name again from the remembered item and opens the filters form on it.
    ''' RefillList then runs so the list reflects any edits. An empty ClickedMessageID or an empty
    ''' filter name does nothing.
    ''' </summary>
    Private Sub EditThisFilterToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ctxEditThisFilter.Click
        Dim Filter As String
        On Error GoTo ErrorHandler
        If ClickedMessageID = "" Then Exit Sub
        Filter = ListServerMail.Items(ClickedMessageID).SubItems("filter").Text
        If Filter <> "" Then
            fFilters.DisplayFilters(False)
            fFilters.ShowFilter(Filter)
            RefillList()
        End If
        Exit Sub

ErrorHandler:
        SJVars.clsShared.cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    Private Sub EditFiltersToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ctxEditFilters.Click
        LocalFilters()
    End Sub

    Private Sub ctxReadMessage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ctxReadMessage.Click
        ReadMessageFromServer()
    End Sub

    Private Sub NotifyIcon1_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles NotifyIcon1.DoubleClick
    End Sub

    ''' <summary>
    ''' Left click shows the window. Middle click starts a mail check on the first active account
    ''' unless a check is already running. Other buttons are ignored.
    ''' </summary>
    Private Sub NotifyIcon1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Left Then
            DoShowWindow()
        ElseIf e.Button = Windows.Forms.MouseButtons.Middle Then
            If Not Checking Then
                ProcessMail(False, False, cAccounts.FirstActiveID(), False, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs the same manual check as a middle click on the tray icon.
    ''' </summary>
    Private Sub tssAutoScan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tssAutoScan.Click
        ' Manual check
        If Not Checking Then
            ProcessMail(False, False, cAccounts.FirstActiveID(), False, False)
        End If
    End Sub

    ''' <summary>
    ''' The balloon asks to be shown for 10000 ms and carries the version text supplied by the
    ''' updater event.
    ''' </summary>
    Private Sub Updater_NewVersionAvailable(ByVal VersionString As String) Handles Updater.NewVersionAvailable
        tssUpdate.Text = "New version available"
        NotifyIcon1.ShowBalloonTip(10000, "Update available", VersionString & " is available. Click here for details.", System.Windows.Forms.ToolTipIcon.Info)
    End Sub

    ''' <summary>
    ''' Clears the balloon's icon, text and title, then lets pending window messages run before the
    ''' update check starts.
    ''' </summary>
    Private Sub NotifyIcon1_BalloonTipClicked(ByVal sender As Object, ByVal e As EventArgs) Handles NotifyIcon1.BalloonTipClicked
        NotifyIcon1.BalloonTipIcon = ToolTipIcon.None
        NotifyIcon1.BalloonTipText = ""
        NotifyIcon1.BalloonTipTitle = ""
        Spacejock.cDelay.DoEvents()
        CheckForUpdate(False, False)
    End Sub

    Private Sub tssUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tssUpdate.Click
        CheckForUpdate(False, False)
    End Sub

    ''' <summary>
    ''' Does nothing when NoRMP is set or RMP is Nothing. tsbRMP is disabled while RefreshDates and
    ''' ScanEvents run, and enabled again afterwards.
    ''' </summary>
    Private Sub RedisplayEvents()
        If Not NoRMP Then
            If RMP IsNot Nothing Then
                tsbRMP.Enabled = False
                RMP.RefreshDates()
                RMP.ScanEvents()
                tsbRMP.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds a new Collection of the keys of the selected items, skipping items with an empty key.
    ''' It is empty when nothing is selected.
    ''' </summary>
    Private Function SelectedMessageIDs() As Collection
        Dim Item As System.Windows.Forms.ListViewItem
        Dim ID As String
        Dim colIDs As Collection
        colIDs = New Collection
        For Each Item In ListServerMail.SelectedItems
            ID = Item.Name
            If ID <> "" Then
                colIDs.Add(ID)
            End If
        Next
        SelectedMessageIDs = colIDs
    End Function
    ''' <summary>
    ''' Switches the shared flags to download mode. It then takes the first queued message, removes
    ''' it before fetching, and requests it from its account. An empty queue only changes the flags.
    ''' </summary>
    Private Sub DownloadQueuedMessages()
        Dim MsgNum As Short
        Dim AccNum As Integer
        Dim cMessage As clsMessage

        ViewSource = False
        ViewMessage = False
        DownloadMessage = True
        ForwardToSpamcop = False

        'If we have a msg in the collection, work through it
        If MsgsToDownload.Count > 0 Then
            'have a valid message
            cMessage = CType(MsgsToDownload.Item(1), clsMessage)
            ' VB Collections are 1-based, so item 1 is the oldest queued message.
            MsgsToDownload.Remove(1)
            MsgNum = cMessage.MessageNumThisAcc
            AccNum = cMessage.FromAccountID
            cGetMail.GetSpecificMessage(cAccounts.Account(AccNum), MsgNum)
        End If
    End Sub

    ''' <summary>
    ''' Editing an event from the mailer window only runs once RMPStarted is True. The events are
    ''' then scanned again.
    ''' </summary>
    Private Sub fMailer_EditEvent(ByVal EventID As String) Handles fMailer.EditEvent
        If RMPStarted = True Then
            RMP.EditEvent(EventID, False, False)
            RMP.ScanEvents()
        End If
    End Sub

    ''' <summary>
    ''' Pending log actions are written out first, so the opened file includes them.
    ''' </summary>
    Private Sub ViewLogFileToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ViewLogFileToolStripMenuItem.Click
        SJVars.clsShared.cLog.WriteActionsToLog()
        SJVars.clsShared.cFile.RunFile(SJVars.clsShared.cLog.CurrentLogFilename)
    End Sub

    ''' <summary>
    ''' Stops the mail timer and the update timer before running the check with its second argument
    ''' set to True.
    ''' </summary>
    Private Sub CheckForBetaVersionToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CheckForBetaVersionToolStripMenuItem.Click
        StopMailTimer()
        TimerUpdateCheck.Enabled = False
        CheckForUpdate(False, True)
    End Sub

    ''' <summary>
    ''' Reads settings stored under indexed keys for slots 0 to 19 and turns each slot into an
    ''' account with a POP3 server and an SMTP server. For slot 0 the keys are "TITLE0", "SERVER0"
    ''' and so on, and the default title is "Account 1". Each slot runs in its own Try, so a failure
    ''' is logged and the loop moves on. SaveAccounts runs once, after the loop.
    ''' </summary>
    Private Sub ConvertOldAccounts()

        Dim cPOP As clsServer
        Dim cSMTP As clsServer
        Dim cAcct As clsAccount

        For lngCount As Integer = 0 To 19
            Try
                cAcct = New clsAccount
                cAcct.ID = -1
                cAcct.Title = SJVars.clsShared.cSettings.sGet("TITLE" & CStr(lngCount), "Account " & CStr(lngCount + 1))
                cAcct.CheckAcc = SJVars.clsShared.cSettings.sGet("CHECK" & CStr(lngCount), True)
                cAcct.StopAtLast = SJVars.clsShared.cSettings.sGet("STOPATLAST" & CStr(lngCount), True)
                cAcct.ReturnAddress = SJVars.clsShared.cSettings.sGet("ReplyAddress" & CStr(lngCount), "")
                cAcct.DisplayName = SJVars.clsShared.cSettings.sGet("DisplayName" & CStr(lngCount), "")

                cPOP = New clsServer
                ' The stored password goes through DecryptWithUnwrap before it is assigned.
                cPOP.Password = SJVars.clsShared.cDecrypt.DecryptWithUnwrap( _
                     SJVars.clsShared.cSettings.sGet("YM2PWD" & CStr(lngCount), ""))
                cPOP.Username = SJVars.clsShared.cSettings.sGet("UNAME" & CStr(lngCount), "")
                cPOP.Address = SJVars.clsShared.cSettings.sGet("SERVER" & CStr(lngCount), "")
                ' 110 and 25 are the standard POP3 and SMTP ports and are used when no port is
                ' stored.
                cPOP.Port = SJVars.clsShared.cSettings.sGet("POP3PORT" & CStr(lngCount), 110)
                cPOP.Title = cPOP.Address

                ' A slot with no POP3 server address is logged and skipped. No servers or account
                ' are added for it.
                If cPOP.Address = "" Then
                    SJVars.clsShared.cLog.AddAction("Skipping conversion of Account " & cAcct.Title, "", "")
                    Continue For
                End If

                ' The server is added first and its ID is read afterwards for cAcct.POPID. SMTPID
                ' is set the same way below.
                If Not AddUpdatePOP3(cPOP) Then
                    MsgBox("Error adding pop3 account " & cPOP.Title)
                End If
                cAcct.POPID = cPOP.ID

                cSMTP = New clsServer
                cSMTP.Address = SJVars.clsShared.cSettings.sGet("SMTP" & CStr(lngCount), "")
                cSMTP.AuthorisationRqd = SJVars.clsShared.cSettings.sGet("SMTPAUTH" & CStr(lngCount), "")
                cSMTP.Port = SJVars.clsShared.cSettings.sGet("SMTPPORT" & CStr(lngCount), 25)
                cSMTP.Password = SJVars.clsShared.cDecrypt.DecryptWithUnwrap( _
                     SJVars.clsShared.cSettings.sGet("YM2SMTPPWD" & CStr(lngCount), ""))
                cSMTP.Username = SJVars.clsShared.cSettings.sGet("SMTPUNAME" & CStr(lngCount), "")
                cSMTP.Title = cSMTP.Address
                If Not AddUpdateSMTP(cSMTP) Then
                    MsgBox("Error adding smtp account " & cSMTP.Title)
                End If
                cAcct.SMTPID = cSMTP.ID

                If cAccounts.AddReplace(cAcct) Then
                    'OK
                Else
                    MsgBox("Error adding " & cAcct.Title)
                End If

            Catch ex As Exception
                SJVars.clsShared.cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            End Try
        Next

        cAccounts.SaveAccounts()

    End Sub

    ''' <summary>
    ''' Runs only while Sig1.txt does not exist. The old single signature setting is written to that
    ''' file with each Chr(1) turned into a line break, so "Regards" &amp; Chr(1) &amp; "Sam"
    ''' becomes two lines.
    ''' </summary>
    Private Sub ConvertOldSigs()
        If Not SJVars.clsShared.cFile.FileExists(IO.Path.Combine(SIGSFOLDER, "Sig1.txt")) Then
            Dim strSignature As String = Replace(SJVars.clsShared.cSettings.sGet("SIGNATURE", ""), Chr(1), vbCrLf)
            Call SJVars.clsShared.cFile.WriteTextFile(IO.Path.Combine(SIGSFOLDER, "Sig1.txt"), strSignature, False)
            SJVars.clsShared.cSettings.SaveSettings(IO.Path.Combine(SETTINGSFOLDER, "yMail.ini"))
            SJVars.clsShared.cSettings.DeleteSettingByName("Signature")
        End If
    End Sub
    ''' <summary>
    ''' "---" marks a missing value. MessageFolder is moved to the path settings only when the old
    ''' settings have it and the path settings do not. The old folder keys are then deleted and both
    ''' ini files saved. If Paths.ini already has the value, the old keys are left in place.
    ''' </summary>
    Private Sub ConvertOldSettings()
        If SJVars.clsShared.cSettings.sGet("MessageFolder", "---") <> "---" Then
            If cPathSettings.RetrieveWithDefault("MessageFolder", "---") = "---" Then
                cPathSettings.sSet("MessageFolder", SJVars.clsShared.cSettings.sGet("MessageFolder", SETTINGSFOLDER))
                SJVars.clsShared.cSettings.DeleteSettingByName("MessageFolder")
                SJVars.clsShared.cSettings.DeleteSettingByName("DataFolder")
                SJVars.clsShared.cSettings.DeleteSettingByName("FilterFolder")
                SJVars.clsShared.cSettings.DeleteSettingByName("SpamFolder")
                SJVars.clsShared.cSettings.DeleteSettingByName("ImportMailStore")
                SJVars.clsShared.cSettings.SaveSettings(IO.Path.Combine(SETTINGSFOLDER, "yMail.ini"))
                cPathSettings.SaveSettings(IO.Path.Combine(SETTINGSFOLDER, "Paths.ini"))
            End If
        End If
    End Sub

    Private Sub ListServerMail_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ListServerMail.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Counts are stored under the account ID as a string, so ID 3 reads key "3". An ID with no
    ''' entry gives 0.
    ''' </summary>
    Private Function MsgCount(ByVal ID As Integer) As Integer
        Dim Txt As String
        Txt = CStr(ID)
        If colCountPerAccount.Contains(Txt) Then
            MsgCount = CType(colCountPerAccount.Item(Txt), Integer)
        Else
            MsgCount = 0
        End If
    End Function

    ''' <summary>
    ''' Sends the mailer window's download requests through the same queueing path as the context
    ''' menu.
    ''' </summary>
    Private Sub fMailer_DownloadCopyToInbox(ByVal colIDs As Collection) Handles fMailer.DownloadCopyToInbox
        DownloadCopyToInbox(colIDs)
    End Sub

    ''' <summary>
    ''' Font name and size come from settings, with the DEFAULT_ constants as fallbacks. The mailer
    ''' window is updated only when it is loaded.
    ''' </summary>
    Private Sub SetFonts()
        ListServerMail.Font = New System.Drawing.Font(SJVars.clsShared.cSettings.sGet("NewFontName", DEFAULT_FONT_NAME) _
                                   , SJVars.clsShared.cSettings.sGet("FontSize", DEFAULT_FONT_SIZE), Drawing.FontStyle.Regular)
        If fMailerLoaded() Then
            fMailer.SetFontSizes()
            fMailer.SetupAccountMenus()
        End If
    End Sub

    Public Delegate Sub UpdateTssDownloadHandler(ByVal strText As String)
    ''' <summary>
    ''' Invoke runs the update on the form's thread and waits for it, so worker threads can call
    ''' this method.
    ''' </summary>
    Private Sub UpdateTssDownload(ByVal strText As String)
        Me.Invoke(New UpdateTssDownloadHandler(AddressOf UpdateTssCallByHandlerOnly), strText)
    End Sub
    ''' <summary>
    ''' Empty text clears the status and its image, unless the current text contains "error" in any
    ''' case. For example, "Download ERROR" stays until other text replaces it.
    ''' </summary>
    Private Sub UpdateTssCallByHandlerOnly(ByVal strText As String)
        If strText = "" Then
            If InStr(tssDownload.Text, "error", CompareMethod.Text) <= 0 Then
                tssDownload.Image = Nothing
                tssDownload.Text = ""
            End If
        Else
            tssDownload.Text = strText
        End If
    End Sub

    Public Delegate Sub ViewEmailHandler(ByRef cMessage As clsMessage)
    ''' <summary>
    ''' Creates a new frmEmail and loads the message into it.
    ''' </summary>
    Private Sub ViewEmail(ByRef cMessage As clsMessage)
        Dim frm As New frmEmail
        frm.ReadMessage(cMessage)
    End Sub


#Region "Mail Client Routines"
    Public Delegate Sub AddNewMsgToMailerHandler(ByVal NewFilename As String, ByVal MessageFolder As String, ByRef cMessage As clsMessage)
    ''' <summary>
    ''' When the mailer window is loaded it takes the new message. Otherwise the folder's counters
    ''' are updated directly: AddToUnreadTag is called with 0, and the folder's last-message tag is
    ''' set to this message.
    ''' </summary>
    Private Sub AddNewMsgToMailer(ByVal NewFilename As String, ByVal MessageFolder As String, ByRef cMessage As clsMessage)
        If fMailerLoaded() Then
            fMailer.AddNewMessage(NewFilename, MessageFolder, cMessage)
        Else
            cCounters.AddToUnreadTag(MessageFolder, 0)
            cCounters.AddToLastMessageTag(MessageFolder, cMessage)
        End If
    End Sub

    Public Delegate Sub AddMessageToListsHandler(ByRef cMessage As clsMessage)
    Public Delegate Sub AddNoticeToListsHandler(ByVal NoteString As String)
    Public Delegate Sub AddServerToListsHandler(ByVal ServerName As String)
    Public Delegate Sub BeginUpdateHandler()
    Public Delegate Sub DoNextAccountHandler()
    Public Delegate Sub EndUpdateHandler()
    Public Delegate Sub MailerFinishSendHandler(ByVal strStatus As String)
    Public Delegate Sub NotifyFinishedGettingMailHandler(ByVal strStatus As String)
    Public Delegate Sub ReplaceServerStatusHandler(ByVal ServerString As String, ByVal StatusString As String)
    Public Delegate Sub StopIconFlashHandler()
    Public Delegate Sub UpdateCacheHandler(ByVal OldFilename As String, ByVal NewFilename As String, ByRef cMessage As clsMessage)
#End Region

#Region "MainForm"


    Private Sub UnsortedToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles UnsortedToolStripMenuItem.Click
        ' The sorter is detached and its order cleared before the rescan so items come back in their
        ' unsorted order. It is then reattached with no sort order, so later column clicks still work.
        ListServerMail.ListViewItemSorter = Nothing
        ListServerMail.Sorting = System.Windows.Forms.SortOrder.None
        lvwColumnSorter.Order = Windows.Forms.SortOrder.None
        RescanCachedMail()
        ListServerMail.ListViewItemSorter = lvwColumnSorter
    End Sub

    ''' <summary>
    ''' The timer is stopped while the file is handled so that a slow handler cannot start again.
    ''' The file is erased after reading, so its contents are acted on once. The contents are
    ''' treated as the path of a message file.
    ''' </summary>
    Private Sub TimerRunnerHandler_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerRunnerHandler.Tick
        TimerRunnerHandler.Stop()
        If SJVars.clsShared.cFile.FileExists(Runnerfile) Then
            Dim Content As String = ""
            SJVars.clsShared.cLog.AddAction("Found " & Runnerfile, "", "")
            SJVars.clsShared.cFile.ReadTextFile(Runnerfile, Content)
            SJVars.clsShared.cFile.EraseFile(Runnerfile)
            HandleCommandline(Content)
        End If
        TimerRunnerHandler.Start()
    End Sub

    Private Sub HandleCommandline(ByVal EMLFilename As String)
        ' Surrounding quotes are removed first, so a quoted path passes the existence check.
        EMLFilename = SJVars.clsShared.cText.RemoveQuotes(EMLFilename)
        If SJVars.clsShared.cFile.FileExists(EMLFilename) Then
            Dim cMsg As clsMessage = ReadFullMessage(EMLFilename)
            Dim fView As New frmEmail
            fView.ReadMessage(cMsg)
            fView.Show()
            fView.BringToFront()
        End If
    End Sub
    Private Sub RegisterToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RegisterToolStripMenuItem.Click
        ' The dialog gets the shared log and settings. CheckReg runs afterwards to reload whatever
        ' it saved.
        Dim frmR As New Spacejock.frmReg(SJVars.clsShared.cLog, SJVars.clsShared.cSettings, RegShortCode, ProgName)
        frmR.ShowDialog()
        CheckReg()
        If Registered Then SJVars.clsShared.cLog.LogEvent("Registered to " & RegName, False)
    End Sub
    ''' <summary>
    ''' Resets to unregistered first, so any failure leaves Registered False. The two Try blocks are
    ''' separate, so a decryption error is logged and PassedReg still runs on whatever values were
    ''' read. The window title is updated in every case.
    ''' </summary>
    Private Sub CheckReg()
        RegName = ""
        RegSerial = ""
        Registered = False
        Try
            RegName = SJVars.clsShared.cDecrypt.DecryptWithUnwrapW(SJVars.clsShared.cSettings.sGet("RegName", ""))
            RegSerial = SJVars.clsShared.cDecrypt.DecryptWithUnwrapW(SJVars.clsShared.cSettings.sGet("RegSer", ""))
        Catch ex As Exception
            SJVars.clsShared.cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
        Try
            If SJVars.clsShared.cReg.PassedReg(RegShortCode, RegName, RegSerial) Then
                Registered = True
                If RMPStarted Then
                    RMP.SetRegoDetails(RegSerial, RegName)
                End If
            End If
        Catch ex As Exception
            SJVars.clsShared.cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

        UpdateWindowTitle()
    End Sub

    ''' <summary>
    ''' Adds a registered or unregistered suffix to MainFormText, based on the state last set by
    ''' CheckReg.
    ''' </summary>
    Private Sub UpdateWindowTitle()
        Text = MainFormText
        If Registered Then
            Text &= " (Registered Version)"
        Else
            Text &= " (Unregistered Version)"
        End If
    End Sub
#End Region

End Class
