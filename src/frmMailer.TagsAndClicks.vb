Imports System.IO
Imports System.Reflection
Imports SJMail
Imports SJVars.clsShared
Imports Lorbeto
Imports SJSpeech.clsSpeak
Imports yMail2.modGlobals
Imports yMail2.modSubs
Imports yMail2.modAttachments
Imports yMail2.modContacts

Partial Friend Class frmMailer
    Inherits System.Windows.Forms.Form

#Region "Private Variables"

#End Region

#Region "Private Subs"

    Private Sub ChangeSelectedMsgTags()

        ' Any error is logged and execution resumes at the statement after the failing one, so the
        ' later steps still run.
        On Error GoTo gotError

        If ListView1.FocusedItem Is Nothing = True Then
            Exit Sub
        End If

        ' This local hides the form-level CurrentMessage, so the message used by reply and forward
        ' is not replaced here.
        Dim CurrentMessage As clsMessage
        CurrentMessage = modLoadSaveMsg.ReadMessageHeader(ListView1.FocusedItem.Tag)

        Dim NewTags As String
        NewTags = InputBox("Specify tags (comma separated)", "Edit message tags", CurrentMessage.Tags)

        ' Identical text means nothing changed, so the file write and view refresh are skipped.
        If NewTags = CurrentMessage.Tags Then Exit Sub

        Dim strFolder As String
        strFolder = TreeView1.SelectedNode.Tag

        SetMessageTags(strFolder, ListView1.FocusedItem.Tag, NewTags)

        cMailer.AddToSeenTags(NewTags)

        ' Update view
        ListView1.Refresh()
        MessagePreview()
        FillTagCombo()
        cSubs.NormalMouse()

        Exit Sub

gotError:
        cLog.AddAction(Err, MethodBase.GetCurrentMethod)
        Resume Next

    End Sub

    Private Sub AddTagsToSelectedMsgs()

        On Error GoTo gotError

        Dim strFolder As String
        strFolder = TreeView1.SelectedNode.Tag

        ' Ask for tags to add
        Dim TagsToAdd As String
        TagsToAdd = InputBox("Specify tags (comma separated)", "Tags to add")
        ' InputBox returns an empty string on Cancel as well as on empty input, so both leave
        ' every message untouched.
        If TagsToAdd = "" Then Exit Sub

        cSubs.BusyMouse()

        Dim Li As ListViewItem
        For Each Li In ListView1.Items

            If Li.Selected = True Then

                ' Each selected message is read, updated and saved separately. A failure on one is
                ' logged and the loop goes on to the next.
                AddMessageTags(strFolder, Li.Tag, TagsToAdd)

            End If

        Next Li

        cMailer.AddToSeenTags(TagsToAdd)

        ' Update view
        FillTagCombo()
        ListView1.Refresh()
        MessagePreview()

        cSubs.NormalMouse()

        Exit Sub

gotError:
        cLog.AddAction(Err, MethodBase.GetCurrentMethod)
        Resume Next

    End Sub


    ''' <summary>
    ''' Adds tags to the message and updates the message cache
    ''' </summary>
    Private Sub AddMessageTags(ByVal MessageFolder As String, MessageFilename As String, ByVal TagsToAdd As String)

        On Error GoTo gotError

        Dim CurrentMessage As clsMessage
        CurrentMessage = modLoadSaveMsg.ReadFullMessage(MessageFilename)
        If CurrentMessage Is Nothing = False Then

            ' Only save when necessary
            If CurrentMessage.TagsPresent(TagsToAdd) = False Then

                CurrentMessage.Tags = CurrentMessage.Tags & "," & TagsToAdd
                modLoadSaveMsg.SaveMessage(CurrentMessage)

            End If

            ' The cache gets the same tags as the file. For example, tags "work" plus "urgent"
            ' give "work,urgent".
            ChangeMessageInCacheTags(MessageFolder, CurrentMessage.Filename, CurrentMessage.Tags)

        End If

        CurrentMessage = Nothing

        Exit Sub

gotError:
        cLog.AddAction(Err, MethodBase.GetCurrentMethod)
        Resume Next

    End Sub

    ''' <summary>
    ''' Sets the tags of the message and updates the message cache
    ''' </summary>
    Private Sub SetMessageTags(ByVal MessageFolder As String, MessageFilename As String, ByVal NewTags As String)

        On Error GoTo gotError

        Dim CurrentMessage As clsMessage
        CurrentMessage = modLoadSaveMsg.ReadFullMessage(MessageFilename)
        If CurrentMessage Is Nothing = False Then

            ChangeMessageInCacheTags(MessageFolder, CurrentMessage.Filename, NewTags)

            ' Only save when necessary
            If CurrentMessage.Tags <> NewTags Then

                CurrentMessage.Tags = NewTags
                modLoadSaveMsg.SaveMessage(CurrentMessage)

            End If

        End If

        CurrentMessage = Nothing

        Exit Sub

