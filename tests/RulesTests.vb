' Rules many jobs rest on: block/ignore lists, Bayes training and scoring, macros, the folder cache, unread counters, unused file names, attachments saved byte-exact.
Imports System.Reflection

<Collection("Program")>
Public Class RulesTests

    ''' <summary>
    ''' Turns raw message text into a clsMessage through CreateFromText, in the same way for every
    ''' test in this class.
    ''' </summary>
    Private Shared Function Parse(ByVal Raw As String) As clsMessage
        Dim m As New clsMessage
        m.CreateFromText(Raw, False)
        Return m
    End Function

    ' Block and unblock sender, domain, recipient, recipient domain, ignore; the download filter's verdict follows.
    <Fact>
    Public Sub BlockAndIgnoreListsDecideTheFilterVerdict()
        ' Ten hex characters of a GUID make each run's domains unique, so entries saved by earlier
        ' runs cannot match.
        Dim T = Guid.NewGuid.ToString("N").Substring(0, 10)
        Dim Sender = "spam@bad" & T & ".example"
        Dim Recip = "me@mine" & T & ".example"
        ' The To header is replaced so that the recipient checks have their own address and
        ' domain.
        Dim m = Parse(ProgramFixture.Mail("Spammer <" & Sender & ">", "Offer", "x").Replace("To: test@localhost", "To: Me <" & Recip & ">"))
        ' Runs the download filter on m and reduces its flags to one string: ignored takes
        ' precedence, then a deleted message's FilterReason, and otherwise "passed".
        Dim Verdict = Function() As String
                          fFilters.CheckMessage(m, False)
                          Return If(m.Ignored, "ignored", If(m.Deleted, m.FilterReason, "passed"))
                      End Function
        OnUi(Sub()
                 Assert.Equal("passed", Verdict())
                 ' The address is blocked in upper case while the message has it in lower case, so
                 ' the verdict shows the match ignores case.
                 cBlocked.BlockSender(Sender.ToUpperInvariant)
                 Assert.Equal("Sender Blocked", Verdict())
                 Assert.True(m.BlockedSender)
                 ' Saved lists are read by a new start.
                 Dim Fresh As New clsBlocked
                 ' A new clsBlocked reloads from the saved files, which shows the block reached
                 ' disk.
                 Fresh.ReloadFilters()
                 Assert.True(Fresh.BlockedSender(Sender))
                 ' The ignore list wins over a blocked sender.
                 cBlocked.IgnoreRecipient(Recip)
                 Assert.Equal("ignored", Verdict())
                 cBlocked.UnIgnoreRecipient(Recip)
                 Assert.Equal("Sender Blocked", Verdict())
                 cBlocked.UnBlockSender(Sender)
                 Assert.Equal("passed", Verdict())
                 ' The check passes if Blocked.txt is gone or no longer names the sender in any
                 ' letter case.
                 Dim BlockedFile = Path.Combine(FILTERFOLDER, "Blocked.txt").Replace("\", "/")
                 Assert.False(File.Exists(BlockedFile) AndAlso File.ReadAllText(BlockedFile).ToLowerInvariant.Contains(Sender))

                 ' The scanner passes the whole From header; blocking twice then unblocking once clears it.
                 cBlocked.BlockSenderDomain(m.From)
                 cBlocked.BlockSenderDomain(m.From)
                 Assert.Equal("Domain Blocked", Verdict())
                 cBlocked.UnBlockSenderDomain(m.From)
                 Assert.Equal("passed", Verdict())

                 cBlocked.BlockRecipDomain(m.To_Email)
                 Assert.Equal("Recip Domain Blocked", Verdict())
                 cBlocked.UnBlockRecipDomain(m.To_Email)
                 cBlocked.BlockRecip(Recip)
                 ' A recipient block's reason carries the blocked address itself.
                 Assert.Equal(Recip & " Blocked", Verdict())
                 Assert.True(m.BlockedRecip)
                 cBlocked.UnBlockRecip(Recip)
                 Assert.Equal("passed", Verdict())
                 Fresh.ReloadFilters()
                 ' After every unblock and unignore, the list reloaded from disk holds none of the
                 ' entries.
                 Assert.False(Fresh.BlockedDomain(Sender) OrElse Fresh.BlockedRecipient(Recip) OrElse Fresh.BlockedRecipDomain(Recip) OrElse Fresh.Ignore(Recip))
             End Sub)
    End Sub

    ' Marking mail as junk (clsMarkJunk, confirmed) trains the Bayes tables; like mail then scores high, unknown mail low, a known contact and a sender marked not junk get leeway.
    <Fact>
    Public Sub JunkTrainingMakesLikeMailScoreHigh()
        Dim T = Guid.NewGuid.ToString("N").Substring(0, 8)
        ' Spam(n) gives messages with identical sender, recipient and subject tokens that differ
        ' only in Message-ID.
        Dim Spam = Function(n As Integer) Parse("From: Cheap Pills <pills@spm" & T & ".zz" & T & ">" & vbCrLf &
                                                   "To: victim" & T & "@spm" & T & ".zz" & T & vbCrLf &
                                                   "Subject: qa" & T & " qb" & T & " qc" & T & vbCrLf &
                                                   "Message-ID: <" & n & "x" & T & "@spm" & T & ">" & vbCrLf & vbCrLf & "buy now" & vbCrLf)
        Dim Score, WithContact, Unknown, FromGood, FromOther As Single
        ' Answers the mark-as confirmation with Yes, so the junk marking goes ahead.
        Answer(Of frmConfirmMarkAs)(Sub(f) f.cmdYes.PerformClick())
        OnUi(Sub()
                 ' Scores are saved and read back the same under a comma decimal separator.
                 Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
                 ' de-DE writes decimals with a comma; Finally restores the thread's culture so
                 ' later work on the UI thread is unaffected.
                 Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
                 Try
                     Dim Col As New Collection
                     Col.Add(Spam(1)) : Col.Add(Spam(2))
                     Dim Marker As New clsMarkJunk
                     ' Both messages are marked as junk in one batch through the Collection.
                     Marker.MarkAsJunk(Col)
                     Assert.True(File.Exists(Path.Combine(FILTERFOLDER, "HashTable.dat").Replace("\", "/")))
                     ' ForceRefresh is called before scoring, after the tables were written.
                     fBayes.ForceRefresh()
                     ' Spam(3) was never trained on but shares every token with the trained mail.
                     Score = fBayes.Spamminess(Spam(3), False)
                     Dim Friend1 As New clsContact With {.strName = "Cheap Pills", .strEmail = "pills@spm" & T & ".zz" & T}
                     Contacts.AddContact(Friend1)
                     Try
                         WithContact = fBayes.Spamminess(Spam(4), False)
                     Finally
                         ' The contact is removed by its name-plus-email key so it does not stay
                         ' for other tests.
                         Contacts.RemoveByKey(Friend1.strName & Friend1.strEmail)
                     End Try
                     ' A sender and subject words never trained on, which must score below the
                     ' spam-folder threshold.
                     Unknown = fBayes.Spamminess(Parse(ProgramFixture.Mail("Dana Friend <dana@fr" & T & ".yy" & T & ">", "lunch" & T & " plans" & T, "see you")), False)
                     ' A sender marked as not junk gets the known-sender reduction, also from a filter
                     ' that has trained nothing since start-up.
                     Dim Gail = Function(Addr As String, Subject As String) Parse(ProgramFixture.Mail("Gail Good <" & Addr & ">", Subject, "buy now"))
                     Col = New Collection : Col.Add(Gail("gail@gd" & T & ".yy", "tea" & T))
                     Marker.MarkAsNotJunk(Col)
                     ' A new frmBayesFilter, which has trained nothing since it was created, still
                     ' has to give Gail the reduction.
                     Dim Started As New frmBayesFilter
                     FromGood = Started.Spamminess(Gail("gail@gd" & T & ".yy", "qa" & T & " qb" & T & " qc" & T), False)
                     ' Only the sender's domain differs from the line above, so the gap between
                     ' the two scores comes from the known-sender reduction alone.
                     FromOther = Started.Spamminess(Gail("gail@ot" & T & ".yy", "qa" & T & " qb" & T & " qc" & T), False)
                     Started.Dispose()
                 Finally
                     Threading.Thread.CurrentThread.CurrentCulture = Culture
                 End Try
             End Sub)
        ' Limits: trained-like mail at least 0.9, the contact at least 0.4 lower, unknown mail
        ' below SaveToSpamFolderScore, and Gail at least 0.1 under the other sender.
        Assert.True(Score >= 0.9, "trained-like mail scored " & Score)
        Assert.True(WithContact <= Score - 0.4, "known contact scored " & WithContact)
        Assert.True(Unknown < SaveToSpamFolderScore, "unknown mail scored " & Unknown)
        Assert.True(FromGood <= FromOther - 0.1, "known sender scored " & FromGood & ", other " & FromOther)
    End Sub

    ' Macros: a macro added to the file is found (case aside) after Reload; an unknown word gives "".
    <Fact>
    Public Sub MacroAddedIsSwappedAfterReload()
        Dim Word = "sig" & Guid.NewGuid.ToString("N").Substring(0, 8)
        OnUi(Sub()
                 Dim M As New clsMacros
                 M.AddMacro(Word, "Kind regards, Test User")
                 M.Reload()
                 ' The lookup uses the upper-cased word yet finds the macro stored in lower case.
                 Assert.Equal("Kind regards, Test User", M.SwapWord(Word.ToUpperInvariant))
                 ' A word with no macro gives an empty string.
                 Assert.Equal("", M.SwapWord("nomacro" & Word))
             End Sub)
    End Sub

    ' A folder's cache is built, written to cache2.xml and read back with its flags; keys and names are lower-cased but still open the files on a mixed-case folder; an unchanged folder is not rewritten.
    <Fact>
    Public Sub CacheRoundTripOnMixedCaseFolder()
        Dim Name = "MixCase" & Guid.NewGuid.ToString("N").Substring(0, 8)
        ' The folder name mixes upper and lower case, so lower-cased cache keys and names must
        ' still reach the real files.
        Dim Folder = Path.Combine(ROOTMESSAGEFOLDER, Name).Replace("\", "/")
        Directory.CreateDirectory(Folder)
        Try
            OnUi(Sub()
                     Dim m1 = Parse(ProgramFixture.Mail("Ann <ann@example.com>", "First", "one"))
                     m1.Filename = Path.Combine(Folder, "First.eml")
                     m1.Read = True : m1.Tags = "work"
                     SaveMessage(m1)
                     Dim m2 = Parse(ProgramFixture.Mail("Bob <bob@example.com>", "Second", "two"))
                     ' m2 gets its name from GetUnusedFilename and is left unread.
                     m2.Filename = GetUnusedFilename(False, Folder, "Second", ".eml")
                     SaveMessage(m2)

                     Dim C1 As New clsCache
                     C1.FillCache(Name, Folder)
                     Assert.Equal(2, C1.Count)
                     C1.WriteCache(False)
                     Dim CacheFile = Path.Combine(Folder, "cache2.xml")
                     Assert.True(File.Exists(CacheFile))

                     ' A second cache fills the same folder after cache2.xml exists, checking that
                     ' the flags come back.
                     Dim C2 As New clsCache
                     C2.FillCache(Name, Folder)
                     Assert.Equal(2, C2.Count)
                     ' Keys are the lower-cased file names, so First.eml is found as "first.eml".
                     Dim k1 = "first.eml", k2 = LCase(Path.GetFileName(m2.Filename))
                     Assert.True(C2.Contains(k1) AndAlso C2.Contains(k2))
                     Assert.True(C2(k1).Read)
                     Assert.Equal("work", C2(k1).Tags)
                     Assert.False(C2(k2).Read)
                     Assert.Equal("Second", C2(k2).Subject)
                     Assert.Equal("bob@example.com", ExtractEmail(C2(k2).From))
                     ' The stored Filename is lower case, yet the next line still reads the
                     ' message from the mixed-case folder.
                     Assert.Equal(C2(k2).Filename, LCase(C2(k2).Filename))
                     Assert.Equal("Second", ReadFullMessage(C2(k2).Filename).Subject)
                     ' Nothing changed on disk: the cache is not written again.
                     File.SetLastWriteTime(CacheFile, New Date(2001, 1, 1))
                     C2.WriteCache(False)
                     Assert.Equal(New Date(2001, 1, 1), File.GetLastWriteTime(CacheFile))
                 End Sub)
        Finally
            Directory.Delete(Folder, True)
        End Try
    End Sub

    ' A message added through the mailer counts as unread in its folder, read through the tree's lower-cased node name; removing brings the count back to none.
    <Fact>
    Public Sub UnreadCounterFollowsAddedAndRemovedMessages()
        Dim Name = "Count" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Dim Folder = Path.Combine(ROOTMESSAGEFOLDER, Name).Replace("\", "/")
        Directory.CreateDirectory(Folder)
        Try
            OnUi(Sub()
                     ' fMailer is a non-public property of frmMain, so it is read through
                     ' reflection.
                     Dim Mailer = DirectCast(GetType(frmMain).GetProperty("fMailer", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(ProgramFixture.Main), frmMailer)
                     For i = 1 To 2
                         Dim m = Parse(ProgramFixture.Mail("Ann <ann@example.com>", "Count " & i, "x"))
                         m.Filename = GetUnusedFilename(False, Folder, "Count" & i, ".eml")
                         SaveMessage(m)
                         Mailer.AddNewMessage(m.Filename, Folder, m)
                     Next
                     ' The count is looked up with the lower-cased folder path, the form in which
                     ' the tree names its nodes.
                     Assert.Equal(2, cCounters.GetUnreadCount(LCase(Folder)))
                     Assert.Contains("Count 2", File.ReadAllText(Path.Combine(Folder, clsCounters.LASTMSG_TAG_FILE)))
                     ' Each removal lowers the count by one, whether the folder is given in mixed
                     ' case or lower case.
                     cCounters.RemoveFromUnreadTag(Folder, 0)
                     Assert.Equal(1, cCounters.GetUnreadCount(Folder))
                     cCounters.RemoveFromUnreadTag(LCase(Folder), 0)
                     Assert.Equal(0, cCounters.GetUnreadCount(Folder))
                     ' When the count reaches zero, the unread tag file is deleted.
                     Assert.False(File.Exists(Path.Combine(Folder, clsCounters.UNREAD_TAG_FILE)))
                 End Sub)
        Finally
            Directory.Delete(Folder, True)
        End Try
    End Sub

    ' An unread message's file name is upper-cased, freed of an index, still saved into the existing folder and read back; the next name differs.
    <Fact>
    Public Sub UnusedFilenameIsUpperCaseForUnreadAndStillUsable()
        Dim Folder = Path.Combine(Path.GetTempPath, "unused-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Folder)
        Try
            OnUi(Sub()
                     ' The index "(2)" is dropped, and an extension given without a dot still ends
                     ' the name as ".EML".
                     Dim f1 = GetUnusedFilename(False, Folder, "Hello there (2)", "eml")
                     Assert.Equal(f1.ToUpperInvariant, f1)
                     Assert.EndsWith(".EML", f1)
                     Assert.DoesNotContain("(2)", f1)
                     Dim m = Parse(ProgramFixture.Mail("a@example.com", "Unused", "x"))
                     m.Filename = f1
                     SaveMessage(m)
                     ' The folder's only file carries the returned name; the backslashes are
                     ' replaced so GetFileName splits the path correctly.
                     Assert.Equal(Path.GetFileName(f1.Replace("\", "/")), Path.GetFileName(Directory.GetFiles(Folder).Single()))
                     ' The header is read through the lower-cased path and still finds the
                     ' upper-case file.
                     Assert.Equal("Unused", ReadMessageHeader(LCase(f1)).Subject)
                     Dim f2 = GetUnusedFilename(False, Folder, "Hello there", ".eml")
                     Assert.NotEqual(f1, f2)
                     ' Passing True gives an all-lower-case name.
                     Dim f3 = GetUnusedFilename(True, Folder, "Hello there", ".eml")
                     Assert.Equal(f3.ToLowerInvariant, f3)
                 End Sub)
        Finally
            Directory.Delete(Folder, True)
        End Try
    End Sub

    ' Attachments written to disk (a filter's "save attachments" action) are byte-exact for base64 and quoted-printable parts.
    <Fact>
    Public Sub AttachmentsAreSavedByteExact()
        ' Covers all 256 byte values, from 255 down to 0.
        Dim Bytes = Enumerable.Range(0, 256).Select(Function(i) CByte(255 - i)).ToArray()
        Dim Raw = "From: a@example.com" & vbCrLf & "To: test@localhost" & vbCrLf & "Subject: Att" & vbCrLf &
                  "Content-Type: multipart/mixed; boundary=""B""" & vbCrLf & vbCrLf &
                  "--B" & vbCrLf & "Content-Type: text/plain" & vbCrLf & vbCrLf & "see files" & vbCrLf &
                  "--B" & vbCrLf & "Content-Type: application/octet-stream; name=""all.bin""" & vbCrLf &
                  "Content-Transfer-Encoding: base64" & vbCrLf & "Content-Disposition: attachment; filename=""all.bin""" & vbCrLf & vbCrLf &
                  Convert.ToBase64String(Bytes, Base64FormattingOptions.InsertLineBreaks) & vbCrLf &
                  "--B" & vbCrLf & "Content-Type: text/plain; name=""q.txt""" & vbCrLf &
                  "Content-Transfer-Encoding: quoted-printable" & vbCrLf & "Content-Disposition: attachment; filename=""q.txt""" & vbCrLf & vbCrLf &
                  "caf=E9 =FF end" & vbCrLf & "=2E one=" & vbCrLf & "line" & vbCrLf & "--B--" & vbCrLf
        Dim Folder = Path.Combine(Path.GetTempPath, "att-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Folder)
        Try
            OnUi(Sub()
                     Dim m = Parse(Raw)
                     m.AttachmentsFolder = Folder
                     ' Writes the attachments into m.AttachmentsFolder; the assertions below then
                     ' read the files from that folder.
                     WriteAttachmentsAndRunIfFilterSaysSo(m)
                 End Sub)
            Assert.Equal(Bytes, File.ReadAllBytes(Path.Combine(Folder, "all.bin")))
            ' "caf=E9 =FF end" decodes to the bytes 63 61 66 E9 20 FF 20 65 6E 64, so the =XX
            ' escapes become single raw bytes.
            Assert.Equal(New Byte() {&H63, &H61, &H66, &HE9, &H20, &HFF, &H20, &H65, &H6E, &H64}, File.ReadAllBytes(Path.Combine(Folder, "q.txt")).Take(10).ToArray())
            ' "=2E" turns into "."; the "=" at the end of a line is a soft break, so "one" and
            ' "line" join into "oneline".
            Assert.EndsWith("end" & vbCrLf & ". oneline", Text.Encoding.ASCII.GetString(File.ReadAllBytes(Path.Combine(Folder, "q.txt"))))
        Finally
            Directory.Delete(Folder, True)
        End Try
    End Sub
End Class
