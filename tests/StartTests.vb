
<Collection("Program")>
Public Class StartTests
    ' The first start creates the folders and, through the wizard, the servers and the account;
    ' the licence check refuses, so the title says so.
    <Fact>
    Public Sub FirstStartMakesFoldersAndTheWizardsAccount()
        OnUi(Sub()
                 For Each f In {INBOXFOLDER, OUTBOXFOLDER, SENTITEMSFOLDER, TRASHFOLDER, ARCHIVEFOLDER, ATTACHMENTSFOLDER}
                     Assert.True(Directory.Exists(f), f)
                 Next
                 Dim Acc = cAccounts.Account(cAccounts.FirstActiveID)
                 Assert.Equal("Local", Acc.Title)
                 Assert.Equal("test@localhost", Acc.ReturnAddress)
                 Assert.Equal("127.0.0.1", Acc.POP3Server.Address)
                 Assert.Equal("test", Acc.POP3Server.Username)
                 Assert.Equal("127.0.0.1", Acc.SMTPServer.Address)
                 Assert.Contains("Unregistered", ProgramFixture.Main.Text)
             End Sub)
        ' The accounts are read back from disk as a new start would.
        Dim Again As New clsAccounts(SETTINGSFOLDER)
        Again.LoadAccounts()
        Assert.Equal("Local", Again.Account(Again.FirstActiveID).Title)
    End Sub
End Class
