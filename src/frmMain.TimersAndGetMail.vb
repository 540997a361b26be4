Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Drawing.Imaging
Imports RMP3lib
Imports SJMail
Imports SJMail.modMailSubs
Imports SJMail.clsMailAccount
Imports SJMail.modLoadSaveMsg
Imports Lorbeto.cDelay
Imports Lorbeto.cSubs
Imports Lorbeto.cFile
Imports Lorbeto.clsSettings
Imports SJVars.clsShared

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    'THE MAIL SENDING STUFF


    Private Sub AddMessageToList(ByRef ThisListView As ListView, ByVal Message As clsMessage)
        ' Builds one list row for a message: an icon key picked from the message's Deleted,
        ' Blocked, Ignored and Suspicious flags, then ten named subitems appended in a fixed
        ' order, so other code can look a column up by name rather than by index. The whole build
        ' sits between BeginUpdate and EndUpdate.
        Dim oListView As ListViewItem
        Dim myColour As System.Drawing.Color
        Dim litem As ListViewItem.ListViewSubItem

        myColour = Message.Colour
        ThisListView.BeginUpdate()
        Try
            ' The message ID is used as the item key. If adding with that key throws, an unkeyed
            ' item is added instead so the row still appears, and Name is set separately on the
            ' next step.
            oListView = ThisListView.Items.Add(Message.MessageID, "", "")
        Catch ex As Exception
            oListView = ThisListView.Items.Add("")
        End Try
        Try
            oListView.Name = Message.MessageID

            'check for blocked sender and colour respectively.

            If Message.Deleted = True Then
                'should not get here, but just in case
                If Message.BlockedSender = True Or Message.BlockedRecip Then
                    oListView.Text = ""
                    oListView.ImageKey = "block"
                Else
                    oListView.Text = ""
                    oListView.ImageKey = "fail"
                End If

            ElseIf Message.Ignored = True Then
                oListView.Text = ""
                oListView.ImageKey = "ignore"
            Else
                ' Only messages that are neither deleted nor ignored reach this branch, so deleted
                ' and ignored rows leave NewMail unchanged.
                NewMail = True 'flag to play sound if all messages are not from blocked senders.
                If Message.Suspicious Then 'virus or something else rather iffy
                    oListView.Text = ""
                    oListView.ImageKey = "suspect"
                Else 'ok
                    oListView.Text = ""
                    oListView.ImageKey = "pass"
                End If
            End If

            ' The size is rounded to a whole number and suffixed "kb", so 12.6 shows as "13kb".
            ' Math.Round rounds halves to even, so 12.5 shows as "12kb".
            litem = oListView.SubItems.Add(CStr(Math.Round(CDbl(Message.Size))) & "kb")
            litem.Name = "size"

            litem = oListView.SubItems.Add(Message.From)
            litem.Name = "from"

            ' An ignored message shows "N/A" as its subject; the cached header keeps its own subject.
            litem = oListView.SubItems.Add(If(Message.Ignored, "N/A", Message.Subject))
            litem.Name = "subject"

            litem = oListView.SubItems.Add(Message.To_Email)
            litem.Name = "to"

            litem = oListView.SubItems.Add(Message.FilterReason)
            litem.Name = "filter"

            litem = oListView.SubItems.Add(ExtractEmail(Message.From))
            litem.Name = "email"

            litem = oListView.SubItems.Add(ExtractName(Message.From))
            litem.Name = "sender"

            litem = oListView.SubItems.Add(CStr(Message.FromAccountID))
            litem.Name = "acctnum"

            ' Both counters are read at the moment the row is added: MsgCount is looked up by the
            ' message's account ID, and MailCount is the running total.
            litem = oListView.SubItems.Add(CStr(MsgCount(Message.FromAccountID)))
            litem.Name = "msgonacct"

            litem = oListView.SubItems.Add(CStr(MailCount))
            litem.Name = "msgnum"

            ' The colour is applied last. If any earlier subitem step throws, the catch logs it
            ' and the colour is skipped, but EndUpdate still runs because it sits outside the Try.
            oListView.ForeColor = myColour
        Catch ex As Exception
            cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
        ThisListView.EndUpdate()
    End Sub

    ''' <summary>
    ''' Shuts the program down in a fixed order. It confirms the outbox, saves contacts, stops RMP,
    ''' stores window and column layout, cancels transfers, hides the forms, removes the tray icon,
    ''' saves settings, writes the log, runs RunOnExit and then Ends. The error handler logs and
    ''' resumes at the next statement, so one failing step does not stop the rest.
    ''' </summary>
    Private Sub ExitProg()
        On Error GoTo cmdFileClose_Error

        ' Only top-level .eml files in the outbox are counted. Answering No returns before
        ' anything has been saved or stopped.
        If My.Computer.FileSystem.GetFiles(OUTBOXFOLDER, FileIO.SearchOption.SearchTopLevelOnly, "*.eml").Count > 0 Then
            If MsgBox("You still have mail in your outbox. Are you sure you want to quit?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        cLog.AddAction("Beginning shutdown")

        cLog.AddAction("Saving contacts")
        Contacts.SaveContacts()

        If RMP IsNot Nothing Then
            cLog.AddAction("Shutting down RMP")
            RMP.ShutDown()
        End If

        cLog.AddAction("Saving window size")
        cSettings.StoreWindowSettings("Main2", Me)

        cSettings.StoreColumnSettings("MAIN_COL", ListServerMail)

        ' A send still in progress is cancelled and its flag cleared, then Delay and DoEvents give
        ' the transfer time and pending messages before the windows are hidden.
        If Sending Then
            cLog.AddAction("Still sending mail, stopping transfer.")
            fSendmail.CancelSend()
            Sending = False
            Lorbeto.cDelay.Delay(3)
            DoEvents()

        End If
        If Checking Then
            cLog.AddAction("Still checking for mail. Stopping transfer.")
            cGetMail.Cancel()
            Checking = False
            Lorbeto.cDelay.Delay(3)
            DoEvents()
        End If

        cLog.AddAction("Hiding main form")
        Me.Hide()
        DoEvents()
        ' The mailer form is hidden only if it is showing, but it is unloaded whenever it is
        ' loaded.
        If fMailerLoaded() Then
            If fMailerShowing() Then
                cLog.AddAction("Hiding mailer")
                fMailer.Hide()
                DoEvents()
            End If
            fMailer.UnloadNowPlease()
        End If

        ' get rid of the system tray icon so it is not visible after the program has stopped
        cLog.AddAction("Removing Tray Icon")
        NotifyIcon1.Visible = False
        cLog.AddAction("Saving settings")
        cSettings.SaveSettings(IO.Path.Combine(SETTINGSFOLDER, "yMail.ini"))

        cLog.AddAction("Writing log")
        cLog.WriteActionsToLog()
        cLog.LogEvent("Finished Shutdown of " & My.Application.Info.Title)

        ' RunOnExit runs after settings and log are written, and the short delay comes before End
        ' terminates the process without raising any further form events.
        If RunOnExit <> "" Then
            cFile.RunFile(RunOnExit)
            Lorbeto.cDelay.Delay(3)
        End If


        End

        Exit Sub
cmdFileClose_Error:

        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)

        Resume Next
    End Sub

    ''' <summary>
    ''' Raised when a sent message has moved from the outbox. When called off the UI thread, it
    ''' re-invokes itself on the UI thread with the same arguments and returns. The mailer cache
    ''' gains the new file under sent items and drops the old outbox entry, while the outbox counter
    ''' is updated even when the mailer is not loaded.
    ''' </summary>
    Private Sub fSendmail_UpdateCache(ByVal OldFilename As String, ByVal NewFilename As String, ByRef cMessage As clsMessage) Handles fSendmail.UpdateCache
        If Me.InvokeRequired Then
            Me.Invoke(New UpdateCacheHandler(AddressOf fSendmail_UpdateCache), New Object() {OldFilename, NewFilename, cMessage})
            Exit Sub
        End If
        If fMailerLoaded() Then
            fMailer.AddNewMessage(NewFilename, SENTITEMSFOLDER, cMessage)
            fMailer.RemoveMsgFromCache(OUTBOXFOLDER, OldFilename)
        End If
        cCounters.RemoveFromUnreadTag(OUTBOXFOLDER, 0)
    End Sub

    ''' <summary>
    ''' Builds the summary text from the count: 1 gives "1 message sent", 3 gives "3 messages sent",
    ''' and 0 leaves it empty. It updates the status strip, notifies the mailer on the UI thread,
    ''' and then restarts auto scanning.
    ''' </summary>
    Private Sub fSendmail_SendingFinished(ByVal TotalSent As Integer) Handles fSendmail.SendingFinished
        On Error GoTo ErrFinish

        Sending = False
        Dim Sentstr As String

        Sentstr = ""
        If TotalSent > 1 Then
            Sentstr = CStr(TotalSent) & " messages sent"
        ElseIf TotalSent > 0 Then
            Sentstr = CStr(TotalSent) & " message sent"
        End If


        tssUpload.Text = Sentstr
        tssUpload.Image = Nothing

        Me.Invoke(New MailerFinishSendHandler(AddressOf MailerNotifyFinishedSending), New Object() {Sentstr})

        ' StartMailScanTimer re-enables scanning only when ScanOnStart is set, and it restores the
        ' normal buttons either way.
        StartMailScanTimer()
        Exit Sub
ErrFinish:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    Private Sub fSendMail_Progress(ByVal StatusMsg As String) Handles fSendmail.Progress
        Try
            tssUpload.Text = StatusMsg
            tssUpload.Image = My.Resources.yMail_TS_Upload
            ShowMailerStatus(StatusMsg)
        Catch e As Exception
            cLog.AddAction(e, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Logs the failure, marks the upload status with the alert image, tells the mailer the upload
    ''' failed and shows the message in a box on the UI thread. Because Invoke waits for the
    ''' delegate to finish, Sending stays True until the user dismisses the box.
    ''' </summary>
    Private Sub fSendMail_Failed(ByVal StatusMsg As String) Handles fSendmail.Failed

        On Error GoTo ErrFailed

        cLog.AddAction(StatusMsg)
        tssUpload.Text = StatusMsg
        tssUpload.Image = My.Resources.yMail_List_Hi
        Me.Invoke(New MailerFinishSendHandler(AddressOf MailerNotifyFinishedSending), New Object() {"Upload Failed"})

        Me.Invoke(New MethodInvoker(Sub() MsgBox(StatusMsg)))

        Sending = False

        Exit Sub

