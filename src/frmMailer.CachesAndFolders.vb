Imports Spacejock
Imports SJMail
Imports SJMail.modLoadSaveMsg
Imports SJVars.clsShared
Imports yMail2.modGlobals
Imports yMail2.modSubs

Partial Friend Class frmMailer
    Inherits System.Windows.Forms.Form

#Region "Message caches"
    ''' <summary>
    ''' The cache of one folder, kept in Caches under the folder's node Name (lower case, no
    ''' trailing slash). Folder is a full path (frmMain) or a node's display name (the mailer). A
    ''' path without a cache gets a new, unfilled one; an unknown display name gets a blank cache
    ''' that is kept nowhere, as FindNode gives a blank node.
    ''' </summary>
    Private Function FindCache(ByVal Folder As String) As clsCache
        Dim C As clsCache

        If Caches Is Nothing Then Caches = New Collection
        If Not IO.Path.IsPathRooted(Folder) Then
            ' The display name is the selected folder's, else that of a cache already filled.
            If Not TreeView1.SelectedNode Is Nothing AndAlso cText.StringsEqual(CStr(TreeView1.SelectedNode.Tag), Folder) Then
                Folder = TreeView1.SelectedNode.Name
            Else
                For Each C In Caches
                    If cText.StringsEqual(C.MailFolderName, Folder) Then Return C
                Next
                Return New clsCache
            End If
        End If

        Folder = LCase(cFile.RemoveSlashFromEnd(Folder))
        If Not Caches.Contains(Folder) Then Caches.Add(New clsCache, Folder)
        Return Caches(Folder)
    End Function

    Public Sub RemoveMsgFromCache(ByVal Folder As String, ByVal MsgFilename As String)
        FindCache(Folder).RemoveByFilename(MsgFilename)
    End Sub

    ''' <summary>
    ''' The folder comes from the message's filename. A cache not yet filled picks the message up
    ''' from disk when it is filled.
    ''' </summary>
    Private Sub AddMsgToCache(ByVal cMessage As clsMessage)
        With FindCache(cFile.PathOnly(cMessage.Filename))
            If .CacheFilled Then .AddNewMsg(cMessage)
        End With
    End Sub

    ''' <summary>
    ''' Brings the folder's cache in line with the disk, then rebuilds the folder's unread count
    ''' from it.
    ''' </summary>
    Private Sub RescanCache(ByVal FolderPath As String, ByVal FolderName As String)
        On Error GoTo ErrHandler
        Dim C As clsCache, cMessage As clsMessage, vUnread As Integer

        C = FindCache(FolderPath)
        C.FillCache(FolderName, FolderPath)

        For Each cMessage In C.MailCol
            If Not cMessage.Read Then vUnread = vUnread + 1
        Next
        cCounters.RemoveUnreadTag(FolderPath)
        If vUnread > 0 Then cCounters.CreateUnreadTag(FolderPath, vUnread)
        Exit Sub

ErrHandler:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub

    Private Sub MarkMessageInCacheReadUnread(ByVal Folder As String, ByVal MsgFilename As String, ByVal AsRead As Boolean)
        FindCache(Folder).MarkMsgReadUnread(MsgFilename, AsRead)
    End Sub

    Private Sub MarkMessageInCacheRepliedOrNot(ByVal MsgFilename As String, ByVal Replied As Boolean)
        FindCache(cFile.PathOnly(MsgFilename)).MarkMsgRepliedOrNot(MsgFilename, Replied)
    End Sub

    Private Sub MarkMessageInCachePriority(ByVal Folder As String, ByVal MsgFilename As String, ByVal AsHigh As Boolean)
        FindCache(Folder).MarkMsgPriority(MsgFilename, AsHigh)
    End Sub

    Private Sub ChangeMessageInCacheTags(ByVal Folder As String, ByVal MsgFilename As String, ByVal NewTags As String)
        FindCache(Folder).ChangeTags(MsgFilename, NewTags)
    End Sub
#End Region

#Region "Message list"
    ''' <summary>
    ''' Brings the folder's cache in line with the disk and lists it through cMailer, which ends in
    ''' cMailer_FinishedAddingMessages (that calls EndUpdate).
    ''' </summary>
    Private Sub PopulateListView(ByVal FolderName As String, ByVal FolderPath As String)
        On Error GoTo ErrHandler
        Dim C As clsCache

        C = FindCache(FolderPath)
        C.FillCache(FolderName, FolderPath)

        ListView1.BeginUpdate()
        cMailer.PopulateFromCache(C, ShowUnreadOnly(FolderPath), cFile.FileExists(IO.Path.Combine(FolderPath, UNREADHIGH_ONLY_FILE)), TagFilter, SearchString)
        Exit Sub

