' Archive and import from the mailer's Settings drop-down: archive old read mail, zip an archive year, import .eml files.
Imports System.Windows.Forms

<Collection("Program")>
Public Class ArchiveTests

    ' A stored message: Read adds the program's read flag, Received its receive date.
    Private Shared Function Stored(ByVal Subject As String, ByVal Read As Boolean, ByVal Received As String) As String
        Return ProgramFixture.Mail("Jane Doe <jane@localhost>", Subject, "body of " & Subject,
                                   If(Read, "X-Message-Read: 1" & vbCrLf, "") & If(Received <> "", "X-Receive-Date: " & Received & vbCrLf, ""))
    End Function

    Private Shared Function Nodes(ByVal Col As TreeNodeCollection) As IEnumerable(Of TreeNode)
        Return Col.Cast(Of TreeNode).SelectMany(Function(n) {n}.Concat(Nodes(n.Nodes)))
    End Function

    ''' <summary>Shows the mailer's folder whose node name ends with Folder and waits until its list holds Text.</summary>
    Private Shared Sub WaitListed(ByVal m As frmMailer, ByVal Folder As String, ByVal Text As String)
        OnUi(Sub()
                 Dim Node = Nodes(m.TreeView1.Nodes).FirstOrDefault(Function(n) n.Name.TrimEnd("\"c, "/"c).EndsWith(Folder))
                 Assert.NotNull(Node)
                 m.TreeView1.SelectedNode = Node
             End Sub)
        WaitFor(Function() m.ListView1.Items.Cast(Of ListViewItem).Any(Function(li) li.SubItems.Cast(Of ListViewItem.ListViewSubItem).Any(Function(s) s.Text.Contains(Text))))
    End Sub

    ' "Archive Now" moves read mail received before the cut-off into Archive\Y<yyyy>\<yyyy>M<MM>
    ' (sent mail into "… Sent Items"; mail without a receive date by its Date, comment and all);
    ' unread mail stays.
    <Fact>
    Public Sub ArchiveMovesOldReadMailIntoDatedFolders()
        Dim Id = CfgUnique()
        File.WriteAllText(Path.Combine(INBOXFOLDER, Id & "r.eml"), Stored(Id & " read", True, "2015-03-10 10:00:00"))
        File.WriteAllText(Path.Combine(INBOXFOLDER, Id & "u.eml"), Stored(Id & " unread", False, "2015-03-10 10:00:00"))
        File.WriteAllText(Path.Combine(INBOXFOLDER, Id & "d.eml"), Stored(Id & " undated", True, "").Replace("Mon, 14 Dec 2026 10:00:00 +0000", "Tue, 10 Mar 2015 10:00:00 +0000 (UTC)"))
        File.WriteAllText(Path.Combine(SENTITEMSFOLDER, Id & "s.eml"), Stored(Id & " sent", True, "2015-04-02 10:00:00"))
        Dim m = CfgMailer(), n0 = Messages.Count
        CfgModal(Of frmArchive)(Sub() m.tsmArchiveMail.PerformClick(),
            Sub(f)
                ' The earliest cut-off offered (1 January, ten years back), so other mail stays put.
                f.chkArchiveMail.CheckState = CheckState.Checked
                f.cmbYear.SelectedIndex = 0 : f.cmbMonth.SelectedIndex = 0 : f.cmbDay.SelectedIndex = 0
                CfgClick(f.cmdOK)
                f.Close()
            End Sub)
        Dim Y = Path.Combine(ARCHIVEFOLDER, "Y2015")
        ' (The archived name gets a time stamp from GetUnusedFilename.)
        Assert.True(Directory.GetFiles(Path.Combine(Y, "2015M03"), Id & "r*.eml").Any, "read inbox mail archived")
        Assert.True(Directory.GetFiles(Path.Combine(Y, "2015M03"), Id & "d*.eml").Any, "mail without a receive date archived by its Date")
        Assert.True(Directory.GetFiles(Path.Combine(Y, "2015M04 Sent Items"), Id & "s*.eml").Any, "sent mail archived")
        Assert.False(File.Exists(Path.Combine(INBOXFOLDER, Id & "r.eml")))
        Assert.True(File.Exists(Path.Combine(INBOXFOLDER, Id & "u.eml")), "unread mail kept")
        Assert.Contains(Messages.Skip(n0), Function(t) t.Contains("file(s) moved"))
        File.Delete(Path.Combine(INBOXFOLDER, Id & "u.eml"))
    End Sub

    ' "Zip Now" packs each month folder of the chosen year into <month>.zip and erases the
    ' loose files; a second run adds new files to the zip; the zipped mail stays readable and the
    ' mailer lists it.
    <Fact>
    Public Sub ZipPacksAYearsMonthsAndTheMailStaysReadable()
        Dim Id = CfgUnique(), Month = Path.Combine(ARCHIVEFOLDER, "Y2014", "2014M05")
        Directory.CreateDirectory(Month)
        File.WriteAllText(Path.Combine(Month, Id & "1.eml"), Stored(Id & " one", True, "2014-05-01 10:00:00"))
        Dim m = CfgMailer()
        OnUi(Sub() CfgClick(m, m.tsmRescanAllFolders))
        Dim Offered = ""
        Dim ZipYear = Sub()
                          CfgModal(Of frmArchive)(Sub() m.tsmArchiveMail.PerformClick(),
                              Sub(f)
                                  Offered = String.Join(";", f.cmbArchiveFolders.Items.Cast(Of Object))
                                  f.cmbArchiveFolders.SelectedIndex = f.cmbArchiveFolders.FindStringExact("\archive\y2014")
                                  If f.cmbArchiveFolders.SelectedIndex < 0 Then f.cmbArchiveFolders.SelectedIndex = f.cmbArchiveFolders.Items.Cast(Of Object).ToList.FindIndex(Function(i) CStr(i).ToLower.EndsWith("y2014"))
                                  CfgClick(f.cmdZipOld)
                                  f.Close()
                              End Sub)
                      End Sub
        ZipYear()
        Dim Zip = Path.Combine(Month, "2014M05.zip")
        Assert.True(File.Exists(Zip), "zip made; offered: " & Offered)
        Assert.False(File.Exists(Path.Combine(Month, Id & "1.eml")), "loose file erased")
        File.WriteAllText(Path.Combine(Month, Id & "2.eml"), Stored(Id & " two", True, "2014-05-02 10:00:00"))
        ZipYear()
        Assert.False(File.Exists(Path.Combine(Month, Id & "2.eml")), "second file erased")
        For Each Pair In {"1 one", "2 two"}
            Dim Msg = SJMail.modLoadSaveMsg.ReadFullMessage(Path.Combine(Month, Id & Pair(0) & ".eml"), "2014M05.zip")
            Assert.NotNull(Msg)
            Assert.Equal(Id & Pair.Substring(1), Msg.Subject)
        Next
        WaitListed(m, "2014m05", Id & " two")
    End Sub

    ' "Import mail" copies the unread .eml files of the source folder and its
    ' subfolders into M\Imported, and after Exit the mailer rescans, so they are listed there.
    <Fact>
    Public Sub ImportCopiesUnreadMailAndTheMailerListsIt()
        Dim Id = CfgUnique(), Src = Path.Combine(Path.GetTempPath, Id)
        Directory.CreateDirectory(Path.Combine(Src, "sub"))
        File.WriteAllText(Path.Combine(Src, Id & "a.eml"), Stored(Id & " a", False, ""))
        File.WriteAllText(Path.Combine(Src, Id & "b.eml"), Stored(Id & " b", True, ""))
        File.WriteAllText(Path.Combine(Src, "sub", Id & "c.eml"), Stored(Id & " c", False, ""))
        Dim m = CfgMailer()
        OnUi(Sub() cPathSettings.sSet("ImportMailStore", Src))
        CfgModal(Of frmImportMail)(Sub() m.tsmImportMail.PerformClick(),
            Sub(f)
                f.chkSubfolders.CheckState = CheckState.Checked
                f.chkUnreadOnly.CheckState = CheckState.Checked
                CfgClick(f.cmdImport)
                CfgClick(f.cmdExit)
            End Sub)
        Dim Imported = Path.Combine(ROOTMESSAGEFOLDER, "Imported")
        Assert.True(File.Exists(Path.Combine(Imported, Id & "a.eml")), "unread mail imported")
        Assert.True(File.Exists(Path.Combine(Imported, Id & "c.eml")), "subfolder mail imported")
        Assert.False(File.Exists(Path.Combine(Imported, Id & "b.eml")), "read mail imported")
        WaitListed(m, "imported", Id & " c")
    End Sub
End Class