ErrFailed:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' A close started by the user only hides the form to the tray, after storing the window state,
    ''' and is cancelled. Closes for any other reason are allowed to proceed.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If eventArgs.CloseReason = CloseReason.UserClosing Then
            cSettings.sSet("MainWindowState2", Me.WindowState)
            Me.Hide()
            DoEvents()
            eventArgs.Cancel = True
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Sets the tray flash timer to 500 ms and switches to the busy icon immediately, so the first
    ''' change does not wait for a tick.
    ''' </summary>
    Private Sub StartIconTimer()
        On Error GoTo ErrStartIconTimer
        TimerIconFlash.Interval = 500
        TimerIconFlash.Enabled = True
        ShowBusy()

        Exit Sub
ErrStartIconTimer:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Marshals StopIconFlashThreadUnsafe onto the UI thread, so callers on worker threads can stop
    ''' the flashing. Failures are logged rather than thrown.
    ''' </summary>
    Private Sub StopIconFlashThreadSafe()
        Try

            Me.Invoke(New StopIconFlashHandler(AddressOf StopIconFlashThreadUnsafe), New Object() {})
        Catch e As Exception
            cLog.AddAction(e, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Stops the mailer's own flashing as well as the tray timer, then sets the tray icon back to
    ''' reflect the mail count.
    ''' </summary>
    Private Sub StopIconFlashThreadUnsafe()

        If fMailerLoaded() Then fMailer.StopIconFlash()
        TimerIconFlash.Enabled = False
        ShowNotBusy()
    End Sub

    ''' <summary>
    ''' The timer ticks once a second, so RefreshInterval, read from the DELAY setting with a
    ''' default of 0, counts seconds between scans. A DELAY value too large for a Short throws in
    ''' CShort, which is logged, and RefreshInterval keeps its previous value.
    ''' </summary>
    Private Sub SetMailTimerInterval()
        Try
            TimerAutoScan.Interval = 1000
            RefreshInterval = CShort(cSettings.sGet("DELAY", 0))
            DisplayTimeLeft()
        Catch e As Exception
            cLog.AddAction(e, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the elapsed count before enabling the timer, so each restart waits a full interval.
    ''' </summary>
    Private Sub StartMailScanTimer()
        Try
            If cSettings.sGet("ScanOnStart", False) Then
                TimerCount = 0
                SetMailTimerInterval()
                TimerAutoScan.Enabled = True
            End If
        Catch e As Exception
            cLog.AddAction(e, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        ShowNormalButtons()
    End Sub

    ''' <summary>
    ''' Zeroing RefreshInterval makes any tick that still arrives return at once, and it makes
    ''' DisplayTimeLeft report auto scan as disabled.
    ''' </summary>
    Private Sub StopMailTimer()
        Try
            TimerAutoScan.Enabled = False
            RefreshInterval = 0
            TimerCount = 0
            tssAutoScan.Text = "Timer stopped"
        Catch e As Exception
            cLog.AddAction(e, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' The remaining time is RefreshInterval minus TimerCount. For example, 60 and 15 show "Next
    ''' scan: 45", and equal values show "Scanning". DoEvents lets the status strip repaint at once.
    ''' </summary>
    Private Sub DisplayTimeLeft()
        Try
            If RefreshInterval = 0 Then
                tssAutoScan.Text = "Auto scan Disabled"
            ElseIf RefreshInterval - TimerCount = 0 Then
                tssAutoScan.Text = "Scanning"
            Else
                tssAutoScan.Text = "Next scan: " & CStr(RefreshInterval - TimerCount)
            End If
            DoEvents()
        Catch e As Exception
            cLog.AddAction(e, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' The display is updated before the count is incremented. With RefreshInterval 3, the ticks
    ''' show 3, 2, 1 and then "Scanning" while TimerCount goes 1, 2, 3, 4, and the scan starts on
    ''' the fourth tick because 4 &gt; 3.
    ''' </summary>
    Private Sub TimerAutoScan_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TimerAutoScan.Tick
        'MAIL TIME
        On Error GoTo ErrTimerAutoScan
        If RefreshInterval = 0 Then
            Exit Sub
        End If

        DisplayTimeLeft()

        TimerCount = TimerCount + 1
        If TimerCount > RefreshInterval Then
            ' The timer is stopped before ProcessMail, so no second scan can start during this
            ' one. StartMailScanTimer is what enables it again.
            StopMailTimer()
            ' Autodelete only selects the first ProcessMail argument, and the scan starts from the
            ' first active account. AutoRetrieve is passed once and then cleared, so only this
            ' scan uses it.
            If Autodelete Then
                ProcessMail(True, False, cAccounts.FirstActiveID, AutoRetrieve, False)
            Else
                ProcessMail(False, False, cAccounts.FirstActiveID, AutoRetrieve, False)
            End If
            AutoRetrieve = False
        End If

        Exit Sub
ErrTimerAutoScan:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Pads the new row with one empty subitem per extra column, so that SubItems(2), the third
    ''' column, exists for the notice. A list with fewer than three columns throws here, and the
    ''' error is logged.
    ''' </summary>
    Private Sub AddNoticeToList(ByRef ThisListView As System.Windows.Forms.ListView, ByVal Notice As String)
        Dim y As Integer
        Dim oListView As System.Windows.Forms.ListViewItem

        Try
            oListView = ThisListView.Items.Add("")
            For y = 1 To ThisListView.Columns.Count - 1
                oListView.SubItems.Add("")
            Next y
            oListView.SubItems.Item(2).Text = Notice


        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    ''' <summary>
    ''' Mirrors a server row into the mailer's list as well, but only while the mailer is loaded.
    ''' </summary>
    Private Sub AddServerToLists(ByVal ServerString As String)

        Try
            AddServerToList(ListServerMail, ServerString)

            If fMailer.Loaded Then AddServerToList(fMailer.ListServerMail, ServerString)

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' The row's Name is set to the server string so that DisplayServerStatus can find it later
    ''' through Items.ContainsKey. Tag holds the same string.
    ''' </summary>
    Private Sub AddServerToList(ByRef ThisListView As System.Windows.Forms.ListView, ByVal ServerString As String)
        Dim y As Integer
        Dim oListView As System.Windows.Forms.ListViewItem

        Try
            oListView = ThisListView.Items.Add("")
            For y = 1 To ThisListView.Columns.Count - 1
                oListView.SubItems.Add("")
            Next y
            oListView.SubItems.Item(2).Text = ServerString
            oListView.Name = ServerString
            oListView.Tag = ServerString


        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)

        End Try

    End Sub

    Private Sub ReplaceServerStatus(ByVal ServerString As String, ByVal StatusString As String)

        Try
            DisplayServerStatus(ListServerMail, ServerString, StatusString)

            If fMailer.Loaded Then DisplayServerStatus(fMailer.ListServerMail, ServerString, StatusString)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' The column index comes from this form's colSubject and is applied to whichever list is
    ''' passed in, so the mailer's list must keep its subject column at the same index. A missing
    ''' key is logged, not thrown.
    ''' </summary>
    Private Sub DisplayServerStatus(ByRef ThisListView As System.Windows.Forms.ListView, ByVal ServerString As String, ByVal StatusString As String)
        Dim ColNum As Integer = colSubject.Index

        Try
            If ThisListView.Items.ContainsKey(ServerString) Then
                ThisListView.Items(ServerString).SubItems(ColNum).Text = StatusString

                Exit Sub
            End If

            cLog.AddAction("Key " & ServerString & " missing in " & System.Reflection.MethodBase.GetCurrentMethod().Name)


        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    ''' <summary>
    ''' Toggles between the busy and not-busy icons on each call, but only while the main form is
    ''' visible. When the form is hidden, it does nothing.
    ''' </summary>
    Private Sub SwapTrayIcon()
        On Error GoTo ErrSwap

        If Me.Visible = True Then
            If ShowingBusyIcon Then
                ShowNotBusy()
            Else
                ShowBusy()
            End If
            Exit Sub
        End If

        Exit Sub
ErrSwap:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Compares the stored day of the month with today's. Any rollover changes the day number,
    ''' which redraws events and refreshes the mailer's nodes once per day.
    ''' </summary>
    Private Sub TimerMidnight_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TimerMidnight.Tick
        'change the calendar over if necessary
        On Error GoTo ErrMonthListUpdate

        If CurrentDay <> Now.Day Then
            CurrentDay = CShort(Now.Day)

            RedisplayEvents()
            If fMailer.Loaded Then fMailer.UpdateNodes()

        End If
        Exit Sub

ErrMonthListUpdate:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' A one-shot start-up timer that disables itself first so it never repeats. It records today's
    ''' day before starting the midnight timer, so that timer reacts only to a real change of day.
    ''' </summary>
    Private Sub TimerDelayedStart_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TimerDelayedStart.Tick
        TimerDelayedStart.Enabled = False
        If Not NoRMP Then
            If RMP IsNot Nothing Then
                RMP.ScanEvents()
                tsbRMP.Enabled = True
                RMPStarted = True
            End If
        End If


        CurrentDay = CShort(Now.Day)
        TimerMidnight.Start()

        TimerRunnerHandler.Start()

        cSubs.NormalMouse()


    End Sub

    ''' <summary>
    ''' A one-shot timer that disables itself before anything else. It checks for an update only
    ''' when automatic checking is allowed and the updater says a check is due.
    ''' </summary>
    Private Sub TimerUpdateCheck_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TimerUpdateCheck.Tick
        'time to check for a new update
        On Error GoTo TimerUpdateCheck_Error
        TimerUpdateCheck.Enabled = False
        If Updater.NoAutoCheck Then Exit Sub
        If Updater.DoCheckNow Then
            CheckForUpdate(True, False)
        End If

        Exit Sub

TimerUpdateCheck_Error:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Picks the idle icon from GoodMailCount: 11 or more shows the "lots of mail" icon, 1 to 10
    ''' shows the new-mail icon, and 0 or below shows the normal icon.
    ''' </summary>
    Private Sub ShowNotBusy()
        ShowingBusyIcon = False
        If GoodMailCount > 10 Then 'lots of new mail
            NotifyIcon1.Icon = My.Resources.yMail_LotsOfMail_16
        ElseIf GoodMailCount >= 1 Then 'New mail
            NotifyIcon1.Icon = My.Resources.yMail_Gotmail16_Ico
        Else ' Normal
            NotifyIcon1.Icon = My.Resources.yMail_BlueY_16_ico
        End If
    End Sub

    Private Sub ShowBusy()
        On Error GoTo ErrShowD
        ShowingBusyIcon = True

        NotifyIcon1.Icon = My.Resources.yMail_RedY_16

        Exit Sub
ErrShowD:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Clearing ShowingBusyIcon means the next SwapTrayIcon call switches to the busy icon.
    ''' </summary>
    Private Sub ShowTrayError()
        ShowingBusyIcon = False
        NotifyIcon1.Icon = My.Resources.yMail_ErrorIco
    End Sub

    ''' <summary>
    ''' This pair is invoked from the header handler around each row insertion, so the main list
    ''' redraws once per header.
    ''' </summary>
    Private Sub BeginListUpdate()
        ListServerMail.BeginUpdate()

    End Sub

    Private Sub EndListUpdate()
        ListServerMail.EndUpdate()
    End Sub

