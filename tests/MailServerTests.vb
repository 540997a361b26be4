' Error paths of the POP3 and SMTP clients as the scanner shows them: wrong password, refused connection (check and send).
Imports System.Windows.Forms

<Collection("Program")>
Public Class MailServerTests

    ' A wrong POP3 password comes back as the server's -ERR reply in the status bar and on the account row.
    <Fact>
    Public Sub WrongPop3PasswordShowsTheServerReply()
        Dim Old = ScanSetServer(True, ProgramFixture.POP3Port, "wrong")
        Try
            ScanRun(Sub() ScanMain.tsbScan.PerformButtonClick())
            OnUi(Sub()
                     Assert.StartsWith("Error: 127.0.0.1: -ERR", ScanMain.tssDownload.Text)
                     Assert.StartsWith("127.0.0.1: -ERR", ScanAccountStatus())
                 End Sub)
        Finally
            ScanSetServer(True, Old.Item1, Old.Item2)
        End Try
    End Sub

    ' A refused POP3 connection is reported, and the next check works again.
    <Fact>
    Public Sub RefusedPop3ConnectionIsReported()
        Dim Old = ScanSetServer(True, ScanClosedPort(), "secret")
        Try
            ScanRun(Sub() ScanMain.tsbScan.PerformButtonClick())
            OnUi(Sub()
                     Assert.Contains("refused", ScanMain.tssDownload.Text, StringComparison.OrdinalIgnoreCase)
                     Assert.StartsWith("Error: ", ScanMain.tssDownload.Text)
                     Assert.Contains("refused", ScanAccountStatus(), StringComparison.OrdinalIgnoreCase)
                 End Sub)
        Finally
            ScanSetServer(True, Old.Item1, Old.Item2)
        End Try
        ProgramFixture.ClearServers()
        ScanRun(Sub() ScanMain.tsbScan.PerformButtonClick())
        OnUi(Sub() Assert.Equal("No messages", ScanAccountStatus()))
    End Sub

    ' A refused SMTP connection shows message boxes, and the message stays in the Outbox.
    ' The failed run stays busy until its worker ends.
    <Fact>
    Public Sub RefusedSmtpConnectionKeepsTheOutbox()
        Dim T = ScanMarker()
        Dim Spooled = ""
        OnUi(Sub()
                 Dim m As New clsMessage With {.FromAccountID = ScanAccount.ID, .To_Email = "friend@localhost", .Subject = "stuck " & T, .MessageBody = "x"}
                 Assert.True(New clsSendmailWrapperNew().SpoolMessage(m))
             End Sub)
        Spooled = ScanFilesWith(OUTBOXFOLDER, "stuck " & T).Single()
        Dim Old = ScanSetServer(False, ScanClosedPort(), "")
        Dim Seen = Messages.Count
        Try
            ScanRun(Sub() ScanMain.tsmSendOutbound.PerformClick())
            WaitFor(Function() Messages.Skip(Seen).Any(Function(s) s.Contains("Could not connect to server")))
            Assert.Contains(Messages.Skip(Seen), Function(s) s.ToLowerInvariant().Contains("refused"))
            Assert.True(File.Exists(Spooled))
            Assert.DoesNotContain(ProgramFixture.SentToServer(), Function(s) s.Contains("stuck " & T))

            ' A new upload while that worker runs starts no second one, also once cancelled.
            Dim Said As New Concurrent.ConcurrentQueue(Of String), Failed As New Threading.ManualResetEventSlim, Done = 0
            Dim w As New clsSendmailWrapperNew
            AddHandler w.Progress, Sub(s) Said.Enqueue(s)
            AddHandler w.Failed, Sub(s) Failed.Set()
            AddHandler w.SendingFinished, Sub(n) Threading.Interlocked.Increment(Done)
            OnUi(Sub()
                     ' The UI thread waits here, so the worker cannot be reported finished yet.
                     w.UploadSpooledMail()
                     Failed.Wait(10000)
                     Threading.Thread.Sleep(500)
                     w.UploadSpooledMail()
                     w.CancelSend()
                     w.UploadSpooledMail()
                 End Sub)
            WaitFor(Function() Done > 0)
            Pump(1000)
            Assert.Equal(2, Said.Where(Function(s) s = "Already sending mail.").Count)
            Assert.Equal(1, Done)
        Finally
            ScanSetServer(False, Old.Item1, Old.Item2)
            File.Delete(Spooled)
        End Try
    End Sub
End Class