gotError:
        cLog.AddAction(Err, MethodBase.GetCurrentMethod)
        Resume Next

    End Sub


    Private Sub cmbTags_TextChanged(eventSender As Object, eventArgs As EventArgs) Handles cmbTags.TextChanged
        If IsInitializing Then Exit Sub

        ResetTagsTimer()

    End Sub

    Private Sub cmbTags_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles cmbTags.KeyPress
        ' A character code of 0 is marked handled so the combo never receives it. Every key press
        ' also restarts the tag timer.
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ResetTagsTimer()

        eventArgs.KeyChar = Chr(KeyAscii)

        If KeyAscii = 0 Then eventArgs.Handled = True

    End Sub

    ''' <summary>
    ''' Turning the timer off and on restarts its interval, so the tag filter runs only once typing
    ''' has paused for a full interval.
    ''' </summary>
    Private Sub ResetTagsTimer()

        TimerTags.Enabled = False
        TimerTags.Enabled = True

    End Sub

    ''' <summary>
    ''' Same restart as the tags timer: the search applies only after the text has stayed unchanged
    ''' for one interval.
    ''' </summary>
    Private Sub ResetSearchTimer()

        TimerSearchString.Enabled = False
        TimerSearchString.Enabled = True

    End Sub

    ''' <summary>
    ''' The timer is not stopped here, so this runs on every tick. FilterSelectedTag only rebuilds
    ''' the list when the combo text differs from TagFilter, so repeat ticks do nothing.
    ''' </summary>
    Private Sub TimerTags_Tick(eventSender As Object, eventArgs As EventArgs) Handles TimerTags.Tick

        FilterSelectedTag()

    End Sub

    Private Sub FillTagCombo()

        Dim nIndex As Short

        ' FilterSelectedTag does nothing while this flag is set, so clearing and refilling the
        ' combo cannot start a list rebuild.
        SuppressTagCombo = True
        cmbTags.Items.Clear()
        cmbTags.Items.Insert(0, "")

        ' Indexes run from 1 to Count. An empty tag list leaves only the blank entry.
        For nIndex = 1 To cMailer.TagsSeen.Count

            cmbTags.Items.Add(cMailer.TagsSeen.Item(nIndex))

        Next nIndex

        ' Clearing the items resets the text, so the active filter is put back.
        cmbTags.Text = TagFilter

        SuppressTagCombo = False

    End Sub
    Private Sub FilterSelectedTag()

        If SuppressTagCombo Then Exit Sub

        ' TagFilter is updated before the selected-node check. With no folder selected, the new
        ' filter is still recorded and will not count as a change on later ticks.
        If cmbTags.Text <> TagFilter Then

            TagFilter = cmbTags.Text

            If TreeView1.SelectedNode Is Nothing Then Exit Sub

            PopulateListView(TreeView1.SelectedNode.Tag, TreeView1.SelectedNode.Name)

        End If

    End Sub

    Private Sub ApplySearchString()

        If SuppressSearch Then Exit Sub

        ' SearchString is updated before the selected-node check, so a change made while no folder
        ' is selected will not trigger a rebuild later.
        If txtSearchString.Text <> SearchString Then

            SearchString = txtSearchString.Text

            If TreeView1.SelectedNode Is Nothing Then Exit Sub

            PopulateListView(TreeView1.SelectedNode.Tag, TreeView1.SelectedNode.Name)

        End If

    End Sub

    Private Sub UpdateUnreadCount(ByVal FullPath As String)

        Dim bAllRead As Boolean = True

        Dim Li As ListViewItem
        Dim vUnread As Short

        For Each Li In ListView1.Items

            ' Bold list items are taken to be unread messages.
            If Li.Font.Bold Then
                vUnread = vUnread + 1
                bAllRead = False
            End If

        Next Li

        ' The old unread marker is always removed first. A new one is created only when at least
        ' one item is unread.
        cCounters.RemoveUnreadTag(FullPath)
        If bAllRead = False Then cCounters.CreateUnreadTag(FullPath, vUnread)

        ' Need to do this even without a treeview selection - as data may be
        ' moved between folders without the folders being selected
        ' (eg when applying filters to all of inbox)

        If TreeView1.SelectedNode Is Nothing = False Then

            If bAllRead = True Then

                TreeView1.SelectedNode.NodeFont = New Font(TreeView1.Font, FontStyle.Regular)
                ' The node's Tag holds the bare folder name, so the text can be rebuilt without
                ' any count. Three bold items in "Inbox" give "Inbox (3)".
                TreeView1.SelectedNode.Text = TreeView1.SelectedNode.Tag

            Else
                TreeView1.SelectedNode.NodeFont = New Font(TreeView1.Font, FontStyle.Bold)
                TreeView1.SelectedNode.Text = TreeView1.SelectedNode.Tag & " (" & vUnread & ")"
            End If

            UpdateNode(TreeView1.SelectedNode)

        End If

    End Sub

    Public Sub UnloadNowPlease()

        ' Hiding comes first, then the caches are written in full, and only then is the form
        ' closed.
        HideForm()
        WriteAllCaches(True)
        cLog.AddAction("Unloading mailer")
        Close()

    End Sub

    Private Sub DLAndReadSelectedMsg()

        ' The Name of each server-list item holds the server UID. An empty UID raises no event.
        If ListServerMail.FocusedItem Is Nothing Then Exit Sub

        Dim ServerUID As String
        ServerUID = ListServerMail.FocusedItem.Name

        If ServerUID <> "" Then

            RaiseEvent ReadServerMessage(ServerUID)

        End If

    End Sub

