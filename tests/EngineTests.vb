' The mail engine (src/SJMail): parsing, a message spooled by the program read back, flags kept by SaveMessage, accounts and servers saved and loaded, address extraction.
Imports System.Text

<Collection("Program")>
Public Class EngineTests

    ''' <summary>
    ''' Joins the given lines with CRLF and adds one more CRLF, so the raw text ends in a line break
    ''' as a message read from a file would.
    ''' </summary>
    Private Shared Function Lines(ParamArray L() As String) As String
        Return String.Join(vbCrLf, L) & vbCrLf
    End Function

    ' Folded and RFC 2047 headers, nested multipart with QP text, HTML and a base64 attachment, as the scanner and the mailer read mail.
    <Fact>
    Public Sub ParsesFoldedEncodedHeadersAndMultipart()
        ' The To header continues on an indented line and the inner Content-Type on a tab-led
        ' line; the Subject holds two adjacent encoded words in different charsets, expected below
        ' to join with no space between them as "Café€ 10".
        Dim Raw = Lines("From: =?utf-8?Q?J=C3=B6rg_M=C3=BCller?= <joerg@example.com>",
                        "To: ""Smith, Ann"" <ann@example.com>,",
                        "    bob@example.com",
                        "Subject: =?iso-8859-1?Q?Caf=E9?= =?utf-8?B?4oKsIDEw?=",
                        "MIME-Version: 1.0",
                        "Content-Type: multipart/mixed; boundary=""OUTER""",
                        "", "preamble",
                        "--OUTER",
                        "Content-Type: multipart/alternative;", vbTab & "boundary=INNER",
                        "", "--INNER",
                        "Content-Type: text/plain; charset=utf-8",
                        "Content-Transfer-Encoding: quoted-printable",
                        "", "Gr=C3=BC=C3=9Fe, soft=", " break",
                        "--INNER",
                        "Content-Type: text/html; charset=utf-8",
                        "", "<p>Hello <b>there</b></p>",
                        "--INNER--",
                        "--OUTER",
                        "Content-Type: application/octet-stream; name=""data.bin""",
                        "Content-Transfer-Encoding: base64",
                        "Content-Disposition: attachment; filename=""data.bin""",
                        "", "AAEC/f7/",
                        "--OUTER--")
        Dim m As New clsMessage
        m.CreateFromText(Raw, False)
        Assert.Equal("Café€ 10", m.Subject)
        Assert.Equal("Jörg Müller", ExtractName(m.From))
        Assert.Equal("joerg@example.com", ExtractEmail(m.From))
        Assert.DoesNotContain(vbCr, m.To_Email)
        Assert.Contains("bob@example.com", m.To_Email)
        ' The nested multipart/alternative container is not counted: plain text, HTML and
        ' attachment give three parts, numbered from 1, with the attachment as part 3.
        Assert.Equal(3, m.MimePartCount)
        Assert.Equal("text/plain", m.MimePart(1).ContentType)
        Assert.Equal("quoted-printable", m.MimePart(1).Encoding)
        ' The text line ends in "=", a quoted-printable soft break, so "soft" and " break" join
        ' into one line; TrimEnd drops the part's trailing line break.
        Assert.Equal("Grüße, soft break", DecodeMime(m.MimePart(1).Content).TrimEnd())
        Assert.Equal("Grüße, soft break", m.StrippedBody.TrimEnd())
        Assert.Contains("Hello there", m.HtmlStrippedBody)
        Assert.Equal("data.bin", m.MimePart(3).Filename)
        Assert.Equal("base64", m.MimePart(3).Encoding)
        ' Content holds the base64 text still encoded, so the test decodes it itself; Size must
        ' report the decoded length, 6 bytes from 8 base64 characters.
        Assert.Equal(New Byte() {0, 1, 2, 253, 254, 255}, Convert.FromBase64String(m.MimePart(3).Content.Trim))
        Assert.Equal(6L, m.MimePart(3).Size)
        Assert.Equal("€ 10", DecodeMime("4oKsIDEw"))
        Assert.True(m.HasAttachment)
        Assert.Equal("data.bin", m.AttachmentFilenames)
        ' POP3 TOP gives the header alone: a mixed message still shows its attachment.
        Dim h As New clsMessage
        ' IndexOf finds the CRLF that ends the last header line; adding 4 keeps that CRLF and the
        ' blank line's CRLF and cuts off the preamble and every part.
        h.CreateFromText(Raw.Substring(0, Raw.IndexOf(vbCrLf & vbCrLf) + 4), True)
        Assert.True(h.HeaderOnly)
        ' Only the multipart/mixed header is left, so HasAttachment must be set here without any
        ' part being parsed.
        Assert.True(h.HasAttachment)
        Assert.Equal("Café€ 10", h.Subject)
    End Sub

    ' frmEmail's send builds a clsMessage and spools it through clsSendmailWrapperNew/clsSpool; ReadFullMessage reads it back.
    <Fact>
    Public Sub SpooledMessageReadsBackWithItsAttachment()
        ' A fresh GUID tag makes the subject, body and attachment name unique to this run.
        Dim Tag = Guid.NewGuid.ToString("N")
        Dim Bytes(599) As Byte
        ' Since 7 and 256 share no factor and i runs past 255, the 600 bytes cover all 256 byte
        ' values, so the round trip at the end checks binary data, not just text.
        For i = 0 To Bytes.Length - 1 : Bytes(i) = CByte((i * 7) Mod 256) : Next
        Dim AttFile = Path.Combine(Path.GetTempPath, "att-" & Tag & ".bin")
        File.WriteAllBytes(AttFile, Bytes)
        Dim Spooled As String = Nothing
        Try
            OnUi(Sub()
                     ' The outbox listing is taken before spooling so the new .eml is found by set
                     ' difference; Single fails if spooling wrote no file or more than one.
                     Dim Before = Directory.GetFiles(OUTBOXFOLDER, "*.eml").ToList()
                     Dim m As New clsMessage
                     m.MessageBody = "Grüße " & Tag & vbCrLf & "second line"
                     m.From = "Test User <test@localhost>"
                     m.ReplyTo = "test@localhost"
                     m.CC = "c1@example.com;C Two <c2@example.com>"
                     m.BCC = ""
                     m.Subject = "Café " & Tag
                     m.To_Email = "Ann Example <ann@example.com>"
                     m.AddAttachment(AttFile)
                     m.FromAccountID = cAccounts.FirstActiveID
                     m.RemoveReceiveDate()
                     Assert.True(New clsSendmailWrapperNew().SpoolMessage(m))
                     Spooled = Directory.GetFiles(OUTBOXFOLDER, "*.eml").Except(Before).Single()
                 End Sub)
            ' The spooled file name is expected to begin with the sending account's ID followed by
            ' "_outbound_".
            Assert.StartsWith(cAccounts.FirstActiveID & "_outbound_", Path.GetFileName(Spooled))
            Dim r = ReadFullMessage(Spooled)
            Assert.NotNull(r)
            Assert.Equal("Café " & Tag, r.Subject)
            Assert.Equal("test@localhost", ExtractEmail(r.From))
            Assert.Equal("ann@example.com", ExtractEmail(r.To_Email))
            Assert.Equal("Ann Example", ExtractName(r.To_Email))
            Assert.Contains("c1@example.com", r.CC)
            Assert.Contains("c2@example.com", r.CC)
            ' Read was never set on the sent message, so the copy read back must be unread.
            Assert.False(r.Read)
            Assert.Contains("Grüße " & Tag, r.StrippedBody)
            Assert.True(r.HasAttachment)
            Assert.Equal("att-" & Tag & ".bin", r.AttachmentFilenames)
            ' Exactly one part may carry a filename; Single throws if none or several do.
            Dim Part = Enumerable.Range(1, r.MimePartCount).Select(Function(i) r.MimePart(i)).Single(Function(p) p.Filename <> "")
            ' Line breaks are removed in case the base64 is wrapped; the decoded result must equal
            ' all 600 source bytes.
            Assert.Equal(Bytes, Convert.FromBase64String(Part.Content.Replace(vbCrLf, "").Trim))
        Finally
            ' Runs even when an assertion fails; Spooled stays Nothing if the UI step failed
            ' before the file was found.
            File.Delete(AttFile)
            If Spooled IsNot Nothing Then File.Delete(Spooled)
        End Try
    End Sub

    ' SaveMessage keeps the X- flags and tags; ReadMessageHeader reads them; a header-only save keeps the body.
    <Fact>
    Public Sub SaveMessageKeepsFlagsAndReadMessageHeaderReadsThem()
        Dim Folder = Path.Combine(Path.GetTempPath, "flags-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Folder)
        Try
            Dim m As New clsMessage
            m.CreateFromText(ProgramFixture.Mail("a@example.com", "Flags", "Body line"), False)
            m.Filename = Path.Combine(Folder, "msg.eml")
            m.Read = True : m.Replied = True : m.HighPriority = True : m.Tags = "work,urgent"
            SaveMessage(m)
            Dim Text = File.ReadAllText(m.Filename)
            Assert.Contains("X-Message-Read: 1", Text)
            Assert.Contains("X-Message-Replied: 1", Text)
            Assert.Contains("X-Message-HighPriority: 1", Text)
            Assert.Contains("X-Message-Tags: work,urgent", Text)
            ' Only the folder part keeps its case, so msg.eml is asked for as MSG.EML; the header
            ' must still be read from the same file.
            Dim h = ReadMessageHeader(m.Filename.ToUpperInvariant.Replace(Folder.ToUpperInvariant, Folder))
            Assert.True(h.Read AndAlso h.Replied AndAlso h.HighPriority)
            ' Expected to match regardless of case and order ("urgent,WORK" against
            ' "work,urgent"); an empty list counts as present, and a tag never saved does not.
            Assert.True(h.TagsPresent("urgent,WORK"))
            Assert.True(h.TagsPresent(""))
            Assert.False(h.TagsPresent("home"))
            ' Clearing a flag on a header-only message and saving keeps the body.
            h.Read = False
            ' h came from ReadMessageHeader and holds the header alone, so this save must rewrite
            ' the flags while keeping the body already in the file.
            SaveMessage(h)
            Dim again = ReadFullMessage(m.Filename)
            Assert.False(again.Read)
            Assert.True(again.Replied)
            Assert.Contains("Body line", again.MessageBody)
            Assert.Equal("Flags", again.Subject)
        Finally
            Directory.Delete(Folder, True)
        End Try
    End Sub

    ' Servers and accounts saved and loaded again; a deleted server leaves its accounts with ID -1 (as frmSettings sets it).
    <Fact>
    Public Sub AccountsAndServersSaveAndLoad()
        OnUi(Sub()
                 ' GUID titles keep these servers from clashing with existing ones; the ports are
                 ' only read back, never connected to.
                 Dim Pop As New clsServer With {.Title = "Pop " & Guid.NewGuid.ToString("N"), .Address = "127.0.0.1", .Port = 1999, .Username = "u"}
                 Dim Smtp As New clsServer With {.Title = "Smtp " & Guid.NewGuid.ToString("N"), .Address = "127.0.0.1", .Port = 2999}
                 Assert.True(SJMail.modSubs.AddUpdatePOP3(Pop))
                 Assert.True(SJMail.modSubs.AddUpdateSMTP(Smtp))
                 ' The add call is expected to assign the new ID onto the passed object; Val makes
                 ' it numeric so it can be checked positive.
                 Assert.True(Val(Pop.ID) > 0)
                 ' Same checks the server list holds this very object, not an equal copy.
                 Assert.Same(Pop, SJMail.modSubs.POP3Servers().Single(Function(s) s.ID = Pop.ID))
                 Dim Acc As New clsAccount With {.Title = "Extra", .ReturnAddress = "x@example.com", .POPID = Pop.ID, .SMTPID = Smtp.ID}
                 Assert.True(cAccounts.AddReplace(Acc))
                 Dim NewID = Acc.ID
                 ' The new ID must differ from the fixture's first active account, so lookups by
                 ' NewID cannot reach the Local account.
                 Assert.NotEqual(CStr(cAccounts.FirstActiveID), NewID)
                 cAccounts.SaveAccounts()
                 Try
                     ' Reloading from the saved list makes Back a freshly loaded account, whose
                     ' servers must come back from the stored IDs.
                     cAccounts.LoadAccounts()
                     Dim Back = cAccounts.Account(NewID)
                     Assert.Equal("x@example.com", Back.ReturnAddress)
                     Assert.Equal(1999, Back.POP3Server.Port)
                     Assert.Equal(Smtp.Title, Back.SMTPServer.Title)
                     ' frmSettings: delete the server, then accounts on it get -1.
                     SJMail.modSubs.DeleteSMTPServer(CObj(Smtp.ID))
                     ' Expected Nothing straight after the delete, while the account still stores
                     ' the old SMTPID.
                     Assert.Null(Back.SMTPServer)
                     For Each A As clsAccount In cAccounts
                         ' Every account on the deleted server is set to -1, not only the one made
                         ' here; saving and reloading then makes the check read the stored value.
                         If A.SMTPID = CObj(Smtp.ID) Then A.SMTPID = -1
                     Next
                     cAccounts.SaveAccounts()
                     cAccounts.LoadAccounts()
                     Assert.Equal("-1", cAccounts.Account(NewID).SMTPID)
                     ' An unknown ID is expected to give an account whose ID is "-1" rather than
                     ' Nothing.
                     Assert.Equal("-1", cAccounts.Account("77777").ID)
                 Finally
                     cAccounts.Delete(NewID)
                     SJMail.modSubs.DeletePOP3Server(CObj(Pop.ID))
                     cAccounts.SaveAccounts()
                 End Try
                 ' After cleanup the first active account must still be the fixture's Local
                 ' account on the fixture's POP3 port.
                 Assert.Equal("Local", cAccounts.Account(cAccounts.FirstActiveID).Title)
                 Assert.Equal(ProgramFixture.POP3Port, cAccounts.Account(cAccounts.FirstActiveID).POP3Server.Port)
             End Sub)
    End Sub

    ' The address forms the code meets in From/To/CC headers and lists.
    <Fact>
    Public Sub ExtractsAddressNameAndDomain()
        ' Each row is input, expected address, name and domain; for a list only the first entry
        ' counts, and a bare or angle-only address has an empty name.
        Dim Cases = {({"Ann Bee <ann@b.com>", "ann@b.com", "Ann Bee", "b.com"}),
                     ({"<ann@b.com>", "ann@b.com", "", "b.com"}),
                     ({"ann@b.com", "ann@b.com", "", "b.com"}),
                     ({"""Bee, Ann"" <ann@b.com>", "ann@b.com", "Bee, Ann", "b.com"}),
                     ({"ann@b.com (Ann Bee)", "ann@b.com", "Ann Bee", "b.com"}),
                     ({"first@one.org, Second <second@two.org>", "first@one.org", "", "one.org"}),
                     ({"""Ann"" <ann@b.com>; Cy <cy@d.com>", "ann@b.com", "Ann", "b.com"}),
                     ({"no address here", "", "", ""}),
                     ({"", "", "", ""})}
        For Each c In Cases
            Assert.True(c(1) = ExtractEmail(c(0)), "email of " & c(0) & ": " & ExtractEmail(c(0)))
            Assert.True(c(2) = ExtractName(c(0)), "name of " & c(0) & ": " & ExtractName(c(0)))
            Assert.True(c(3) = SJMail.ExtractDomain(c(0)), "domain of " & c(0) & ": " & SJMail.ExtractDomain(c(0)))
        Next
        ' Nothing must give an empty string rather than throw.
        Assert.Equal("", ExtractEmail(Nothing))
        ' The filters drop a sender whose name starts with TAB.
        Assert.StartsWith(vbTab, ExtractName(vbTab & "Spam <s@x.com>"))
    End Sub
End Class
