' Settings window: accounts, POP3/SMTP servers, options saved by OK, the default signature.
Imports System.Reflection
Imports System.Windows.Forms
Imports SJVars.clsShared

''' <summary>Helpers for the settings, filter and archive tests: a modal form answered once, message
''' boxes answered Yes, file dialogs answered with a path, and the mailer window.</summary>
Friend Module CfgUi
    Private Failure As Exception

    Private Function CfgAnswerTable() As Dictionary(Of Type, Action(Of Form))
        Return CType(GetType(TestUi).GetField("Answers", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing), Dictionary(Of Type, Action(Of Form)))
    End Function

    ''' <summary>Runs Open on the UI thread; the first modal T that opens is handed to Handler, which must close it.</summary>
    Public Sub CfgModal(Of T As Form)(ByVal Open As Action, ByVal Handler As Action(Of T))
        Failure = Nothing
        Answer(Of T)(Sub(f)
                         ' Not while a message box from its Load is still open: the form isn't filled yet.
                         If Application.OpenForms.Cast(Of Form).Any(Function(o) o.Visible AndAlso o.GetType.Name = "MessageBoxForm") Then Exit Sub
                         ClearAnswer(Of T)() ' answered once: a later T is left to whoever opens it
                         ' Run after this timer tick, so that dialogs the handler opens get answered too.
                         f.BeginInvoke(New MethodInvoker(Sub()
                                                             Try
                                                                 Handler(f)
                                                             Catch ex As Exception
                                                                 Failure = ex
                                                                 f.Hide()
                                                             End Try
                                                         End Sub))
                     End Sub)
        OnUi(Open)
        If Failure IsNot Nothing Then Throw New Exception(Failure.ToString, Failure)
    End Sub

    ''' <summary>Runs Action on the UI thread with every message box answered Yes.</summary>
    Public Sub CfgYes(ByVal Action As Action)
        OnUi(Sub() CfgYesOnUi(Action))
    End Sub

    ''' <summary>The same from code already on the UI thread (inside a modal handler).</summary>
    Public Sub CfgYesOnUi(ByVal Action As Action)
        Dim t = GetType(Form).Assembly.GetType("System.Windows.Forms.MessageBox+MessageBoxForm")
        CfgAnswerTable()(t) = Sub(f)
                               Dim Yes = CfgControls(f).OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Yes")
                               If Yes IsNot Nothing Then Yes.PerformClick() Else f.Close()
                           End Sub
        Try
            Action()
        Finally
            CfgAnswerTable().Remove(t)
        End Try
    End Sub

    ''' <summary>Runs Action on the UI thread with each open/save file dialog answered with FileName.</summary>
    Public Sub CfgFile(ByVal FileName As String, ByVal Action As Action)
        Dim t = GetType(Form).Assembly.GetType("System.Windows.Forms.CommonDialog+DialogForm")
        OnUi(Sub() CfgAnswerTable()(t) = Sub(f)
                                          Dim Dlg = t.GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
                                          Dim Fld = Function(n As String) GetType(FileDialog).GetField(n, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Dlg)
                                          CType(Fld("fileNameComboBox"), ComboBox).Text = FileName
                                          CType(Fld("openSaveButton"), Button).PerformClick()
                                      End Sub)
        Try
            OnUi(Action)
        Finally
            OnUi(Sub() CfgAnswerTable().Remove(t))
        End Try
    End Sub

    Public Function CfgControls(ByVal Parent As Control) As IEnumerable(Of Control)
        Return Parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(CfgControls(c)))
    End Function

    ''' <summary>The program's mailer window, opened the way the scanner's Mailer button opens it.</summary>
    Public Function CfgMailer() As frmMailer
        Dim m As frmMailer = Nothing
        Answer(Of frmHint)(Sub(h) h.cmdOK.PerformClick())
        OnUi(Sub()
                 m = CType(GetType(frmMain).GetField("_fMailer", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(ProgramFixture.Main), frmMailer)
                 If Not m.Loaded OrElse Not m.Visible Then CfgScanner.tsbMailer.PerformClick()
             End Sub)
        ' The mailer's hint leaves it disabled until the UI is idle (modDialogs), and then it ignores clicks.
        WaitFor(Function() m.Loaded AndAlso m.Enabled AndAlso m.TreeView1.Nodes.Count > 0)
        Return m
    End Function

    ''' <summary>The scanner window as a user clicks it. After the first-run wizard Mono leaves it disabled
    ''' (told to the lead); a disabled toolbar ignores PerformButtonClick, so it is enabled first.</summary>
    Public Function CfgScanner() As frmMain
        If Not ProgramFixture.Main.Enabled Then ProgramFixture.Main.Enabled = True
        Return ProgramFixture.Main
    End Function

    ''' <summary>Clicks a button as a user does: its tab is brought to the front first (a hidden
    ''' button ignores PerformClick).</summary>
    ''' <summary>A window that opened a dialog is enabled again when the UI is next idle (modDialogs),
    ''' and these steps run straight on, so the window is enabled first, as a user would find it.</summary>
    Public Sub CfgClick(ByVal b As Button)
        Dim c As Control = b
        Do While c IsNot Nothing
            If TypeOf c Is TabPage Then CType(c.Parent, TabControl).SelectedTab = CType(c, TabPage)
            If TypeOf c Is Form Then c.Enabled = True
            c = c.Parent
        Loop
        b.PerformClick()
    End Sub

    ''' <summary>Clicks b once the UI is idle, as a user does after a dialog; its window still locked then
    ''' fails the test.</summary>
    Public Sub CfgClickWhenIdle(ByVal b As Button)
        WhenIdle(b.FindForm, AddressOf b.PerformClick, Sub() Failure = If(Failure, New Exception(b.FindForm.Name & " left locked")))
    End Sub

    Public Sub CfgClick(ByVal f As Form, ByVal Item As ToolStripItem)
        f.Enabled = True
        Item.PerformClick()
    End Sub

    Public Function CfgUnique() As String
        Return "cfg" & Guid.NewGuid.ToString("N").Substring(0, 10)
    End Function
End Module

<Collection("Program")>
Public Class SettingsTests

    Private Shared Function Row(ByVal List As ListView, ByVal Title As String) As ListViewItem
        Return List.Items.Cast(Of ListViewItem).FirstOrDefault(Function(li) li.Text = Title)
    End Function

    ' Accounts ("<-- Click to add new account" adds one): add, save, move to top and
    ' bottom, delete, through the settings window opened from the scanner.
    <Fact>
    Public Sub AccountsAreAddedSavedMovedAndDeleted()
        Dim Title = CfgUnique(), Ids As New List(Of String)
        Dim FirstAfterTop = "", LastAfterBottom = "", SavedTitles As New List(Of String)
        Dim Added As Integer
        CfgModal(Of frmSettings)(Sub() CfgScanner.tsbSettings.PerformButtonClick(),
            Sub(f)
                Dim Before = f.ListAccounts.Items.Count
                CfgClick(f, f.ClickToAddNewAccounToolStripMenuItem)
                Added = f.ListAccounts.Items.Count - Before
                f.txtAccTitle.Text = Title
                f.txtAccReplyAddress.Text = Title & "@localhost"
                f.cmbPOP3.SelectedIndex = 0 : f.cmbSMTP.SelectedIndex = 0
                f.chkUseServer.Checked = False
                CfgClick(f.cmdSaveAcct)
                For Each a As clsAccount In New clsAccounts(SETTINGSFOLDER).CfgWithLoad : SavedTitles.Add(a.Title) : Next
                f.ListAccounts.FocusedItem = Row(f.ListAccounts, Title)
                CfgClick(f, f.MoveToTopToolStripMenuItem)
                FirstAfterTop = cAccounts.Cast(Of clsAccount).First.Title
                f.ListAccounts.FocusedItem = Row(f.ListAccounts, Title)
                CfgClick(f, f.MoveToBottomToolStripMenuItem)
                LastAfterBottom = cAccounts.Cast(Of clsAccount).Last.Title
                For Each li As ListViewItem In f.ListAccounts.Items : li.Selected = (li.Text = Title) : Next
                CfgYesOnUi(Sub() CfgClick(f, f.DeleteToolStripMenuItem))
                CfgClick(f.cmdCancel)
            End Sub)
        Assert.Equal(1, Added)
        Assert.Contains(Title, SavedTitles)
        Assert.Equal(Title, FirstAfterTop)
        Assert.Equal(Title, LastAfterBottom)
        OnUi(Sub() Assert.DoesNotContain(Title, cAccounts.Cast(Of clsAccount).Select(Function(a) a.Title)))
    End Sub

    ' Servers added through frmEditServer are listed and stored; a cancelled edit adds
    ' nothing; the window is usable again after the editor; deleting a server gives the
    ' accounts on it the ID -1.
    <Fact>
    Public Sub ServersAreAddedAndDeletedAndTheirAccountsLetGo()
        Dim Pop = CfgUnique(), Smtp = CfgUnique(), Acc = CfgUnique()
        Dim PopListed, SmtpListed, CancelAdded As Boolean, AccPop As Integer = 0, PopGone As Boolean
        CfgModal(Of frmSettings)(Sub() CfgScanner.tsbSettings.PerformButtonClick(),
            Sub(f)
                Answer(Of frmEditServer)(Sub(e)
                                             e.txtTitle.Text = "cancelled " & Pop
                                             e.cmdCancel.PerformClick()
                                         End Sub)
                CfgClick(f.cmdAddPOP3)
                CancelAdded = POP3Servers.Any(Function(s) s.Title = "cancelled " & Pop)
                Dim Titles As New Queue(Of String)({Pop, Smtp})
                Answer(Of frmEditServer)(Sub(e)
                                             If Titles.Count = 0 Then Exit Sub
                                             e.txtTitle.Text = Titles.Dequeue
                                             e.txtAddress.Text = "127.0.0.1"
                                             e.txtPort.Text = "1"
                                             e.cmdOK.PerformClick()
                                         End Sub)
                CfgClick(f.cmdAddPOP3)
                CfgClick(f.cmdAddSMTP)
                PopListed = Row(f.ListPOP3, Pop) IsNot Nothing AndAlso POP3Servers.Any(Function(s) s.Title = Pop AndAlso s.Port = 1)
                SmtpListed = Row(f.ListSMTP, Smtp) IsNot Nothing AndAlso SMTPServers.Any(Function(s) s.Title = Smtp)
                CfgClickWhenIdle(f.cmdCancel)
            End Sub)
        ' An account on the new POP3 server, then the server deleted.
        CfgModal(Of frmSettings)(Sub() CfgScanner.tsbSettings.PerformButtonClick(),
            Sub(f)
                CfgClick(f, f.AddToolStripMenuItem)
                f.txtAccTitle.Text = Acc
                f.cmbPOP3.SelectedItem = f.cmbPOP3.Items.Cast(Of clsServer).First(Function(s) s.Title = Pop)
                f.cmbSMTP.SelectedIndex = 0
                CfgClick(f.cmdSaveAcct)
                For Each li As ListViewItem In f.ListPOP3.Items : li.Selected = (li.Text = Pop) : Next
                CfgYesOnUi(Sub() CfgClick(f.cmdDeletePOP3))
                PopGone = Not POP3Servers.Any(Function(s) s.Title = Pop) AndAlso Row(f.ListPOP3, Pop) Is Nothing
                AccPop = cAccounts.Cast(Of clsAccount).First(Function(a) a.Title = Acc).POPID
                For Each li As ListViewItem In f.ListSMTP.Items : li.Selected = (li.Text = Smtp) : Next
                CfgYesOnUi(Sub() CfgClick(f.cmdDelSMTP))
                For Each li As ListViewItem In f.ListAccounts.Items : li.Selected = (li.Text = Acc) : Next
                CfgYesOnUi(Sub() CfgClick(f, f.DeleteToolStripMenuItem))
                CfgClick(f.cmdCancel)
            End Sub)
        Assert.True(PopListed, "POP3 server listed")
        Assert.True(SmtpListed, "SMTP server listed")
        Assert.False(CancelAdded, "cancelled server added")
        Assert.True(PopGone, "POP3 server deleted")
        Assert.Equal(-1, AccPop)
        OnUi(Sub() Assert.False(SMTPServers.Any(Function(s) s.Title = Smtp)))
    End Sub

    ' OK stores the options in yMail.ini and the signature box in sig.txt; the form reads
    ' them back on the next opening.
    <Fact>
    Public Sub OkSavesTheOptions()
        Dim Bounce = CfgUnique(), Sig = CfgUnique(), Shown = ""
        Dim OldSig = "", OldBounce = "", OldTimeout = ""
        OnUi(Sub()
                 OldSig = cSigs.DefaultSig
                 OldBounce = cSettings.sGet("BOUNCESUBJECT", "Failure Notice")
                 OldTimeout = cSettings.sGet("MailTimeout", "30")
             End Sub)
        CfgModal(Of frmSettings)(Sub() CfgScanner.tsbSettings.PerformButtonClick(),
            Sub(f)
                f.txtBounceSubject.Text = Bounce
                f.txtTimeout.Text = "45"
                f.txtSig.Text = Sig
                CfgClick(f.cmdOK)
            End Sub)
        Dim Ini = File.ReadAllText(Path.Combine(SETTINGSFOLDER, "yMail.ini"))
        Assert.Contains("BOUNCESUBJECT=" & Bounce, Ini)
        Assert.Contains("MailTimeout=45", Ini)
        Assert.Equal(Sig, File.ReadAllText(Path.Combine(SETTINGSFOLDER, "sig.txt")).Trim)
        CfgModal(Of frmSettings)(Sub() CfgScanner.tsbSettings.PerformButtonClick(),
            Sub(f)
                Shown = f.txtBounceSubject.Text
                ' Later tests (a bounce) use these options: OK stores them back as they were.
                f.txtBounceSubject.Text = OldBounce
                f.txtTimeout.Text = OldTimeout
                f.txtSig.Text = OldSig
                CfgClick(f.cmdOK)
            End Sub)
        Assert.Equal(Bounce, Shown)
    End Sub

    ' OK's checks: bad ages, a zero timeout and a negative size keep the window open and
    ' save nothing; a missing filter folder is reset to the settings folder; the two start-up
    ' options exclude each other.
    <Fact>
    Public Sub OkRefusesBadValuesAndResetsBadPaths()
        Dim Marker = CfgUnique()
        OnUi(Sub()
                 Dim OldBounce = cSettings.sGet("BOUNCESUBJECT", "Failure Notice")
                 Dim f As New frmSettings
                 f.Show()
                 Try
                     f.txtBounceSubject.Text = Marker
                     Dim Refused = Sub(Setup As Action, Text As String)
                                       Dim n = Messages.Count
                                       Setup()
                                       CfgClick(f.cmdOK)
                                       Assert.True(f.Visible, Text)
                                       Assert.NotEqual(Marker, cSettings.sGet("BOUNCESUBJECT", ""))
                                       If Text <> "" Then Assert.Contains(Messages.Skip(n), Function(m) m.Contains(Text))
                                   End Sub
                     Refused(Sub()
                                 f.txtAge1.Text = "7" : f.txtAge2.Text = "7" : f.txtAge3.Text = "30"
                             End Sub, "Age 1 is less than Age 2")
                     Refused(Sub()
                                 f.txtAge2.Text = "14" : f.txtTimeout.Text = "0"
                             End Sub, "Timeout must be")
                     Refused(Sub()
                                 f.txtTimeout.Text = "30" : f.txtMaxSize.Text = "-5"
                             End Sub, "")
                     Assert.Equal("0", f.txtMaxSize.Text)
                     ' (CheckState, as a click sets it: Mono raises no CheckStateChanged for Checked.)
                     f.chkScanOnStartup.CheckState = CheckState.Checked
                     f.chkRetrieveOnStartup.CheckState = CheckState.Checked
                     Assert.False(f.chkScanOnStartup.Checked, "scan and retrieve both on")
                     f.chkRetrieveOnStartup.CheckState = CheckState.Unchecked
                     f.txtFilterFolder.Text = Path.Combine(SETTINGSFOLDER, "no such folder")
                     CfgClick(f.cmdOK)
                     Assert.False(f.Visible, "OK with good values left the window open")
                     Assert.Equal(Marker, cSettings.sGet("BOUNCESUBJECT", ""))
                     Assert.Equal(SETTINGSFOLDER.TrimEnd("\"c, "/"c), FILTERFOLDER.TrimEnd("\"c, "/"c))
                 Finally
                     f.Close()
                     cSettings.sSet("BOUNCESUBJECT", OldBounce) ' as it was, for a later bounce
                 End Try
             End Sub)
    End Sub

    ' "Edit Default Signature" opens the signature editor on S\sig.txt; its Save writes the
    ' file and the settings window shows the new text, and is usable again.
    <Fact>
    Public Sub EditDefaultSignatureWritesSigTxt()
        Dim Sig = CfgUnique(), Shown = "", Edited = ""
        Dim OldSig = ""
        OnUi(Sub() OldSig = cSigs.DefaultSig)
        CfgModal(Of frmSettings)(Sub() CfgScanner.tsbSettings.PerformButtonClick(),
            Sub(f)
                Answer(Of frmSig)(Sub(s)
                                      Edited = s.Filename
                                      s.txtSig.Text = Sig
                                      CfgClick(s.cmdSave)
                                  End Sub)
                CfgClick(f.cmdEditSignature)
                Shown = f.txtSig.Text
                CfgClickWhenIdle(f.cmdCancel)
            End Sub)
        Assert.Equal(Path.Combine(SETTINGSFOLDER, "sig.txt"), Edited)
        Assert.Equal(Sig, Shown)
        OnUi(Sub()
                 Assert.Equal(Sig, cSigs.DefaultSig)
                 cSigs.SaveSigDefault(OldSig)
             End Sub)
    End Sub
End Class

Friend Module CfgAccounts
    <Runtime.CompilerServices.Extension>
    Public Function CfgWithLoad(ByVal a As clsAccounts) As clsAccounts
        a.LoadAccounts()
        Return a
    End Function
End Module
