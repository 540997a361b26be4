' Handles events from the mail-download component: timeouts, missing servers or connections,
' per-server status, spam counts and single fetched messages. Most handlers use Invoke so the list
' and status changes run on the form's thread. DoNextAccount drives the account loop: each handler
' that ends an account's check calls it, and it either starts the next active account or ends the
' run by stopping the icon flash, restarting the scan timer and notifying the mailer window.
' Shared form state links the steps: CurrentAccID, StopOnID, Checking, the
' ViewSource/ViewMessage/DownloadMessage flags and colHeaders. The file also reads settings,
' rebuilds the message list from cached headers, reacts to updater events and builds and spools a
' failure-notice reply for a message.
#Region " Imports "
Imports SJVars.clsShared
Imports SJMail
Imports SJMail.modMailSubs
Imports SJMail.clsMessage
Imports System.IO
Imports SJSpell
Imports Lorbeto
#End Region

Partial Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Variables "

    ' Mailer

#End Region

#Region " Server Handlers "

    ''' <summary>
    ''' A timeout ends only this account's check. AllAccountsBlank is cleared, the server's row gets
    ''' the timeout text, and DoNextAccount goes on to the remaining accounts. Invoke runs both
    ''' calls on the form's thread and waits for them to finish.
    ''' </summary>
    Private Sub cGetMail_TimedOut(ByVal Servername As String, ByVal TimeoutSeconds As Short) Handles cGetMail.TimedOut
        On Error GoTo ErrHandler
        UpdateTssDownload("Error: Download timed out")
        AllAccountsBlank = False
        Invoke(New ReplaceServerStatusHandler(AddressOf ReplaceServerStatus), New Object() {Servername, "Timed out after " & TimeoutSeconds & " seconds."})
        Invoke(New DoNextAccountHandler(AddressOf DoNextAccount))
        Exit Sub
ErrHandler:
        ' Any error is logged and Resume Next carries on at the following statement, so a failed
        ' status update still reaches DoNextAccount.
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub

    ''' <summary>
    ''' No status row is written for a missing server; the loop simply moves on to the next account.
    ''' </summary>
    Private Sub cGetMail_NoMailServer() Handles cGetMail.NoMailServer
        Invoke(New DoNextAccountHandler(AddressOf DoNextAccount))
    End Sub

    ''' <summary>
    ''' A missing connection ends the whole run instead of moving on. CurrentAccID = -1 marks that
    ''' no account is in progress, and the scan timer is restarted so a later scan tries again.
    ''' </summary>
    Private Sub cGetMail_NoConnection() Handles cGetMail.NoConnection
        Try
            CurrentAccID = -1
            StopIconFlashThreadSafe()
            StartMailScanTimer()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
        ' This is a separate Try so that a failure while resetting state above still lets the user
        ' see the notice.
        Try
            Invoke(New AddNoticeToListsHandler(AddressOf AddNoticeToLists), New Object() {"No internet connection"})
            UpdateTssDownload("Error: No Internet Connection")
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' Only the status text changes here; this handler does not advance the account loop.
    ''' </summary>
    Private Sub cGetMail_NoMail(ByVal Servername As String) Handles cGetMail.NoMail
        Invoke(New ReplaceServerStatusHandler(AddressOf ReplaceServerStatus), New Object() {Servername, "No messages"})
    End Sub

    ''' <summary>
    ''' ServerString is added as a heading row, and this server's messages are added under it later.
    ''' </summary>
    Private Sub cGetMail_DoingServer(ByVal ServerString As String) Handles cGetMail.DoingServer
        Try
            Invoke(New AddServerToListsHandler(AddressOf AddServerToLists), New Object() {ServerString})
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' SpamsDeleted counts this run, while TotalSpamsDeleted is the running total that
    ''' DoNextAccount saves with SaveGlobalSpamCount. Only counters change here, so no Invoke is
    ''' needed.
    ''' </summary>
    Private Sub cGetMail_DeletedSpam(ByVal SpamCount As Integer) Handles cGetMail.DeletedSpam
        ' GetMail detected spam
        SpamsDeleted = SpamsDeleted + SpamCount
        TotalSpamsDeleted = TotalSpamsDeleted + SpamCount
    End Sub

    ''' <summary>
    ''' Checking is cleared first so that ReadMessageFromServer accepts requests again. The run ends
    ''' if no account is in progress (-1) or the current account is the StopOnID stop point.
    ''' </summary>
    Private Sub DoNextAccount()
        On Error GoTo ErrHandler
        Checking = False
        If CurrentAccID = -1 Or CurrentAccID = StopOnID Then
            ' No more accounts to do - we've either completed all accounts or got on & read a newsgroup
            StopIconFlashThreadSafe()
            StartMailScanTimer()
            NotifyFinishedGettingMail("Finished getting mail")
        Else
            ' The total is saved before each advance, so the spam count persists even if a later
            ' account fails.
            SaveGlobalSpamCount(TotalSpamsDeleted)
            CurrentAccID = cAccounts.NextActiveAccount(CurrentAccID).ID
            ' A next ID of zero or less is taken to mean there is no further active account, and
            ' the run finishes below.
            If CurrentAccID > 0 Then
                CheckNextAccount(False)
            Else
                CurrentAccID = -1
                StopMail()
                StopIconFlashThreadSafe()
                ' FirstActiveID = -1 means no active account exists at all, so the user is offered
                ' the settings screen instead of a completion notice.
                If cAccounts.FirstActiveID = -1 Then
                    If MsgBox("You need to set up your email account(s). Would you like to open the settings screen?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        ShowSettings()
                    End If
                Else
                    ' The chime and speech need both NewMail and sound enabled. The spoken count
                    ' is colHeaders.Count, so a count of zero plays the chime but says nothing.
                    If NewMail = True And MakeNoise Then
                        cSounds.PlayWavAndWait(System.IO.Path.Combine(My.Application.Info.DirectoryPath, "ClockChime.wav"))
                        If colHeaders.Count = 1 Then
                            If SpeechAvailable() Then cSpeech.Say("You have one new message")
                        ElseIf colHeaders.Count > 1 Then
                            If SpeechAvailable() Then cSpeech.Say("You have  " & colHeaders.Count & "  new messages")
                        End If
                    End If
                    StartMailScanTimer()
                    NotifyFinishedGettingMail("Process complete")
                End If
            End If
        End If
        Exit Sub
ErrHandler:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub

#End Region

#Region " Settings Screen and Variable Initialise "

    ''' <summary>
    ''' Each of the three ages is a number of days, and AgeCut holds today's date minus that many
    ''' days. For example, an Age1 of 7 gives a cut-off seven days before today. AgeColour uses
    ''' indices 0 to 3, one more entry than the ages.
    ''' </summary>
    Private Sub ReadSettings()
        ' Reads the data from the registry & initialises global variables
        On Error GoTo ErrHandler

        Dim i As Integer
        For i = 1 To 3
            Ages(i) = cSettings.sGet("Age" & i, AgeDefaults(i))
            AgeCut(i) = Now.Date.AddDays(-Ages(i))
        Next

        For i = 0 To 3
            AgeColour(i) = cSettings.sGet("AgeColour" & i, AgeColourDefaults(i))
        Next

        ' AUTODELETE is stored as a number, and only the value 1 turns it on.
        If cSettings.sGet("AUTODELETE", 0) = 1 Then
            Autodelete = True
        Else
            Autodelete = False
        End If

        ' The Silent menu item is always checked as the inverse of MakeNoise; mnuSilent_Click
        ' keeps the same pairing.
        If cSettings.sGet("AUDIO", False) = True Then
            MakeNoise = True
            ctxSilent.Checked = False
        Else
            MakeNoise = False
            ctxSilent.Checked = True
        End If

        ctxScanSpecific.Visible = False

        If cSettings.sGet("DisableReadOnServer", False) Then
            ctxReadMessage.Enabled = False
            ctxViewSource.Enabled = False
        Else
            ctxReadMessage.Enabled = True
            ctxViewSource.Enabled = True
        End If

        SetupAccountMenus(tsMain) ' Read account data
        SetFonts()

        Exit Sub
