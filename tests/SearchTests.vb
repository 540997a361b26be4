' Tests of searching stored messages (frmSearch): criteria, sub-folders, results, open and delete from results.
Imports System.Windows.Forms

<Collection("Program")>
Public Class SearchTests

    ''' <summary>A folder tree named as the mailer names its nodes (lower-cased paths), holding Folder and its sub-folder.</summary>
    Private Shared Function MailerTree(ByVal Folder As String) As TreeView
        Dim t As New TreeView
        Dim Root = t.Nodes.Add(LCase(ROOTMESSAGEFOLDER), "Messages")
        Dim Node = Root.Nodes.Add(LCase(Folder), Path.GetFileName(Folder))
        Node.Nodes.Add(LCase(Path.Combine(Folder, "Sub")), "Sub")
        Return t
    End Function

    Private Shared Function Found(ByVal s As frmSearch) As String()
        Return s.listResults.Items.Cast(Of ListViewItem).Select(Function(i) i.Text.Split(" "c).Last()).OrderBy(Function(x) x).ToArray()
    End Function

    ' From, body keywords (all must match), size and the sub-folder switch select the
    ' results; a second search (read from the folder caches) gives the same answers; the folder
    ' chosen in the box is the one searched.
    <Fact>
    Public Sub SearchByCriteriaAndSubfolders()
        Dim Id = "S" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Dim Folder = Path.Combine(ROOTMESSAGEFOLDER, "CmpSearch" & Id)
        CmpStoreMessage("CmpSearch" & Id, ProgramFixture.Mail("Alice <alice@localhost>", Id & " apple", "banana cherry"))
        CmpStoreMessage("CmpSearch" & Id, ProgramFixture.Mail("Bob <bob@localhost>", Id & " pear", "banana"))
        CmpStoreMessage(Path.Combine("CmpSearch" & Id, "Sub"), ProgramFixture.Mail("Alice <alice@localhost>", Id & " plum", New String("y"c, 5000)))
        OnUi(Sub()
                 Dim s As New frmSearch
                 s.DoSearch(MailerTree(Folder), LCase(Folder))
                 Assert.Equal(LCase(Folder), CStr(s.cmbHidden.SelectedItem))
                 For Round = 1 To 2
                     s.txtFrom.Text = "ALICE" : s.txtSubject.Text = Id : s.txtMessage.Text = "" : s.txtKB.Text = ""
                     s.chkSubfolders.Checked = True
                     s.cmdSearch.PerformClick()
                     Assert.Equal({"apple", "plum"}, Found(s))
                     s.chkSubfolders.Checked = False
                     s.cmdSearch.PerformClick()
                     Assert.Equal({"apple"}, Found(s))
                     s.txtFrom.Text = "" : s.txtMessage.Text = "banana;cherry"
                     s.cmdSearch.PerformClick()
                     Assert.Equal({"apple"}, Found(s))
                     s.txtMessage.Text = "" : s.txtKB.Text = "3" : s.chkSubfolders.Checked = True
                     s.cmdSearch.PerformClick()
                     Assert.Equal({"plum"}, Found(s))
                 Next
                 s.cmbFolders.SelectedIndex = 1 ' the sub-folder, as the user picks it
                 s.txtKB.Text = "" : s.chkSubfolders.Checked = False
                 s.cmdSearch.PerformClick()
                 Assert.Equal({"plum"}, Found(s))
                 Assert.Equal("Search Complete. Results listed below.", s.tssStatus.Text)
                 s.Close()
             End Sub)
    End Sub

    ' Double-clicking a result opens it in a reader; View Source hands it to Notepad (the folder's name has a
    ' space); Delete (answered Yes) moves the file to Deleted and takes it off the results.
    <Fact>
    Public Sub OpenAndDeleteFromResults()
        Dim Id = "S" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Dim Folder = Path.Combine(ROOTMESSAGEFOLDER, "Cmp Search" & Id)
        Dim Msg = CmpStoreMessage("Cmp Search" & Id, ProgramFixture.Mail("Carl <carl@localhost>", Id & " result", "open me " & Id))
        Dim s As frmSearch = Nothing
        OnUi(Sub()
                 s = New frmSearch
                 s.DoSearch(MailerTree(Folder), LCase(Folder))
                 s.txtSubject.Text = Id
                 s.cmdSearch.PerformClick()
                 Assert.Equal(1, s.listResults.Items.Count)
                 Dim Before = CmpOpenEmails()
                 s.listResults.Items(0).Focused = True
                 s.listResults.Items(0).Selected = True
                 CmpRaise(s.listResults, "OnDoubleClick", EventArgs.Empty)
                 Dim r = CmpNewEmailWindow(Before)
                 Assert.Equal(Id & " result", r.lblSubject.Text)
                 Assert.Contains("open me " & Id, r.TB1.Text)
                 r.Close()
             End Sub)
        Dim Log = Path.GetTempFileName()
        Environment.SetEnvironmentVariable("YMAIL_OPEN_LOG", Log)
        Try
            OnUi(Sub() s.ctxViewSource.PerformClick())
            WaitFor(Function() File.ReadAllText(Log).Contains("open me " & Id))
        Finally
            Environment.SetEnvironmentVariable("YMAIL_OPEN_LOG", Nothing)
            File.Delete(Log)
        End Try
        CmpWithYes(Sub() s.ctxDelete.PerformClick())
        OnUi(Sub()
                 Assert.Equal(0, s.listResults.Items.Count)
                 s.Close()
             End Sub)
        Assert.False(File.Exists(Msg))
        Assert.Contains(Directory.GetFiles(TRASHFOLDER.Replace("\", "/"), "*.eml"), Function(f) File.ReadAllText(f).Contains("open me " & Id))
    End Sub
End Class