#End Region

#Region "Private Events"

    Private Sub picMailFooter_Click(sender As Object, e As EventArgs) Handles picMailFooter.Click

    End Sub

    Private Sub cmdScan_Click(sender As Object, e As EventArgs) Handles cmdScan.Click
        DoScan()
    End Sub
    Private Sub cmdScanDel_Click(sender As Object, e As EventArgs) Handles cmdScanDel.Click
        DoScanDelete()
    End Sub

    Private Sub tsmQuitYMail_Click(sender As Object, e As EventArgs) Handles tsmQuitYMail.Click
        SaveWindowSizes()
        HideForm()
        RaiseEvent QuitProg()
    End Sub

    Private Sub tsbHelp_ButtonClick(sender As Object, e As EventArgs) Handles tsbHelp.ButtonClick
        cHelp.ShowHelp()
    End Sub
    Private Sub tsmAbout_Click(sender As Object, e As EventArgs) Handles tsmAbout.Click
        Dim frm As New Lorbeto.frmAbout(cLog)
        frm.Show()
    End Sub

    Private Sub tsbScanner_Click(sender As Object, e As EventArgs) Handles tsbScanner.Click
        HideForm()
        RaiseEvent ShowScanner()
    End Sub

    Private Sub tsbNewMail_Click(sender As Object, e As EventArgs) Handles tsbNewMail.Click
        NewMailMessage()
    End Sub
    Private Sub tsbSendRcv_ButtonClick(sender As Object, e As EventArgs) Handles tsbSendRcv.ButtonClick

        StartIconFlash()

        ' FinishedDownloading is cleared before the event is raised. The handlers run
        ' synchronously, so the stop image is set after they return.
        FinishedDownloading = False

        RaiseEvent UploadAndDownloadMail()

        tsbSendRcv.Image = My.Resources.yMail_Stop

    End Sub

    Private Sub tsbReply_Click(sender As Object, e As EventArgs) Handles tsbReply.Click
        Dim Li As ListViewItem
        Dim CurrentMessage As clsMessage

        For Each Li In ListView1.SelectedItems

            If cFile.FileExists(Li.Tag) Then

                CurrentMessage = modLoadSaveMsg.ReadFullMessage(Li.Tag)
                If CurrentMessage Is Nothing = False Then
                    ReplyToMessage(CurrentMessage, False, False)
                End If

            End If

        Next
    End Sub
    Private Sub tsbPrint_Click(sender As Object, e As EventArgs) Handles tsbPrint.Click
        PrintSelected()
    End Sub
    Private Sub tsbReadUnread_Click(sender As Object, e As EventArgs) Handles tsbReadUnread.Click

        If TreeView1.SelectedNode Is Nothing Then Exit Sub

        Dim FullPath As String
        FullPath = TreeView1.SelectedNode.Name

        ' Holding Ctrl always removes the unread-only setting and recreates it in its True form.
        ' Without Ctrl the setting is toggled.
        If My.Computer.Keyboard.CtrlKeyDown Then

            DeleteUnreadOnlyTag(FullPath)
            CreateUnreadOnlyTag(FullPath, True)

        Else

            If ShowAnyUnreadOnly(FullPath) Then

                DeleteUnreadOnlyTag(FullPath)

            Else

                CreateUnreadOnlyTag(FullPath, False)

            End If
        End If
        ' The list is rebuilt so the new unread-only setting takes effect immediately.
        PopulateListView(TreeView1.SelectedNode.Tag, TreeView1.SelectedNode.Name)

    End Sub
    Private Sub tsbContacts_Click(sender As Object, e As EventArgs) Handles tsbContacts.Click
        ViewContacts()
    End Sub
    Private Sub tsbRMP_Click(sender As Object, e As EventArgs) Handles tsbRMP.Click
        RaiseEvent ShowRMP()
    End Sub

    Private Sub tsbFilters_ButtonClick(sender As Object, e As EventArgs) Handles tsbFilters.ButtonClick
        ShowBayes()
    End Sub

    Private Sub tsmEditServerFilters_Click(sender As Object, e As EventArgs) Handles tsmEditServerFilters.Click
        EditServerFilters()
    End Sub
    Private Sub tsmEditLocalFilters_Click(sender As Object, e As EventArgs) Handles tsmEditLocalFilters.Click
        EditLocalFilters()
    End Sub
    Private Sub tsmApplyInboxFilters_Click(sender As Object, e As EventArgs) Handles tsmApplyInboxFilters.Click
        ApplyLocalFilters()
    End Sub

    Private Sub tsbSendRcvDel_ButtonClick(sender As Object, e As EventArgs) Handles tsbSendRcvDel.ButtonClick

        StartIconFlash()

        FinishedDownloading = False

        RaiseEvent UpDownWithClear()

        tsbSendRcvDel.Image = My.Resources.yMail_Stop

    End Sub
    Private Sub tsmArchiveMail_Click(sender As Object, e As EventArgs) Handles tsmArchiveMail.Click
        Dim frm As New frmArchive(TreeView1)
        frm.ShowDialog()

        If frm.DidSomething = True Then
            ClickedRescanFolders()
        End If

    End Sub

    Private Sub tsbSettings_ButtonClick(sender As Object, e As EventArgs) Handles tsbSettings.ButtonClick
        RaiseEvent ShowSettings()
    End Sub

    Private Sub ctxSearch_Click(sender As Object, e As EventArgs) Handles ctxSearch.Click
        Try
            Dim f As New frmSearch
            f.DoSearch(TreeView1, TreeView1.SelectedNode.Name)
        Catch ex As Exception
        End Try

    End Sub
    Private Sub ctxEditSig_Click(sender As Object, e As EventArgs) Handles ctxEditSig.Click
        Try
            If TreeView1.SelectedNode Is Nothing Then Exit Sub
            cSigs.EditSig(TreeView1.SelectedNode.Name)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ctxNewFolder_Click(sender As Object, e As EventArgs) Handles ctxNewFolder.Click
        If TreeView1.SelectedNode Is Nothing Then Exit Sub

        Try

            ' Get the parent folder - path without count
            Dim sParentFolder As String
            ' The count suffix is removed from the node path. The root node name and its separator
            ' are then reduced to a single separator, and a trailing separator is ensured before
            ' the folder is added.
            sParentFolder = cCounters.RemoveCount(TreeView1.SelectedNode.FullPath)
            sParentFolder = Replace(sParentFolder, "Folders" & SEPCHAR, SEPCHAR)
            sParentFolder = cFile.AddSlashIfMissing(sParentFolder)
            AddFolder(sParentFolder)

        Catch ex As Exception
            cLog.ShowMinorError(ex.Message)
        End Try
    End Sub
    Private Sub ctxExportMail_Click(sender As Object, e As EventArgs) Handles ctxExportMail.Click
        MsgBox("Not implemented ... but you can copy the EML files from the relevant folder.")
    End Sub
    Private Sub ctxDeleteFolder_Click(sender As Object, e As EventArgs) Handles ctxDeleteFolder.Click
        If TreeView1.SelectedNode Is Nothing Then
            MsgBox("Please click a message folder")
            Exit Sub
        End If

        Try

            Dim sDir As String
            sDir = TreeView1.SelectedNode.Name

            ' A folder is deleted only when it holds no .eml files and no sub-folders.
            If cFile.FileExists(Path.Combine(sDir, "*.eml")) Then
                MsgBox("You can't delete a folder containing messages.  Please move or delete the messages first.")
                Exit Sub
            End If

            Dim cFold As New Collection
            cFile.FillFolders(sDir, cFold)
            If cFold.Count > 0 Then
                MsgBox("You can't delete a folder containing sub-folders.  Please move or delete the sub-folders first.")
                cFold.Clear()
                Exit Sub
            End If
            cFold.Clear()

            ' All messages and folders - erase
            cFile.EraseFolder(sDir, True)

            ' Cache for next time
            cFile.EraseFile(FOLDER_LIST)

            TreeView1.SelectedNode.Remove()

        Catch ex As Exception
            cLog.ShowMinorError(ex.Message)
        End Try

    End Sub

    Private Sub ctxRightClickTree_Opening(sender As Object, e As ComponentModel.CancelEventArgs) Handles ctxRightClickTree.Opening

        ' Cancelling when no node is selected stops the menu from opening on empty space. The
        ' send-account submenu is emptied each time the menu opens.
        If TreeView1.SelectedNode Is Nothing Then
            e.Cancel = True
        Else
            UseThisSendAccountToolStripMenuItem.DropDownItems.Clear()
        End If

    End Sub

    Private Sub SaveAllAttachments_Click(sender As Object, e As EventArgs)
        modAttachments.SaveAllAttachments(CurrentMessage, True, "")
    End Sub

    Private Sub CopyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ctxCopy.Click

        If txtMessage.SelectedText = "" Then Exit Sub

        Dim sMsg As String
        sMsg = Trim(txtMessage.SelectedText)

        ' Treat all endings the same
        sMsg = Replace(Replace(sMsg, vbCrLf, vbLf), vbLf, vbCrLf)

        My.Computer.Clipboard.Clear()
        My.Computer.Clipboard.SetText(sMsg, TextDataFormat.Text)

    End Sub

    Private Sub MoveSelectedTextToDuplicateOfEmailToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ctxDupe.Click
        If txtMessage.SelectionLength = 0 Then Exit Sub

        Dim sText As String

        ' SelectionStart counts from 0 but Mid counts from 1, so a selection starting at the first
        ' character (SelectionStart 0) is read with Mid(..., 1, ...).
        sText = Mid(txtMessage.Text, txtMessage.SelectionStart + 1, txtMessage.SelectionLength)

        Dim sMessageFile As String
        sMessageFile = ListView1.FocusedItem.Tag

        Dim cMessageOld As clsMessage
        cMessageOld = modLoadSaveMsg.ReadFullMessage(sMessageFile)

        Dim sFolder As String
        sFolder = cFile.PathOnly(cMessageOld.Filename)

        Dim cMsg As New clsMessage
        ' The blank line separates the copied headers from the selected text, which becomes the
        ' whole body.
        cMsg.CreateFromText(cMessageOld.Headers() & vbNewLine & vbNewLine & sText, False)
        ' The duplicate is saved in the same folder as the original, under a name not already in
        ' use.
        cMsg.Filename = GetUnusedFilename(False, sFolder, "DupeMsg", ".eml")

        ' The prefix is added only once. "Hello" becomes "PART: Hello", while "PART: Hello" stays
        ' as it is.
        If InStr(cMsg.Subject, "PART:") = 0 Then
            cMsg.Subject = "PART: " & cMsg.Subject
        End If
        modLoadSaveMsg.SaveMessage(cMsg)
        AddMsgToCache(cMsg)
        AddMessageToListView(cMsg)

        ' scroll down the listview
        ListView1.Items(ListView1.Items.Count - 1).EnsureVisible()

        ListView1.Refresh()
        UpdateNode(TreeView1.SelectedNode)

    End Sub

    Private Sub ReadEmailAloudToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ctxReadAloud.Click

        If SpeechAvailable() Then
            ' Reading starts at the caret and runs to the end of the message.
            cSpeech.Say(Mid(txtMessage.Text, txtMessage.SelectionStart + 1))
        End If

    End Sub

    Private Sub StopReadingToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ctxStopReading.Click
        If SpeechAvailable() Then
            cSpeech.StopSpeaking()
        End If
    End Sub

    Private Sub ctxMarkLow_Click(sender As Object, e As EventArgs) Handles ctxMarkLow.Click
        MarkSelectedLowPriority()
    End Sub

    Private Sub ctxMarkHigh_Click(sender As Object, e As EventArgs) Handles ctxMarkHigh.Click
        MarkSelectedHighPriority()
    End Sub
    Private Sub ctxMarkNotReplied_Click(sender As Object, e As EventArgs) Handles ctxMarkNotReplied.Click
        MarkSelectedRepliedOrNot(False)
    End Sub
    Private Sub ctxMarkReplied_Click(sender As Object, e As EventArgs) Handles ctxMarkReplied.Click
        MarkSelectedRepliedOrNot(True)
    End Sub

    Private Sub ctxMarkAsNotJunk_Click(sender As Object, e As EventArgs) Handles ctxMarkAsNotJunk.Click
        MarkSelectedAsJunkOrNot(False)
    End Sub

    Private Sub ctxMarkAsJunk_Click(sender As Object, e As EventArgs) Handles ctxMarkAsJunk.Click
        MarkSelectedAsJunkOrNot(True)
    End Sub
    Private Sub ctxMarkUnread_Click(sender As Object, e As EventArgs) Handles ctxMarkUnread.Click
        MarkSelectedReadUnread(False)
    End Sub
    Private Sub ctxMarkRead_Click(sender As Object, e As EventArgs) Handles ctxMarkRead.Click
        MarkSelectedReadUnread(True)
    End Sub

    Private Sub ctxShowBayes_Click(sender As Object, e As EventArgs) Handles ctxShowBayes.Click
        Dim cMessage As clsMessage
        cMessage = modLoadSaveMsg.ReadFullMessage(ListView1.FocusedItem.Tag)
        modMailSubs.ShowBayesBreakdown(cMessage)
    End Sub

    Private Sub ctxCreateLocalFilter_Click(sender As Object, e As EventArgs) Handles ctxCreateLocalFilter.Click
        MsgBox("Not Implemented")
    End Sub
    Private Sub ctxCreateServerFilter_Click(sender As Object, e As EventArgs) Handles ctxCreateServerFilter.Click
        MsgBox("Not Implemented")
    End Sub

    Private Sub ctxBounceMessage_Click(sender As Object, e As EventArgs) Handles ctxBounceToFrom.Click

        Dim CurrentMessage As clsMessage
        CurrentMessage = modLoadSaveMsg.ReadFullMessage(ListView1.FocusedItem.Tag)

        Dim sBounceToEmailAddress As String
        sBounceToEmailAddress = SJMail.modMailSubs.ExtractEmail(CurrentMessage.From)

        RaiseEvent BounceMessage(CurrentMessage, sBounceToEmailAddress)
        ' RaiseEvent is synchronous, so this notice appears after the bounce handlers have run.
        MsgBox("Selected message has been bounced. If you change your mind, delete the outbound message before you do another 'send/receive mail'")

    End Sub

    Private Sub ctxViewSource_Click(sender As Object, e As EventArgs) Handles ctxViewSource.Click
        ' The path is quoted so that file paths containing spaces reach the editor as one
        ' argument.
        Shell("notepad """ & ListView1.FocusedItem.Tag & """", AppWinStyle.NormalFocus)
    End Sub


    Private Sub ctxForwardInline_Click(sender As Object, e As EventArgs) Handles ctxForwardInline.Click
        If CurrentMessage Is Nothing = False Then
            ForwardMessage(CurrentMessage, False)
        End If

    End Sub
    Private Sub ctxForwardAsAttachment_Click(sender As Object, e As EventArgs) Handles ctxForwardAsAttachment.Click
        If CurrentMessage Is Nothing = False Then
            ForwardMessage(CurrentMessage, True)
        End If

    End Sub
    Private Sub ctxReplyToAll_Click(sender As Object, e As EventArgs) Handles ctxReplyToAll.Click
        ReplyToMessage(CurrentMessage, True, False)
    End Sub

    Private Sub ctxReplyToSender_Click(sender As Object, e As EventArgs) Handles ctxReplyToSender.Click
        If CurrentMessage Is Nothing = False Then
            ReplyToMessage(CurrentMessage, False, True)
        End If

    End Sub
    Private Sub ctxAddTags_Click(sender As Object, e As EventArgs) Handles ctxAddTags.Click
        AddTagsToSelectedMsgs()
    End Sub

    Private Sub ctxSaveAllAttachments_Click(sender As Object, e As EventArgs) Handles ctxSaveAllAttachments.Click

        Dim CurrentMessage As clsMessage
        For Each Li As ListViewItem In ListView1.SelectedItems

            If cFile.FileExists(Li.Tag) Then
                CurrentMessage = modLoadSaveMsg.ReadFullMessage(Li.Tag)
                If CurrentMessage Is Nothing = False Then
                    modAttachments.SaveAllAttachments(CurrentMessage, False, ATTACHMENTSFOLDER)
                End If

            End If

        Next Li


        ' The attachments folder is opened once, after every selected message has been processed.
        cFile.RunFile(ATTACHMENTSFOLDER)


    End Sub

    Private Sub ctxReply_Click(sender As Object, e As EventArgs) Handles ctxReply.Click
        If CurrentMessage Is Nothing = False Then
            ReplyToMessage(CurrentMessage, False, False)
        End If

    End Sub

    Private Sub ctxSetTags_Click(sender As Object, e As EventArgs) Handles ctxSetTags.Click
        ChangeSelectedMsgTags()
    End Sub


    Private Sub ctxAddSuggTo_Click(sender As Object, e As EventArgs)

        On Error GoTo gotError


        Dim objItem As ToolStripMenuItem
        objItem = sender

        Dim sMailbox As String
        sMailbox = ""

        Dim cMsg As clsMessage
        Dim sProganame As String

        Dim bBug As Boolean

        ' The "BUG:" marker is matched without regard to case. "bug: Foo" yields program name
        ' "Foo" and selects the bugs header.
        If InStr(objItem.Text, "BUG:", CompareMethod.Text) = 0 Then
            bBug = False
            sProganame = objItem.Text
        Else
            bBug = True
            sProganame = Replace(objItem.Text, "BUG:", "", , , vbTextCompare)
            sProganame = Trim(sProganame)
        End If

        Dim sFile As String
        sFile = objItem.Tag

        Dim sDetailOfSender As String, sAllText As String

        ' When Sender, ReplyTo and From are all the same, only the sender line is written.
        If CurrentMessage.Sender = CurrentMessage.ReplyTo And _
            CurrentMessage.Sender = CurrentMessage.From Then
            sDetailOfSender = "Sender:" & CurrentMessage.Sender & vbCr & vbCr
        Else
            sDetailOfSender = "Sender:" & CurrentMessage.Sender & vbCr & _
                        "From: " & CurrentMessage.From & vbCr & _
                        "ReplyTo: " & CurrentMessage.ReplyTo & vbCr & vbCr
        End If

        ' Each stored entry starts with the Message-ID line looked for below and ends with a line
        ' holding only a dot.
        sAllText = vbCr & "Message-ID: " & CurrentMessage.MessageID & vbCr & sDetailOfSender & txtMessage.Text & vbCrLf & "." & vbCrLf

        cFile.ReadTextFile(sFile, sMailbox)
        ' A message whose Message-ID is already in the file is not added again, and no reply is
        ' prepared for it; one without a Message-ID is added each time.
        If CurrentMessage.MessageID <> "" AndAlso cText.MyInstr(sMailbox, "Message-ID: " & CurrentMessage.MessageID) > 0 Then
            cLog.AddAction("Not adding " & CurrentMessage.Subject & " to suggestions/bugs - already there")
            Exit Sub
        Else
            cFile.AppendToTextFile(sFile, sAllText)

            If CurrentMessage.HasAttachment Then
                SaveAllAttachments(CurrentMessage, False, cFile.PathCombine(cFile.PathCombine(DATAFOLDER, "DB"), "Attachments"))
            End If

        End If

        sMailbox = ""

        ' Mark this as screened - shouldn't appear in search again
        MarkSelectedReadUnread(True)
        MarkSelectedRepliedOrNot(True)

        ' Reply to the user
        ' *****************
        Dim sAll As String, sHdr As String, sOriginator As String

        ' No Bcc here intentionally - replies only go to the user and the one mailbox -
        ' not to anyone else on the general list.

        sHdr = ""

        ' Message
        cMsg = New clsMessage

        ' Get Reply
        ' *********
        sAll = ""
        ' The reply address is taken from the first non-empty field in this order: Sender,
        ' ReplyTo, From, ReturnPath.
        sOriginator = CurrentMessage.Sender
        If sOriginator = "" Then sOriginator = CurrentMessage.ReplyTo
        If sOriginator = "" Then sOriginator = CurrentMessage.From
        If sOriginator = "" Then sOriginator = CurrentMessage.ReturnPath

        If sOriginator = "" Then
            MsgBox("Can't determine the sender's email address from the message")
            Exit Sub
        End If

        If bBug Then
            cFile.ReadTextFile(cFile.PathCombine(DATAFOLDER, "BugsHeader.txt"), sHdr)
        Else
            cFile.ReadTextFile(cFile.PathCombine(DATAFOLDER, "SuggestionHeader.txt"), sHdr)
        End If

        ' Every occurrence of the placeholder is replaced, ignoring case.
        sHdr = Replace(sHdr, "@Progname@", sProganame, 1, , vbTextCompare)

        ' Build up all the text from our quick reply
        sAll = vbCr & "Hi, and thanks for your email" & vbCrLf
        sAll = sAll & sHdr

        ' standard sig
        sAll = sAll & cSigs.DefaultSig & vbNewLine & vbNewLine

        ' Every line of the original text, including the first, is prefixed with "> ".
        sAll = sAll & "> " & Replace(txtMessage.Text, vbCrLf, vbCrLf & "> ")

        Dim frm As New frmEmail

        ' Write new email (fill in send click)
        frm.WriteNewMessage(sOriginator, "RE: " & CurrentMessage.Subject, sAll)

        ' Don't close - let the user delete. + This sort of email will almost certainly
        ' have been opened in search mode, and therefore not shown or cached or anything
        Exit Sub

' Errors are logged and execution continues with the next statement, so a failed step does not
' stop the reply from being prepared.
gotError:
        cLog.AddAction(Err, MethodBase.GetCurrentMethod)
        Resume Next

    End Sub


#End Region

End Class