ErrHandler:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub

    Private Function ShowUnreadOnly(ByVal FolderPath As String) As Boolean
        Return cFile.FileExists(IO.Path.Combine(FolderPath, UNREAD_ONLY_FILE))
    End Function

    Private Function ShowAnyUnreadOnly(ByVal FolderPath As String) As Boolean
        Return ShowUnreadOnly(FolderPath) Or cFile.FileExists(IO.Path.Combine(FolderPath, UNREADHIGH_ONLY_FILE))
    End Function

    Private Sub CreateUnreadOnlyTag(ByVal FolderPath As String, ByVal HighOnly As Boolean)
        If HighOnly Then
            cFile.WriteTextFile(IO.Path.Combine(FolderPath, UNREADHIGH_ONLY_FILE), "", False)
        Else
            cFile.WriteTextFile(IO.Path.Combine(FolderPath, UNREAD_ONLY_FILE), "", False)
        End If
    End Sub

    Private Sub DeleteUnreadOnlyTag(ByVal FolderPath As String)
        cFile.EraseFile(IO.Path.Combine(FolderPath, UNREAD_ONLY_FILE))
        cFile.EraseFile(IO.Path.Combine(FolderPath, UNREADHIGH_ONLY_FILE))
    End Sub

    ''' <summary>
    ''' Replaces the progress count with the number of messages listed.
    ''' </summary>
    Private Sub DisplayCount(ByVal UnreadOnly As Boolean)
        If UnreadOnly Then
            tssLeft.Text = ListView1.Items.Count & " unread messages"
        Else
            tssLeft.Text = ListView1.Items.Count & " messages"
        End If
    End Sub

    ''' <summary>
    ''' Adding messages takes the sorter off the list, so it is put back before sorting.
    ''' </summary>
    Private Sub SortMailWindow()
        ListView1.ListViewItemSorter = lvwColumnSorter
        ListView1.Sort()
    End Sub
#End Region

#Region "Folder tree"
    ''' <summary>
    ''' Shows the folder's unread count from cCounters: "Inbox (3)" in bold, or the plain name.
    ''' </summary>
    Private Sub UpdateNode(ByVal Node As TreeNode)
        On Error GoTo ErrHandler
        Dim vUnread As Integer

        vUnread = cCounters.GetUnreadCount(Node.Name)
        If vUnread > 0 Then
            Node.NodeFont = New Font(TreeView1.Font, FontStyle.Bold)
            Node.Text = Node.Tag & " (" & vUnread & ")"
        Else
            Node.NodeFont = New Font(TreeView1.Font, FontStyle.Regular)
            Node.Text = Node.Tag
        End If
        Exit Sub

ErrHandler:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub

    Public Sub UpdateNodes()
        UpdateNodes(TreeView1.Nodes)
    End Sub

    Private Sub UpdateNodes(ByVal Nodes As TreeNodeCollection)
        Dim Node As TreeNode
        For Each Node In Nodes
            UpdateNode(Node)
            UpdateNodes(Node.Nodes)
        Next
    End Sub

    Private Sub ShowNodeAsUnread()
        If Not TreeView1.SelectedNode Is Nothing Then TreeView1.SelectedNode.NodeFont = New Font(TreeView1.Font, FontStyle.Bold)
    End Sub

    Private Sub ShowNodeAsRead()
        If Not TreeView1.SelectedNode Is Nothing Then TreeView1.SelectedNode.NodeFont = New Font(TreeView1.Font, FontStyle.Regular)
    End Sub
#End Region

#Region "Send/receive status"
    Private Sub StartIconFlash()
        TimerIconFlasher.Enabled = True
    End Sub

    Public Sub StopIconFlash()
        TimerIconFlasher.Enabled = False
        Icon = My.Resources.yMail_BlueYIco
    End Sub

    Public Sub ShowProgressMsg(ByVal Msg As String)
        tssMiddle.Text = Msg
    End Sub

    ''' <summary>
    ''' Puts back the send/receive buttons that showed the stop image while mail came in.
    ''' </summary>
    Public Sub NotifyFinishedGettingMail(ByVal Msg As String)
        FinishedDownloading = True
        StopIconFlash()
        tsbSendRcv.Image = My.Resources.yMail_SendRcv
        tsbSendRcvDel.Image = My.Resources.yMail_SendRcvDel
        ShowProgressMsg(Msg)
    End Sub

    ''' <summary>
    ''' Sent messages have left the outbox for the sent items, so both folders are rescanned, and
    ''' listed again when shown.
    ''' </summary>
    Public Sub NotifyFinishedSendingMail(ByVal Msg As String)
        On Error GoTo ErrHandler
        Dim sFolder As String

        ShowProgressMsg(Msg)
        For Each sFolder In New String() {OUTBOXFOLDER, SENTITEMSFOLDER}
            RescanCache(sFolder, cFile.LastFolder(sFolder))
            UpdateNode(FindNode(sFolder))
            If Not TreeView1.SelectedNode Is Nothing AndAlso TreeView1.SelectedNode.Name = LCase(cFile.RemoveSlashFromEnd(sFolder)) Then
                PopulateListView(CStr(TreeView1.SelectedNode.Tag), TreeView1.SelectedNode.Name)
            End If
        Next
        Exit Sub