#Region "cGetMail Subs"

    Private Sub cGetMail_Busy() Handles cGetMail.Busy

    End Sub

    ''' <summary>
    ''' After one requested message finishes, the next queued download begins.
    ''' </summary>
    Private Sub cGetMail_FinishedGettingSpecificMessage() Handles cGetMail.FinishedGettingSpecificMessage
        DownloadQueuedMessages()
    End Sub

    ''' <summary>
    ''' Caches each header in colHeaders under a unique ID, except deleted messages while DeleteSpam
    ''' is on. It then adds the message to the lists on the UI thread in either case.
    ''' </summary>
    Private Sub cGetMail_HeaderReceived(ByVal Message As clsMessage) Handles cGetMail.HeaderReceived

        On Error GoTo ErrHeader


        If Not (DeleteSpam And Message.Deleted) Then
            If Message.MessageID = "" Then
                ' A missing ID is built from the list count plus 1000, the seconds since midnight,
                ' and the sender. For example, with 5 rows it becomes "1005.<seconds>.<sender>".
                Message.MessageID = CStr(ListServerMail.Items.Count + 1000) & "." & CStr(DateAndTime.Timer) & "." & Message.Sender
            End If

            ' A clashing ID gets "1" appended until it is unique, for example "abc", then "abc1",
            ' then "abc11". This keeps colHeaders.Add from failing on a duplicate key.
            Do While colHeaders.Contains(Message.MessageID)
                Message.MessageID = Message.MessageID & "1"
            Loop
            colHeaders.Add(Message, Message.MessageID)
        End If


        Me.Invoke(New BeginUpdateHandler(AddressOf BeginListUpdate))
        Me.Invoke(New AddMessageToListsHandler(AddressOf AddMessageToLists), New Object() {Message})
        Me.Invoke(New EndUpdateHandler(AddressOf EndListUpdate))
        Exit Sub
ErrHeader:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Saves a downloaded message to disk and then shows it. The destination is the inbox, or a
    ''' named folder under the message root. If that folder still cannot be found after being
    ''' created, the user is warned, the root is switched to a Messages folder under the settings
    ''' folder, and the path is rebuilt until it exists.
    ''' </summary>
    Private Sub cGetMail_MessageReceived(ByVal Message As clsMessage) Handles cGetMail.MessageReceived

        On Error GoTo FileOpen_Error

        Dim Subject As String
        Dim Statusstr As String

        Dim FileName As String, Destfolder As String
        If Message.DestFolder = "" Then
            Destfolder = INBOXFOLDER
        Else
            Destfolder = IO.Path.Combine(ROOTMESSAGEFOLDER, Message.DestFolder)
        End If
        cFile.MkMissingDir(Destfolder)
        While cFile.FolderExists(Destfolder) = False
            MsgBox("Cannot find mail folder: " & ROOTMESSAGEFOLDER & ". Mail will be saved to " & IO.Path.Combine(SETTINGSFOLDER, "Messages") & " instead.")
            ROOTMESSAGEFOLDER = IO.Path.Combine(SETTINGSFOLDER, "Messages")
            SetupMessageFolders()
            If Message.DestFolder = "" Then
                Destfolder = INBOXFOLDER
            Else
                Destfolder = IO.Path.Combine(ROOTMESSAGEFOLDER, Message.DestFolder)
            End If
        End While

        Subject = Message.Subject
        ' Subjects longer than 50 characters are cut to 35 for the file name only: a 60-character
        ' subject gives 35 characters, and a 45-character one is kept whole. Message.Subject
        ' itself is not changed.
        If Len(Subject) > 50 Then Subject = Strings.Left(Subject, 35)
        FileName = GetUnusedFilename(Message.Read, Destfolder, Subject, ".eml")

        cFile.MkMissingDir(Destfolder)
        ' The chosen file name is stored on the message before it is saved and before any
        ' attachments are written.
        Message.Filename = FileName

        SaveMessage(Message) 'has to be saved last because they set the READ flag
        WriteAttachmentsAndRunIfFilterSaysSo(Message)

        ' The "Received <account> <id>" string serves as both the row key and its first text.
        ' ReplaceServerStatus then overwrites the subject column with the real subject, and the
        ' mailer is given the saved file.
        Statusstr = "Received " & CStr(Message.FromAccountID) & " " & Message.MessageID

        Me.Invoke(New AddServerToListsHandler(AddressOf AddServerToLists), New Object() {Statusstr})
        Me.Invoke(New ReplaceServerStatusHandler(AddressOf ReplaceServerStatus), New Object() {Statusstr, Message.Subject})

        Me.Invoke(New AddNewMsgToMailerHandler(AddressOf AddNewMsgToMailer), New Object() {FileName, Destfolder, Message})

        Exit Sub
FileOpen_Error:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next

    End Sub

    ''' <summary>
    ''' A nonzero counter is appended, so "Downloading" with 4 becomes "Downloading 4". A zero
    ''' counter leaves the text unchanged.
    ''' </summary>
    Private Sub cGetMail_Progress(ByVal ProgressString As String, ByVal Counter As Integer) Handles cGetMail.Progress
        If Not Counter = 0 Then ProgressString = ProgressString & " " & CStr(Counter)
        UpdateTssDownload(ProgressString)
        ShowMailerStatus(ProgressString)
    End Sub

    ''' <summary>
    ''' Clears the download status and moves on to the next account on the UI thread. Clearing
    ''' AllAccountsBlank suppresses the no-mail message.
    ''' </summary>
    Private Sub cGetMail_Finished(ByVal Servername As String, ByVal NumMsg As Integer) Handles cGetMail.Finished
        Try

            UpdateTssDownload("")
            AllAccountsBlank = False 'we have had mail from someone so cancel the no mail message
            Me.Invoke(New DoNextAccountHandler(AddressOf DoNextAccount))
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Writes "No messages", "1 message" or "N messages" into the server's row.
    ''' </summary>
    Private Sub cGetMail_NumberMessagesFound(ByVal Servername As String, ByVal NumMsg As Integer) Handles cGetMail.NumberMessagesFound
        Dim Statusstr As String = ""
        Try
            If NumMsg = 0 Then
                Statusstr = "No messages"
            ElseIf NumMsg = 1 Then
                Statusstr = "1 message"
            Else
                Statusstr = CStr(NumMsg) & " messages"
            End If

            Me.Invoke(New ReplaceServerStatusHandler(AddressOf ReplaceServerStatus), New Object() {Servername, Statusstr})
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub cGetMail_POPError(ByVal Servername As String, ByVal ProgressString As String) Handles cGetMail.POPError
        Try

            ' Carriage returns and line feeds are removed so the server's error fits on one status
            ' line and in one list cell.
            ProgressString = Replace(ProgressString, vbCr, "")
            ProgressString = Replace(ProgressString, vbLf, "")

            UpdateTssDownload("Error: " & ProgressString)

            Me.Invoke(New ReplaceServerStatusHandler(AddressOf ReplaceServerStatus), New Object() {Servername, ProgressString})
            AllAccountsBlank = False 'we have had mail from someone so cancel the no mail message
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Marks the server's row as cancelled and sets CurrentAccID to -1 before advancing, so
    ''' DoNextAccount runs after the reset.
    ''' </summary>
    Private Sub cGetMail_Cancelled(ByVal Servername As String) Handles cGetMail.Cancelled
        Try
            Me.Invoke(New ReplaceServerStatusHandler(AddressOf ReplaceServerStatus), New Object() {Servername, "Error: Communications cancelled"})
            CurrentAccID = -1
            AllAccountsBlank = False 'we have had mail from someone so cancel the no mail message
            Me.Invoke(New DoNextAccountHandler(AddressOf DoNextAccount))

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

#End Region

#Region "public properties"

#End Region

End Class