ErrHandler:
        If Err.Number = 360 Then Resume Next ' Ignore forms already loaded (it's ok)
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub

#End Region

#Region " Menu handlers "

    ' A set of subs to handle menu selections

    ' * Tools

    Public Sub mnuSilent_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles ctxSilent.Click
        On Error GoTo ErrHandler
        ' The new state is saved to AUDIO at once, so ReadSettings restores it on the next start.
        MakeNoise = Not MakeNoise
        If MakeNoise Then
            cSettings.sSet("AUDIO", True)
            ctxSilent.Checked = False
        Else
            cSettings.sSet("AUDIO", False)
            ctxSilent.Checked = True
        End If
        Exit Sub
ErrHandler:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub

#End Region

#Region " Main List "

    ''' <summary>
    ''' Re-runs the filters over every cached header (CheckMessage with True) and rebuilds the list.
    ''' It returns early when nothing is cached, leaving the list and counts as they were.
    ''' </summary>
    Private Sub RescanCachedMail()
        On Error GoTo ErrHandler

        If colHeaders.Count <= 0 Then Exit Sub
        colCountPerAccount.Clear()

        cSubs.BusyMouse()

        SetupListView()

        ' set up a double-check that we're not repeating messages ...
        ' Not sure if any are repeated, but this works so we'll leave it there for now.
        MailCount = 0
        GoodMailCount = 0

        ' do it manually with headers to get an account array
        Dim iAccID As Integer = -1
        Dim sTitle As String
        Dim cMessage As SJMail.clsMessage
        For Each cMessage In colHeaders
            fFilters.CheckMessage(cMessage, True)
            If cMessage.FromAccountID <> iAccID Then
                iAccID = cMessage.FromAccountID
                sTitle = cAccounts.Account(iAccID).Title
                AddServerToLists(sTitle)
            End If
            AddMessageToLists(cMessage)
        Next

        ShowNotBusy()
        Exit Sub
