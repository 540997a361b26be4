' Tests of the mailer window's other jobs: attachments, junk, drag-and-drop, server list, canned reply, forward, view source, export, suggestions, split, folders, mail merge, dupes, inbox filters.
Imports System.Windows.Forms
Imports System.Reflection
Imports System.Text.RegularExpressions

<Collection("Program")>
Public Class MailerMoreTests

    ''' <summary>Runs Action with YMAIL_OPEN_LOG pointed at a new file, and returns what the opener stand-ins wrote there once Expected shows up.</summary>
    Private Function Opened(ByVal Action As Action, ByVal Expected As String) As String
        Dim Log = Path.Combine(Path.GetTempPath, "mlr-open-" & MlrId() & ".log")
        Environment.SetEnvironmentVariable("YMAIL_OPEN_LOG", Log)
        Try
            OnUi(Action)
            WaitFor(Function() File.Exists(Log) AndAlso File.ReadAllText(Log).Contains(Expected))
            Return File.ReadAllText(Log)
        Finally
            Environment.SetEnvironmentVariable("YMAIL_OPEN_LOG", Nothing)
            File.Delete(Log)
        End Try
    End Function

    ' A message's attachments are offered on the attachment button (with "Save All" for more
    ' than one); "Save all attachments" writes them to A and opens that folder.
    <Fact>
    Public Sub AttachmentsAreOfferedAndSavedToTheAttachmentsFolder()
        Dim Id = MlrId()
        Dim Raw = MlrMsg("Ann <ann@localhost>", "Files " & Id, "--b" & Id & vbCrLf & "Content-Type: text/plain" & vbCrLf & vbCrLf & "see files" & vbCrLf &
                         "--b" & Id & vbCrLf & "Content-Type: text/plain; name=""a" & Id & ".txt""" & vbCrLf & "Content-Disposition: attachment; filename=""a" & Id & ".txt""" & vbCrLf & vbCrLf & "first " & Id & vbCrLf &
                         "--b" & Id & vbCrLf & "Content-Type: application/octet-stream; name=""b" & Id & ".bin""" & vbCrLf & "Content-Transfer-Encoding: base64" & vbCrLf & "Content-Disposition: attachment; filename=""b" & Id & ".bin""" & vbCrLf & vbCrLf & Convert.ToBase64String({1, 2, 3, 250}) & vbCrLf &
                         "--b" & Id & "--", "MIME-Version: 1.0", "Content-Type: multipart/mixed; boundary=""b" & Id & """", "X-Message-Read: 1")
        Dim Folder = MlrFolder(Raw)
        Dim m = MlrMailer()
        MlrShow(m, Folder)
        Dim Log = Opened(Sub()
                             MlrClick(m, "Files " & Id)
                             Dim Items = m.tsbAttach.DropDown.Items.Cast(Of ToolStripItem).Select(Function(i) i.Text).ToList()
                             Assert.Equal(4, Items.Count)
                             Assert.StartsWith("a" & Id & ".txt (", Items(0))
                             Assert.Equal("Save All", Items(3))
                             m.ctxSaveAllAttachments.PerformClick()
                         End Sub, "Attachments")
        Assert.Equal("first " & Id, File.ReadAllText(Path.Combine(ATTACHMENTSFOLDER, "a" & Id & ".txt")).TrimEnd())
        Assert.Equal(New Byte() {1, 2, 3, 250}, File.ReadAllBytes(Path.Combine(ATTACHMENTSFOLDER, "b" & Id & ".bin")))
    End Sub

    ' "Junk" asks first; No trains nothing, Yes adds the message to the filter's junk table.
    <Fact>
    Public Sub MarkingStoredMailAsJunkTrainsTheFilterAfterYes()
        Dim Id = MlrId()
        Dim Word = "qjunkword" & Id
        Dim Folder = MlrFolder(MlrMsg("Spammer <sp@localhost>", "Buy " & Word, "x", "X-Message-Read: 1"))
        Dim m = MlrMailer()
        MlrShow(m, Folder)
        Dim Bad As clsHashTable2 = Nothing, Mails = 0
        Dim HasWord = Function() Bad.Cast(Of Object).Any(Function(e) CStr(e.key).ToLower.Contains(Word))
        Answer(Of frmConfirmMarkAs)(Sub(f) f.cmdNo.PerformClick())
        OnUi(Sub()
                 Bad = CType(GetType(frmBayesFilter).GetField("BadHash", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(fBayes), clsHashTable2)
                 Mails = Bad.NumberMails
                 MlrClick(m, "Buy " & Word)
                 m.ctxMarkAsJunk.PerformClick()
                 Assert.Equal(Mails, Bad.NumberMails)
                 Assert.False(HasWord())
             End Sub)
        Answer(Of frmConfirmMarkAs)(Sub(f) f.cmdYes.PerformClick())
        OnUi(Sub()
                 m.ctxMarkAsJunk.PerformClick()
                 Assert.Equal(Mails + 1, Bad.NumberMails)
                 Assert.True(HasWord())
             End Sub)
    End Sub

    ' Dropping a listed message on another folder's node moves the file there (unread stays
    ' unread), takes it out of the source list and moves the unread count with it; a drag over Sent
    ' Items is refused.
    <Fact>
    Public Sub DroppingAMessageOnAFolderMovesIt()
        Dim Id = MlrId()
        Dim Source = MlrFolder(MlrMsg("Ann <ann@localhost>", "Move " & Id, "x"))
        Dim Dest = MlrFolder()
        Dim m = MlrMailer()
        MlrShow(m, Source)
        OnUi(Sub()
                 Dim Data As New DataObject(DataFormats.FileDrop, New String() {CStr(MlrRow(m, "Move " & Id).Tag)})
                 Dim Over = Function(Folder As String)
                                Dim Target = MlrNode(m, Folder)
                                Target.EnsureVisible()
                                Dim Where = m.TreeView1.PointToScreen(New Drawing.Point(Target.Bounds.X + 2, Target.Bounds.Y + 2))
                                Return New DragEventArgs(Data, 0, Where.X, Where.Y, DragDropEffects.Copy, DragDropEffects.Copy)
                            End Function
                 Dim ToSent = Over(SENTITEMSFOLDER)
                 MlrRaise(m.TreeView1, "OnDragOver", ToSent)
                 Assert.Equal(DragDropEffects.None, ToSent.Effect)
                 MlrRaise(m.TreeView1, "OnDragDrop", Over(Dest))
                 Assert.Empty(Directory.GetFiles(Source, "*.eml"))
                 Dim Moved = MlrFilesWith(Dest, "Move " & Id).Single()
                 Assert.False(ReadMessageHeader(Moved).Read)
                 Assert.Equal(0, cCounters.GetUnreadCount(Source))
                 Assert.Equal(1, cCounters.GetUnreadCount(Dest))
                 Assert.Equal(Path.GetFileName(Dest) & " (1)", MlrNode(m, Dest).Text)
             End Sub)
    End Sub

    ' The mailer's Scan runs the scanner's check and fills the mailer's server list,
    ' which sorts by a clicked column; "Download copy to Inbox" on a server row saves that message
    ' in the Inbox.
    <Fact>
    Public Sub ScanFillsTheServerListAndACopyGoesToTheInbox()
        Dim Id = MlrId()
        ProgramFixture.ClearServers()
        ProgramFixture.Deliver(ProgramFixture.Mail("Srv <srv@localhost>", "OnServer " & Id, "body " & Id))
        Dim m = MlrMailer()
        Dim Row As Func(Of ListViewItem) = Function() m.ListServerMail.Items.Cast(Of ListViewItem).FirstOrDefault(Function(i) i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Any(Function(s) s.Text.Contains("OnServer " & Id)))
        ProgramFixture.Deliver(ProgramFixture.Mail("Srv <srv@localhost>", "AlsoOnServer " & Id, "body"))
        OnUi(Sub() m.cmdScan.PerformClick())
        WaitFor(Function() Row() IsNot Nothing, 60)
        Pump(500)
        ' Two clicks on the Subject column's header sort the rows one way, then the other.
        Dim Subjects = Function() String.Join(",", m.ListServerMail.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(3).Text).Where(Function(s) s.Contains(Id)))
        Dim Orders As New List(Of String)
        For Click = 1 To 2
            OnUi(Sub()
                     MlrRaise(m.ListServerMail, "OnColumnClick", New ColumnClickEventArgs(3))
                     Orders.Add(Subjects())
                 End Sub)
        Next
        Assert.Equal({"AlsoOnServer " & Id & ",OnServer " & Id, "OnServer " & Id & ",AlsoOnServer " & Id}, Orders)
        OnUi(Sub()
                 For Each i As ListViewItem In m.ListServerMail.Items
                     i.Selected = False
                 Next
                 Row().Selected = True
                 m.DownloadCopyToInboxToolStripMenuItem.PerformClick()
             End Sub)
        WaitFor(Function() MlrFilesWith(INBOXFOLDER, "Subject: OnServer " & Id).Count = 1, 60)
    End Sub

    ' "Reply With" spools a canned reply at once and marks the original read and replied;
    ' "Forward Inline" quotes the original, "Forward as Attachment" attaches its file and spools it.
    <Fact>
    Public Sub CannedReplyAndForwards()
        Dim Id = MlrId()
        Dim Folder = MlrFolder(MlrMsg("Ann <ann@localhost>", "Thanks " & Id, "donated " & Id))
        Dim m = MlrMailer()
        MlrShow(m, Folder)
        Dim Canned = ""
        OnUi(Sub()
                 MlrClick(m, "Thanks " & Id)
                 Canned = m.tsmAuto1.Text
                 m.tsmAuto1.PerformClick()
                 Dim Orig = ReadMessageHeader(Path.Combine(Folder, "m1.eml"))
                 Assert.True(Orig.Read)
                 Assert.True(Orig.Replied)

                 Dim Before = Application.OpenForms.OfType(Of frmEmail).Where(Function(f) f.Visible).ToList()
                 MlrClick(m, "Thanks " & Id)
                 m.ctxForwardInline.PerformClick()
                 m.ctxForwardAsAttachment.PerformClick()
                 Dim Fw = Application.OpenForms.OfType(Of frmEmail).Where(Function(f) f.Visible AndAlso Not Before.Contains(f)).ToList()
                 Assert.Equal(2, Fw.Count)
                 Assert.Contains("Original Subject: Thanks " & Id, Fw(0).TB1.Lines)
                 Assert.Contains("donated " & Id, Fw(0).TB1.Text)
                 Assert.Contains("m1.eml", String.Join(" ", Fw(1).lstAttach.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & " " & CStr(i.Tag))))
                 ' Both are from the first active account, and the attached file is spooled.
                 Assert.All(Fw, Sub(f) Assert.Equal(cAccounts.Account(cAccounts.FirstActiveID).Title, f.cmbFrom.Text))
                 Fw(1).txtTo.Text = "bob@localhost"
                 Fw(1).txtSubject.Text = "Fwd " & Id
                 Fw(1).ctxSend.PerformClick()
                 Fw.ForEach(Sub(f) f.Hide())
             End Sub)
        Dim Spooled = MlrFilesWith(OUTBOXFOLDER, "Subject: Re: Thanks " & Id).Single()
        Assert.Contains(Canned.Substring(0, 8), File.ReadAllText(Spooled))
        Dim Fwd = ReadFullMessage(MlrFilesWith(OUTBOXFOLDER, "Subject: Fwd " & Id).Single())
        Assert.Contains(Enumerable.Range(1, Fwd.MimePartCount), Function(i) Fwd.MimePart(i).Filename = "m1.eml")
    End Sub

    ' "View message source" hands the message file to Notepad (the stand-in logs its text).
    <Fact>
    Public Sub ViewSourceOpensTheFileInNotepad()
        Dim Id = MlrId()
        Dim Folder = MlrFolder(MlrMsg("Ann <ann@localhost>", "Source " & Id, "raw " & Id, "X-Message-Read: 1"))
        Dim m = MlrMailer()
        MlrShow(m, Folder)
        Dim Log = Opened(Sub()
                             MlrClick(m, "Source " & Id)
                             m.ctxViewSource.PerformClick()
                         End Sub, "raw " & Id)
        Assert.Contains("m1.eml", Log)
    End Sub

    ' "Add to Contacts" keeps a new sender after the editor's Save and drops it after
    ' Cancel; a known contact keeps its other fields through both. "Export all email addresses"
    ' writes each selected sender's address to the chosen file.
    <Fact>
    Public Sub SenderToContactsAndAddressesExported()
        Dim Id = MlrId()
        Dim Folder = MlrFolder(MlrMsg("Kim " & Id & " <kim" & Id & "@localhost>", "Hi " & Id, "x", "X-Message-Read: 1"),
                               MlrMsg("Lee " & Id & " <lee" & Id & "@localhost>", "Yo " & Id, "y", "X-Message-Read: 1"))
        Dim m = MlrMailer()
        MlrShow(m, Folder)
        Answer(Of frmContact)(Sub(f) f.cmdCancel.PerformClick())
        OnUi(Sub()
                 MlrClick(m, "Yo " & Id)
                 m.ctxAddSenderToContacts.PerformClick()
                 Assert.False(Contacts.ContactExists("Lee " & Id, "lee" & Id & "@localhost"))
                 For Each li As ListViewItem In m.ListView1.Items
                     li.Selected = True
                 Next
             End Sub)
        Dim Csv = Path.Combine(Path.GetTempPath, "mlr-" & Id & ".csv")
        CmpAnswerFileDialog(Csv)
        OnUi(Sub() m.ctxExportAllAddresses.PerformClick())
        Assert.Equal({"kim" & Id & "@localhost", "lee" & Id & "@localhost"}, File.ReadAllLines(Csv).OrderBy(Function(s) s))
        File.Delete(Csv)
        Answer(Of frmContact)(Sub(f) f.cmdSave.PerformClick())
        OnUi(Sub()
                 MlrClick(m, "Hi " & Id)
                 m.ctxAddSenderToContacts.PerformClick()
                 Assert.True(Contacts.ContactExists("Kim " & Id, "kim" & Id & "@localhost"))
                 Contacts.Item("Kim " & Id & "kim" & Id & "@localhost").strHint = "met " & Id
                 m.ctxAddSenderToContacts.PerformClick()
                 Assert.Equal("met " & Id, Contacts.Item("Kim " & Id & "kim" & Id & "@localhost").strHint)
             End Sub)
        Answer(Of frmContact)(Sub(f) f.cmdCancel.PerformClick())
        OnUi(Sub()
                 m.ctxAddSenderToContacts.PerformClick()
                 Assert.Equal("met " & Id, Contacts.Item("Kim " & Id & "kim" & Id & "@localhost").strHint)
             End Sub)
    End Sub

    ' A "name,folder" line of SuggestionFiles.txt becomes a menu item (as the mailer's Load
    ' builds it); clicking it appends the sender and text to that file, marks the message read and
    ' replied and opens a reply with the suggestion header for that program; a second click adds
    ' nothing and opens no second reply. A message without a Message-ID is filed each time.
    <Fact>
    Public Sub SuggestionIsFiledAndAReplyPrepared()
        Dim Id = MlrId()
        Dim Target = Path.Combine(Path.GetTempPath, "mlr-sugg-" & Id & ".txt")
        Dim List = Path.Combine(DATAFOLDER, "SuggestionFiles.txt")
        Dim Header = Path.Combine(DATAFOLDER, "SuggestionHeader.txt")
        File.WriteAllText(List, "Prog" & Id & "," & Target & vbCrLf)
        File.WriteAllText(Header, "Your idea for @Progname@ is noted." & vbCrLf)
        Dim NoId = Regex.Replace(MlrMsg("Bo <bo@localhost>", "Bug " & Id, "crashes " & Id), "Message-ID: .*\r\n", "")
        Dim Folder = MlrFolder(MlrMsg("Ann <ann@localhost>", "Idea " & Id, "make it blue " & Id), NoId, NoId.Replace("Bug ", "Bug2 "))
        Dim m = MlrMailer()
        MlrShow(m, Folder)
        Try
            OnUi(Sub()
                     GetType(frmMailer).GetMethod("FillSuggestionMenu", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(m, {m.ctxAddSuggestionTo, List, False})
                     MlrClick(m, "Idea " & Id)
                     Dim Before = Application.OpenForms.OfType(Of frmEmail).Where(Function(f) f.Visible).ToList()
                     Dim Item = m.ctxAddSuggestionTo.DropDownItems.Cast(Of ToolStripItem).Single(Function(i) i.Text = "Prog" & Id)
                     Item.PerformClick()
                     Dim Text = File.ReadAllText(Target)
                     Assert.Contains("Sender:", Text)
                     Assert.Contains("make it blue " & Id, Text)
                     Assert.Contains(vbCrLf & "." & vbCrLf, Text)
                     Dim Orig = ReadMessageHeader(Path.Combine(Folder, "m1.eml"))
                     Assert.True(Orig.Read AndAlso Orig.Replied)
                     Dim w = Application.OpenForms.OfType(Of frmEmail).Single(Function(f) f.Visible AndAlso Not Before.Contains(f))
                     Assert.Equal("RE: Idea " & Id, w.txtSubject.Text)
                     Assert.Contains("Your idea for Prog" & Id & " is noted.", w.TB1.Text)
                     Assert.Contains("> make it blue " & Id, w.TB1.Text)
                     w.Hide()
                     Item.PerformClick()
                     Assert.Equal(Text, File.ReadAllText(Target))
                     Assert.DoesNotContain(Application.OpenForms.OfType(Of frmEmail), Function(f) f.Visible AndAlso Not Before.Contains(f))
                     For Each Subject In {"Bug " & Id, "Bug2 " & Id}
                         MlrClick(m, Subject)
                         Item.PerformClick()
                         Dim Reply = Application.OpenForms.OfType(Of frmEmail).Single(Function(f) f.Visible AndAlso Not Before.Contains(f))
                         Assert.Equal("RE: " & Subject, Reply.txtSubject.Text)
                         Reply.Hide()
                     Next
                     Assert.Equal(2, Regex.Matches(File.ReadAllText(Target), "crashes " & Id).Count)
                 End Sub)
        Finally
            File.Delete(List)
            File.Delete(Header)
            File.Delete(Target)
        End Try
    End Sub

    ' Text selected in the preview is moved into a new "PART:" copy of the message in the
    ' same folder, which is listed.
    <Fact>
    Public Sub SelectedTextBecomesAPartMessage()
        Dim Id = MlrId()
        Dim Folder = MlrFolder(MlrMsg("Ann <ann@localhost>", "Long " & Id, "keep this" & vbCrLf & "split " & Id, "X-Message-Read: 1"))
        Dim m = MlrMailer()
        MlrShow(m, Folder)
        OnUi(Sub()
                 MlrClick(m, "Long " & Id)
                 Dim At = m.txtMessage.Text.IndexOf("split " & Id)
                 m.txtMessage.Select(At, ("split " & Id).Length)
                 m.ctxDupe.PerformClick()
                 Dim Part = MlrFilesWith(Folder, "Subject: PART: Long " & Id).Single()
                 Assert.StartsWith("dupemsg", Path.GetFileName(Part).ToLower)
                 Dim Msg = ReadFullMessage(Part)
                 Assert.Equal("split " & Id, Msg.MessageBody.Trim())
                 Assert.Contains("PART: Long " & Id, MlrSubjects(m))
             End Sub)
    End Sub

    ' "Create new folder" (frmNewFolder answered) makes the folder and its tree node; "Delete
    ' selected folder" refuses a folder holding messages and erases an empty one and its node.
    <Fact>
    Public Sub FoldersAreCreatedAndDeleted()
        Dim Name = "MlrNew" & MlrId()
        Dim Full = Path.Combine(ROOTMESSAGEFOLDER, Name)
        Dim m = MlrMailer()
        Answer(Of frmNewFolder)(Sub(f)
                                    f.cmbParent.SelectedIndex = 0
                                    f.txtFolderName.Text = Name
                                    f.cmdOK.PerformClick()
                                End Sub)
        OnUi(Sub() m.tsmCreateFolder.PerformClick())
        Assert.True(Directory.Exists(Full))
        Dim Kept = MlrFolder(MlrMsg("Ann <ann@localhost>", "Stay", "x"))
        MlrShow(m, Kept)
        Messages.Clear()
        OnUi(Sub() m.ctxDeleteFolder.PerformClick())
        Assert.True(Directory.Exists(Kept))
        Assert.Contains(Messages, Function(s) s.Contains("can't delete a folder containing messages"))
        MlrShow(m, Full)
        OnUi(Sub()
                 m.ctxDeleteFolder.PerformClick()
                 Assert.False(Directory.Exists(Full))
                 Assert.False(File.Exists(FOLDER_LIST))
                 Assert.Empty(m.TreeView1.Nodes.Find(LCase(Full), True))
             End Sub)
    End Sub

    ' Mail merge spools one message per data row with a valid address, fields and subject
    ' filled in, and reports the invalid row.
    <Fact>
    Public Sub MailMergeSpoolsOneMessagePerRow()
        Dim Id = MlrId()
        Dim Template = Path.Combine(Path.GetTempPath, "mlr-tpl-" & Id & ".txt")
        Dim Data = Path.Combine(Path.GetTempPath, "mlr-data-" & Id & ".csv")
        File.WriteAllText(Template, "Subject: Hello $NAME " & Id & vbCrLf & "Dear $NAME, your code is $CODE." & vbCrLf)
        File.WriteAllText(Data, "$NAME,$EMAIL,$CODE" & vbCrLf & "Ann,ann" & Id & "@localhost,A1" & vbCrLf & "Bob,bob" & Id & "@localhost,B2" & vbCrLf & "Bad,nobody,C3" & vbCrLf)
        Dim m = MlrMailer()
        Answer(Of frmMailMerge)(Sub(f)
                                    f.txtTemplateFile.Text = Template
                                    f.txtDataFile.Text = Data
                                    f.cmdGo.PerformClick()
                                End Sub)
        Messages.Clear()
        Try
            OnUi(Sub() m.tsmMailMerge.PerformClick())
            Dim Ann = File.ReadAllText(MlrFilesWith(OUTBOXFOLDER, "Subject: Hello Ann " & Id).Single())
            Assert.Contains("Dear Ann, your code is A1.", Ann)
            Assert.Contains("ann" & Id & "@localhost", Ann)
            Assert.Contains("Dear Bob, your code is B2.", File.ReadAllText(MlrFilesWith(OUTBOXFOLDER, "Subject: Hello Bob " & Id).Single()))
            Assert.Empty(MlrFilesWith(OUTBOXFOLDER, "Hello Bad " & Id))
            Assert.Contains(Messages, Function(s) s.Contains("2 saved to the outbox") AndAlso s.Contains("1 had invalid"))
        Finally
            File.Delete(Template)
            File.Delete(Data)
        End Try
    End Sub

    ' "Select earliest messages with identical sender" selects the earlier of two messages
    ' from one sender and nothing else (not two with one subject from different senders); "Select
    ' emails listed on clipboard" selects that sender's.
    <Fact>
    Public Sub DupesAndClipboardSendersAreSelected()
        Dim Id = MlrId()
        Dim Folder = MlrFolder(MlrMsg("Ann <ann" & Id & "@localhost>", "First " & Id, "x", "X-Message-Read: 1", "X-Receive-Date: 2026-01-01 10:00:00"),
                               MlrMsg("Bob <bob" & Id & "@localhost>", "Middle " & Id, "y", "X-Message-Read: 1", "X-Receive-Date: 2026-01-02 10:00:00"),
                               MlrMsg("Ann <ann" & Id & "@localhost>", "Last " & Id, "z", "X-Message-Read: 1", "X-Receive-Date: 2026-01-03 10:00:00"),
                               MlrMsg("Zed <zed" & Id & "@localhost>", "Middle " & Id, "w", "X-Message-Read: 1", "X-Receive-Date: 2026-01-04 10:00:00"))
        Dim m = MlrMailer()
        MlrShow(m, Folder)
        OnUi(Sub()
                 ' Sorted by the Received column, oldest first, as a click on its header does.
                 For Click = 1 To 2
                     MlrRaise(m.ListView1, "OnColumnClick", New ColumnClickEventArgs(4))
                     If m.ListView1.Items(0).SubItems("subject").Text = "First " & Id Then Exit For
                 Next
                 m.tsmSelectEarliestDupes.PerformClick()
                 Assert.Equal({"First " & Id}, m.ListView1.SelectedItems.Cast(Of ListViewItem).Select(Function(i) i.SubItems("subject").Text))
                 Clipboard.SetText("bob" & Id & "@localhost")
                 m.tsmSelectEmailsListedOnClipboard.PerformClick()
                 Assert.Equal({"Middle " & Id}, m.ListView1.SelectedItems.Cast(Of ListViewItem).Select(Function(i) i.SubItems("subject").Text))
             End Sub)
    End Sub

    ' "Apply Inbox filters" runs the inbox rules over the mail in the Inbox: a "move to folder"
    ' rule moves the matching message (still unread) into that folder, new in the tree, and leaves
    ' the others.
    <Fact>
    Public Sub InboxFiltersMoveMailAlreadyInTheInbox()
        Dim Id = MlrId()
        Dim Rules = Path.Combine(FILTERFOLDER, "LocalRules.txt")
        Dim Before = If(File.Exists(Rules), File.ReadAllText(Rules), Nothing)
        Dim Dest = "MlrRule" & Id
        File.WriteAllText(Path.Combine(INBOXFOLDER, "mlr" & Id & "a.eml"), MlrMsg("Ann <ann@localhost>", "rulemove" & Id, "x"))
        File.WriteAllText(Path.Combine(INBOXFOLDER, "mlr" & Id & "b.eml"), MlrMsg("Ann <ann@localhost>", "stays" & Id, "y"))
        Dim m = MlrMailer()
        Try
            File.AppendAllText(Rules, ScanRuleText("Mlr " & Id, "rulemove" & Id, eAction.MoveToFolder, Dest))
            OnUi(Sub()
                     fLocalFilters.ReloadFilters(True)
                     m.tsmApplyInboxFilters.PerformClick()
                     Assert.Single(m.TreeView1.Nodes.Find(LCase(Path.Combine(ROOTMESSAGEFOLDER, Dest)), True))
                 End Sub)
            Dim Moved = MlrFilesWith(Path.Combine(ROOTMESSAGEFOLDER, Dest), "Subject: rulemove" & Id).Single()
            Assert.False(ReadMessageHeader(Moved).Read)
            Assert.Empty(MlrFilesWith(INBOXFOLDER, "Subject: rulemove" & Id))
            Assert.Single(MlrFilesWith(INBOXFOLDER, "Subject: stays" & Id))
            Assert.Equal(1, cCounters.GetUnreadCount(Path.Combine(ROOTMESSAGEFOLDER, Dest)))
        Finally
            If Before Is Nothing Then File.Delete(Rules) Else File.WriteAllText(Rules, Before)
            OnUi(Sub() fLocalFilters.ReloadFilters(True))
            For Each f In MlrFilesWith(INBOXFOLDER, "stays" & Id)
                File.Delete(f)
            Next
        End Try
    End Sub
End Class
