' The program as a user starts it: frmMain's Load runs StartProgram with an empty settings folder
' (test.sh points XDG_CONFIG_HOME at a scratch folder), and the first-run wizard is answered with an
' account on the local mail servers that test.sh starts (tests/mailservers.sh).

Imports System.Windows.Forms
<CollectionDefinition("Program")>
Public Class ProgramCollection
    Implements ICollectionFixture(Of ProgramFixture)
End Class

Public Class ProgramFixture
    Implements IDisposable
    Friend Shared Main As frmMain
    Public Shared ReadOnly POP3Port As Integer = CInt(If(Environment.GetEnvironmentVariable("POP3_PORT"), "1110"))
    Public Shared ReadOnly SMTPPort As Integer = CInt(If(Environment.GetEnvironmentVariable("SMTP_PORT"), "2525"))
    Public Shared ReadOnly MailDir As String = If(Environment.GetEnvironmentVariable("YMAIL_MAILDIR"), "")

    Public Sub New()
        If Main IsNot Nothing Then Exit Sub
        Answer(Of frmAccountWizard)(Sub(w)
                                        w.txtAccountName.Text = "Local"
                                        w.txtName.Text = "Test User"
                                        w.txtEmail.Text = "test@localhost"
                                        w.txtPOP3.Text = "127.0.0.1"
                                        w.txtUsername.Text = "test"
                                        w.txtSMTP.Text = "127.0.0.1"
                                        w.cmdOK.PerformClick()
                                    End Sub)
        OnUi(Sub()
                 Main = New frmMain
                 Main.Show()
             End Sub)
        ' The wizard makes ports 110 and 25 and stores no password: point the account at the local servers.
        OnUi(Sub()
                 Dim Acc = cAccounts.Account(cAccounts.FirstActiveID)
                 Acc.POP3Server.Port = POP3Port
                 Acc.POP3Server.Password = "secret"
                 Acc.SMTPServer.Port = SMTPPort
                 SJMail.modSubs.AddUpdatePOP3(Acc.POP3Server)
                 SJMail.modSubs.AddUpdateSMTP(Acc.SMTPServer)
                 cAccounts.SaveAccounts()
             End Sub)
    End Sub

    ''' <summary>At the end of the run the tray icon goes and the forms are closed, so nothing is left to finalize.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        OnUi(Sub()
                 Main.NotifyIcon1.Visible = False
                 For Each f In Application.OpenForms.Cast(Of Form).ToList()
                     f.Dispose()
                 Next
             End Sub)
    End Sub

    ''' <summary>Drops raw message texts into the POP3 user's maildir, as if they had been delivered.</summary>
    Public Shared Sub Deliver(ParamArray Messages() As String)
        For Each m In Messages
            Dim f = Path.Combine(Path.GetTempPath, Guid.NewGuid.ToString("N") & ".eml")
            File.WriteAllText(f, m.Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf))
            ' The runner works in the test assembly's folder: the script is found from the repository (test.sh sets YMAIL_REPO).
            Shell("bash """ & Path.Combine(If(Environment.GetEnvironmentVariable("YMAIL_REPO"), "."), "tests", "mailservers.sh") & """ put """ & MailDir & """ """ & f & """", AppWinStyle.Hide, True)
            File.Delete(f)
        Next
    End Sub

    ''' <summary>Empties the POP3 user's maildir and the SMTP server's store.</summary>
    Public Shared Sub ClearServers()
        For Each d In {"Maildir/new", "Maildir/cur", "smtp-mbox/new", "smtp-mbox/cur"}
            Dim p = Path.Combine(MailDir, d)
            If Directory.Exists(p) Then
                For Each f In Directory.GetFiles(p) : File.Delete(f) : Next
            End If
        Next
    End Sub

    ''' <summary>The messages the SMTP server has received, as raw text.</summary>
    Public Shared Function SentToServer() As List(Of String)
        Dim p = Path.Combine(MailDir, "smtp-mbox", "new")
        If Not Directory.Exists(p) Then Return New List(Of String)
        Return Directory.GetFiles(p).Select(Function(f) File.ReadAllText(f)).ToList()
    End Function

    ''' <summary>A plain message as a server would hold it.</summary>
    Public Shared Function Mail(ByVal From As String, ByVal Subject As String, ByVal Body As String, Optional ByVal ExtraHeaders As String = "") As String
        Return "From: " & From & vbCrLf & "To: test@localhost" & vbCrLf & "Subject: " & Subject & vbCrLf &
               "Date: Mon, 14 Dec 2026 10:00:00 +0000" & vbCrLf & "Message-ID: <" & Guid.NewGuid.ToString("N") & "@localhost>" & vbCrLf &
               ExtraHeaders & vbCrLf & Body & vbCrLf
    End Function
End Class