ErrHandler:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub

    ''' <summary>
    ''' Rebuilds the list from cached headers without re-filtering. SetupListView runs before the
    ''' empty check, so the list is reset even when there are no headers. The headings follow the
    ''' same change-of-account rule as RescanCachedMail.
    ''' </summary>
    Private Sub RefillList()
        SetupListView()
        If colHeaders.Count <= 0 Then Exit Sub
        Dim cHeader As SJMail.clsMessage
        Dim iAccID As Integer = -1
        Dim sAccTitle As String

        Try
            ' BeginUpdate stops redrawing during the bulk add; EndUpdate sits in Finally so
            ' drawing resumes even if adding or sorting throws.
            ListServerMail.BeginUpdate()

            For Each cHeader In colHeaders
                If cHeader.FromAccountID <> iAccID Then
                    iAccID = cHeader.FromAccountID
                    sAccTitle = cAccounts.Account(iAccID).Title
                    AddServerToLists(sAccTitle)
                End If
                AddMessageToLists(cHeader)

            Next

            ListServerMail.ListViewItemSorter = Me.lvwColumnSorter
            ' Timestamp is descending. Don't need to flip it.
            lvwColumnSorter.Order = SortOrder.Ascending
            lvwColumnSorter.DoSort(ListServerMail, 0)

        Catch ex As Exception

        Finally
            ListServerMail.EndUpdate()
        End Try

    End Sub

    ''' <summary>
    ''' Requests one message from its server. The request is refused while a check or a send is
    ''' running.
    ''' </summary>
    Private Sub ReadMessageFromServer()
        On Error GoTo ErrHandler
        ' Read the selected message on the server

        If Checking = True Or Sending = True Then
            UpdateTssDownload("BUSY: Cannot open message")
            Exit Sub
        End If

        UpdateTssDownload("Fetching selected message")

        ' These flags tell cGetMail_SpecificMessage what to do with the fetched message. Only
        ' ViewMessage is set, so the reply opens in the viewer.
        ViewSource = False
        ViewMessage = True
        DownloadMessage = False
        ForwardToSpamcop = False
        ' With no clicked message nothing is fetched, although the status already reads "Fetching
        ' selected message".
        If ClickedMessageID <> "" Then
            Dim cHead As clsMessage = colHeaders(ClickedMessageID)
            ' Retrieve message from server
            Dim iMsgNumThisAcc As Short = cHead.MessageNumThisAcc
            Dim iAccWanted As Integer = cHead.FromAccountID

            cGetMail.GetSpecificMessage(cAccounts.Account(iAccWanted), iMsgNumThisAcc)

        End If
        Exit Sub
ErrHandler:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub

#End Region

#Region "Mailclient"

    ''' <summary>
    ''' The mode flags are tested in priority order: ViewSource, then ViewMessage, then
    ''' DownloadMessage. If all three are false, the fetched message is ignored.
    ''' </summary>
    Private Sub cGetMail_SpecificMessage(ByVal cMessage As SJMail.clsMessage) Handles cGetMail.SpecificMessage
        On Error GoTo ErrHandler
        Dim S As String

        If ViewSource Then
            ' View Message source
            UpdateTssDownload("Viewing source")

            S = GetUnusedFilename(cMessage.Read, ROOTMESSAGEFOLDER, "temp", ".eml") ' fix for multiple source windows problem
            cMessage.Filename() = S
            cFile.WriteAsciiForced(S, cMessage.Messagetext)
            ' Shell waits until notepad closes or 5000 ms pass, whichever comes first, and then
            ' the temporary file is erased.
            Shell("notepad """ & S & """", AppWinStyle.NormalFocus, True, 5000)
            cFile.EraseFile(S)
        Else
            If ViewMessage Then
                ' View converted message
                UpdateTssDownload("Viewing email")
                S = GetUnusedFilename(cMessage.Read, ROOTMESSAGEFOLDER, "temp", ".eml") ' New method does it all thread-safely
                cMessage.Filename() = S
                Invoke(New ViewEmailHandler(AddressOf ViewEmail), New Object() {cMessage}) ' This works out anyway
            Else
                If DownloadMessage Then

                    ' A downloaded message is first written under the inbox folder. DestFolder,
                    ' when set, picks a subfolder of ROOTMESSAGEFOLDER as the target passed to the
                    ' mailer; otherwise the target is the inbox.
                    S = GetUnusedFilename(cMessage.Read, INBOXFOLDER, "download", ".eml")
                    cFile.WriteAsciiForced(S, cMessage.Messagetext)

                    Dim sFolder As String
                    If cMessage.DestFolder = "" Then
                        sFolder = INBOXFOLDER
                    Else
                        sFolder = Path.Combine(ROOTMESSAGEFOLDER, cMessage.DestFolder)
                    End If

                    Invoke(New AddNewMsgToMailerHandler(AddressOf AddNewMsgToMailer), New Object() {S, sFolder, cMessage})

                End If
            End If
        End If
        Exit Sub
ErrHandler:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub

#End Region

    ''' <summary>
    ''' DoEvents lets the shown form paint before the hint is displayed.
    ''' </summary>
    Private Sub fMailer_ShowScanner() Handles fMailer.ShowScanner
        Show() ' From tray
        cDelay.DoEvents()
        DisplayScannerHint()
    End Sub

    Private Sub fMailer_ShowRMP() Handles fMailer.ShowRMP
        ShowRMP()
    End Sub

    ''' <summary>
    ''' ScanEvents is tried only while settings are uninitialised. The flag is then tested again, so
    ''' a failed scan is logged instead of opening the main window.
    ''' </summary>
    Private Sub ShowRMP()
        On Error GoTo ErrHandler
        If NoRMP Then
            MsgBox("Remind me Please component not available. Reinstalling might fix it.")
            Exit Sub
        End If
        cLog.AddAction("Starting RMP", "", "")
        If RMP.SettingsInitialised = False Then
            cLog.AddAction("Scanning events", "", "")
            RMP.ScanEvents()
        End If
        If RMP.SettingsInitialised = True Then
            cLog.AddAction("Showing RMP", "", "")
            RMP.ShowMain()
        Else
            cLog.AddAction("Unable to show RMP - could not initialise settings", "", "")
        End If
        Exit Sub
