' Life cycle and frmMain's non-mail jobs: .eml hand-over, auto scan, update checks, chime/speech and Silent, quit, tray, mailer switch, help/web, register, log.
Imports System.Diagnostics
Imports System.Windows.Forms
Imports SJVars.clsShared

''' <summary>
''' The class joins the "Program" xunit collection, so xunit runs its tests one after another with
''' the other classes in that collection. They all drive one running frmMain and shared settings, so
''' each test puts back what it changes in a Finally block.
''' </summary>
<Collection("Program")>
Public Class LifeTests

    ''' <summary>
    ''' Every test works on the single main window that ProgramFixture holds.
    ''' </summary>
    Private Shared ReadOnly Property Main As frmMain
        Get
            Return ProgramFixture.Main
        End Get
    End Property

    ''' <summary>A private field of the running frmMain (state the user sees only through its effects).</summary>
    Private Shared Function MainField(ByVal Name As String) As Reflection.FieldInfo
        ' GetField returns Nothing when no non-public instance field has this name, so a renamed
        ' field makes the caller fail at GetValue or SetValue with a NullReferenceException.
        Return GetType(frmMain).GetField(Name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
    End Function

    ''' <summary>
    ''' Reads frmMain's private mvarChecking flag; the tests wait for it to read False before
    ''' asserting on what a scan left behind.
    ''' </summary>
    Private Shared Function Checking() As Boolean
        Return CBool(MainField("mvarChecking").GetValue(Main))
    End Function

    ''' <summary>
    ''' Takes the last matching form in Application.OpenForms, or Nothing when none of that type
    ''' name is open, which the update tests use both to assert that no updater appeared and with ?.
    ''' to hide it.
    ''' </summary>
    Private Shared Function OpenForm(ByVal TypeName As String) As Form
        Return Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.GetType.Name = TypeName)
    End Function

    ''' <summary>
    ''' Searches all nested child controls and takes the first hit; it throws
    ''' IndexOutOfRangeException when no control has that name and InvalidCastException when the hit
    ''' is not a T.
    ''' </summary>
    Private Shared Function Find(Of T As Control)(ByVal f As Form, ByVal Name As String) As T
        Return DirectCast(f.Controls.Find(Name, True)(0), T)
    End Function

    ''' <summary>A folder served by python3's http.server on a free loopback port.</summary>
    Private Class WebFolder
        Implements IDisposable
        ''' <summary>
        ''' A fresh GUID in the folder name keeps repeated runs from sharing served files.
        ''' </summary>
        Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath, "life-web-" & Guid.NewGuid.ToString("N"))
        Public ReadOnly Port As Integer
        Private ReadOnly Server As Process

        Public Sub New()
            Directory.CreateDirectory(Folder)
            ' A listener bound to port 0 gets a free port from the system and is stopped at once,
            ' so python3 can bind that same port next.
            Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
            l.Start() : Port = CType(l.LocalEndpoint, Net.IPEndPoint).Port : l.Stop()
            ' Output and error are redirected and read asynchronously so the server's request log
            ' is drained as it is written.
            Dim psi As New ProcessStartInfo("python3", "-m http.server --bind 127.0.0.1 " & Port) With {
                .WorkingDirectory = Folder, .UseShellExecute = False, .RedirectStandardError = True, .RedirectStandardOutput = True}
            Server = Process.Start(psi)
            Server.BeginErrorReadLine() : Server.BeginOutputReadLine()
            ' Polls up to 100 times at 100 ms, about ten seconds, until the server accepts a
            ' connection. If it never does, the constructor still returns and the test's later
            ' requests fail instead.
            For i = 1 To 100
                Try
                    Using c As New Net.Sockets.TcpClient("127.0.0.1", Port)
                        Exit Sub
                    End Using
                Catch
                    Threading.Thread.Sleep(100)
                End Try
            Next
        End Sub

        Public ReadOnly Property BaseURL As String
            Get
                ' The trailing slash lets a file name be appended straight to this base.
                Return "http://127.0.0.1:" & Port & "/"
            End Get
        End Property

        ''' <summary>
        ''' A file written here is served at BaseURL followed by Name.
        ''' </summary>
        Public Sub Put(ByVal Name As String, ByVal Text As String)
            File.WriteAllText(Path.Combine(Folder, Name), Text)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Kill or WaitForExit can throw when the server has already ended; that error is
            ' swallowed so the folder is still deleted.
            Try : Server.Kill() : Server.WaitForExit(5000) : Catch : End Try
            Directory.Delete(Folder, True)
        End Sub
    End Class

    ' A second copy leaves the file name in runme.dat; the runner timer opens it in a reader
    ' window and erases runme.dat (quotes are stripped, a missing file opens nothing).
    <Fact>
    Public Sub RunnerFileOpensTheMessageInAReader()
        Dim Subject = "runner " & Guid.NewGuid.ToString("N")
        Dim Eml = Path.Combine(Path.GetTempPath, "life runner " & Guid.NewGuid.ToString("N") & ".eml")
        File.WriteAllText(Eml, ProgramFixture.Mail("someone@example.com", Subject, "Opened from the command line."))
        Dim Runner = Path.Combine(SETTINGSFOLDER, "runme.dat")
        Try
            ' The path goes in wrapped in double quotes.
            File.WriteAllText(Runner, """" & Eml & """")
            ' Matching on the GUID subject keeps reader windows from other tests from satisfying
            ' the wait.
            WaitFor(Function() Application.OpenForms.OfType(Of frmEmail).Any(Function(f) f.Visible AndAlso f.txtSubject.Text.EndsWith(Subject)))
            ' By the time the reader is visible, the runner has already erased runme.dat.
            Assert.False(File.Exists(Runner))
            Dim Readers = 0
            ' The reader count is taken on the UI thread as the baseline for the missing-file
            ' case.
            OnUi(Sub() Readers = Application.OpenForms.OfType(Of frmEmail).Count)
            ' For a path with no file, the timer still erases runme.dat; Pump(500) then leaves
            ' time for any window to appear before the count is compared.
            File.WriteAllText(Runner, Eml & ".missing")
            WaitFor(Function() Not File.Exists(Runner))
            Pump(500)
            OnUi(Sub() Assert.Equal(Readers, Application.OpenForms.OfType(Of frmEmail).Count))
        Finally
            OnUi(Sub()
                     ' ToList copies the matches first, so disposing forms does not change
                     ' Application.OpenForms while it is being enumerated.
                     For Each f In Application.OpenForms.OfType(Of frmEmail).Where(Function(r) r.txtSubject.Text.EndsWith(Subject)).ToList
                         f.Dispose()
                     Next
                 End Sub)
            File.Delete(Eml)
        End Try
    End Sub

    ' With ScanOnStart, a finished scan arms the timer for DELAY seconds ("Next scan: n"),
    ' and the timer's own scan reaches the server; with ScanOnStart off it is not armed again.
    <Fact>
    Public Sub AutoScanCountsDownAndScansTheServer()
        ' Emptying the test servers makes the later delivery the only mail the timer's scan can
        ' find.
        ProgramFixture.ClearServers()
        Dim Later = "autoscan " & Guid.NewGuid.ToString("N")
        Pump(300)
        Try
            OnUi(Sub()
                     cSettings.sSet("ScanOnStart", True)
                     ' A DELAY of 3 keeps the countdown short enough for the waits below.
                     cSettings.sSet("DELAY", 3)
                     Main.tsbScan.PerformButtonClick()
                 End Sub)
            ' ScanOnStart is still on here, so the manual scan has to finish and arm the timer.
            WaitFor(Function() Not Checking() AndAlso Main.TimerAutoScan.Enabled)
            OnUi(Sub()
                     Assert.StartsWith("Next scan: ", Main.tssAutoScan.Text)
                     ' ScanOnStart goes off before the timer fires, so the timer's own scan must
                     ' leave the timer off, which is checked once that scan ends.
                     cSettings.sSet("ScanOnStart", False)
                 End Sub)
            ' The mail is delivered after the manual scan, so only the timer's scan can list it;
            ' the 30 s wait covers the 3 s delay plus the scan.
            ProgramFixture.Deliver(ProgramFixture.Mail("auto@example.com", Later, "Found by the timer."))
            WaitFor(Function() Main.ListServerMail.Items.Cast(Of ListViewItem).Any(Function(i) i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Any(Function(s) s.Text = Later)), 30)
            WaitFor(Function() Not Checking())
            OnUi(Sub() Assert.False(Main.TimerAutoScan.Enabled))
        Finally
            OnUi(Sub() cSettings.sSet("ScanOnStart", False))
            ProgramFixture.ClearServers()
        End Try
    End Sub

    ' The timed check (5 s after start) asks the web folder set in UpdateBaseURL and reports
    ' a newer version without a window; it does not ask again within the week, nor when switched off.
    <Fact>
    Public Sub AutomaticUpdateCheckRunsWeeklyUnlessSwitchedOff()
        ' Disposing the web folder kills the python3 server and deletes its files.
        Using Web As New WebFolder
            ' The served number is high enough that the program reports it as newer.
            Web.Put("yMail2Version.txt", "Version 99.2.0")
            OnUi(Sub()
                     cSettings.sSet("UpdateBaseURL", Web.BaseURL)
                     ' An empty UpdateLastCheck stands for no earlier check, so the timed check
                     ' goes ahead.
                     cSettings.sSet("UpdateLastCheck", "")
                     cSettings.sSet("UpdateNoAutoCheck", False)
                     Main.tssUpdate.Text = ""
                     ' Setting Enabled by hand starts the timer again instead of waiting for a
                     ' program start.
                     Main.TimerUpdateCheck.Enabled = True
                 End Sub)
            WaitFor(Function() Main.tssUpdate.Text = "New version available", 30)
            OnUi(Sub()
                     ' The check records today in yyyy-MM-dd form.
                     Assert.Equal(Today.ToString("yyyy-MM-dd"), cSettings.sGet("UpdateLastCheck", ""))
                     ' The automatic check reports only in the status bar and opens no updater.
                     Assert.Null(OpenForm("frmUpdater"))
                 End Sub)
            ' Each case is {UpdateLastCheck, UpdateNoAutoCheck}: already checked today with auto
            ' check on, then never checked with auto check off. Both must leave the "-" marker
            ' untouched.
            For Each Case1 In {({Today.ToString("yyyy-MM-dd"), "False"}), ({"", "True"})}
                OnUi(Sub()
                         cSettings.sSet("UpdateLastCheck", Case1(0))
                         cSettings.sSet("UpdateNoAutoCheck", CBool(Case1(1)))
                         Main.tssUpdate.Text = "-"
                         Main.TimerUpdateCheck.Enabled = True
                     End Sub)
                ' 6.5 s is longer than the timer's 5 s, so the timer has fired by the asserts and
                ' must have turned itself off without checking.
                Pump(6500)
                OnUi(Sub()
                         Assert.Equal("-", Main.tssUpdate.Text)
                         Assert.False(Main.TimerUpdateCheck.Enabled)
                     End Sub)
            Next
            ' Switches automatic checks back on for later tests.
            OnUi(Sub() cSettings.sSet("UpdateNoAutoCheck", False))
        End Using
    End Sub

    ' "Check for Update" shows the updater: no new version, then a newer one whose
    ' installer is downloaded into the settings folder and kept to run on exit; the beta check
    ' uses the beta version text and installer.
    <Fact>
    Public Sub UpdateOnDemandDownloadsTheInstallerToRunOnExit()
        ' RunOnExit is the private field that keeps the installer path to run when the program
        ' exits.
        Dim RunOnExit = MainField("RunOnExit")
        Using Web As New WebFolder
            ' 0.0.1 is low enough that the updater reports no new version.
            Web.Put("yMail2Version.txt", "0.0.1")
            OnUi(Sub()
                     cSettings.sSet("UpdateBaseURL", Web.BaseURL)
                     Main.tsmCheckUpdate.PerformClick()
                 End Sub)
            WaitFor(Function() Main.tssUpdate.Text = "No new version" AndAlso OpenForm("frmUpdater") IsNot Nothing AndAlso OpenForm("frmUpdater").Visible, 30)
            Try
                ' Each item is {name part, installer file, version}. "" serves yMail2Version.txt
                ' and yMail2Upd.exe for the normal check, while "Beta" serves
                ' yMail2BetaVersion.txt and yMail2BetaUpd.exe.
                For Each Item In {({"", "yMail2Upd.exe", "99.3"}), ({"Beta", "yMail2BetaUpd.exe", "99.4.1"})}
                    Web.Put("yMail2" & Item(0) & "Version.txt", Item(2))
                    ' The fake installer is text tagged with its version, so the downloaded copy
                    ' can be compared exactly.
                    Web.Put(Item(1), "installer " & Item(2))
                    OnUi(Sub()
                             If Item(0) = "" Then Main.tsmCheckUpdate.PerformClick() Else Main.CheckForBetaVersionToolStripMenuItem.PerformClick()
                         End Sub)
                    ' The download button becoming visible is the sign that the updater found the
                    ' newer version.
                    WaitFor(Function() Find(Of Button)(OpenForm("frmUpdater"), "cmdDownload").Visible, 30)
                    OnUi(Sub() Assert.Equal("New version available", Main.tssUpdate.Text))
                    OnUi(Sub() Find(Of Button)(OpenForm("frmUpdater"), "cmdDownload").PerformClick())
                    Dim Installer = Path.Combine(SETTINGSFOLDER, Item(1))
                    ' The status changes to "New version" once the download is done.
                    WaitFor(Function() Main.tssUpdate.Text = "New version", 30)
                    Assert.Equal("installer " & Item(2), File.ReadAllText(Installer))
                    OnUi(Sub()
                             Assert.Contains("installed when you exit", Main.tssUpdate.ToolTipText)
                             ' The kept path is the full path of the downloaded file in
                             ' SETTINGSFOLDER.
                             Assert.Equal(Installer, RunOnExit.GetValue(Main))
                         End Sub)
                Next
            Finally
                OnUi(Sub()
                         ' Clearing RunOnExit means the text-file installer is no longer kept to
                         ' run when the shared program exits.
                         RunOnExit.SetValue(Main, "")
                         OpenForm("frmUpdater")?.Hide()
                     End Sub)
                File.Delete(Path.Combine(SETTINGSFOLDER, "yMail2Upd.exe"))
                File.Delete(Path.Combine(SETTINGSFOLDER, "yMail2BetaUpd.exe"))
            End Try
        End Using
    End Sub

    ' The tray's Silent item flips AUDIO and its tick; a scan that finds new mail
    ' speaks the count only while not silent.
    <Fact>
    Public Sub SilentItemTogglesAudioAndTheScanSpeaksOnlyWhenNotSilent()
        Dim Bin = Path.Combine(Path.GetTempPath, "life-speech-" & Guid.NewGuid.ToString("N"))
        Dim Said = Path.Combine(Bin, "said.txt")
        Directory.CreateDirectory(Bin)
        ' The script appends its standard input and then a newline to said.txt, so each utterance
        ' becomes one record.
        File.WriteAllText(Path.Combine(Bin, "espeak-ng"), "#!/bin/sh" & vbLf & "cat >> '" & Said & "'; echo >> '" & Said & "'" & vbLf)
        ' chmod +x is needed before the shell can run the script.
        Process.Start("chmod", "+x """ & Path.Combine(Bin, "espeak-ng") & """").WaitForExit()
        Dim OldPath = Environment.GetEnvironmentVariable("PATH")
        Try
            OnUi(Sub()
                     Environment.SetEnvironmentVariable("PATH", Bin & ":" & OldPath)
                     ' An earlier test may have asked first, without espeak-ng on the PATH: ask again.
                     GetType(modSubs).GetField("AlreadyTested", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, False)
                     Assert.True(SpeechAvailable())
                     cSpeech = New SJSpeech.clsTalker
                     Environment.SetEnvironmentVariable("PATH", OldPath)
                     ' Each pass clicks Silent only when AUDIO differs from the wanted value, then
                     ' checks that AUDIO and the Silent tick are opposites.
                     For Each Audio In {True, False}
                         If cSettings.sGet("AUDIO", False) <> Audio Then Main.ctxSilent.PerformClick()
                         Assert.Equal(Audio, CBool(cSettings.sGet("AUDIO", False)))
                         Assert.Equal(Not Audio, Main.ctxSilent.Checked)
                     Next
                     ' The loop ends with AUDIO False; this click turns sound back on for the
                     ' scan.
                     Main.ctxSilent.PerformClick()
                 End Sub)
            ProgramFixture.ClearServers()
            ProgramFixture.Deliver(ProgramFixture.Mail("chime@example.com", "chime " & Guid.NewGuid.ToString("N"), "One new message."))
            Pump(300)
            OnUi(Sub() Main.tsbScan.PerformButtonClick())
            WaitFor(Function() File.Exists(Said) AndAlso File.ReadAllText(Said).Contains("You have one new message"), 30)
            ' Deleting the record makes any later utterance show up as a new file.
            File.Delete(Said)
            OnUi(Sub()
                     Main.ctxSilent.PerformClick()
                     Assert.False(CBool(cSettings.sGet("AUDIO", True)))
                     Main.tsbScan.PerformButtonClick()
                 End Sub)
            ' Pumping first lets the scan start, so the wait below does not pass before Checking
            ' turns True.
            Pump(300)
            WaitFor(Function() Not Checking(), 30)
            ' The extra second gives any late speech time to reach the file before its absence is
            ' asserted.
            Pump(1000)
            Assert.False(File.Exists(Said))
        Finally
            Environment.SetEnvironmentVariable("PATH", OldPath)
            ' Leaves sound off, as the flipping loop did.
            OnUi(Sub() If cSettings.sGet("AUDIO", False) Then Main.ctxSilent.PerformClick())
            ProgramFixture.ClearServers()
            Directory.Delete(Bin, True)
        End Try
    End Sub

    ' Run in a child process (ExitProg ends the process): the tray's Quit saves yMail.ini with
    ' the window settings, writes the log and ends the process.
    <Fact>
    Public Sub QuitChild()
        ' Without YMAIL_CHILD=quit the test returns at once, so in the normal run it passes doing
        ' nothing and only the child process really runs it.
        If Environment.GetEnvironmentVariable("YMAIL_CHILD") <> "quit" Then Exit Sub
        ' XDG_CONFIG_HOME points at the child's own temporary config folder, which the parent
        ' reads afterwards.
        Dim Report = Path.Combine(Environment.GetEnvironmentVariable("XDG_CONFIG_HOME"), "child.txt")
        ' A distinctive size that the parent then looks for in yMail.ini.
        OnUi(Sub() Main.Bounds = New Drawing.Rectangle(40, 50, 701, 501))
        ' "quitting" is written before the click. If the click returns, "did not end" is appended,
        ' so the report holds exactly "quitting" only when the process ended inside Quit.
        File.WriteAllText(Report, "quitting")
        OnUi(Sub() Main.QuitToolStripMenuItem.PerformClick())
        File.AppendAllText(Report, vbLf & "did not end")
    End Sub

    <Fact>
    Public Sub QuitSavesSettingsAndLogInAChildProcess()
        Dim Runner = Environment.GetEnvironmentVariable("YMAIL_XUNIT_CONSOLE")
        Assert.True(File.Exists(Runner), "YMAIL_XUNIT_CONSOLE (set by test.sh) names the xunit console runner")
        ' A separate HOME and config folder keep the child's settings and log apart from the
        ' parent's.
        Dim Home = Path.Combine(Path.GetTempPath, "life-quit-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Path.Combine(Home, "config"))
        Directory.CreateDirectory(Path.Combine(Home, "home"))
        Try
            ' CodeBase is a file URI, and LocalPath turns it into the path the runner expects.
            Dim Dll = New Uri(GetType(LifeTests).Assembly.CodeBase).LocalPath
            ' The runner is told to run only QuitChild, with parallel running off.
            Dim psi As New ProcessStartInfo("mono", """" & Runner & """ """ & Dll & """ -method yMail2.Tests.LifeTests.QuitChild -parallel none") With {
                .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
            psi.EnvironmentVariables("YMAIL_CHILD") = "quit"
            psi.EnvironmentVariables("XDG_CONFIG_HOME") = Path.Combine(Home, "config")
            psi.EnvironmentVariables("HOME") = Path.Combine(Home, "home")
            Dim Output As New Text.StringBuilder
            Using Child = Process.Start(psi)
                ' Both streams feed one builder under SyncLock, because the data events arrive on
                ' other threads.
                Dim Collect As DataReceivedEventHandler = Sub(sender, e)
                                                              SyncLock Output
                                                                  Output.AppendLine(e.Data)
                                                              End SyncLock
                                                          End Sub
                AddHandler Child.OutputDataReceived, Collect
                AddHandler Child.ErrorDataReceived, Collect
                Child.BeginOutputReadLine() : Child.BeginErrorReadLine()
                ' After 120 s the child is killed and the test fails, showing everything the child
                ' printed.
                If Not Child.WaitForExit(120000) Then Child.Kill() : Assert.Fail("the child did not end: " & Output.ToString)
            End Using
            ' S is the program's settings folder inside the child's config folder.
            Dim S = Path.Combine(Home, "config", "yMail2")
            ' The child's output becomes the failure message when no report was written.
            Assert.True(File.Exists(Path.Combine(Home, "config", "child.txt")), Output.ToString)
            Dim Report = File.ReadAllText(Path.Combine(Home, "config", "child.txt"))
            Assert.Equal("quitting", Report)
            Assert.DoesNotContain("did not end", Report)
            Dim Ini = File.ReadAllText(Path.Combine(S, "yMail.ini"))
            Assert.Contains("Main2_Width=701", Ini)
            Assert.Contains("Main2_Height=501", Ini)
            Assert.Contains("Finished Shutdown", File.ReadAllText(Path.Combine(S, "Log.txt")))
        Finally
            Directory.Delete(Home, True)
        End Try
    End Sub

    ' Close hides the scanner to the tray with the tray notice (until its box is ticked);
    ' the tray's Show brings back the window in use (the mailer once it is loaded).
    <Fact>
    Public Sub CloseHidesToTrayAndTrayShowRestores()
        Dim Notices = 0
        ' The handler counts each notice and ticks its box before OK, so a later close should show
        ' none.
        Answer(Of frmSystrayNotice)(Sub(n)
                                        Notices += 1
                                        n.chkDontShowAgain.Checked = True
                                        n.cmdOK.PerformClick()
                                    End Sub)
        Try
            OnUi(Sub() cSettings.sSet("DontShowSystrayWarning", False))
            ' The first round shows the notice; the second must not.
            For Round = 1 To 2
                ' On Mono the forms are enabled again when the UI is idle after a dialog.
                Pump(300)
                OnUi(Sub()
                         Main.Show()
                         Main.tsbClose.PerformButtonClick()
                         Assert.False(Main.Visible)
                         Assert.True(Main.NotifyIcon1.Visible)
                     End Sub)
            Next
            Pump(300)
            OnUi(Sub()
                     ' Exactly one notice over the two closes.
                     Assert.Equal(1, Notices)
                     Main.ShowToolStripMenuItem.PerformClick()
                     Dim Mailer = Application.OpenForms.OfType(Of frmMailer).FirstOrDefault
                     ' Which window Show restores depends on whether an earlier test already
                     ' loaded the mailer.
                     If Mailer IsNot Nothing AndAlso Mailer.Loaded Then
                         Assert.True(Mailer.Visible)
                     Else
                         Assert.True(Main.Visible)
                     End If
                 End Sub)
        Finally
            ' Leaves the scanner visible for the tests that follow.
            OnUi(Sub() Main.Show())
        End Try
    End Sub

    ' The Mailer button hides the scanner and shows the loaded mailer.
    <Fact>
    Public Sub MailerButtonSwitchesToTheMailer()
        ' Any hint window is dismissed with OK.
        Answer(Of frmHint)(Sub(h) h.cmdOK.PerformClick())
        Pump(300)
        OnUi(Sub()
                 Main.Show()
                 Main.tsbMailer.PerformClick()
                 ' Single throws when there is no mailer or more than one.
                 Dim Mailer = Application.OpenForms.OfType(Of frmMailer).Single
                 Assert.True(Mailer.Visible)
                 Assert.True(Mailer.Loaded)
                 Assert.False(Main.Visible)
                 ' Puts the scanner back in front for later tests.
                 Mailer.Hide()
                 Main.Show()
             End Sub)
    End Sub

    ' Help, the web page and the log file go to the desktop's opener; About opens.
    <Fact>
    Public Sub HelpWebPageAndAboutOpen()
        ' GetTempFileName makes an empty file, and YMAIL_OPEN_LOG names it as the place the
        ' desktop opener records what it is asked to open.
        Dim Opened = Path.GetTempFileName
        Environment.SetEnvironmentVariable("YMAIL_OPEN_LOG", Opened)
        Pump(300)
        Try
            OnUi(Sub()
                     Main.tsbHelp.PerformButtonClick()
                     Main.tsmYMailWebPage.PerformClick()
                     Main.tsmAbout.PerformClick()
                     Dim About = Application.OpenForms.OfType(Of Lorbeto.frmAbout).LastOrDefault
                     Assert.True(About IsNot Nothing AndAlso About.Visible)
                     About.Close()
                 End Sub)
            ' Both the help page and the web page must appear in the record; About is checked
            ' directly as a form.
            WaitFor(Function() File.ReadAllText(Opened).Contains("help/index.htm") AndAlso File.ReadAllText(Opened).Contains("/yMail2.html"))
        Finally
            Environment.SetEnvironmentVariable("YMAIL_OPEN_LOG", Nothing)
            File.Delete(Opened)
        End Try
    End Sub

    ''' <summary>
    ''' The entry added just before the click must be in the opened text, so the log is written to
    ''' disk before it is handed to the opener. The "--- file: " line names SETTINGSFOLDER's Log.txt
    ''' as the file opened.
    ''' </summary>
    <Fact>
    Public Sub ViewLogFileWritesTheLogAndOpensIt()
        Dim Opened = Path.GetTempFileName
        Dim Marker = "log marker " & Guid.NewGuid.ToString("N")
        Environment.SetEnvironmentVariable("YMAIL_OPEN_LOG", Opened)
        Try
            OnUi(Sub()
                     cLog.AddAction(Marker, "", "")
                     Main.ViewLogFileToolStripMenuItem.PerformClick()
                 End Sub)
            WaitFor(Function() File.ReadAllText(Opened).Contains(Marker))
            Assert.Contains("--- file: " & Path.Combine(SETTINGSFOLDER, "Log.txt"), File.ReadAllText(Opened))
        Finally
            Environment.SetEnvironmentVariable("YMAIL_OPEN_LOG", Nothing)
            File.Delete(Opened)
        End Try
    End Sub

    ' The dialog stores what was typed; the check still refuses, so the title keeps one
    ' "(Unregistered Version)".
    <Fact>
    Public Sub RegisterStoresTheEntryButTheCheckRefuses()
        ' The registration dialog is filled with a name and a serial that is not a key, then
        ' confirmed.
        Answer(Of Spacejock.frmReg)(Sub(r)
                                        Find(Of TextBox)(r, "txtName").Text = "Life Tester"
                                        Find(Of TextBox)(r, "txtSerial").Text = "NOT-A-KEY"
                                        Find(Of Button)(r, "cmdOK").PerformClick()
                                    End Sub)
        Try
            OnUi(Sub()
                     Main.RegisterToolStripMenuItem.PerformClick()
                     Assert.Equal("Life Tester", cSettings.sGet("RegName", ""))
                     Assert.Equal("NOT-A-KEY", cSettings.sGet("RegSer", ""))
                     Assert.EndsWith(" (Unregistered Version)", Main.Text)
                     ' Splitting the title on "Unregistered" and skipping the first piece leaves
                     ' one piece per occurrence, so exactly one means registering added no second
                     ' marker.
                     Assert.Single(Split(Main.Text, "Unregistered").Skip(1))
                 End Sub)
        Finally
            ' Clears the stored name and serial for later tests.
            OnUi(Sub()
                     cSettings.sSet("RegName", "")
                     cSettings.sSet("RegSer", "")
                 End Sub)
        End Try
    End Sub
End Class