ErrHandler:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub
#End Region

#Region "Window and messages"
    Private Sub HideForm()
        SaveWindowSizes()
        Hide()
    End Sub

    Private Sub txtSearchString_TextChanged(eventSender As Object, eventArgs As EventArgs) Handles txtSearchString.TextChanged
        If IsInitializing Then Exit Sub

        ResetSearchTimer()

    End Sub

    Private Sub NewMailMessage()
        Dim fEmail As New frmEmail()
        AddHandler fEmail.SavedReply, AddressOf fEmail_SavedReply
        fEmail.WriteNewMessage()
    End Sub

    Private Sub ForwardMessage(ByVal cMessage As clsMessage, ByVal AsAttachment As Boolean)
        On Error GoTo ErrorTrap
        Dim fEmail As New frmEmail()
        AddHandler fEmail.SavedReply, AddressOf fEmail_SavedReply
        fEmail.ForwardMessage(cMessage, AsAttachment)
        Exit Sub

ErrorTrap:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' A message went to the outbox. Filename is the original a reply was saved for (now marked
    ''' replied on disk), or "" when no file was rewritten.
    ''' </summary>
    Private Sub fEmail_SavedReply(ByVal Filename As String)
        On Error GoTo ErrHandler
        Dim Li As ListViewItem

        UpdateNode(FindNode(OUTBOXFOLDER))
        If Filename = "" Then Exit Sub

        MarkMessageInCacheRepliedOrNot(Filename, True)
        For Each Li In ListView1.Items
            If cText.StringsEqual(CStr(Li.Tag), Filename) Then SetMailIcon(Li, ReadMessageHeader(Filename))
        Next
        Exit Sub

ErrHandler:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub

    ''' <summary>
    ''' All selected messages go into one report, which is then shown.
    ''' </summary>
    Private Sub PrintSelected()
        On Error GoTo ErrHandler
        Dim Li As ListViewItem
        Dim cPrint As New clsPrintEmail
        Dim Report As New Lorbeto.clsReport(cLog, cSettings, "Email")

        cSubs.BusyMouse()
        For Each Li In ListView1.SelectedItems
            ' A non-empty item Name is the zip container of the message, as in MessagePreview.
            If Li.Name = "" Then
                cPrint.PrintEmail(Report, ReadFullMessage(CStr(Li.Tag)))
            Else
                cPrint.PrintEmail(Report, ReadFullMessage(CStr(Li.Tag), Li.Name))
            End If
        Next
        Report.AddFooter(My.Application.Info.Title)
        Report.Show()
        cSubs.NormalMouse()
        Exit Sub

ErrHandler:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub

    ''' <summary>
    ''' Runs the inbox filters over the mail already in the inbox: tags and read marks are saved,
    ''' and messages with a destination folder are moved there.
    ''' </summary>
    Private Sub ApplyLocalFilters()
        On Error GoTo ErrHandler
        Dim InboxFiles As New Collection
        Dim sFile As String, OldTags As String, WasRead As Boolean
        Dim cMsg As clsMessage, DestFolder As String, NewFilename As String

        cSubs.BusyMouse()
        cFile.FillFiles(INBOXFOLDER, "*.EML", InboxFiles)
        For Each sFile In InboxFiles
            cMsg = ReadFullMessage(IO.Path.Combine(INBOXFOLDER, sFile))
            OldTags = cMsg.Tags
            WasRead = cMsg.Read
            fLocalFilters.CheckMessage(cMsg, False)
            If cMsg.Tags <> OldTags Or cMsg.Read <> WasRead Then SaveMessage(cMsg)

            If cMsg.DestFolder <> "" Then
                DestFolder = IO.Path.Combine(ROOTMESSAGEFOLDER, cMsg.DestFolder)
                If Not cText.StringsEqual(cFile.AddSlashIfMissing(DestFolder), cFile.AddSlashIfMissing(INBOXFOLDER)) Then
                    cFile.MkMissingDir(DestFolder)
                    NewFilename = GetUnusedFilename(cMsg.Read, DestFolder, cFile.FileWithoutExt(sFile), ".eml")
                    cFile.MoveFile(cMsg.Filename, NewFilename)
                    cMsg.Filename = NewFilename
                    If Not cMsg.Read Then
                        cCounters.AddToUnreadTag(DestFolder, 0)
                        cCounters.AddToLastMessageTag(DestFolder, cMsg)
                    End If
                    AddMsgToCache(ReadMessageHeader(NewFilename))
                End If
            End If
            cDelay.RegularDoEvents()
        Next

        ' The inbox count and list are rebuilt from what is left in it, and the tree (with its
        ' counts) to show any folder a rule made.
        RescanSingleFolder(INBOXFOLDER, cFile.LastFolder(INBOXFOLDER))
        cMailer.PopulateFolders(True)
        cSubs.NormalMouse()
        Exit Sub

ErrHandler:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub
#End Region

End Class