ErrHandler:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub

    ''' <summary>
    ''' Beta chooses both the version and details links and the installer file name. The updater
    ''' also gets the settings folder and the running version string.
    ''' </summary>
    Private Sub CheckForUpdate(ByVal SuppressForm As Boolean, ByVal Beta As Boolean)
        Dim VerLink As String = cWWW.GenVersionLink(ProgName, Beta)
        Dim DetailsLink As String = cWWW.GenDetailsLink(ProgName, Beta)
        Dim UpdateFilename As String
        If Beta Then
            UpdateFilename = "yMail2BetaUpd.exe"
        Else
            UpdateFilename = "yMail2Upd.exe"
        End If
        Updater.CheckForUpdate(SuppressForm, VerLink, DetailsLink, UpdateFilename, SETTINGSFOLDER, My.Application.Info.Version.ToString, My.Application.Info.ProductName)
    End Sub

    ''' <summary>
    ''' Restarts the scan timer once the update check has ended.
    ''' </summary>
    Public Sub Updater_Finished() Handles Updater.Finished
        cLog.LogEvent("Updater has finished.", False)
        StartMailScanTimer()
    End Sub

    Public Sub Updater_Status(ByVal Message As String) Handles Updater.Status
        tssUpdate.Text = Message
    End Sub

    ''' <summary>
    ''' Installation is deferred: RunOnExit keeps the full installer path for exit time, and the
    ''' status strip tells the user.
    ''' </summary>
    Public Sub Updater_InstallFile(ByVal SaveToFolder As String, ByVal UpdateFilename As String) Handles Updater.InstallFile
        RunOnExit = Path.Combine(SaveToFolder, UpdateFilename)
        tssUpdate.Text = "New version"
        tssUpdate.ToolTipText = "A new version of yMail will be installed when you exit the program."
    End Sub

#Region " Send/Receive "

    ''' <summary>
    ''' A progress message is shown only while the mailer is visible, whereas the finish notices
    ''' below need it only to be loaded.
    ''' </summary>
    Private Sub ShowMailerStatus(ByVal StatusMsg As String)
        If fMailerShowing() Then fMailer.ShowProgressMsg(StatusMsg)
    End Sub

    Private Sub NotifyFinishedGettingMail(ByVal StatusMsg As String)

        If fMailerLoaded() Then fMailer.NotifyFinishedGettingMail(StatusMsg)
        Try
            If colHeaders.Count = 0 Then

            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub MailerNotifyFinishedSending(ByVal StatusMsg As String)
        If fMailerLoaded() Then fMailer.NotifyFinishedSendingMail(StatusMsg)
    End Sub


    ''' <summary>
    ''' When the condition fails the function reaches its end without Return, and Visual Basic then
    ''' returns the default False.
    ''' </summary>
    Private Function fMailerShowing() As Boolean
        If fMailerLoaded() AndAlso fMailer.Visible = True Then Return True
    End Function
    Private Function fMailerLoaded() As Boolean
        ' AndAlso makes sure Loaded is never read when fMailer is Nothing.
        If fMailer IsNot Nothing AndAlso fMailer.Loaded Then Return True
    End Function

#End Region

#Region " Bounce "

    ''' <summary>
    ''' Builds a failure-notice message about the address the message was delivered to and spools it
    ''' to the sender. The address is taken from XEnvelopeTo, then To_Email, then the account's
    ''' ReturnAddress.
    ''' </summary>
    Private Sub Bounce(ByRef cMessage As SJMail.clsMessage, ByVal ToWhom As String)
        Dim sSubject As String = cSettings.sGet("BOUNCESUBJECT", "Failure Notice")
        Dim sPrefix As String = cSettings.sGet("BOUNCEPREFIX", "MAILER-DAEMON@")

        Dim nBouncedMsg As New SJMail.clsMessage
        Dim I As Integer
        Dim lPos1 As Integer
        Dim bFinished As Boolean
        Dim sBody, sEmailAddress, sFrom, sSubj, sReplyTo, sBackTo, sMailServer As String

        ' send a message to the original recipient explaining that the mail address given was incorrect, and that the message hasn't been delivered.
        Dim s As String = Trim(cMessage.XEnvelopeTo)
        If s = "" Then
            s = cMessage.To_Email
        End If
        If s = "" Then
            s = cAccounts.Account(cMessage.FromAccountID).ReturnAddress
        End If

        s = Trim(Replace(s, "<", ""))
        s = Replace(s, ">", "")
        If InStr(s, " ") > 0 Then
            ' remove the name, if any
            s = Trim(Mid(s, InStr(s, " ") + 1))
        End If
        If InStr(s, ",") > 0 Then
            ' remove multiple recipients if appropriate
            s = Trim(Strings.Left(s, InStr(s, ",") - 1))
        End If

        ' sEmailAddress now holds the local address that was rejected.
        sEmailAddress = SJMail.modMailSubs.ExtractEmail(s)

        ' we just want the domain name of the recipient
        sEmailAddress = Mid(sEmailAddress, InStr(sEmailAddress, "@") + 1)
        sEmailAddress = Replace(sEmailAddress, ">", "")

        ' remove Delivered-To: from message header, as we don't want it coming back to us again!!
        ' keep repeating until all occurrences are removed
        sBackTo = cMessage.Headers
        ' Each pass removes one Delivered-To line together with its CRLF. A Delivered-To that has
        ' no CRLF after it ends the loop and stays in the headers.
        Do
            bFinished = True
            I = InStr(sBackTo, "Delivered-To:")
            If I > 0 Then
                lPos1 = InStr(I, sBackTo, vbCrLf)
                If lPos1 > 0 Then
                    sBackTo = Strings.Left(sBackTo, I - 1) & Mid(sBackTo, lPos1 + 2)
                    bFinished = False
                End If
            End If
        Loop Until bFinished
        ' late addition (v1.0.11)   remove the " Read" flag from the X-Status flags!
        sBackTo = Replace(sBackTo, "X-Message-Read: 1", "")

        sFrom = sPrefix & sEmailAddress
        sSubj = sSubject
        sReplyTo = sPrefix & sEmailAddress      ' This is where the responses go.
        ' The notice goes to ToWhom when one is given; otherwise it goes to the first address that
        ' can be extracted from From, ReplyTo, Sender or ReturnPath, in that order.
        sMailServer = ToWhom
        If sMailServer = "" Then
            ' extract the bouncee's email address and bounce the message it came from to them!
            sMailServer = SJMail.modMailSubs.ExtractEmail(cMessage.From)
        End If
        If sMailServer = "" Then
            sMailServer = SJMail.modMailSubs.ExtractEmail(cMessage.ReplyTo)
        End If
        If sMailServer = "" Then
            sMailServer = SJMail.modMailSubs.ExtractEmail(cMessage.Sender)
        End If
        If sMailServer = "" Then
            sMailServer = SJMail.modMailSubs.ExtractEmail(cMessage.ReturnPath)
        End If

        sMailServer = Replace(sMailServer, "<", "")
        sMailServer = Replace(sMailServer, ">", "")
        ' The body names the address that was dropped and quotes only the original headers, not
        ' the message body. Reply-To, Return-Path and Sender all use the prefix address, and a
        ' False result from SpoolMessage is shown to the user.
        If sMailServer <> "" Then
            ' Postmaster at server:
            sBody = "Hi. This is the qmail-send program at " & sEmailAddress & vbNewLine
            sBody = sBody & "I'm afraid I wasn't able to deliver your message to the following addresses." & vbNewLine
            sBody = sBody & "This is a permanent error; I've given up. Sorry it didn't work out." & vbNewLine
            sBody = sBody & vbNewLine
            sBody = sBody & s & vbNewLine
            sBody = sBody & "Sorry, no mailbox here by that name. (#5.1.1)" & vbNewLine
            sBody = sBody & vbNewLine
            sBody = sBody & "--- Below this line is a copy of the message." & vbNewLine
            sBody = sBody & vbNewLine
            sBody = sBody & sBackTo

            nBouncedMsg.MessageBody = sBody
            nBouncedMsg.From = sFrom
            nBouncedMsg.ReplyTo = sReplyTo
            nBouncedMsg.ReturnPath = sReplyTo
            nBouncedMsg.Sender = sReplyTo
            nBouncedMsg.Subject = sSubj
            nBouncedMsg.To_Email = sMailServer
            nBouncedMsg.FromAccountID = cMessage.FromAccountID
            If Not fSendmail.SpoolMessage(nBouncedMsg, sReplyTo, sFrom) Then MsgBox("Failed to spool message. Path configuration error?")
            ' Bounce the bounced message to our bit-bucket
        Else
            MsgBox("Couldn't bounce message - can't determine the sender's email.")
        End If
        nBouncedMsg = Nothing

    End Sub

#End Region

End Class
