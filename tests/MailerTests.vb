' Tests of the mailer window (frmMailer) as frmMain opens it: folders listed from their caches, preview, marking, delete, tags/search, unread-only, reply, switching back.
Imports System.Windows.Forms
Imports System.Reflection

''' <summary>Helpers for the mailer tests: the program's mailer, scratch folders of messages, list rows.</summary>
Friend Module MlrHelp
    ''' <summary>The program's mailer, shown by the scanner's Mailer button when it isn't showing.</summary>
    Function MlrMailer() As frmMailer
        Dim m As frmMailer = Nothing
        Answer(Of frmHint)(Sub(h) h.cmdOK.PerformClick())
        ' After a dialog (the scanner's hint) Mono enables the windows only once the UI is idle, and a
        ' disabled window ignores clicks and Close: wait for that before and after the switch.
        WaitFor(Function() ProgramFixture.Main.Enabled)
        OnUi(Sub()
                 m = CType(GetType(frmMain).GetField("_fMailer", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(ProgramFixture.Main), frmMailer)
                 If Not m.Loaded OrElse Not m.Visible Then ProgramFixture.Main.tsbMailer.PerformClick()
             End Sub)
        WaitFor(Function() m.Loaded AndAlso m.Visible AndAlso m.Enabled AndAlso m.TreeView1.Nodes.Count > 0)
        Return m
    End Function

    ''' <summary>A new folder under M holding the raw messages as m1.eml, m2.eml, …</summary>
    Function MlrFolder(ParamArray Raws() As String) As String
        Dim Folder = Path.Combine(ROOTMESSAGEFOLDER, "Mlr" & Guid.NewGuid.ToString("N").Substring(0, 10))
        Directory.CreateDirectory(Folder)
        For i = 0 To Raws.Length - 1
            File.WriteAllText(Path.Combine(Folder, "m" & (i + 1) & ".eml"), Raws(i).Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf))
        Next
        Return Folder
    End Function

    ''' <summary>A message as the mailer stores it; Flags are extra header lines such as "X-Message-Read: 1".</summary>
    Function MlrMsg(ByVal From As String, ByVal Subject As String, ByVal Body As String, ParamArray Flags() As String) As String
        Return ProgramFixture.Mail(From, Subject, Body, String.Concat(Flags.Select(Function(f) f & vbCrLf)))
    End Function

    ''' <summary>Rescans all folders as the Settings menu does, then clicks the folder's tree node.</summary>
    Sub MlrShow(ByVal m As frmMailer, ByVal Folder As String)
        OnUi(Sub()
                 m.tsmRescanAllFolders.PerformClick()
                 m.TreeView1.SelectedNode = MlrNode(m, Folder)
             End Sub)
    End Sub

    Function MlrNode(ByVal m As frmMailer, ByVal Folder As String) As TreeNode
        Return m.TreeView1.Nodes.Find(LCase(Folder.TrimEnd("/"c, "\"c)), True).Single()
    End Function

    Function MlrSubjects(ByVal m As frmMailer) As List(Of String)
        Return m.ListView1.Items.Cast(Of ListViewItem).Select(Function(li) li.SubItems("subject").Text).OrderBy(Function(s) s).ToList()
    End Function

    Function MlrRow(ByVal m As frmMailer, ByVal Subject As String) As ListViewItem
        Return m.ListView1.Items.Cast(Of ListViewItem).Single(Function(li) li.SubItems("subject").Text = Subject)
    End Function

    ''' <summary>Selects only the row with this subject and clicks it (left button), as the user does.</summary>
    Sub MlrClick(ByVal m As frmMailer, ByVal Subject As String)
        For Each li As ListViewItem In m.ListView1.Items
            li.Selected = False
        Next
        Dim Row = MlrRow(m, Subject)
        Row.Selected = True
        m.ListView1.FocusedItem = Row
        MlrRaise(m.ListView1, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))
    End Sub

    ''' <summary>Raises a protected On… event method of a control, as the user's key, click or drop would.</summary>
    Sub MlrRaise(ByVal Target As Control, ByVal Method As String, ByVal Args As EventArgs)
        Dim t As Type = Target.GetType
        Dim mi As MethodInfo = Nothing
        Do While mi Is Nothing
            mi = t.GetMethod(Method, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.DeclaredOnly, Nothing, {Args.GetType}, Nothing)
            t = t.BaseType
        Loop
        mi.Invoke(Target, {Args})
    End Sub

    ''' <summary>The mailer's cache of a folder (its private Caches, keyed by the lower-case path).</summary>
    Function MlrCache(ByVal m As frmMailer, ByVal Folder As String) As clsCache
        Dim Caches = CType(GetType(frmMailer).GetField("Caches", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(m), Collection)
        Return CType(Caches(LCase(Folder.TrimEnd("/"c))), clsCache)
    End Function

    Function MlrFilesWith(ByVal Folder As String, ByVal Text As String) As List(Of String)
        Return Directory.GetFiles(Folder.Replace("\", "/"), "*.*").Where(Function(f) f.ToLower.EndsWith(".eml") AndAlso File.ReadAllText(f).Contains(Text)).ToList()
    End Function

    Function MlrId() As String
        Return Guid.NewGuid.ToString("N").Substring(0, 10)
    End Function
End Module

<Collection("Program")>
Public Class MailerTests

    ' A folder's messages are listed from its cache (unread in bold, count on the
    ' node); the tree's "Rescan" and the list's "Rescan Folder" bring it in line with the disk;
    ' clicking a row previews its body.
    <Fact>
    Public Sub FolderIsListedFromItsCacheAndPreviewed()
        Dim Id = MlrId()
        Dim Folder = MlrFolder(MlrMsg("Ann <ann@localhost>", "Unread " & Id, "alpha body " & Id),
                               MlrMsg("Bob <bob@localhost>", "Read " & Id, "beta body " & Id, "X-Message-Read: 1"))
        Dim m = MlrMailer()
        MlrShow(m, Folder)
        OnUi(Sub()
                 Assert.Equal({"Read " & Id, "Unread " & Id}, MlrSubjects(m))
                 Assert.True(MlrRow(m, "Unread " & Id).Font.Bold)
                 Assert.False(MlrRow(m, "Read " & Id).Font.Bold)
                 Assert.Equal("Bob", MlrRow(m, "Read " & Id).SubItems("from").Text)
                 Dim Node = MlrNode(m, Folder)
                 Assert.Equal(Path.GetFileName(Folder) & " (1)", Node.Text)
                 Assert.Equal(2, MlrCache(m, Folder).Count)

                 MlrClick(m, "Read " & Id)
                 Assert.Contains("beta body " & Id, m.txtMessage.Text)
                 MlrClick(m, "Unread " & Id)
                 Assert.Contains("alpha body " & Id, m.txtMessage.Text)

                 ' The tree's Rescan and the list's "Rescan Folder" bring the list in line with the disk.
                 File.Delete(Path.Combine(Folder, "m2.eml"))
                 File.WriteAllText(Path.Combine(Folder, "m3.eml"), MlrMsg("Cy <cy@localhost>", "New " & Id, "x"))
                 m.RescanToolStripMenuItem.PerformClick()
                 Assert.Equal({"New " & Id, "Unread " & Id}, MlrSubjects(m))
                 Assert.Equal(Path.GetFileName(Folder) & " (2)", Node.Text)
                 File.Delete(Path.Combine(Folder, "m3.eml"))
                 m.ctxRescanFolder.PerformClick()
                 Assert.Equal({"Unread " & Id}, MlrSubjects(m))
                 Assert.Equal(1, MlrCache(m, Folder).Count)

                 ' A plain body sent as base64 is previewed decoded.
                 File.WriteAllText(Path.Combine(Folder, "m4.eml"), MlrMsg("Di <di@localhost>", "Coded " & Id, Convert.ToBase64String(Text.Encoding.ASCII.GetBytes("gamma body " & Id)), "Content-Transfer-Encoding: base64"))
                 m.ctxRescanFolder.PerformClick()
                 MlrClick(m, "Coded " & Id)
                 Assert.Contains("gamma body " & Id, m.txtMessage.Text)
             End Sub)
    End Sub

    ' Marking read/unread rewrites the file's X-Message-Read, the cache entry and the
    ' node's count; replied and high priority go to the file, the cache and the row's icon.
    <Fact>
    Public Sub MarkingChangesFileCacheAndNodeCount()
        Dim Id = MlrId()
        Dim Folder = MlrFolder(MlrMsg("Ann <ann@localhost>", "One " & Id, "x"), MlrMsg("Ann <ann@localhost>", "Two " & Id, "y"))
        Dim m = MlrMailer()
        MlrShow(m, Folder)
        OnUi(Sub()
                 Dim Node = MlrNode(m, Folder)
                 Dim Name = Path.GetFileName(Folder)
                 Assert.Equal(Name & " (2)", Node.Text)
                 Dim f = Path.Combine(Folder, "m1.eml")
                 Dim C = MlrCache(m, Folder)

                 MlrClick(m, "One " & Id)
                 m.ctxMarkRead.PerformClick()
                 Assert.True(ReadMessageHeader(f).Read)
                 Assert.True(C("m1.eml").Read)
                 Assert.Equal(Name & " (1)", Node.Text)
                 Assert.Equal(1, cCounters.GetUnreadCount(Folder))
                 Assert.False(MlrRow(m, "One " & Id).Font.Bold)

                 m.ctxMarkUnread.PerformClick()
                 Assert.False(ReadMessageHeader(f).Read)
                 Assert.False(C("m1.eml").Read)
                 Assert.Equal(Name & " (2)", Node.Text)
                 Assert.Equal("yMail_List_Unread.png", MlrRow(m, "One " & Id).ImageKey)

                 m.ctxMarkReplied.PerformClick()
                 m.ctxMarkHigh.PerformClick()
                 Assert.Contains("X-Message-Replied: 1", File.ReadAllText(f))
                 Assert.True(ReadMessageHeader(f).HighPriority)
                 Assert.True(C("m1.eml").Replied)
                 Assert.True(C("m1.eml").HighPriority)
                 Assert.Equal("yMail_List_HiRepliedUnread.png", MlrRow(m, "One " & Id).ImageKey)
                 m.ctxMarkNotReplied.PerformClick()
                 m.ctxMarkLow.PerformClick()
                 Assert.False(ReadMessageHeader(f).Replied)
                 Assert.False(C("m1.eml").HighPriority)
                 Assert.Equal("yMail_List_Unread.png", MlrRow(m, "One " & Id).ImageKey)
             End Sub)
    End Sub

    ' Delete moves the message to Deleted, saved as read, with a "_1" name when the
    ' name is taken there, and takes it off the folder's count; Delete inside Deleted erases it.
    <Fact>
    Public Sub DeleteMovesToDeletedThenErases()
        Dim Id = MlrId()
        Dim Folder = MlrFolder(MlrMsg("Ann <ann@localhost>", "Gone " & Id, "x"))
        Dim Taken = Path.Combine(TRASHFOLDER, "m1.eml")
        Dim Before = If(File.Exists(Taken), File.ReadAllText(Taken), Nothing)
        File.WriteAllText(Taken, MlrMsg("Old <old@localhost>", "Taken " & Id, "old", "X-Message-Read: 1"))
        Dim m = MlrMailer()
        Try
            MlrShow(m, Folder)
            OnUi(Sub()
                     Assert.Equal(1, cCounters.GetUnreadCount(Folder))
                     MlrClick(m, "Gone " & Id)
                     MlrRaise(m.ListView1, "OnKeyUp", New KeyEventArgs(Keys.Delete))
                     Assert.Empty(m.ListView1.Items)
                     Assert.Empty(Directory.GetFiles(Folder, "*.eml"))
                     Assert.Equal(0, cCounters.GetUnreadCount(Folder))
                     Assert.Contains("Taken " & Id, File.ReadAllText(Taken))
                     Dim Moved = MlrFilesWith(TRASHFOLDER, "Gone " & Id).Single()
                     Assert.Equal("m1_1.eml", Path.GetFileName(Moved))
                     Assert.True(ReadMessageHeader(Moved).Read)

                     m.TreeView1.SelectedNode = MlrNode(m, TRASHFOLDER)
                     MlrClick(m, "Gone " & Id)
                     MlrRaise(m.ListView1, "OnKeyUp", New KeyEventArgs(Keys.Delete))
                     Assert.False(File.Exists(Moved))
                     Assert.DoesNotContain("Gone " & Id, MlrSubjects(m))
                 End Sub)
        Finally
            If Before Is Nothing Then File.Delete(Taken) Else File.WriteAllText(Taken, Before)
        End Try
    End Sub

    ' The tag filter and the search string narrow the list (each applied by its
    ' timer after typing); "X" clears the search. "Add Tags" tags all selected messages.
    <Fact>
    Public Sub TagFilterAndSearchStringNarrowTheList()
        Dim Id = MlrId()
        Dim Folder = MlrFolder(MlrMsg("Ann <ann@localhost>", "Work " & Id, "x", "X-Message-Tags: work" & Id),
                               MlrMsg("Bob <bob@localhost>", "Home " & Id, "y", "X-Message-Tags: home" & Id),
                               MlrMsg("Cid <cid@localhost>", "Zebra " & Id, "z"))
        Dim m = MlrMailer()
        MlrShow(m, Folder)
        Try
            OnUi(Sub()
                     Assert.Equal(3, m.ListView1.Items.Count)
                     Assert.Contains("work" & Id, m.cmbTags.Items.Cast(Of Object).Select(Function(o) CStr(o)))
                     m.cmbTags.Text = "work" & Id
                 End Sub)
            WaitFor(Function() MlrSubjects(m).SequenceEqual({"Work " & Id}))
            OnUi(Sub() m.cmbTags.Text = "")
            WaitFor(Function() m.ListView1.Items.Count = 3)
            ' The search box is wide enough to be clicked.
            OnUi(Sub()
                     Assert.True(m.txtSearchString.Control.Width > 20)
                     m.txtSearchString.Text = "zebra " & Id
                 End Sub)
            WaitFor(Function() MlrSubjects(m).SequenceEqual({"Zebra " & Id}))
            OnUi(Sub() m.tsmClearFilter.PerformClick())
            WaitFor(Function() m.ListView1.Items.Count = 3)

            ' "Add Tags" asks for the tags (an input box) and writes them to every selected message.
            OnUi(Sub()
                     For Each li As ListViewItem In m.ListView1.Items
                         li.Selected = li.SubItems("subject").Text <> "Work " & Id
                     Next
                 End Sub)
            MlrAnswerInputBox("urgent" & Id)
            OnUi(Sub() m.ctxAddTags.PerformClick())
            OnUi(Sub()
                     Assert.True(ReadMessageHeader(Path.Combine(Folder, "m2.eml")).TagsPresent("home" & Id & ",urgent" & Id))
                     Assert.True(ReadMessageHeader(Path.Combine(Folder, "m3.eml")).TagsPresent("urgent" & Id))
                     Assert.False(ReadMessageHeader(Path.Combine(Folder, "m1.eml")).TagsPresent("urgent" & Id))
                     m.cmbTags.Text = "urgent" & Id
                 End Sub)
            WaitFor(Function() MlrSubjects(m).SequenceEqual({"Home " & Id, "Zebra " & Id}))
        Finally
            OnUi(Sub()
                     m.cmbTags.Text = ""
                     m.txtSearchString.Text = ""
                 End Sub)
            ' Both filters are private fields applied by 2-second timers; later tests need them cleared.
            Dim Field = Function(n As String) CStr(GetType(frmMailer).GetField(n, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(m))
            WaitFor(Function() Field("TagFilter") = "" AndAlso Field("SearchString") = "")
        End Try
    End Sub

    ''' <summary>Answers the next input box (a plain modal form with a text box) with Text and OK.</summary>
    Private Sub MlrAnswerInputBox(ByVal Text As String)
        OnUi(Sub()
                 Dim t As New Timer With {.Interval = 50}
                 AddHandler t.Tick, Sub()
                                        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                            If f.Visible AndAlso f.Modal AndAlso f.GetType.Namespace <> "yMail2" AndAlso CfgAll(f).OfType(Of TextBox).Any() Then
                                                t.Stop()
                                                Dim Controls = CfgAll(f)
                                                Controls.OfType(Of TextBox).First().Text = Text
                                                Controls.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = "OK").PerformClick()
                                            End If
                                        Next
                                    End Sub
                 t.Start()
             End Sub)
    End Sub

    Private Function CfgAll(ByVal Parent As Control) As List(Of Control)
        Return Parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(CfgAll(c))).ToList()
    End Function

    ' "unread only" writes ShowUnreadOnly.tag and lists only unread messages; a second
    ' click removes the tag and lists all again.
    <Fact>
    Public Sub UnreadOnlyListsOnlyUnread()
        Dim Id = MlrId()
        Dim Folder = MlrFolder(MlrMsg("Ann <ann@localhost>", "New " & Id, "x"),
                               MlrMsg("Bob <bob@localhost>", "Seen " & Id, "y", "X-Message-Read: 1"))
        Dim m = MlrMailer()
        MlrShow(m, Folder)
        OnUi(Sub()
                 Assert.Equal(2, m.ListView1.Items.Count)
                 m.tsbReadUnread.PerformClick()
                 Assert.True(File.Exists(Path.Combine(Folder, "ShowUnreadOnly.tag")))
                 Assert.Equal({"New " & Id}, MlrSubjects(m))
                 Assert.Equal("1 unread messages", m.tssLeft.Text)
                 m.tsbReadUnread.PerformClick()
                 Assert.False(File.Exists(Path.Combine(Folder, "ShowUnreadOnly.tag")))
                 Assert.Equal(2, m.ListView1.Items.Count)
             End Sub)
    End Sub

    ' Reply opens a composer ("Re:", quoted body, to the sender); sending it spools
    ' the reply to the Outbox and, through SavedReply, marks the original replied in its file (body
    ' unchanged), the cache and the row's icon.
    <Fact>
    Public Sub ReplyIsSpooledAndMarksTheOriginalReplied()
        Dim Id = MlrId()
        Dim Folder = MlrFolder(MlrMsg("Ann Smith <ann@localhost>", "Ask " & Id, "question " & Id, "X-Message-Read: 1"))
        Dim m = MlrMailer()
        MlrShow(m, Folder)
        OnUi(Sub()
                 MlrClick(m, "Ask " & Id)
                 Dim Before = Application.OpenForms.OfType(Of frmEmail).ToList()
                 m.tsbReply.PerformClick()
                 Dim w = Application.OpenForms.OfType(Of frmEmail).Single(Function(f) f.Visible AndAlso Not Before.Contains(f))
                 Assert.Equal("Re: Ask " & Id, w.txtSubject.Text)
                 Assert.Contains("ann@localhost", w.txtTo.Text)
                 Assert.Contains("> question " & Id, w.TB1.Text)
                 w.ctxSend.PerformClick()
                 Assert.False(w.Visible)
                 Dim Orig = Path.Combine(Folder, "m1.eml")
                 Assert.True(ReadMessageHeader(Orig).Replied)
                 Assert.DoesNotContain("> question", File.ReadAllText(Orig))
                 Assert.True(MlrCache(m, Folder)("m1.eml").Replied)
                 Assert.Equal("yMail_List_Replied.png", MlrRow(m, "Ask " & Id).ImageKey)
                 w.Close()
             End Sub)
        Assert.Single(MlrFilesWith(OUTBOXFOLDER, "Subject: Re: Ask " & Id))
    End Sub

    ' "Scanner" hides the mailer and shows the scanner; the window's X only hides the mailer.
    <Fact>
    Public Sub ScannerButtonAndCloseBoxHideTheMailer()
        Dim m = MlrMailer()
        OnUi(Sub() m.tsbScanner.PerformClick())
        WaitFor(Function() Not m.Visible AndAlso ProgramFixture.Main.Visible)
        m = MlrMailer()
        OnUi(Sub() m.Close())
        WaitFor(Function() Not m.Visible)
        OnUi(Sub()
                 Assert.False(m.IsDisposed)
                 Assert.True(m.Loaded)
                 ProgramFixture.Main.Show()
             End Sub)
    End Sub
End Class
