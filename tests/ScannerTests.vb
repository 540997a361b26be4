' The scanner window (frmMain) on the local servers: check, delete spam, erase all, send/receive, send, stop, headers, read/source/download on the server, junk marking, reinforce, bounce, block, ignore, Bayes analysis.
Imports System.Reflection
Imports System.Windows.Forms

''' <summary>Helpers for the scanner tests (ScannerTests, MailServerTests).</summary>
Friend Module ScanUi
    Friend ReadOnly Property ScanMain As frmMain
        Get
            Return ProgramFixture.Main
        End Get
    End Property

    ''' <summary>A private field of frmMain (a WithEvents field is stored as "_Name").</summary>
    Friend Function ScanPriv(ByVal Name As String) As Object
        Dim Flags = BindingFlags.NonPublic Or BindingFlags.Instance
        Dim f = If(GetType(frmMain).GetField(Name, Flags), GetType(frmMain).GetField("_" & Name, Flags))
        Return f.GetValue(ScanMain)
    End Function

    Friend Function ScanMarker() As String
        Return "q" & Guid.NewGuid.ToString("N").Substring(0, 10)
    End Function

    ''' <summary>Runs a click on the UI thread, then waits until no check and no send runs.</summary>
    Friend Sub ScanRun(ByVal Click As Action, Optional ByVal Seconds As Integer = 60)
        OnUi(Click)
        WaitFor(Function() Not CBool(ScanPriv("mvarChecking")) AndAlso Not CBool(ScanPriv("Sending")), Seconds)
        Pump(300)
    End Sub

    ''' <summary>The scanner rows whose subject holds Marker.</summary>
    Friend Function ScanRows(ByVal Marker As String) As List(Of ListViewItem)
        Return ScanMain.ListServerMail.Items.Cast(Of ListViewItem).Where(Function(i) i.SubItems.Count > 3 AndAlso i.SubItems(3).Text.Contains(Marker)).ToList()
    End Function

    Friend Function ScanAccount() As clsAccount
        Return cAccounts.Account(cAccounts.FirstActiveID)
    End Function

    ''' <summary>The status text of the account's row (the subject column).</summary>
    Friend Function ScanAccountStatus() As String
        Dim Key = ScanAccount.POP3Server.TitleAndUser
        If Not ScanMain.ListServerMail.Items.ContainsKey(Key) Then Return ""
        Return ScanMain.ListServerMail.Items(Key).SubItems(ScanMain.colSubject.Index).Text
    End Function

    ''' <summary>The raw messages in the POP3 mailbox.</summary>
    Friend Function ScanOnServer() As List(Of String)
        Dim Result As New List(Of String)
        For Each d In {"Maildir/new", "Maildir/cur"}
            Dim p = Path.Combine(ProgramFixture.MailDir, d)
            If Directory.Exists(p) Then Result.AddRange(Directory.GetFiles(p).Select(Function(f) File.ReadAllText(f)))
        Next
        Return Result
    End Function

    ''' <summary>The .eml files of a mail folder that hold Marker.</summary>
    Friend Function ScanFilesWith(ByVal Folder As String, ByVal Marker As String) As List(Of String)
        Dim d = Folder.Replace("\", "/")
        If Not Directory.Exists(d) Then Return New List(Of String)
        Return Directory.GetFiles(d).Where(Function(f) f.EndsWith(".eml", StringComparison.OrdinalIgnoreCase) AndAlso File.ReadAllText(f).Contains(Marker)).ToList()
    End Function

    ''' <summary>Selects the rows holding Marker and right-clicks the first, as the user does before a context-menu item.</summary>
    Friend Sub ScanSelect(ByVal Marker As String, Optional ByVal Button As MouseButtons = MouseButtons.Right)
        OnUi(Sub()
                 Dim Rows = ScanRows(Marker)
                 Assert.NotEmpty(Rows)
                 For Each i As ListViewItem In ScanMain.ListServerMail.Items
                     i.Selected = Rows.Contains(i)
                 Next
                 Rows(0).Focused = True
                 ScanRaise("OnMouseUp", New MouseEventArgs(Button, 1, 5, 5, 0))
             End Sub)
    End Sub

    ''' <summary>Raises a ListServerMail event (OnMouseUp, OnDoubleClick, OnColumnClick) as the control does.</summary>
    Friend Sub ScanRaise(ByVal Method As String, ByVal e As EventArgs)
        GetType(ListView).GetMethod(Method, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType}, Nothing).Invoke(ScanMain.ListServerMail, {e})
    End Sub

    ''' <summary>Runs Action on the UI thread answering every message box Yes; returns their texts.</summary>
    Friend Function ScanYes(ByVal Action As Action) As List(Of String)
        ' The harness's own table of answers (TestUi.Answers) takes the message box for this step.
        Dim Seen As New List(Of String)
        Dim Table = CType(GetType(TestUi).GetField("Answers", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing), Dictionary(Of Type, Action(Of Form)))
        Dim Box = GetType(Form).Assembly.GetType("System.Windows.Forms.MessageBox+MessageBoxForm")
        OnUi(Sub()
                 Table(Box) = Sub(f)
                                  Dim fi = Box.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                  Seen.Add(If(fi Is Nothing, f.Text, CStr(fi.GetValue(f))))
                                  f.DialogResult = DialogResult.Yes
                                  f.Close()
                              End Sub
                 Try
                     Action()
                 Finally
                     Table.Remove(Box)
                 End Try
             End Sub)
        Return Seen
    End Function

    ''' <summary>A rule's lines as the filter files keep them: "subject contains SubjectText → Action (Dest)", last rule applied.</summary>
    Friend Function ScanRuleText(ByVal Name As String, ByVal SubjectText As String, ByVal Action As eAction, ByVal Dest As String) As String
        Return "Filtername, " & Name & vbCrLf & "FilterField, Subject:" & vbCrLf & "FilterComparison, cnt" & vbCrLf &
               "FilterString, " & SubjectText & vbCrLf & "FilterOR, 0" & vbCrLf & "FilterAction, " & CInt(Action) & vbCrLf &
               "FilterDest, " & Dest & vbCrLf & "FilterStop, -1" & vbCrLf
    End Function

    ''' <summary>Adds a download rule "subject contains Text → delete from server" to F\Rules.txt; Dispose puts the file back.</summary>
    Friend Class ScanRule
        Implements IDisposable
        Private ReadOnly RulesFile As String = Path.Combine(FILTERFOLDER, "Rules.txt").Replace("\", "/")
        Private ReadOnly Before As String

        Public Sub New(ByVal Name As String, ByVal SubjectText As String)
            Before = If(File.Exists(RulesFile), File.ReadAllText(RulesFile), Nothing)
            File.AppendAllText(RulesFile, ScanRuleText(Name, SubjectText, eAction.DeleteFromServer, ""))
            OnUi(Sub() fFilters.ReloadFilters(False))
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If Before Is Nothing Then File.Delete(RulesFile) Else File.WriteAllText(RulesFile, Before)
            OnUi(Sub() fFilters.ReloadFilters(False))
        End Sub
    End Class

    ''' <summary>A local port where nothing listens.</summary>
    Friend Function ScanClosedPort() As Integer
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        Dim Port = CType(l.LocalEndpoint, Net.IPEndPoint).Port
        l.Stop()
        Return Port
    End Function

    ''' <summary>Sets the account's POP3 or SMTP port and password as ProgramFixture does; returns what was there.</summary>
    Friend Function ScanSetServer(ByVal Pop3 As Boolean, ByVal Port As Integer, ByVal Password As String) As Tuple(Of Integer, String)
        Dim Old As Tuple(Of Integer, String) = Nothing
        OnUi(Sub()
                 Dim s = If(Pop3, ScanAccount.POP3Server, ScanAccount.SMTPServer)
                 Old = Tuple.Create(s.Port, s.Password)
                 s.Port = Port
                 s.Password = Password
                 If Pop3 Then SJMail.modSubs.AddUpdatePOP3(s) Else SJMail.modSubs.AddUpdateSMTP(s)
             End Sub)
        Return Old
    End Function
End Module

<Collection("Program")>
Public Class ScannerTests

    ''' <summary>On the server: a good message, one from a blocked sender and one a delete rule marks.</summary>
    Private Shared Sub DeliverThree(ByVal T As String)
        ProgramFixture.ClearServers()
        ProgramFixture.Deliver(ProgramFixture.Mail("Good <good@g" & T & ".example>", "good " & T, "hello"),
                               ProgramFixture.Mail("Bad <bad@b" & T & ".example>", "blocked " & T, "buy"),
                               ProgramFixture.Mail("Rule <rule@r" & T & ".example>", "drop" & T, "buy"))
        OnUi(Sub() cBlocked.BlockSender("bad@b" & T & ".example"))
    End Sub

    Private Shared Function Row(ByVal Subject As String) As ListViewItem
        Return RowWhere(Function(i) i.SubItems.Count > 3 AndAlso i.SubItems(3).Text = Subject)
    End Function

    ' The one row that matches; a failure lists the rows.
    Private Shared Function RowWhere(ByVal Match As Func(Of ListViewItem, Boolean)) As ListViewItem
        Dim Found = ScanMain.ListServerMail.Items.Cast(Of ListViewItem).Where(Match).ToList()
        Assert.True(Found.Count = 1, "rows: " & String.Join(" | ", ScanMain.ListServerMail.Items.Cast(Of ListViewItem).Select(Function(i) String.Join(",", i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(x) x.Text)))))
        Return Found(0)
    End Function

    ' Scan lists every header with its verdict and colour; the account row counts them; nothing is deleted.
    <Fact>
    Public Sub ScanListsEachHeaderWithItsVerdict()
        Dim T = ScanMarker()
        Using New ScanRule("Drop " & T, "drop" & T)
            DeliverThree(T)
            Try
                ScanRun(Sub() ScanMain.tsbScan.PerformButtonClick())
                OnUi(Sub()
                         Assert.Equal(3, ScanRows(T).Count)
                         Assert.Equal("3 messages", ScanAccountStatus())
                         Dim Good = Row("good " & T), Bad = Row("blocked " & T), Drop = Row("drop" & T)
                         Assert.Equal({"pass", "good@g" & T & ".example"}, {Good.ImageKey, Good.SubItems("email").Text})
                         Assert.StartsWith("Bayes: ", Good.SubItems("filter").Text)
                         Assert.Equal(PassedColour, Good.ForeColor)
                         Assert.Equal({"block", "Sender Blocked"}, {Bad.ImageKey, Bad.SubItems("filter").Text})
                         Assert.Equal(BlockedColour, Bad.ForeColor)
                         Assert.Equal({"fail", "Drop " & T}, {Drop.ImageKey, Drop.SubItems("filter").Text})
                         Assert.Equal(SpamColour, Drop.ForeColor)
                     End Sub)
                Assert.Equal(3, ScanOnServer().Count)
            Finally
                OnUi(Sub() cBlocked.UnBlockSender("bad@b" & T & ".example"))
            End Try
        End Using
    End Sub

    ' Scan Delete removes on the server only what the block list and the rules mark; the good message stays and is listed;
    ' the spam count grows by the messages deleted.
    <Fact>
    Public Sub ScanDeleteRemovesOnlyMarkedMessages()
        Dim T = ScanMarker()
        Using New ScanRule("Drop " & T, "drop" & T)
            DeliverThree(T)
            Try
                Dim Spam = GlobalSpamCount()
                ScanRun(Sub() ScanMain.tsbScanDel.PerformButtonClick())
                Assert.Equal(Spam + 2, GlobalSpamCount())
                OnUi(Sub() Assert.Equal({"good " & T}, ScanRows(T).Select(Function(i) i.SubItems(3).Text).ToArray()))
                Dim Left = ScanOnServer()
                Assert.Single(Left)
                Assert.Contains("Subject: good " & T, Left(0))
            Finally
                OnUi(Sub() cBlocked.UnBlockSender("bad@b" & T & ".example"))
            End Try
        End Using
    End Sub

    ' "Clear: <account>" answered Yes erases all mail, good and bad, from that account.
    <Fact>
    Public Sub ClearAccountErasesAllMail()
        Dim T = ScanMarker()
        ProgramFixture.ClearServers()
        ProgramFixture.Deliver(ProgramFixture.Mail("a@a" & T & ".example", "one " & T, "x"), ProgramFixture.Mail("b@b" & T & ".example", "two " & T, "y"))
        Dim Asked As List(Of String) = Nothing
        ScanRun(Sub()
                    Dim Item = ScanMain.tsbScanDel.DropDownItems.Cast(Of ToolStripItem).Single(Function(i) i.Text = "Clear: " & ScanAccount.Title)
                    Asked = ScanYes(Sub() Item.PerformClick())
                End Sub)
        Assert.Contains(Asked, Function(s) s.Contains("erase all mail"))
        Assert.Empty(ScanOnServer())
    End Sub

    ' Send/Receive files the messages as .eml in the Inbox and keeps them on the server unless
    ' the server says "delete on retrieve"; an inbox rule files a message in its folder.
    <Fact>
    Public Sub SendReceiveFilesMailInTheInbox()
        Dim T = ScanMarker()
        ProgramFixture.ClearServers()
        ProgramFixture.Deliver(ProgramFixture.Mail("Kept <k@k" & T & ".example>", "kept " & T, "body " & T))
        ScanRun(Sub() ScanMain.tsbSendRcv.PerformButtonClick())
        Assert.Single(ScanFilesWith(INBOXFOLDER, "kept " & T))
        Assert.Single(ScanOnServer())
        OnUi(Sub() Assert.NotEmpty(ScanRows(T)))

        Dim LocalRules = Path.Combine(FILTERFOLDER, "LocalRules.txt").Replace("\", "/")
        Dim Before = If(File.Exists(LocalRules), File.ReadAllText(LocalRules), Nothing)
        Dim Folder = Path.Combine(ROOTMESSAGEFOLDER, "Scan" & T)
        Dim Dor = False
        Try
            File.AppendAllText(LocalRules, ScanRuleText("File " & T, "file" & T, eAction.MoveToFolder, "Scan" & T))
            OnUi(Sub()
                     fLocalFilters.ReloadFilters(True)
                     Dor = ScanAccount.POP3Server.DeleteOnRetrieve
                     ScanAccount.POP3Server.DeleteOnRetrieve = True
                 End Sub)
            ProgramFixture.ClearServers()
            ProgramFixture.Deliver(ProgramFixture.Mail("Gone <g@g" & T & ".example>", "gone " & T, "x"),
                                   ProgramFixture.Mail("Ruled <r@r" & T & ".example>", "file" & T, "y"))
            ScanRun(Sub() ScanMain.tsbSendRcv.PerformButtonClick())
            Assert.Single(ScanFilesWith(INBOXFOLDER, "gone " & T))
            Assert.Single(ScanFilesWith(Folder, "Subject: file" & T))
            Assert.Empty(ScanFilesWith(INBOXFOLDER, "Subject: file" & T))
            Assert.Empty(ScanOnServer())
        Finally
            If Before Is Nothing Then File.Delete(LocalRules) Else File.WriteAllText(LocalRules, Before)
            OnUi(Sub()
                     fLocalFilters.ReloadFilters(True)
                     ScanAccount.POP3Server.DeleteOnRetrieve = Dor
                 End Sub)
            If Directory.Exists(Folder.Replace("\", "/")) Then Directory.Delete(Folder.Replace("\", "/"), True)
        End Try
    End Sub

    ' "Send all outbound mail" sends the Outbox by SMTP and moves the message to
    ' Sent Items; the status bar counts it; the mailer's Outbox cache loses it and its Sent Items list gains it.
    <Fact>
    Public Sub SendOutboundMovesMailToSentItems()
        Dim T = ScanMarker()
        Dim Mailer As frmMailer = Nothing
        Answer(Of frmHint)(Sub(h) h.cmdOK.PerformClick())
        OnUi(Sub()
                 Mailer = CType(ScanPriv("fMailer"), frmMailer)
                 If Not Mailer.Loaded Then ScanMain.tsbMailer.PerformClick()
             End Sub)
        WaitFor(Function() Mailer.Loaded)
        Dim Node = Function(Folder As String) As TreeNode
                       Dim All = Function(n As TreeNodeCollection) n.Cast(Of TreeNode)
                       Dim Flat As New List(Of TreeNode), Todo As New Queue(Of TreeNode)(All(Mailer.TreeView1.Nodes))
                       Do While Todo.Count > 0
                           Dim n = Todo.Dequeue() : Flat.Add(n)
                           For Each c As TreeNode In n.Nodes : Todo.Enqueue(c) : Next
                       Loop
                       Return Flat.First(Function(n) String.Equals(n.Name.TrimEnd("\"c, "/"c).Replace("\", "/"), Folder.TrimEnd("\"c, "/"c).Replace("\", "/"), StringComparison.OrdinalIgnoreCase))
                   End Function
        Dim OutboxCache = Function() GetType(frmMailer).GetMethod("FindCache", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Mailer, {OUTBOXFOLDER})
        Dim Spooled = ""
        OnUi(Sub()
                 Dim m As New clsMessage With {.FromAccountID = ScanAccount.ID, .To_Email = "Friend <friend@localhost>", .Subject = "out " & T, .MessageBody = "text " & T}
                 Assert.True(New clsSendmailWrapperNew().SpoolMessage(m))
                 Spooled = ScanFilesWith(OUTBOXFOLDER, T).Single()
                 Mailer.TreeView1.SelectedNode = Node(OUTBOXFOLDER)
                 ' A send earlier in the run leaves the Outbox cache filled, without this message spooled
                 ' past the mailer: the list's "Rescan Folder" reads the disk again, as a user would.
                 Mailer.ctxRescanFolder.PerformClick()
             End Sub)
        Pump(500)
        OnUi(Sub()
                 Assert.True(CType(OutboxCache(), clsCache).Contains(Path.GetFileName(Spooled)))
                 Mailer.TreeView1.SelectedNode = Node(SENTITEMSFOLDER)
             End Sub)
        Pump(500)
        ScanRun(Sub() ScanMain.tsmSendOutbound.PerformClick())
        WaitFor(Function() ProgramFixture.SentToServer().Any(Function(s) s.Contains("Subject: out " & T)))
        WaitFor(Function() ScanMain.tssUpload.Text = "1 message sent")
        Assert.False(File.Exists(Spooled))
        Assert.Single(ScanFilesWith(SENTITEMSFOLDER, "Subject: out " & T))
        OnUi(Sub()
                 Assert.False(CType(OutboxCache(), clsCache).Contains(Path.GetFileName(Spooled)))
                 Assert.Contains(Mailer.ListView1.Items.Cast(Of ListViewItem), Function(i) i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Any(Function(s) s.Text.Contains("out " & T)))
                 Mailer.Hide()
                 ScanMain.Show()
             End Sub)
    End Sub

    ' A second click on Scan while a check hangs stops it: "Communications cancelled".
    <Fact>
    Public Sub ScanClickedAgainStopsTheCheck()
        Dim Silent As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        Silent.Start()
        Dim Old = ScanSetServer(True, CType(Silent.LocalEndpoint, Net.IPEndPoint).Port, "secret")
        Try
            OnUi(Sub() ScanMain.tsbScan.PerformButtonClick())
            Pump(1000)
            OnUi(Sub() Assert.True(CBool(ScanPriv("mvarChecking"))))
            OnUi(Sub() ScanMain.tsbScan.PerformButtonClick())
            WaitFor(Function() ScanMain.tssDownload.Text = "Error: Communications cancelled")
            WaitFor(Function() Not CBool(ScanPriv("mvarChecking")))
            OnUi(Sub() Assert.Contains("Communications cancelled", ScanAccountStatus()))
        Finally
            ScanSetServer(True, Old.Item1, Old.Item2)
            Silent.Stop()
        End Try
    End Sub

    ' Clicking a row shows its headers; a column click sorts; "Show Unsorted List" lists the messages in arrival order again.
    <Fact>
    Public Sub RowClickShowsHeadersAndColumnsSort()
        Dim T = ScanMarker()
        ProgramFixture.ClearServers()
        ProgramFixture.Deliver(ProgramFixture.Mail("z@z" & T & ".example", "b " & T, "x", "X-Scan-Test: " & T & vbCrLf),
                               ProgramFixture.Mail("y@y" & T & ".example", "a " & T, "x"))
        ScanRun(Sub() ScanMain.tsbScan.PerformButtonClick())
        Dim Order = Function() ScanRows(T).Select(Function(i) i.SubItems(3).Text).ToArray()
        Dim Arrival As String() = Nothing
        OnUi(Sub() Arrival = Order())
        ScanSelect("b " & T, MouseButtons.Left)
        OnUi(Sub()
                 Assert.Contains("X-Scan-Test: " & T, ScanMain.txtHeaders.Text)
                 Assert.Contains("Subject: b " & T, ScanMain.txtHeaders.Text)
                 ScanRaise("OnColumnClick", New ColumnClickEventArgs(ScanMain.colSubject.Index))
                 Assert.Equal({"a " & T, "b " & T}, Order())
                 ScanMain.UnsortedToolStripMenuItem.PerformClick()
                 Assert.Equal(Arrival, Order())
             End Sub)
    End Sub

    ' After a Send/Receive has filed the first message, a double-click or "Read Message" on the second (listed,
    ' its sender blocked) opens its server copy in a reader; "View Source" hands Notepad a temporary copy, then erases it.
    <Fact>
    Public Sub ReadAndViewSourceOnTheServer()
        Dim T = ScanMarker()
        ProgramFixture.ClearServers()
        ProgramFixture.Deliver(ProgramFixture.Mail("f@f" & T & ".example", "filed " & T, "other body " & T),
                               ProgramFixture.Mail("r@r" & T & ".example", "read " & T, "the body " & T))
        OnUi(Sub() cBlocked.BlockSender("r@r" & T & ".example"))
        Dim Log = Path.GetTempFileName()
        Try
            ScanRun(Sub() ScanMain.tsbSendRcv.PerformButtonClick())
            ScanSelect("read " & T, MouseButtons.Left)
            Dim Sizes As New List(Of Drawing.Size)
            For Each Read As Action In {Sub() ScanRaise("OnDoubleClick", EventArgs.Empty), Sub() ScanMain.ctxReadMessage.PerformClick()}
                WaitFor(Function() Not CBool(ScanPriv("mvarChecking")))
                OnUi(Read)
                Dim Reader As frmEmail = Nothing
                WaitFor(Function()
                            Reader = Application.OpenForms.OfType(Of frmEmail).FirstOrDefault(Function(f) f.Visible AndAlso f.TB1.Text.Contains("body " & T))
                            Return Reader IsNot Nothing
                        End Function)
                ' A reader's close stores its window size: the next reader opens at that size, not larger.
                OnUi(Sub()
                         Dim Shown = Reader.TB1.Text
                         Sizes.Add(Reader.Size)
                         Reader.Close()
                         Assert.Contains("the body " & T, Shown)
                     End Sub)
            Next
            Assert.Equal(Sizes(0), Sizes(1))

            Environment.SetEnvironmentVariable("YMAIL_OPEN_LOG", Log)
            WaitFor(Function() Not CBool(ScanPriv("mvarChecking")))
            OnUi(Sub() ScanMain.ctxViewSource.PerformClick())
            WaitFor(Function() File.ReadAllText(Log).Contains("--- end of file"))
            Dim Asked = File.ReadAllLines(Log).Single(Function(l) l.StartsWith("notepad: ")).Substring(9)
            Assert.EndsWith(".eml", Asked, StringComparison.OrdinalIgnoreCase)
            Assert.Contains("temp", Asked, StringComparison.OrdinalIgnoreCase)
            Assert.Contains("the body " & T, File.ReadAllText(Log))
            ' The stand-in names the file it found (in the disk's case): it is erased afterwards.
            WaitFor(Function() Not File.Exists(File.ReadAllLines(Log).Single(Function(l) l.StartsWith("--- file: ")).Substring(10)))
        Finally
            Environment.SetEnvironmentVariable("YMAIL_OPEN_LOG", Nothing)
            File.Delete(Log)
            OnUi(Sub() cBlocked.UnBlockSender("r@r" & T & ".example"))
        End Try
    End Sub

    ' "Download copy to inbox" writes the selected server messages into the Inbox and leaves them on the server.
    <Fact>
    Public Sub DownloadCopyLeavesMailOnServer()
        Dim T = ScanMarker()
        ProgramFixture.ClearServers()
        ProgramFixture.Deliver(ProgramFixture.Mail("d@d" & T & ".example", "copy1 " & T, "x"), ProgramFixture.Mail("e@e" & T & ".example", "copy2 " & T, "y"))
        ScanRun(Sub() ScanMain.tsbScan.PerformButtonClick())
        ScanSelect(T)
        OnUi(Sub() ScanMain.ctxDownloadToInbox.PerformClick())
        WaitFor(Function() ScanFilesWith(INBOXFOLDER, T).Count = 2)
        Assert.All(ScanFilesWith(INBOXFOLDER, T), Sub(f) Assert.StartsWith("download", Path.GetFileName(f), StringComparison.OrdinalIgnoreCase))
        Assert.Equal(2, ScanOnServer().Count)
    End Sub

    Private Shared Function BayesScore(ByVal Subject As String) As Single
        Dim Filter = Row(Subject).SubItems("filter").Text
        Assert.StartsWith("Bayes: ", Filter)
        Return CSng(Val(Filter.Substring(7)))
    End Function

    ' "Mark as Junk" (confirmed) on two rows trains the Bayes filter and the row's score rises, and the first
    ' training with no junk table yet writes one; "Show Bayes analysis" then lists the message's words with their scores;
    ' "Mark as Not Junk" lowers the score again and the row passes.
    <Fact>
    Public Sub MarkAsJunkAndNotJunkMoveTheScore()
        Dim T = ScanMarker()
        ProgramFixture.ClearServers()
        ' A word counts in the filter once two messages have it, so two are marked.
        ProgramFixture.Deliver(ProgramFixture.Mail("Junk Sender <junk@j" & T & ".example>", "junk " & T, "x"),
                               ProgramFixture.Mail("Junk Sender <junk@j" & T & ".example>", "more junk " & T, "x"))
        ScanRun(Sub() ScanMain.tsbScan.PerformButtonClick())
        Answer(Of frmConfirmMarkAs)(Sub(f) f.cmdYes.PerformClick())
        ' As on a fresh settings folder: no junk table, and the filter as the program starts it.
        Dim BadTable = Path.Combine(FILTERFOLDER, "HashBad.dat").Replace("\", "/")
        File.Delete(BadTable)
        OnUi(Sub()
                 fBayes = New frmBayesFilter
                 fBayes.LoadWordHash()
             End Sub)
        Dim s0, s1, s2 As Single
        OnUi(Sub() s0 = BayesScore("junk " & T))
        ScanSelect(T)
        OnUi(Sub()
                 ' With "Spamminess" at its top (1.0) the marked rows score as suspicious, not as spam.
                 Dim Cutoff = SpamCutoff
                 SpamCutoff = 1
                 ScanMain.MarkAsJunkToolStripMenuItem.PerformClick()
                 SpamCutoff = Cutoff
                 s1 = BayesScore("junk " & T)
             End Sub)
        Assert.True(File.Exists(BadTable))
        ScanSelect("more junk " & T)
        Dim Words As New List(Of String)
        Answer(Of frmList)(Sub(f)
                               Words.AddRange(f.lstWords.Items.Cast(Of Object).Select(Function(o) o.ToString()))
                               f.Close()
                           End Sub)
        OnUi(Sub() ScanMain.ShowBayesAnalysisToolStripMenuItem.PerformClick())
        Assert.Contains(Words, Function(w) w.StartsWith("(0.99)") AndAlso w.Contains("SUB*" & T))
        ScanSelect(T)
        OnUi(Sub()
                 ScanMain.MarkAsNotJunkToolStripMenuItem.PerformClick()
                 s2 = BayesScore("junk " & T)
                 Assert.Equal("pass", Row("junk " & T).ImageKey)
             End Sub)
        Assert.True(s1 > s0 AndAlso s2 < s1, s0 & " " & s1 & " " & s2)
    End Sub

    ' "Reinforce from visible messages" (Yes, confirmed) trains red/orange rows as junk and the others as good.
    <Fact>
    Public Sub ReinforceTrainsFromRowColours()
        Dim T = ScanMarker()
        Using New ScanRule("Drop " & T, "drop" & T)
            DeliverThree(T)
            Try
                ScanRun(Sub() ScanMain.tsbScan.PerformButtonClick())
                Answer(Of frmConfirmMarkAs)(Sub(f) f.cmdYes.PerformClick())
                Dim Hash = Function(Name As String) If(File.Exists(Path.Combine(FILTERFOLDER, Name).Replace("\", "/")), File.ReadAllText(Path.Combine(FILTERFOLDER, Name).Replace("\", "/")).ToLowerInvariant(), "count, string" & vbCrLf & "0" & vbCrLf)
                ' The second line of a table counts the messages trained into it.
                Dim Mails = Function(Name As String) CInt(Hash(Name).Split(CChar(vbLf))(1).Trim())
                Dim Bad = Mails("HashBad.dat"), Good = Mails("HashGood.dat")
                ScanYes(Sub() ScanMain.tsmReinforceFromVisible.PerformClick())
                ' Two red/orange rows are junk, one green row is good; the account row is no message.
                Assert.Equal({Bad + 2, Good + 1}, {Mails("HashBad.dat"), Mails("HashGood.dat")})
                Assert.Contains("drop" & T, Hash("HashBad.dat"))
                Assert.DoesNotContain("drop" & T, Hash("HashGood.dat"))
                Assert.Contains("g" & T, Hash("HashGood.dat"))
                Assert.DoesNotContain("g" & T, Hash("HashBad.dat"))
            Finally
                OnUi(Sub() cBlocked.UnBlockSender("bad@b" & T & ".example"))
            End Try
        End Using
    End Sub

    ' "Bounce selected" spools a mailer-daemon notice to the sender, quoting the headers without Delivered-To.
    <Fact>
    Public Sub BounceSpoolsAFailureNotice()
        Dim T = ScanMarker()
        ProgramFixture.ClearServers()
        ProgramFixture.Deliver(ProgramFixture.Mail("Pest <pest@p" & T & ".example>", "bounce " & T, "x", "Delivered-To: test@localhost" & vbCrLf))
        ScanRun(Sub() ScanMain.tsbScan.PerformButtonClick())
        ScanSelect(T)
        Dim Said = ScanYes(Sub() ScanMain.ctxBounceSelected.PerformClick())
        Dim Spooled = ScanFilesWith(OUTBOXFOLDER, "Subject: bounce " & T).SingleOrDefault()
        Assert.True(Spooled IsNot Nothing, String.Join(" | ", Said) & " / " & String.Join(" | ", Directory.GetFiles(OUTBOXFOLDER.Replace("\", "/")).Select(Function(f) File.ReadAllText(f))))
        Try
            Dim Text = File.ReadAllText(Spooled).Replace(vbCrLf, vbLf)
            Dim Head = Text.Substring(0, Text.IndexOf(vbLf & vbLf))
            Assert.Contains("pest@p" & T & ".example", Head.Split(CChar(vbLf)).First(Function(l) l.StartsWith("To:")))
            Assert.Contains("MAILER-DAEMON@localhost", Head)
            Assert.Contains("Subject: Failure Notice", Head)
            Assert.Contains("Sorry, no mailbox here by that name", Text)
            Assert.DoesNotContain("Delivered-To", Text)
            Assert.Contains(Said, Function(s) s.Contains("have been bounced"))
        Finally
            File.Delete(Spooled)
        End Try
    End Sub

    ' Block/Unblock sender, sender domain, recipient and recipient domain from the context menu re-colour the row.
    <Fact>
    Public Sub BlockAndUnblockFromTheContextMenu()
        Dim T = ScanMarker()
        ProgramFixture.ClearServers()
        ProgramFixture.Deliver(ProgramFixture.Mail("S <s@s" & T & ".example>", "block " & T, "x").Replace("To: test@localhost", "To: Me <me@m" & T & ".example>"))
        ScanRun(Sub() ScanMain.tsbScan.PerformButtonClick())
        Dim Pairs = {Tuple.Create(ScanMain.BlockSendersAddressToolStripMenuItem, ScanMain.UnblockSendersEmailToolStripMenuItem, "Sender Blocked"),
                     Tuple.Create(ScanMain.BlockSendersDomainToolStripMenuItem, ScanMain.UnblockSendersDomainToolStripMenuItem, "Domain Blocked"),
                     Tuple.Create(ScanMain.BlockRecipientEmailToolStripMenuItem, ScanMain.UnblockRecipientEmailToolStripMenuItem, "me@m" & T & ".example Blocked"),
                     Tuple.Create(ScanMain.BlockRecipientDomainToolStripMenuItem, ScanMain.UnblockRecipientDomainToolStripMenuItem, "Recip Domain Blocked")}
        For Each p In Pairs
            ScanSelect(T)
            OnUi(Sub()
                     p.Item1.PerformClick()
                     Dim r = Row("block " & T)
                     Assert.Equal({p.Item3, "block"}, {r.SubItems("filter").Text, r.ImageKey})
                     Assert.Equal(BlockedColour, r.ForeColor)
                 End Sub)
            ScanSelect(T)
            OnUi(Sub()
                     p.Item2.PerformClick()
                     Assert.Equal("pass", Row("block " & T).ImageKey)
                 End Sub)
        Next
    End Sub

    ' "Ignore Recipient" greys the row out; "Don't ignore recipient" lets it pass again.
    <Fact>
    Public Sub IgnoreAndUnignoreRecipient()
        Dim T = ScanMarker()
        ProgramFixture.ClearServers()
        ProgramFixture.Deliver(ProgramFixture.Mail("S <s@s" & T & ".example>", "ignore " & T, "x").Replace("To: test@localhost", "To: Me <me@i" & T & ".example>"))
        ScanRun(Sub() ScanMain.tsbScan.PerformButtonClick())
        ScanSelect(T)
        OnUi(Sub()
                 ScanMain.IgnoreRecipientToolStripMenuItem.PerformClick()
                 Dim r = RowWhere(Function(i) i.SubItems.ContainsKey("to") AndAlso i.SubItems("to").Text.Contains("me@i" & T))
                 Assert.Equal({"ignore", "N/A"}, {r.ImageKey, r.SubItems("subject").Text})
                 Assert.Equal(IgnoredColour, r.ForeColor)
                 r.Selected = True
                 r.Focused = True
                 ScanRaise("OnMouseUp", New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0))
                 ScanMain.DontIgnoreRecipientToolStripMenuItem.PerformClick()
                 Assert.Equal({"pass", "ignore " & T}, {Row("ignore " & T).ImageKey, Row("ignore " & T).SubItems("subject").Text})
             End Sub)
    End Sub
End Class
