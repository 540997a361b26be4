' Tests of the message window (frmEmail): read, reply, print, compose/spool/send, contacts pick, attach, templates, snippets, shortcuts, cut/copy/paste.
Imports System.Windows.Forms
Imports System.Reflection

''' <summary>Small helpers for the message-window, contacts and search tests.</summary>
Friend Module CmpMailWindowHelp
    ''' <summary>Writes a raw message into a folder of these tests under M and returns its path.</summary>
    Function CmpStoreMessage(ByVal Folder As String, ByVal Raw As String) As String
        Dim Dir = Path.Combine(ROOTMESSAGEFOLDER, Folder)
        Directory.CreateDirectory(Dir)
        Dim f = Path.Combine(Dir, "cmp" & Guid.NewGuid.ToString("N") & ".eml")
        File.WriteAllText(f, Raw.Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf))
        Return f
    End Function

    ''' <summary>The newest visible frmEmail that isn't one of Before.</summary>
    Function CmpNewEmailWindow(ByVal Before As List(Of frmEmail)) As frmEmail
        Return Application.OpenForms.OfType(Of frmEmail).Where(Function(f) f.Visible AndAlso Not Before.Contains(f)).Last()
    End Function

    Function CmpOpenEmails() As List(Of frmEmail)
        Return Application.OpenForms.OfType(Of frmEmail).ToList()
    End Function

    ''' <summary>A new composer as the scanner's New Mail button opens it.</summary>
    Function CmpNewComposer() As frmEmail
        Dim Before = CmpOpenEmails()
        ProgramFixture.Main.tsbNewMail.PerformClick()
        Return CmpNewEmailWindow(Before)
    End Function

    ''' <summary>Raises a protected On... event method of a control, as the user's key or drop would.</summary>
    Sub CmpRaise(ByVal Target As Control, ByVal Method As String, ByVal Args As EventArgs)
        GetType(Control).GetMethod(Method, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {Args.GetType}, Nothing).Invoke(Target, {Args})
    End Sub

    ''' <summary>Spool files whose text holds Marker.</summary>
    Function CmpOutboxWith(ByVal Marker As String) As List(Of String)
        Return Directory.GetFiles(OUTBOXFOLDER, "*.eml").Where(Function(f) File.ReadAllText(f).Contains(Marker)).ToList()
    End Function

    ''' <summary>Runs Action on the UI thread while a fast timer answers "Yes" to message boxes (before the harness closes them).</summary>
    ''' Mono doesn't re-enter a timer's Tick, so a dialog opened from inside a harness answer is answered here (Nested).
    Sub CmpWithYes(ByVal Action As Action, Optional ByVal Nested As Action(Of Form) = Nothing)
        OnUi(Sub()
                 Dim t As New Timer With {.Interval = 10}
                 AddHandler t.Tick, Sub()
                                        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                            If f.Visible AndAlso f.GetType.Name = "MessageBoxForm" Then
                                                Messages.Add("(Yes) " & f.Text)
                                                f.DialogResult = DialogResult.Yes
                                                f.Close()
                                            ElseIf f.Visible AndAlso f.Modal AndAlso Nested IsNot Nothing Then
                                                Nested(f)
                                            End If
                                        Next
                                    End Sub
                 t.Start()
                 ' The harness's own answer list also says Yes meanwhile (ScanYes), so its timer can't close a box first.
                 Try
                     ScanYes(Action)
                 Finally
                     t.Stop()
                     t.Dispose()
                 End Try
             End Sub)
    End Sub

    ''' <summary>Answers the next file dialog with the given full path (Mono's FileDialog form).</summary>
    Sub CmpAnswerFileDialog(ByVal FullPath As String)
        OnUi(Sub()
                 Dim t As New Timer With {.Interval = 50}
                 AddHandler t.Tick, Sub()
                                        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                            If Not f.Visible Then Continue For
                                            Dim Owner = CmpFieldOf(f, "owner")
                                            If TypeOf Owner Is FileDialog Then
                                                t.Stop()
                                                DirectCast(CmpFieldOf(Owner, "fileNameComboBox"), ComboBox).Text = FullPath
                                                DirectCast(CmpFieldOf(Owner, "openSaveButton"), Button).PerformClick()
                                            End If
                                        Next
                                    End Sub
                 t.Start()
             End Sub)
    End Sub

    Private Function CmpFieldOf(ByVal o As Object, ByVal Name As String) As Object
        Dim t = o.GetType
        Do While t IsNot Nothing
            Dim fi = t.GetField(Name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance)
            If fi IsNot Nothing Then Return fi.GetValue(o)
            t = t.BaseType
        Loop
        Return Nothing
    End Function
End Module

<Collection("Program")>
Public Class EmailTests

    ' A stored message opens read-only in its own window; Reply (button) turns the same
    ' window into a composer to the Reply-To address, quoting the body line by line, "Re:" subject,
    ' In-Reply-To, without the original's attachment; the sent reply carries In-Reply-To.
    <Fact>
    Public Sub ReadMessageThenReplyFromTheReader()
        ProgramFixture.ClearServers()
        Dim Id = Guid.NewGuid.ToString("N")
        Dim f = CmpStoreMessage("CmpRead", ProgramFixture.Mail("Ann Smith <ann@localhost>", "Read " & Id,
                                "--B" & vbCrLf & vbCrLf & "first line" & vbCrLf & "second line" & vbCrLf & "--B" & vbCrLf &
                                "Content-Disposition: attachment; filename=map.txt" & vbCrLf & vbCrLf & "map" & vbCrLf & "--B--",
                                "Reply-To: replies@localhost" & vbCrLf & "Content-Type: multipart/mixed; boundary=B" & vbCrLf))
        OnUi(Sub()
                 Dim w As New frmEmail
                 w.ReadMessage(ReadFullMessage(f))
                 Assert.True(w.Visible)
                 Assert.Contains("ann@localhost", w.lblFrom.Text)
                 Assert.Equal("Read " & Id, w.lblSubject.Text)
                 Assert.Contains("second line", w.TB1.Text)
                 Assert.True(w.TB1.ReadOnly)
                 Assert.False(w.ctxSend.Visible)
                 Dim MsgId = ReadFullMessage(f).MessageID

                 w.ctxReply.PerformButtonClick()
                 Assert.False(w.TB1.ReadOnly)
                 Assert.True(w.ctxSend.Visible)
                 Assert.Contains("replies@localhost", w.txtTo.Text)
                 Assert.Equal("Re: Read " & Id, w.txtSubject.Text)
                 Assert.Contains("> first line", w.TB1.Lines)
                 Assert.Contains("> second line", w.TB1.Lines)
                 Assert.Contains("Ann Smith wrote:", w.TB1.Text)
                 Assert.Equal(MsgId, w.lblInReplyTo.Text)
                 Assert.Equal(0, w.lstAttach.Items.Count)
                 w.ctxSend.PerformClick()
                 Assert.False(w.Visible)
                 w.Close()
                 ProgramFixture.Main.tsmSendOutbound.PerformClick()
             End Sub)
        WaitFor(Function() ProgramFixture.SentToServer().Any(Function(m) m.Contains("Re: Read " & Id)))
        Dim Sent = ProgramFixture.SentToServer().Single(Function(m) m.Contains("Re: Read " & Id))
        Assert.Contains("In-Reply-To: " & ReadFullMessage(f).MessageID, Sent)
        Assert.Matches("(?m)^> first line\r?\n> second line\r?$", Sent)
        Assert.Matches("wrote: \r?\n\r?\n> first line", Sent)
    End Sub

    ' Print hands an HTML report with From, Subject and the body to the desktop's opener.
    <Fact>
    Public Sub PrintHandsTheReportToTheOpener()
        Dim Id = Guid.NewGuid.ToString("N")
        Dim Log = Path.Combine(Path.GetTempPath, "cmp-open-" & Id & ".log")
        Environment.SetEnvironmentVariable("YMAIL_OPEN_LOG", Log)
        Try
            Dim f = CmpStoreMessage("CmpRead", ProgramFixture.Mail("Printer Pat <pat@localhost>", "Print " & Id, "Body to print " & Id))
            OnUi(Sub()
                     Dim w As New frmEmail
                     w.ReadMessage(ReadFullMessage(f))
                     w.ctxPrint.PerformClick()
                     w.Close()
                 End Sub)
            Dim Until = Now.AddSeconds(15)
            Do Until (File.Exists(Log) AndAlso File.ReadAllText(Log).Contains("Body to print " & Id)) OrElse Now > Until
                Threading.Thread.Sleep(100)
            Loop
            Dim Text = File.ReadAllText(Log)
            Assert.Contains("pat@localhost", Text)
            Assert.Contains("Subject: Print " & Id, Text)
            Assert.Contains("Body to print " & Id, Text)
        Finally
            Environment.SetEnvironmentVariable("YMAIL_OPEN_LOG", Nothing)
        End Try
    End Sub

    ' New Mail → fill To/CC/Subject/body → Send spools <acct>_outbound_<n>.eml with the
    ' headers; the scanner's Send Outbound uploads it to SMTP and it moves to Sent Items.
    <Fact>
    Public Sub ComposeSpoolAndSend()
        ProgramFixture.ClearServers()
        Dim Id = Guid.NewGuid.ToString("N")
        Dim AcctId As Integer
        OnUi(Sub()
                 AcctId = cAccounts.FirstActiveID
                 Dim w = CmpNewComposer()
                 w.txtTo.Text = "Bob Jones <bob@localhost>"
                 w.txtCC.Text = "c1@localhost , c2@localhost"
                 w.txtSubject.Text = "Send " & Id
                 w.TB1.Text = "Hello Bob" & vbLf & "Body " & Id
                 w.ctxSend.PerformClick()
                 Assert.False(w.Visible)
             End Sub)
        Dim Spooled = CmpOutboxWith(Id)
        Assert.Single(Spooled)
        Assert.Matches("^" & AcctId & "_outbound_\d+\.eml$", Path.GetFileName(Spooled(0)))
        Dim Raw = File.ReadAllText(Spooled(0))
        Assert.Contains("Subject: Send " & Id, Raw)
        Assert.Matches("(?m)^To:.*bob@localhost", Raw)
        Assert.Matches("(?mi)^Cc:.*c1@localhost.*\r?\n\s+.*c2@localhost", Raw)
        Assert.Matches("(?m)^From:.*test@localhost", Raw)
        Assert.Contains("Body " & Id, Raw)

        OnUi(Sub() ProgramFixture.Main.tsmSendOutbound.PerformClick())
        Dim Until = Now.AddSeconds(30)
        Do Until ProgramFixture.SentToServer().Any(Function(m) m.Contains("Body " & Id)) AndAlso CmpOutboxWith(Id).Count = 0 OrElse Now > Until
            Pump(200)
        Loop
        Assert.Contains(ProgramFixture.SentToServer(), Function(m) m.Contains("Subject: Send " & Id))
        Assert.Empty(CmpOutboxWith(Id))
        Assert.Contains(Directory.GetFiles(SENTITEMSFOLDER, "*.eml"), Function(s) File.ReadAllText(s).Contains("Body " & Id))
    End Sub

    ' Send refuses an empty To; closing an untouched draft asks nothing, a changed
    ' one asks "You will lose any changes…".
    <Fact>
    Public Sub SendChecksAndClosingADraft()
        OnUi(Sub()
                 Dim Id = Guid.NewGuid.ToString("N")
                 Dim w = CmpNewComposer()
                 w.txtSubject.Text = "NoTo " & Id
                 Messages.Clear()
                 w.ctxSend.PerformClick()
                 Assert.Contains(Messages, Function(m) m.Contains("Please enter a 'To:' address"))
                 Assert.True(w.Visible)
                 Assert.Empty(CmpOutboxWith("NoTo " & Id))

                 Messages.Clear()
                 Dim Clean = CmpNewComposer()
                 Clean.Close()
                 Assert.DoesNotContain(Messages, Function(m) m.Contains("lose any changes"))
                 Assert.False(Clean.Visible)

                 w.Close()
                 Assert.Contains(Messages, Function(m) m.Contains("You will lose any changes to this message"))
             End Sub)
    End Sub

    ' The To and CC pick buttons fill from the contacts select form: one contact gives
    ' "Name <email>" in To, several go to CC as "a;b", a CC pick is appended with ";".
    <Fact>
    Public Sub PickRecipientsFromContacts()
        Dim Id = Guid.NewGuid.ToString("N").Substring(0, 8)
        OnUi(Sub()
                 For Each n In {"Ann", "Ben"}
                     Contacts.UpdateContact(New clsContact With {.strName = n & Id, .strEmail = n.ToLower & Id & "@localhost"})
                 Next
             End Sub)
        Dim Pick As String() = {}, Seen = ""
        Answer(Of frmContacts)(Sub(c)
                                   Seen &= c.ListView1.Items.Count & ";"
                                   For Each it As ListViewItem In c.ListView1.Items
                                       it.Selected = Pick.Contains(it.Text)
                                       If it.Selected Then c.ListView1.FocusedItem = it
                                   Next
                                   c.cmdSelect.PerformClick()
                               End Sub)
        ' Each pick in its own UI step, with the queue run between, as a user's clicks come.
        Dim w As frmEmail = Nothing
        OnUi(Sub()
                 w = CmpNewComposer()
                 Pick = {"Ann" & Id}
                 w.cmdPickTo.PerformClick()
                 Assert.True(Seen <> "", "contacts form not shown")
                 Assert.Equal("Ann" & Id & " <ann" & Id & "@localhost>", w.txtTo.Text)
             End Sub)
        Pump(300)
        OnUi(Sub()
                 Pick = {"Ben" & Id}
                 w.txtCC.Text = "x@localhost"
                 w.cmdPickCC.PerformClick()
                 Assert.Equal("x@localhost;Ben" & Id & " <ben" & Id & "@localhost>", w.txtCC.Text)
             End Sub)
        Pump(300)
        OnUi(Sub()
                 Pick = {"Ann" & Id, "Ben" & Id}
                 w.cmdPickTo.PerformClick()
                 Assert.Equal("Ann" & Id & " <ann" & Id & "@localhost>", w.txtTo.Text)
                 Assert.Equal({"ann" & Id & "@localhost", "ben" & Id & "@localhost"}, w.txtCC.Text.Split(";"c).OrderBy(Function(s) s).ToArray())
                 w.Close()
             End Sub)
    End Sub

    ' Files dropped on the list are attached, Delete removes the selected one, and the
    ' spooled message carries the rest as MIME parts; a missing file makes spooling fail.
    <Fact>
    Public Sub AttachRemoveAndSpoolAttachments()
        Dim Id = Guid.NewGuid.ToString("N")
        Dim Dir = Path.Combine(Path.GetTempPath, "cmp-att-" & Id)
        Directory.CreateDirectory(Dir)
        Dim Keep = Path.Combine(Dir, "keep.txt"), Drop = Path.Combine(Dir, "drop.txt")
        File.WriteAllText(Keep, "attached content " & Id)
        File.WriteAllText(Drop, "dropped")
        OnUi(Sub()
                 Dim w = CmpNewComposer()
                 w.txtTo.Text = "bob@localhost"
                 w.txtSubject.Text = "Attach " & Id
                 w.TB1.Text = "see attached"
                 CmpRaise(w.lstAttach, "OnDragDrop", New DragEventArgs(New DataObject(DataFormats.FileDrop, New String() {Keep, Drop}), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
                 Assert.Equal(2, w.lstAttach.Items.Count)
                 Assert.True(w.lstAttach.Visible)
                 w.lstAttach.Items(1).Selected = True
                 CmpRaise(w.lstAttach, "OnKeyUp", New KeyEventArgs(Keys.Delete))
                 Assert.Equal({"keep.txt"}, w.lstAttach.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray())
                 w.ctxSend.PerformClick()
                 Assert.False(w.Visible)

                 ' An attachment that no longer exists: spooling fails and the window stays.
                 Dim Gone = Path.Combine(Dir, "gone.txt")
                 File.WriteAllText(Gone, "x")
                 Dim w2 = CmpNewComposer()
                 w2.txtTo.Text = "bob@localhost"
                 w2.txtSubject.Text = "Gone " & Id
                 CmpRaise(w2.lstAttach, "OnDragDrop", New DragEventArgs(New DataObject(DataFormats.FileDrop, New String() {Gone}), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
                 File.Delete(Gone)
                 Messages.Clear()
                 w2.ctxSend.PerformClick()
                 Assert.Contains(Messages, Function(m) m.Contains("Failed to spool message"))
                 Assert.True(w2.Visible)
                 ' The unsent message is still being edited, so closing asks first.
                 Messages.Clear()
                 w2.Close()
                 Assert.Contains(Messages, Function(m) m.Contains("You will lose any changes to this message"))
             End Sub)
        Dim Raw = File.ReadAllText(CmpOutboxWith("Attach " & Id).Single())
        Assert.Matches("(?i)Content-Type: multipart/mixed", Raw)
        Assert.Matches("(?is)Content-Disposition: attachment;.*filename=""?keep\.txt", Raw)
        Assert.DoesNotContain("drop.txt", Raw)
        Dim Msg = ReadFullMessage(CmpOutboxWith("Attach " & Id).Single())
        Assert.Contains(Enumerable.Range(1, Msg.MimePartCount), Function(i) Msg.MimePart(i).Filename = "keep.txt")
        Assert.Empty(CmpOutboxWith("Gone " & Id))
        For Each s In CmpOutboxWith(Id) : File.Delete(s) : Next
    End Sub

    ' Templates guesses the template whose name shares most subject words; OK inserts its
    ' body, sets its subject and attaches its file; Save writes subject:/attachment: lines,
    ' also outside the template folder.
    <Fact>
    Public Sub ResponseTemplatesGuessInsertAndSave()
        Dim Id = "z" & Guid.NewGuid.ToString("N").Substring(0, 6)
        Directory.CreateDirectory(AUTOREPLYFOLDER)
        File.WriteAllText(Path.Combine(AUTOREPLYFOLDER, Id & " enquiry.txt"), "subject:General" & vbCrLf & "General answer")
        File.WriteAllText(Path.Combine(AUTOREPLYFOLDER, Id & " late order.txt"), "subject:About your order" & vbCrLf & "attachment:" & Id & "-terms.txt" & vbCrLf & "Sorry it is late.")
        File.WriteAllText(Path.Combine(AUTOREPLYFOLDER, Id & "-terms.txt"), "terms")
        Dim Guessed As String = "", Saved = Path.Combine(AUTOREPLYFOLDER, Id & " saved.txt")
        Dim Outside = Path.Combine(Path.GetTempPath, Id & " outside.txt"), SaveFault = ""
        Answer(Of frmResponseTemplate)(Sub(t)
                                           If Guessed = "" Then
                                               Guessed = t.txtFilename.Text
                                               t.cmdOK.PerformClick()
                                           Else
                                               ' A template saved outside the folder has no node in the tree.
                                               t.TabControl1.SelectedTab = t.TabPage2
                                               t.txtFilename.Text = Outside
                                               Try : t.cmdSave.PerformClick() : Catch ex As Exception : SaveFault = ex.Message : End Try
                                               t.txtFilename.Text = Saved
                                               t.txtSubject.Text = "Saved subject"
                                               t.txtAttach.Text = "file.pdf"
                                               t.txtContent.Text = "Saved body"
                                               t.TabControl1.SelectedTab = t.TabPage2
                                               t.cmdSave.PerformClick()
                                           End If
                                           If t.Visible Then t.cmdCancel.PerformClick()
                                       End Sub)
        OnUi(Sub()
                 Dim w = CmpNewComposer()
                 w.txtSubject.Text = Id & " order is late"
                 w.ctxTemplates.PerformClick()
                 Assert.EndsWith(Id & " late order.txt", Guessed)
                 Assert.Equal("About your order", w.txtSubject.Text)
                 Assert.Contains("Sorry it is late.", w.TB1.Text)
                 Assert.Contains(w.lstAttach.Items.Cast(Of ListViewItem), Function(i) i.Text = Id & "-terms.txt" AndAlso File.Exists(i.Name.Replace("\", "/")))
                 w.Close()

                 w = CmpNewComposer()
                 w.ctxTemplates.PerformClick()
                 w.Close()
             End Sub)
        Assert.Equal("subject:Saved subject" & vbCrLf & "attachment:file.pdf" & vbCrLf & "Saved body", File.ReadAllText(Saved))
        Assert.Equal("", SaveFault)
        Assert.True(File.Exists(Outside))
        File.Delete(Outside)
    End Sub

    ' Snippets from Snippets.txt ("Folder\Title, text", ^m = new line, # skipped) fill the
    ' menu and insert at the caret; Create from Selection appends a line; Reload reads new lines.
    <Fact>
    Public Sub SnippetsInsertCreateAndReload()
        Dim Id = "Z" & Guid.NewGuid.ToString("N").Substring(0, 6)
        Directory.CreateDirectory(Path.GetDirectoryName(SNIPPETSFILE.Replace("\", "/")))
        File.AppendAllText(SNIPPETSFILE.Replace("\", "/"), vbCrLf & "# " & Id & "\Hidden, not a snippet" & vbCrLf & Id & "\Greet, Dear Sir,^mThanks" & vbCrLf)
        Answer(Of frmAddSnippet)(Sub(a)
                                     a.cmbFolders.Text = Id
                                     a.txtTitle.Text = "Mine"
                                     a.cmdSave.PerformClick()
                                     a.Close()
                                 End Sub)
        OnUi(Sub()
                 Dim w = CmpNewComposer()
                 Dim Folder = DirectCast(w.SnippetsToolStripMenuItem.DropDownItems(Id), ToolStripMenuItem)
                 Assert.Equal({"Greet"}, Folder.DropDownItems.Cast(Of ToolStripItem).Select(Function(i) i.Text).ToArray())
                 w.TB1.Text = "Start."
                 w.TB1.Select(6, 0)
                 Folder.DropDownItems(0).PerformClick()
                 Assert.Equal("Start.Dear Sir," & vbLf & "Thanks", w.TB1.Text.Replace(vbCr, ""))

                 w.TB1.Select(0, 6)
                 w.CreateSnippetFromSelectionToolStripMenuItem.PerformClick()
                 Folder = DirectCast(w.SnippetsToolStripMenuItem.DropDownItems(Id), ToolStripMenuItem)
                 Assert.Contains(Folder.DropDownItems.Cast(Of ToolStripItem), Function(i) i.Text = "Mine" AndAlso CStr(i.Tag) = "Start.")

                 File.AppendAllText(SNIPPETSFILE.Replace("\", "/"), Id & "\Later, added later" & vbCrLf)
                 w.ReloadSnippetsToolStripMenuItem.PerformClick()
                 Folder = DirectCast(w.SnippetsToolStripMenuItem.DropDownItems(Id), ToolStripMenuItem)
                 Assert.Contains(Folder.DropDownItems.Cast(Of ToolStripItem), Function(i) i.Text = "Later")
                 w.Close()
             End Sub)
        Assert.Contains(Id & "\Mine,Start.", File.ReadAllText(SNIPPETSFILE.Replace("\", "/")))
    End Sub

    ' Edit Shortcuts saves the boxes; Alt+0 and Alt+3 in the body insert the saved texts
    ' (the Alt+0 box is "Shortcut_10"); Ctrl+S inserts the default signature.
    <Fact>
    Public Sub ShortcutKeysAndSignature()
        Dim Id = Guid.NewGuid.ToString("N").Substring(0, 8)
        Answer(Of frmShortcuts)(Sub(s)
                                    s._txtSC_9.Text = "zero" & Id
                                    s._txtSC_2.Text = "three" & Id
                                    s.cmdOK.PerformClick()
                                End Sub)
        OnUi(Sub()
                 cSigs.SaveSigDefault("Sig" & Id)
                 Dim w = CmpNewComposer()
                 w.EditShortcutsToolStripMenuItem.PerformClick()
                 w.TB1.Text = ""
                 CmpRaise(w.TB1, "OnKeyDown", New KeyEventArgs(Keys.Alt Or Keys.D0))
                 CmpRaise(w.TB1, "OnKeyDown", New KeyEventArgs(Keys.Alt Or Keys.D3))
                 CmpRaise(w.TB1, "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.S))
                 Assert.Equal("zero" & Id & "three" & Id & "Sig" & Id, w.TB1.Text)
                 w.Close()
             End Sub)
    End Sub

    ' With espeak-ng present the read-aloud items show; Cut removes the selection into the
    ' clipboard, Paste puts it back at the caret; in a reader Cut only copies.
    <Fact>
    Public Sub ReadAloudItemsAndCutCopyPaste()
        Dim f = CmpStoreMessage("CmpRead", ProgramFixture.Mail("a@localhost", "Clip", "keep this text"))
        OnUi(Sub()
                 Dim w = CmpNewComposer()
                 Assert.Equal(modSubs.SpeechAvailable(), w.ctxReadEmail.Available)
                 w.TB1.Text = "alpha beta"
                 w.TB1.Select(5, 5)
                 w.ctxCut.PerformClick()
                 Assert.Equal("alpha", w.TB1.Text)
                 Assert.Equal(" beta", Clipboard.GetText())
                 w.TB1.Select(0, 0)
                 w.ctxPaste.PerformClick()
                 Assert.Equal(" betaalpha", w.TB1.Text)
                 w.Close()

                 Dim r As New frmEmail
                 r.ReadMessage(ReadFullMessage(f))
                 r.TB1.Select(0, 4)
                 r.ctxCut.PerformClick()
                 Assert.Equal("keep", Clipboard.GetText())
                 Assert.Contains("keep this text", r.TB1.Text)
                 r.TB1.Select(0, 9)
                 r.ctxCopy.PerformClick()
                 Assert.Equal("keep this", Clipboard.GetText())
                 r.Close()
             End Sub)
    End Sub
End Class
