' Starts the main mail-scanning form and routes its toolbar, tray-menu and mailer-form commands
' into the mail routines. StartProgram runs once: it finds the settings folder, quits at once if
' another instance is running, then loads settings, accounts, filters, contacts and the reminder
' component behind a splash screen, and arms the startup timers. Nearly every command handler
' checks the shared Checking flag, so a second mail run cannot start while one is active; several
' toolbar buttons act as stop buttons during a run. Per-account dropdown items carry the account
' ID in Tag for the click handlers. The main list and the mailer's list are kept in step: rows are
' added to both when the mailer is loaded, and copied across by SwitchToMailer when it is not.
Imports System.IO
Imports System.Threading
Imports System.Reflection
Imports Lorbeto
Imports SJMail
Imports RMP3lib.RMPLibrary
Imports RMP3lib

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole startup sequence in a fixed order. Every path is derived from SETTINGSFOLDER,
    ''' settings must be loaded before anything reads them, and the mailer form must exist before
    ''' the list and window helpers below use it.
    ''' </summary>
    Private Sub StartProgram()

        Dim pLocateSettings As clsFindSettingsFolder = New clsFindSettingsFolder(SJVars.clsShared.cLog)
        ' The Application.Idle handler is attached before any dialog or splash can appear, so it
        ' fires each time the message loop goes idle from here on.
        AddHandler Application.Idle, AddressOf EnableFormsAfterDialog


        ' The settings folder is located using the main ini file name. Runnerfile, the log, the
        ' attachments folder and all other ini files are built from this result, so this call must
        ' come first.
        SETTINGSFOLDER = pLocateSettings.FindSettingsFolder("yMail.ini", True)
        Runnerfile = IO.Path.Combine(SETTINGSFOLDER, "runme.dat")

        Dim fOptions As frmSettings

        'x prevent multiple instances
        Dim cInstance As New clsInstance

        ' For a duplicate instance, the window is kept out of the taskbar and tray, and any
        ' non-blank command-line text is written to Runnerfile in the shared settings folder. End
        ' then terminates the process, so nothing below runs. A failed write is only logged and
        ' does not prevent the exit.
        If cInstance.IsAlreadyRunning() Then
            Me.ShowInTaskbar = False
            NotifyIcon1.Visible = False
            DoEvents()

            Try
                If Microsoft.VisualBasic.Command.Trim() <> "" Then
                    SJVars.clsShared.cFile.WriteTextFile(Runnerfile, Microsoft.VisualBasic.Command, False)
                End If
            Catch ex As Exception
                SJVars.clsShared.cLog.AddAction(ex, MethodBase.GetCurrentMethod)
            End Try
            End ' Bad code, but cleaner than doing it in some other way.
        End If

        ' The default UI font is captured before any settings are loaded and is later applied to
        ' this form.
        DEFAULT_FONT_NAME = SJVars.clsShared.cFormFont.DefaultUIFont.Name
        DEFAULT_FONT_SIZE = SJVars.clsShared.cFormFont.DefaultUIFont.Size

        'x verify existence of subsettings folders
        ATTACHMENTSFOLDER = IO.Path.Combine(SETTINGSFOLDER, "Attachments")
        ' The attachments folder is created if it is missing, so the readme written into it below
        ' has a target.
        SJVars.clsShared.cFile.MkMissingDir(ATTACHMENTSFOLDER)

        'x show splash
        Dim fSplash As New frmSplash(My.Resources.yMail2Splash)

        tsbRMP.Enabled = False

        ' The empty Catch means a failed readme write, such as on a read-only folder, never stops
        ' startup.
        Try
            SJVars.clsShared.cFile.WriteTextFile(IO.Path.Combine(ATTACHMENTSFOLDER, "Readme.txt"), "These are just copies of the attachments in your mail folder. They can safely be deleted.", False)
        Catch
        End Try

        SJVars.clsShared.cFormFont.SetFormFont(Me, SJVars.clsShared.cFormFont.DefaultUIFont.Name, SJVars.clsShared.cFormFont.DefaultUIFont.Size)
        fSplash.Show()

        fSplash.lblStatus.Text = "Loading settings"
        ' All loading runs on the UI thread, so DoEvents is what lets the splash label repaint
        ' before the next blocking step.
        DoEvents() 'X force update on label

        ' init status and other little setup things ----------------------------------------------
        SJVars.clsShared.cSubs.BusyMouse()
        ' The log is redirected into the settings folder before the first startup line is written,
        ' so the whole session lands in one file.
        SJVars.clsShared.cLog.OverrideLogFilename(IO.Path.Combine(SETTINGSFOLDER, "Log.txt"))
        SJVars.clsShared.cLog.LogEvent("yMail version " & SJVars.clsShared.cSubs.AppVersion & " startup.", True)

        ' loading general settings
        SJVars.clsShared.cLog.AddAction("Loading settings", "", "")
        ' Path settings load first, then the main ini, then ConvertOldSettings rewrites
        ' older-style values in memory before anything reads them.
        cPathSettings.LoadSettings(IO.Path.Combine(SETTINGSFOLDER, "Paths.ini"))
        SJVars.clsShared.cSettings.LoadSettings(IO.Path.Combine(SETTINGSFOLDER, "yMail.ini"))
        ConvertOldSettings()

        'x MUST come after loading the settings so i can fix any older-style settings
        MainFormText = Me.Text

        CheckReg()

        cAccounts = New clsAccounts(SETTINGSFOLDER)

        ' When the current accounts file does not exist yet, older account data is converted
        ' first, so LoadAccounts always has a file to read.
        If Not SJVars.clsShared.cFile.FileExists(cAccounts.CurrentAccountsFile) Then
            ConvertOldAccounts()
        End If

        cAccounts.LoadAccounts()

        ReadCurrentBayesSettings()

        SetupMessageFolders()
        ReadFilterFolder()
        ReadDataFolder()
        LoadCMSSettings()

        ConvertOldSigs()

        fSplash.lblStatus.Text = "Loading languages"
        DoEvents() 'X force update on label
        ' The language falls back to English when no langID has been saved.
        SJVars.clsShared.cLang.SetLanguage(SJVars.clsShared.cSettings.sGet("langID", "English"))

        fOptions = New frmSettings

        fSplash.lblStatus.Text = "Configuring Updater"
        DoEvents()
        SJVars.clsShared.cLang.TranslateForm(Updater)

        ' setup my lv
        ListServerMail.CheckBoxes = False

        SJVars.clsShared.cLog.AddAction("Loading contacts", "", "")

        fSplash.lblStatus.Text = "Loading Contacts"
        DoEvents() 'X force update on label
        Contacts = New clsContacts
        Contacts.LoadContacts()

        ' setup my lv
        SJVars.clsShared.cLog.AddAction("Setting up list view", "", "")
        SetupListView()

        fSplash.lblStatus.Text = "Initialising Reminders"
        DoEvents() 'X force update on label

        ' setup RMP
        Try
            ' Any exception while creating or enabling the reminder component sets NoRMP instead
            ' of aborting startup. NoRMP is checked again before Startup and before ScanEvents in
            ' SwitchToMailer.
            SJVars.clsShared.cLog.AddAction("Checking RMP component", "", "")
            RMP = New clsComponent
            RMP.EnableMail()
            NoRMP = False
            SJVars.clsShared.cLog.AddAction("RMP3Dll version " & RMP.DLLVersion & " initialised", "", "")
        Catch
            SJVars.clsShared.cLog.AddAction("RMP component failed to load ... reminders not available.", "", "")
            NoRMP = True
        End Try

        ' setup other control stuff
        SJVars.clsShared.cLog.AddAction("Loading Sendmail", "", "")
        fSendmail = New clsSendmailWrapperNew

        SJVars.clsShared.cLog.AddAction("Loading Bayes form", "", "")
        fBayes.LoadWordHash()

        SJVars.clsShared.cLog.AddAction("Loading filters", "", "")
        SJVars.clsShared.cLog.AddAction("Loading server filters", "", "")
        ' Server filters reload with False and local filters with True; this flag is the only
        ' difference between the two calls.
        fFilters.ReloadFilters(False)
        SJVars.clsShared.cLog.AddAction("Loading local filters", "", "")
        fLocalFilters.ReloadFilters(True)

        fSplash.lblStatus.Text = "Applying Settings"
        DoEvents() 'X force update on label

        SJVars.clsShared.cLog.AddAction("Applying settings", "", "")
        ReadSettings()

        SJVars.clsShared.cLog.AddAction("Setting tray picture", "", "")
        NotifyIcon1.Icon = My.Resources.yMail_BlueYIco

        NotifyIcon1.Text = ProgName
        ' FirstActiveID is -1 when no account is active, and in that case the balloon shows the
        ' plain product text instead of the click instructions.
        If cAccounts.FirstActiveID <> -1 Then
            NotifyIcon1.BalloonTipText = ProgName & " - left-click to show, middle-click to scan, right-click for menu."
        Else
            NotifyIcon1.BalloonTipText = ProgName & " by Example Software"
        End If

        ShowingBusyIcon = True

        SJVars.clsShared.cLog.AddAction("Loading spam count", "", "")

        ' The spam total is read once at startup into TotalSpamsDeleted.
        TotalSpamsDeleted = GlobalSpamCount()

        StopIconFlashThreadSafe()

        SJVars.clsShared.cLog.AddAction("Hiding splash screen", "", "")
        fSplash.Hide()
        fSplash.Close()
        DoEvents()

        ' A missing main ini file triggers the setup wizard. The account menus are rebuilt
        ' afterwards so accounts created in the wizard appear in the dropdowns.
        If Not SJVars.clsShared.cFile.FileExists(IO.Path.Combine(SETTINGSFOLDER, "yMail.ini")) Then
            SetupWizard()
            SetupAccountMenus(tsMain)
        End If


        SJVars.clsShared.cLog.AddAction("Loading mailer", "", "")
        ' fMailer is created here. AddMessageToLists, AddNoticeToLists, DoShowWindow and
        ' SwitchToMailer all dereference it.
        fMailer = New frmMailer

        ' ScanOnStart takes priority over RetrieveOnStart. Either one makes TimerAutoScan fire
        ' after 200 ms with RefreshInterval 1, and only the retrieve option also sets
        ' AutoRetrieve.
        If SJVars.clsShared.cSettings.sGet("ScanOnStart", False) = True Then
            TimerAutoScan.Interval = 200
            TimerAutoScan.Enabled = True
            RefreshInterval = 1
        Else
            If SJVars.clsShared.cSettings.sGet("RetrieveOnStart", False) = True Then
                AutoRetrieve = True
                TimerAutoScan.Interval = 200
                TimerAutoScan.Enabled = True
                RefreshInterval = 1
            End If
        End If

        SJVars.clsShared.cSettings.ReadWindowSettings("Main2", Me, True)

        ' Startup is called only when the component loaded and the object exists. Every other case
        ' forces NoRMP to True so later code skips the reminders.
        If NoRMP = False Then
            If Not RMP Is Nothing Then
                SJVars.clsShared.cLog.AddAction("Starting RMP", "", "")
                RMP.Startup(SETTINGSFOLDER, False, IO.Path.Combine(SETTINGSFOLDER, "RMP3.ini"))
            Else
                SJVars.clsShared.cLog.AddAction("Remind Me Please component not running", "", "")
                NoRMP = True
            End If
        Else
            SJVars.clsShared.cLog.AddAction("Remind Me Please component not running", "", "")
            NoRMP = True
        End If

        If SJVars.clsShared.cSettings.sGet("STARTMIN", False) = True Then

            SJVars.clsShared.cLog.AddAction("Hiding main form", "", "")
            ' The form is made visible after Load returns, so it hides itself once shown.
            AddHandler Shown, Sub() Me.Hide()
        End If

        SJVars.clsShared.cLog.AddAction("yMail startup complete, ready for some action.", "", "")
        SJVars.clsShared.cLog.AddAction(New String("="c, 50), "", "")

        SJVars.clsShared.cSettings.ReadColumnSettings("MAIN_COL", ListServerMail)

        ' With ShowScannerFirst off, the switch to the mailer is deferred to Shown so that it runs
        ' after the main form has actually appeared.
        If SJVars.clsShared.cSettings.sGet("ShowScannerFirst", True) = False Then
            AddHandler Shown, Sub() SwitchToMailer()
        End If

        WinsockSend = SJVars.clsShared.cSettings.sGet("WinsockSend", True)
        WinsockGet = SJVars.clsShared.cSettings.sGet("WinsockGet", True)

        Updater = New frmUpdater(SJVars.clsShared.cSettings, SJVars.clsShared.cLog, False)
        TimerUpdateCheck.Enabled = True
        ' Command-line arguments are handled last, once accounts, filters, the mailer and the
        ' updater all exist.
        If Command() <> "" Then
            HandleCommandline(Command)
        End If
        SJVars.clsShared.cSubs.NormalMouse()

        ' TimerDelayedStart is enabled as the final step, after the mouse cursor has been
        ' restored.
        TimerDelayedStart.Enabled = True

    End Sub

    ''' <summary>
    ''' Brings the mailer forward if it is loaded, otherwise the main form. For a window that is
    ''' already visible, toggling Minimized then Normal forces it to restore and surface, and the
    ''' saved window settings are then reapplied to put back its stored size and position.
    ''' </summary>
    Private Sub DoShowWindow()


        If fMailer.Loaded Then
            If fMailer.Visible Then
                fMailer.WindowState = FormWindowState.Minimized
                fMailer.WindowState = FormWindowState.Normal
                SJVars.clsShared.cSettings.ReadWindowSettings("Mailer2", fMailer, True)
            Else
                fMailer.Show()
            End If
            fMailer.BringToFront()
        Else
            If Me.Visible Then
                Me.WindowState = FormWindowState.Minimized
                Me.WindowState = FormWindowState.Normal
                SJVars.clsShared.cSettings.ReadWindowSettings("Main2", Me, True)
            Else
                Me.Show()
            End If
            Me.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Counts the message in MailCount and per account, then lists it. colCountPerAccount is a VB
    ''' Collection, whose items cannot be replaced in place, so the old count is removed and
    ''' re-added plus one. For example, account "3" holding 2 becomes 3, and an unseen account
    ''' starts at 1. The key is a string because Collection keys must be strings.
    ''' </summary>
    Private Sub AddMessageToLists(ByRef Message As clsMessage)

        MailCount += 1
        Dim sKey As String = Message.FromAccountID
        Dim iAddCount As Integer = 0

        If colCountPerAccount.Contains(sKey) Then
            iAddCount = colCountPerAccount.Item(sKey)
            colCountPerAccount.Remove(sKey)
        End If

        colCountPerAccount.Add(iAddCount + 1, sKey)


        ' GoodMailCount counts only messages that are neither deleted nor ignored and score below
        ' SaveToSpamFolderScore. A message scoring exactly at that threshold is not counted.
        If (Message.Deleted = False) And (Message.Ignored = False) Then
            If Message.Bayes < SaveToSpamFolderScore Then
                GoodMailCount += 1
            End If
        End If
        ' Deleted messages are still counted when DeleteSpam is set, but they are left out of both
        ' lists.
        If Message.Deleted And DeleteSpam Then
            Exit Sub
        End If

        ' The mailer's copy of the list is updated only while the mailer is loaded; otherwise
        ' SwitchToMailer copies the rows across when it opens.
        AddMessageToList(ListServerMail, Message)
        If fMailer.Loaded Then
            AddMessageToList(fMailer.ListServerMail, Message)
        End If
        RegularDoEvents()
    End Sub

    ''' <summary>
    ''' Adds a notice row to the main list and, while the mailer is loaded, to the mailer's list as
    ''' well, keeping the two lists alike.
    ''' </summary>
    Private Sub AddNoticeToLists(ByVal NoteString As String)

        AddNoticeToList(ListServerMail, NoteString)
        If fMailer.Loaded Then
            AddNoticeToList(fMailer.ListServerMail, NoteString)
        End If
    End Sub

    ''' <summary>
    ''' Mailer events are ignored while Checking is set, so a request from the mailer cannot start a
    ''' second run. Here a download with delete enabled is followed by an upload of outgoing mail.
    ''' </summary>
    Private Sub fMailer_SendRcvDel() Handles fMailer.SendRcvDel
        If Not Checking Then
            DownloadMail(True)
            UploadMail()
        End If

    End Sub

    Private Sub fMailer_SendRcvDelSpecific(ByVal SpecificID As Integer) Handles fMailer.SendRcvDelSpecific
        If Not Checking Then
            ' Across these handlers, ProcessMail gets True as its first flag in each "Del"
            ' variant, and True as its second flag whenever the event's account ID is used instead
            ' of FirstActiveID. Only this send/receive path sets the fourth flag.
            ProcessMail(True, True, SpecificID, True, False)
            UploadMail()
        End If
    End Sub

    Private Sub fMailer_Scan() Handles fMailer.Scan
        If Not Checking Then
            ProcessMail(False, False, cAccounts.FirstActiveID, False, False)
        End If
    End Sub

    Private Sub fMailer_ScanSpecific(ByVal SpecificID As Integer) Handles fMailer.ScanSpecific
        If Not Checking Then
            ProcessMail(False, True, SpecificID, False, False)
        End If
    End Sub

    Private Sub fMailer_ScanDel() Handles fMailer.ScanDel
        If Not Checking Then
            ProcessMail(True, False, cAccounts.FirstActiveID, False, False)
        End If
    End Sub

    Private Sub fMailer_ScanDelSpecific(ByVal SpecificID As Integer) Handles fMailer.ScanDelSpecific
        If Not Checking Then
            ProcessMail(True, True, SpecificID, False, False)
        End If
    End Sub

    ''' <summary>Handles the MarkServerMail event, passing the event from mailer to main form</summary>
    Private Sub fMailer_MarkServerMail(ByVal AsJunk As Boolean, ByRef cMessageIDs As Collection) Handles fMailer.MarkServerMail

        ' Clears every selection, then selects the list items named by each entry of the 1-based
        ' cMessageIDs collection, so that MarkSelectedAsJunkOrNot acts on exactly the messages the
        ' mailer passed.
        SJVars.clsShared.cSubs.BusyMouse()
        Dim i As Short
        For Each lLvItem As ListViewItem In ListServerMail.Items
            lLvItem.Selected = False
        Next

        For i = 1 To cMessageIDs.Count
            ListServerMail.Items(cMessageIDs(i)).Selected = True
        Next

        MarkSelectedAsJunkOrNot(AsJunk)
        SJVars.clsShared.cSubs.NormalMouse()

    End Sub

    ''' <summary>
    ''' Rebuilds all per-account dropdowns from cAccounts and is called again after the wizard. Each
    ''' item stores Account.ID in Tag, which the click handlers read back.
    ''' </summary>
    Private Sub SetupAccountMenus(ByVal ToolbarX As ToolStrip)

        ' On any error, ErrHandler logs it and Resume Next continues with the following statement,
        ' so one failing menu item does not stop the rest from being built.
        On Error GoTo ErrHandler
        ' Dynamically build menu options - at startup and if accounts updated

        Dim mnuSubMenuItem As ToolStripMenuItem

        'x setup the delete-bad-mail-specific menu in toolbar and notifyicon menu

        tsmSendRcvSelectedAccnt.DropDown.Items.Clear()
        ' The first three entries of the send/receive dropdown are fixed and kept; only the
        ' per-account items added after them are removed.
        While tsbSendRcv.DropDown.Items.Count > 3
            tsbSendRcv.DropDown.Items.RemoveAt(3)
        End While


        ctxScanSpecific.DropDown.Items.Clear()
        tsbSendRcvDel.DropDown.Items.Clear()
        tsbScan.DropDown.Items.Clear()
        tsbScanDel.DropDown.Items.Clear()

        Dim Account As clsAccount
        Dim iDelMenuCount As Integer = 0
        Dim sTitle As String

        For Each Account In cAccounts

            sTitle = Account.Title


            'x setup the delete-bad-mail-specific menu in toolbar and notifyicon menu
            mnuSubMenuItem = New ToolStripMenuItem

            mnuSubMenuItem.Text = sTitle
            mnuSubMenuItem.Tag = Account.ID
            AddHandler mnuSubMenuItem.Click, AddressOf ScanAcct_Clicked
            ctxScanSpecific.DropDown.Items.Add(mnuSubMenuItem)

            mnuSubMenuItem = New ToolStripMenuItem
            mnuSubMenuItem.Text = "Send/Receive: " & sTitle
            mnuSubMenuItem.Tag = Account.ID
            AddHandler mnuSubMenuItem.Click, AddressOf SendRcvFrom_Clicked
            tsbSendRcv.DropDown.Items.Add(mnuSubMenuItem)

            mnuSubMenuItem = New ToolStripMenuItem
            mnuSubMenuItem.Text = "Send/Receive and delete spam: " & sTitle
            mnuSubMenuItem.Tag = Account.ID
            AddHandler mnuSubMenuItem.Click, AddressOf SendRcvDelFrom_Clicked
            tsbSendRcvDel.DropDown.Items.Add(mnuSubMenuItem)

            mnuSubMenuItem = New ToolStripMenuItem
            mnuSubMenuItem.Text = sTitle
            mnuSubMenuItem.Tag = Account.ID
            AddHandler mnuSubMenuItem.Click, AddressOf ScanAcct_Clicked
            tsbScan.DropDown.Items.Add(mnuSubMenuItem)

            mnuSubMenuItem = New ToolStripMenuItem
            mnuSubMenuItem.Text = "Delete spam: " & sTitle
            mnuSubMenuItem.Tag = Account.ID
            ' "Delete spam" items are grouped above a single separator and "Clear" items are
            ' appended below it. With accounts A then B: Delete A goes to 0 and the separator to 1
            ' (count 1), Clear A is appended, Delete B is inserted at 1 (count 2), and Clear B is
            ' appended. The result is Delete A, Delete B, separator, Clear A, Clear B.
            If iDelMenuCount = 0 Then
                tsbScanDel.DropDown.Items.Add(mnuSubMenuItem)
                tsbScanDel.DropDown.Items.Add(New ToolStripSeparator)
                iDelMenuCount = 1
            Else
                tsbScanDel.DropDown.Items.Insert(iDelMenuCount, mnuSubMenuItem)
                iDelMenuCount += 1
            End If
            AddHandler mnuSubMenuItem.Click, AddressOf ClearSpamFromAcct_Clicked

            mnuSubMenuItem = New ToolStripMenuItem
            mnuSubMenuItem.Text = "Clear: " & sTitle
            mnuSubMenuItem.Tag = Account.ID
            AddHandler mnuSubMenuItem.Click, AddressOf DelAllFrom_Clicked
            tsbScanDel.DropDown.Items.Add(mnuSubMenuItem)

        Next

        ' The context-menu account list is filled but left hidden.
        ctxScanSpecific.Visible = False


        Exit Sub
ErrHandler:
        SJVars.clsShared.cLog.AddAction(Err, MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' The account ID comes from the Tag set in SetupAccountMenus and is converted implicitly from
    ''' Object to Integer. It is a scan without deleting for that one account.
    ''' </summary>
    Private Sub ScanAcct_Clicked(ByVal sender As Object, ByVal e As EventArgs)

        Dim sKey As Integer
        Dim mnuItem As ToolStripMenuItem
        mnuItem = CType(sender, ToolStripMenuItem)
        sKey = mnuItem.Tag

        If Checking Then Exit Sub

        ProcessMail(False, True, sKey, False, False)
    End Sub

    ''' <summary>
    ''' Same as ScanAcct_Clicked, except the first flag is True so spam is deleted for that account.
    ''' </summary>
    Private Sub ClearSpamFromAcct_Clicked(ByVal sender As Object, ByVal e As EventArgs)

        Dim sKey As Integer
        Dim mnuItem As ToolStripMenuItem
        mnuItem = CType(sender, ToolStripMenuItem)
        sKey = mnuItem.Tag

        If Checking Then Exit Sub

        ProcessMail(True, True, sKey, False, False)
    End Sub

    ''' <summary>
    ''' Looks the account up by its Tag ID to show its title in the confirmation. Only a Yes answer
    ''' runs ProcessMail with its fifth flag set, which no other handler sets.
    ''' </summary>
    Private Sub DelAllFrom_Clicked(ByVal sender As Object, ByVal e As EventArgs)

        Dim iKey As Integer
        Dim Account As clsAccount
        Dim mnuItem As ToolStripMenuItem
        mnuItem = CType(sender, ToolStripMenuItem)
        iKey = mnuItem.Tag
        Account = cAccounts.Account(iKey)

        If Not Checking Then
            If MsgBox("You're about to erase all mail, good and bad, from server" & vbCrLf & "'" & Account.Title & "' (" & iKey & ")" & vbCrLf & "Are you absolutely certain you want to do this?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ProcessMail(False, True, iKey, False, True)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Downloads from the tagged account with the delete flag False; SendRcvDelFrom_Clicked is the
    ''' same call with True. Neither one calls UploadMail.
    ''' </summary>
    Private Sub SendRcvFrom_Clicked(ByVal sender As Object, ByVal e As EventArgs)

        Dim sKey As Integer
        Dim mnuItem As ToolStripMenuItem
        mnuItem = CType(sender, ToolStripMenuItem)
        sKey = mnuItem.Tag

        If Checking Then Exit Sub

        DownloadFromAccount(False, sKey)
    End Sub

    Private Sub SendRcvDelFrom_Clicked(ByVal sender As Object, ByVal e As EventArgs)
        Dim sKey As Integer
        Dim mnuItem As ToolStripMenuItem
        mnuItem = CType(sender, ToolStripMenuItem)
        sKey = mnuItem.Tag

        If Checking Then Exit Sub

        DownloadFromAccount(True, sKey)
    End Sub

    ''' <summary>
    ''' Cancels cGetMail only while a run is active, but always restores the normal button image.
    ''' </summary>
    Private Sub StopMail()

        If Checking Then
            cGetMail.Cancel()
        End If
        ShowNormalButtons()

    End Sub

    ''' <summary>
    ''' The send/receive button swaps its image between this icon and the stop icon, while its click
    ''' handler decides send versus stop from Checking.
    ''' </summary>
    Private Sub ShowNormalButtons()
        tsbSendRcv.Image = My.Resources.yMail_SendRcv

        Exit Sub
    End Sub

    Private Sub ShowStopButtons()
        tsbSendRcv.Image = My.Resources.yMail_Stop
        Exit Sub
    End Sub


    ''' <summary>
    ''' Hides the main form and shows the mailer. The main window state is saved under
    ''' MainWindowState2 first, as tsbClose also does.
    ''' </summary>
    Private Sub SwitchToMailer()

        On Error GoTo ErrHandler

        SJVars.clsShared.cSettings.sSet("MainWindowState2", WindowState)

        Me.Hide()
        DoEvents()

        ' copy data
        If fMailer.Loaded = False Then
            ' When the mailer is not loaded, its list is rebuilt from the main list. Each row
            ' keeps its Name as key, its text and its colours. Subitems are copied from index 1,
            ' because subitem 0 is the item's own text.
            If fMailer.Visible = False Then
                fMailer.Show()
                DoEvents()
            End If
            fMailer.ListServerMail.Items.Clear()

            Dim i As Short
            Dim sub0 As ListViewItem
            Dim sub1 As ListViewItem

            For Each sub0 In ListServerMail.Items
                sub1 = fMailer.ListServerMail.Items.Add(sub0.Name, sub0.Text, "")
                sub1.ForeColor = sub0.ForeColor

                For i = 1 To (sub0.SubItems.Count - 1)
                    sub1.SubItems.Add(sub0.SubItems.Item(i).Text)
                    sub1.SubItems.Item(i).ForeColor() = sub0.SubItems.Item(i).ForeColor
                Next

            Next
        Else
            ' A loaded mailer already mirrors the main list through AddMessageToLists, so it only
            ' needs to be shown.
            If fMailer.Visible = False Then
                fMailer.Show()
                DoEvents()
            End If
        End If

        If fMailer.WindowState = FormWindowState.Minimized Then
            fMailer.WindowState = FormWindowState.Normal
        End If

        fMailer.BringToFront()
        DoEvents()
        DisplayMailerHint()
        ' Reminder events are scanned only when the component loaded and was started.
        If NoRMP = False AndAlso Not RMP Is Nothing Then
            RMP.ScanEvents()
        End If
        Exit Sub
ErrHandler:
        SJVars.clsShared.cLog.AddAction(Err, MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

#Region "MNU handlers"

    Public Sub mnuHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        SJVars.clsShared.cHelp.ShowHelp()
    End Sub

    Private Sub tsmQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmQuit.Click
        ExitProg()
    End Sub

    ''' <summary>
    ''' The mail timer and the periodic update timer are both stopped before the manual update
    ''' check.
    ''' </summary>
    Private Sub tsmCheckUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmCheckUpdate.Click
        StopMailTimer()
        TimerUpdateCheck.Enabled = False
        CheckForUpdate(False, False)
    End Sub

    Private Sub tsmEditServerRules_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmEditServerRules.Click
        ServerFilters()
    End Sub

    Private Sub tsmEditLocalRules_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmEditLocalRules.Click
        LocalFilters()
    End Sub

    Private Sub tsmReinforceFromVisible_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmReinforceFromVisible.Click
        ' Requires confirmation because ReinforceUsingVisible trains from every row, using its
        ' colour as the label.
        If MsgBox("This will allocate all orange messages to 'spam', and all green messages to 'good'. Check them carefully first! Are you sure?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ReinforceUsingVisible()
        End If
    End Sub

#End Region

#Region "TOOLBAR handlers"

    ''' <summary>
    ''' Closing only hides the form; the program keeps running in the tray. The window state is
    ''' saved first so it can be restored later.
    ''' </summary>
    Private Sub tsbClose_ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbClose.ButtonClick
        SJVars.clsShared.cSettings.sSet("MainWindowState2", WindowState)
        Me.Hide()
        DoEvents()
        DisplaySystrayWarning()
    End Sub

    Private Sub tsbContacts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbContacts.Click
        ViewContacts()
    End Sub

    Private Sub tsbMailer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbMailer.Click
        SwitchToMailer()
    End Sub

    ''' <summary>
    ''' Each click opens a separate new message window.
    ''' </summary>
    Private Sub tsbNewMail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbNewMail.Click
        Dim NewMessage As New frmEmail
        NewMessage.WriteNewMessage()
    End Sub


    ''' <summary>
    ''' While a run is active this button acts as stop. Otherwise it downloads from all active
    ''' accounts without deleting and then uploads; tsbSendRcvDel differs only in passing True.
    ''' </summary>
    Private Sub tsbSendRcv_ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSendRcv.ButtonClick
        If Checking Then
            StopMail()
        Else

            DownloadMail(False)
            UploadMail()

        End If


    End Sub

    Private Sub tsbSendRcvDel_ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSendRcvDel.ButtonClick
        If Checking Then
            StopMail()
        Else
            DownloadMail(True)
            UploadMail()

        End If

    End Sub

    Private Sub tsbHelp_ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbHelp.ButtonClick
        SJVars.clsShared.cHelp.ShowHelp()
    End Sub

    Private Sub tsmAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmAbout.Click
        ' Creates a new About window on every click, with its donate option hidden.
        Dim frmAbout As New Lorbeto.frmAbout(SJVars.clsShared.cLog)
        frmAbout.HideDonate()
        frmAbout.Show()
    End Sub

    Private Sub tsmYMailWebPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmYMailWebPage.Click
        ' The form's window handle is passed as an Int32 together with the page address.
        SJVars.clsShared.cWWW.WebSiteVisit(Me.Handle.ToInt32, "http://www.mailsoft.example/yMail2.html")
    End Sub

    Private Sub tsmWhyFree_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SJVars.clsShared.cWWW.WebSiteVisit(Me.Handle.ToInt32, "http://www.mailsoft.example/WhyFree.html")
    End Sub

    ''' <summary>
    ''' One handler serves both the toolbar button and the menu item for reminders.
    ''' </summary>
    Private Sub tsbRMP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbRMP.Click, tsmReminders.Click
        ShowRMP()
    End Sub


    ''' <summary>
    ''' Scans from the first active account, deleting spam; while a run is active the button stops
    ''' it instead.
    ''' </summary>
    Private Sub tsbScanDel_ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbScanDel.ButtonClick
        If Not Checking Then

            ProcessMail(True, False, cAccounts.FirstActiveID, False, False)

        Else
            StopMail()
        End If

    End Sub

    ''' <summary>
    ''' Same as the scan-and-delete button but without deleting.
    ''' </summary>
    Private Sub tsbScan_ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbScan.ButtonClick
        If Not Checking Then

            ProcessMail(False, False, cAccounts.FirstActiveID, False, False)

        Else
            StopMail()
        End If

    End Sub

    Private Sub tsbFilters_ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbFilters.ButtonClick
        fBayes.Show()
        DisplayBayesHint()
    End Sub

    Private Sub tsbSettings_ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSettings.ButtonClick
        ShowSettings()
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbStop.Click
        StopMail()
    End Sub

#End Region


    ''' <summary>
    ''' Only sends outgoing mail; while a run is active it stops the run instead.
    ''' </summary>
    Private Sub tsmSendOutbound_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmSendOutbound.Click
        If Checking Then
            StopMail()
        Else
            UploadMail()
        End If
    End Sub

    ''' <summary>
    ''' Only downloads, with no delete and no upload.
    ''' </summary>
    Private Sub tsmDLFromAllActive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmDLFromAllActive.Click
        If Checking Then
            StopMail()
        Else
            DownloadMail(False)
        End If
    End Sub

    Private Sub tsmSendRcvSelectedAccnt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmSendRcvSelectedAccnt.Click
    End Sub

    Private Sub ToolStrip1_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tsMain.ItemClicked

    End Sub


    ' trayicon menu -----------------------------------------------------------
    Private Sub ShowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowToolStripMenuItem.Click
        DoShowWindow()
    End Sub

    ''' <summary>
    ''' The tray scan is silently ignored during a run. Otherwise it stops the mail timer, and
    ''' Autodelete decides whether spam is deleted.
    ''' </summary>
    Private Sub ScanToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScanToolStripMenuItem.Click
        If Checking Then Exit Sub

        StopMailTimer()
        If (Autodelete) Then
            ProcessMail(True, False, cAccounts.FirstActiveID, False, False)

        Else
            ProcessMail(False, False, cAccounts.FirstActiveID, False, False)

        End If

    End Sub


    Private Sub QuitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QuitToolStripMenuItem.Click
        ExitProg()
    End Sub

    ''' <summary>
    ''' Acts on the current selection in the main list; the mailer's list reaches the same routine
    ''' through its MarkServerMail event.
    ''' </summary>
    Private Sub MarkAsJunkToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MarkAsJunkToolStripMenuItem.Click
        MarkSelectedAsJunkOrNot(True)
    End Sub

    Private Sub MarkAsNotJunkToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MarkAsNotJunkToolStripMenuItem.Click
        MarkSelectedAsJunkOrNot(False)
    End Sub

End Class
