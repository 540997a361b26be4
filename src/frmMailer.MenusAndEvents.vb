' Handles the mail window's context menus, toolbar items, tree and list events. Some handlers work
' locally: they export addresses to a CSV file, copy addresses to the clipboard, add contacts,
' rescan folders and draw drag highlights. Others only raise events with the delegate signatures
' declared at the top, so network work such as downloading, sending, bouncing or blocking is done
' by whoever handles those events. Several handlers share state: CurrentMessage, CurrentFrom and
' CurrentSender describe the focused message, and HighlightedRect carries the last drawn drop
' highlight from one drag event to the next.
Imports System.Windows.Forms.ListView
Imports SJMail
Imports SJVars
Imports Spacejock
Imports System.IO
Imports System.Drawing.Text
Imports System.Reflection

Partial Friend Class frmMailer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Signatures for the events raised below. For the block/unblock and junk delegates, the
    ''' Boolean chooses the direction, and the collection holds the IDs of the selected server
    ''' messages.
    ''' </summary>
    Public Delegate Sub BlockOrUnblockRecipEventHandler(ByVal Unblock As Boolean, ByRef cMessageNumbers As Collection)
    Public Delegate Sub BounceMessageEventHandler(ByRef cMessage As clsMessage, ByVal ToWhom As String)
    Public Delegate Sub CheckForUpdateEventHandler()
    Public Delegate Sub DLFromEventHandler(ByVal ButtonMenuTag As Integer)
    Public Delegate Sub DLWithClearEventHandler()
    Public Delegate Sub DownloadCopyToInboxEventHandler(ByVal colIDs As Collection)
    Public Delegate Sub DownloadMailNoUploadEventHandler()
    Public Delegate Sub EditEventEventHandler(ByVal EventID As String)
    Public Delegate Sub MarkServerMailEventHandler(ByVal AsJunk As Boolean, ByRef cMessageNumbers As Collection)
    Public Delegate Sub QuitProgEventHandler()
    Public Delegate Sub ReadServerMessageEventHandler(ByVal MsgID As String)
    Public Delegate Sub ScanDelEventHandler()
    Public Delegate Sub ScanDelSpecificEventHandler(ByVal AccountID As Integer)
    Public Delegate Sub ScanEventHandler()
    Public Delegate Sub ScanSpecificEventHandler(ByVal AccountID As Integer)
    Public Delegate Sub SendRcvDelEventHandler()
    Public Delegate Sub SendRcvDelSpecificEventHandler(ByVal AccountID As Integer)
    Public Delegate Sub ShowRMPEventHandler()
    Public Delegate Sub ShowScannerEventHandler()
    Public Delegate Sub ShowSettingsEventHandler()
    Public Delegate Sub SubmitToSpamcopEventHandler(ByVal cMessage As clsMessage)
    Public Delegate Sub UpDownWithClearEventHandler()
    Public Delegate Sub UpDownWithClearFromEventHandler(ByVal ButtonMenuTag As Short)
    Public Delegate Sub UploadAndDownloadMailEventHandler()
    Public Delegate Sub UploadMailEventHandler()
    Public Delegate Sub ViewMessageSourceEventHandler(ByVal MsgID As String)

    ''' <summary>
    ''' Only the items selected in ListView1 are exported, with only the headers read. Each message
    ''' adds one line with the From address and no header row. With nothing selected, the file is
    ''' created empty.
    ''' </summary>
    Private Sub ctxExportAllAddresses_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxExportAllAddresses.Click

        'THE ADDRESS CONVERSION (FROM TO NAME<EMAIL>) STRIPS OUT THE COMMA
        Dim sAddress As String
        Dim eMessage As clsMessage
        Dim sOutputFile As String
        Dim sw As StreamWriter
        Dim Listeadd As ListViewItem

        'OPEN FILE FOR EXPORT
        sOutputFile = clsShared.cFileSel.GetOutputFilename("Specify your output file", ROOTMESSAGEFOLDER, "emails.csv", "*.csv")
        ' An empty name means the file dialog was cancelled, so nothing is opened or written.
        If sOutputFile = vbNullString Then Return

        ' OpenOutputStream returns Nothing when the file can't be opened, which the next check
        ' reports.
        sw = clsShared.cFile.OpenOutputStream(sOutputFile)
        If sw Is Nothing Then
            MsgBox("Could not open " & sOutputFile)
            Return
        End If

        'LETS LOOP THRU THE SELECTED MESSAGES AND GET THE FROM ADDRESS
        clsShared.cSubs.BusyMouse()
        ' Each item's Tag is the string that ReadMessageHeader loads the message from.
        For Each Listeadd In ListView1.SelectedItems
            ' READ HEADERS
            eMessage = modLoadSaveMsg.ReadMessageHeader(CType(Listeadd.Tag, String))

            ' Only the part that ExtractEmail returns is written, not the display name.
            sAddress = ExtractEmail(eMessage.From)
            sw.WriteLine(sAddress)
        Next

        sw.Close()
        clsShared.cSubs.NormalMouse()
    End Sub

    ''' <summary>
    ''' Uses the Sender value. ctxAddFromToContacts does the same with the From value.
    ''' </summary>
    Private Sub ctxAddSenderToContacts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxAddSenderToContacts.Click
        AddToContacts(CurrentSender)
    End Sub

    ''' <summary>
    ''' Reads each selected message in full and writes the first address-like word in its plain
    ''' text, one line per message. Messages whose text has no "@" add nothing to the file.
    ''' </summary>
    Private Sub ctxExportFirstEmailMentioned_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxExportFirstEmailMentioned.Click
        Dim eMessage As clsMessage
        Dim sOutputFile As String
        Dim sw As StreamWriter
        Dim Listeadd As ListViewItem
        Dim sAddress As String

        '----THE TEXT VERSION OF THE MAIL--------
        Dim plainTextMessage As String
        '-------FOR THE CALC OF THE BEGINNING OF THE MAILADRESS--
        Dim intPosBlank As Integer
        '-------FOR THE CALC OF THE END OF THE MAILADRESS--
        Dim intPosLastBlank As Integer
        '------THE POS OF THE @ CHAR---
        Dim intPosAt As Integer

        'OPEN FILE FOR EXPORT
        sOutputFile = clsShared.cFileSel.GetOutputFilename("Specify your output file", ROOTMESSAGEFOLDER, "emails.csv", "*.csv")
        If sOutputFile = vbNullString Then Return

        sw = clsShared.cFile.OpenOutputStream(sOutputFile)
        If sw Is Nothing Then
            MsgBox("Could not open " & sOutputFile)
            Return
        End If

        'LETS LOOP THRU THE SELECTED MESSAGES AND GET THE FIRST ADDRESS IN THE TEXT
        clsShared.cSubs.BusyMouse()
        For Each Listeadd In ListView1.SelectedItems
            ' READ FULL MESSAGE
            eMessage = modLoadSaveMsg.ReadFullMessage(CType(Listeadd.Tag, String))

            plainTextMessage = cMime.ExtractPlainMessage(eMessage)
            ' Finds the first "@" anywhere in the body. Only the space character counts as a
            ' boundary around it; tabs and line breaks do not.
            intPosAt = InStr(plainTextMessage, "@")

            If intPosAt > 0 Then

                'try to find the beginning of the mailadress
                intPosLastBlank = InStrRev(plainTextMessage, " ", intPosAt)

                ' With no space before the "@", the cut starts at the first character.
                If intPosLastBlank = 0 Then
                    intPosLastBlank = 1
                End If

                'try to find the end of the mailadress
                intPosBlank = InStr(intPosAt, plainTextMessage, " ")

                ' With no space after the "@", the cut runs to the end of the text.
                If intPosBlank = 0 Then
                    intPosBlank = Len(plainTextMessage)
                End If

                'cut the mailadress
                sAddress = Mid(plainTextMessage, intPosLastBlank, intPosBlank - intPosLastBlank + 1)
                sAddress = Trim(sAddress)

                'make sure that only the email adress is there without any other char
                'is the email adress inside <...>?
                If InStr(sAddress, "<") > 0 Then
                    sAddress = Mid(sAddress, InStr(sAddress, "<") + 1)
                End If

                'is the first > char behind the email adress?
                If InStr(sAddress, ">") > 0 Then
                    sAddress = Microsoft.VisualBasic.Left(sAddress, InStr(sAddress, ">") - 1)
                End If

                sw.WriteLine(sAddress)
            End If
        Next

        sw.Close()
        clsShared.cSubs.NormalMouse()
    End Sub

    ''' <summary>
    ''' The selected node's Tag holds the folder path and its Name holds the folder name. Both go to
    ''' RescanSingleFolder.
    ''' </summary>
    Private Sub ctxRescanFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxRescanFolder.Click
        Dim sFoldername, sFolderPath As String

        ' repopulate the listview to reflect any changes (i.e. sent items, etc.)
        If TreeView1.SelectedNode Is Nothing Then Exit Sub

        sFolderPath = CType(TreeView1.SelectedNode.Tag, String)
        sFoldername = TreeView1.SelectedNode.Name
        RescanSingleFolder(sFoldername, sFolderPath)
    End Sub

    Private Sub ctxCopyFromEmlToClipboard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxCopyFromEmlToClipboard.Click
        Dim s As String

        s = ExtractEmail(CurrentFrom)
        My.Computer.Clipboard.Clear()
        My.Computer.Clipboard.SetText(s)
    End Sub

    Private Sub ctxCopySenderToClipboard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxCopySenderToClipboard.Click
        Dim s As String

        s = ExtractEmail(CurrentSender)
        My.Computer.Clipboard.Clear()
        My.Computer.Clipboard.SetText(s)
    End Sub

    Private Sub ctxAddFromToContacts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxAddFromToContacts.Click
        AddToContacts(CurrentFrom)
    End Sub

    ''' <summary>
    ''' Needs a focused message, and both the name and the email part of NameAndEmail must be
    ''' non-blank. The contact is added first and the edit form is opened on it. The contact list is
    ''' saved whether or not the edit was kept.
    ''' </summary>
    Private Sub AddToContacts(ByVal NameAndEmail As String)
        Dim cC As clsContact
        Dim sKey, sDisplayname, sEmail As String

        ' IF NOTHING SELECTED, GET OUT OF HERE
        If ListView1.FocusedItem Is Nothing Then Exit Sub

        sDisplayname = ExtractName(NameAndEmail)
        If Trim(sDisplayname) = vbNullString Then
            MsgBox("Sender's name is blank")
            Exit Sub
        End If
        sEmail = ExtractEmail(NameAndEmail)
        If Trim(sEmail) = vbNullString Then
            MsgBox("Sender's email is blank")
            Exit Sub
        End If


        cC = New clsContact
        cC.strEmail = sEmail
        cC.strName = sDisplayname

        sKey = sDisplayname & sEmail
        ' Must be checked before AddContact runs, because afterwards the contact is in the
        ' collection even if it was new.
        Dim Known As Boolean = Contacts.ContactExists(sDisplayname, sEmail)

        'ADD NEW ADDRESS TO COLLECTION AND FILE BUT WITHOUT UPDATING EDITFORM (A KNOWN CONTACT STAYS AS IT IS)
        Contacts.AddContact(cC)

        ' SHOW EDITFORM AND GIVE OPPORTUNITY FOR EDITING
        If Not EditContact(sKey) AndAlso Not Known Then
            ' Removed only when EditContact returns False and the contact did not exist before, so
            ' an existing contact is never deleted here.
            Contacts.RemoveByKey(sKey)
        End If

        Contacts.SaveContacts()
    End Sub

    Private Sub ctxServerReadMessage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxServerReadMessage.Click
        DLAndReadSelectedMsg()
    End Sub

    Private Sub ctxServerMarkAsJunk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxServerMarkAsJunk.Click
        ' Junk and not-junk share one routine, and the Boolean picks the direction.
        MarkServerSelectedAsJunkOrNot(True)
    End Sub

    Private Sub ctxServerMarkAsNotJunk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxServerMarkAsNotJunk.Click
        MarkServerSelectedAsJunkOrNot(False)
    End Sub

    Private Sub ctxServerBlockRecipientEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxServerBlockRecipientEmail.Click
        ' BlockOrUnblockRecipient takes an unblock flag, so blocking passes False and unblocking
        ' passes True.
        BlockOrUnblockRecipient(False)
    End Sub

    Private Sub ctxServerUnblockRecipientEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxServerUnblockRecipientEmail.Click
        BlockOrUnblockRecipient(True)
    End Sub

    Private Sub ctxScanAccount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxScanAccount.Click

    End Sub

    Private Sub ctxScanActive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxScanActive.Click
        DoScan()
    End Sub

    Private Sub ctxDelFromActive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxDelFromActive.Click
        DoScanDelete()
    End Sub

    Private Sub ctxRcvFromActive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxRcvFromActive.Click
        ' Raises the receive-only event, so outbound mail is not sent.
        RaiseEvent DownloadMailNoUpload()
    End Sub

    Private Sub ctxRcvDelFromActive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxRcvDelFromActive.Click
        RaiseEvent UpDownWithClear()
    End Sub

    ''' <summary>
    ''' With no focused message, every item is hidden except rescan and export. Otherwise every item
    ''' is shown, and the labels and extra items are then set from CurrentFrom, CurrentSender and
    ''' CurrentMessage, which must describe the focused message.
    ''' </summary>
    Private Sub ctxRightClick_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ctxRightClick.Opening
        Dim NoMailSelected As Boolean
        Dim ctxRightClick_Once As Object
        Dim Frm, Email, To_Email As String

        ' WHEN RIGHTCLICKED, LETS HIDE ALL FILE COMMANDS IF NO MAIL IS SELECTED
        If ListView1.FocusedItem Is Nothing Then
            NoMailSelected = True
        Else
            NoMailSelected = False
        End If

        If NoMailSelected Then
            ' The loop variable is typed Object, so Visible is set late-bound on every item,
            ' separators included.
            For Each ctxRightClick_Once In ctxRightClick.Items
                ctxRightClick_Once.Visible = False
            Next
            ctxRescanFolder.Visible = True
            ctxExportAllAddresses.Visible = True
        Else
            For Each ctxRightClick_Once In ctxRightClick.Items
                ctxRightClick_Once.Visible = True
            Next

            If modSubs.SpeechAvailable() Then
                ReadAloudToolStripMenuItem.Enabled = True
            Else
                ReadAloudToolStripMenuItem.Enabled = False
            End If

            Frm = ExtractEmail(CurrentFrom)
            Email = ExtractEmail(CurrentSender)
            To_Email = ExtractEmail(CurrentMessage.To_Email)

            ctxReply.Text = "Reply to: " & Email
            ctxAddSenderToContacts.Text = "Add to Contacts: " & Email
            ctxCopySenderToClipboard.Text = "Copy to Clipboard: " & Email
            ctxBounceToSender.Text = "Bounce message to: " & Email

            If Frm <> Email Then
                ctxReplyToSender.Text = "Reply to: " & Frm
                ctxAddFromToContacts.Text = "Add to Contacts: " & Frm
                ctxCopyFromEmlToClipboard.Text = "Copy to Clipboard: " & Frm
                ctxBounceToFrom.Text = "Bounce message to: " & Frm

                ctxBounceToFrom.Visible = True
                ctxReplyToSender.Visible = True
                ctxAddFromToContacts.Visible = True
                ctxCopyFromEmlToClipboard.Visible = True
            Else
                ctxBounceToFrom.Visible = False
                ctxReplyToSender.Visible = False
                ctxAddFromToContacts.Visible = False
                ctxCopyFromEmlToClipboard.Visible = False
            End If

            ' IF THERE IS AN ATTACHMENT, LETS SHOW THE ATACH DROPDOWN
            If CurrentMessage.HasAttachment Then ToolStrip2.Visible = True Else ToolStrip2.Visible = False

            ' IF THERE IS NO CC, NO BCC AND A SINGLE RECIPIENT, LETS HIDE THE REPLY ALL PARAM
            If CurrentMessage.CC = "" And CurrentMessage.BCC = "" Then
                If InStr(CurrentMessage.To_Email, ",") = 0 And InStr(CurrentMessage.To_Email, ";") = 0 Then
                    ctxReplyToAll.Visible = False
                End If
            Else
                ctxReplyToAll.Visible = True
            End If

            If CurrentMessage.Zipped Then
            End If
        End If
    End Sub
#Region "RIGHT-CLICK IN MESSAGE"

    ''' <summary>
    ''' CancelFlag starts True, and each group that is shown clears it. When there is no text
    ''' selection and speech is unavailable, the menu is cancelled instead of opening empty.
    ''' </summary>
    Private Sub ctxRightClickEdit_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ctxRightClickEdit.Opening
        Dim CancelFlag As Boolean

        ' LETS SEE WHICH OPTIONS ARE AVAILABLE OR NOT WHEN THE USER OPENS TEH CONTEXTMENU
        CancelFlag = True

        'DO THE COPY AND DELETE OPTIONS
        If txtMessage.SelectionLength > 0 Then
            ctxCopy.Visible = True
            ctxDupe.Visible = True
            ctxSpeechSep.Visible = True
            CancelFlag = False
        Else
            ctxCopy.Visible = False
            ctxDupe.Visible = False
            ctxSpeechSep.Visible = False

        End If

        If modSubs.SpeechAvailable() Then
            ctxReadAloud.Visible = True
            ctxStopReading.Visible = True
            CancelFlag = False
        Else
            ctxReadAloud.Visible = False
            ctxStopReading.Visible = False
            ' The speech separator ends up visible only when both a text selection exists and
            ' speech is available.
            ctxSpeechSep.Visible = False
        End If

        If CancelFlag Then e.Cancel = True
    End Sub

    Private Sub tsmSelectEmailsListedOnClipboard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmSelectEmailsListedOnClipboard.Click
        SelectFromClipboard()
    End Sub

    Private Sub tsmSelectEarliestDupes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmSelectEarliestDupes.Click
        SelectDupes()
    End Sub

    Private Sub tsmImportMail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmImportMail.Click
        Dim FormImportMail As frmImportMail

        FormImportMail = New frmImportMail
        FormImportMail.ShowDialog()
        ' Cancelled is read before Dispose so the result survives the form's disposal.
        Dim bImportCancelled As Boolean = FormImportMail.Cancelled
        FormImportMail.Dispose()

        If bImportCancelled Then Exit Sub

        'AFTER LETS RESCAN FOLDERS TO PICK UP NEW MSGS
        RescanAllCaches()
    End Sub
#End Region

    Private Sub tsmCreateFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmCreateFolder.Click
        AddFolder("")
    End Sub

    Private Sub tsmMailMerge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmMailMerge.Click
        DoMailMerge()

    End Sub

    Private Sub tsmRescanAllFolders_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmRescanAllFolders.Click
        ClickedRescanFolders()
    End Sub

    Private Sub txtMessage_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles txtMessage.LinkClicked
        ' CLICK HERE TO LAUNCH WEBSITE
        clsShared.cSubs.BusyBGmouse()
        ' The clicked link text is passed as it stands to WebSiteVisit, with a background-busy
        ' cursor shown meanwhile.
        clsShared.cWWW.WebSiteVisit(e.LinkText)
        clsShared.cSubs.NormalMouse()
    End Sub

    Private Sub tsbExit_ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbExit.ButtonClick
        HideForm()
    End Sub

    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        ShowClickedFolder(e.Node)
    End Sub

    ''' <summary>
    ''' Only file drops are accepted, and the Copy effect is refused over the sent items node. Node
    ''' names are compared in lower case, matching how FindNode looks them up. Each node the mouse
    ''' passes over is expanded, and HighlightedRect remembers the last highlighted bounds between
    ''' calls.
    ''' </summary>
    Private Sub TreeView1_DragOver(sender As Object, e As DragEventArgs) Handles TreeView1.DragOver
        If e.Data.GetDataPresent(DataFormats.FileDrop, False) = True Then
            ' copy, otherwise
            e.Effect = DragDropEffects.Copy

            Dim nodeUnderMouse As TreeNode = TreeView1.GetNodeAt( _
                    TreeView1.PointToClient(New Point(e.X, e.Y)))

            If Not (nodeUnderMouse Is Nothing) Then
                If nodeUnderMouse.Name = LCase(SENTITEMSFOLDER) Then e.Effect = DragDropEffects.None

                ' PROVIDE INPUT INTO WHICH FOLDER TO DROP INTO
                nodeUnderMouse.Expand()

                ' TO AVOID FLICKERING
                If HighlightedRect = nodeUnderMouse.Bounds Then Exit Sub
                ' Invalidating the old rectangle makes the tree repaint that area, which erases
                ' the previous highlight.
                If HighlightedRect <> Rectangle.Empty Then _
                    TreeView1.Invalidate(HighlightedRect)

                ' SET THIS ONE
                HighlightedRect = nodeUnderMouse.Bounds

                ' TO INDICTAE THAT IT HAS RECEIVED FOCUS
                ' An alpha of 64 out of 255 lets the node text show through the highlight colour.
                Using g As Graphics = Drawing.Graphics.FromHwnd(TreeView1.Handle), _
                        br As New SolidBrush(Color.FromArgb(64, _
                        Color.FromKnownColor(KnownColor.Highlight)))
                    ' The highlight is drawn straight onto the tree's window, so it lasts only
                    ' until that area is next repainted.
                    g.FillRectangle(br, HighlightedRect)
                End Using

            Else
                ' the mouse is off or not over a node - must unhighlight the last one drawn when it moved on
                If HighlightedRect <> Rectangle.Empty Then _
                    TreeView1.Invalidate(HighlightedRect)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Erases the last highlight, because DragOver is no longer called once the mouse has left.
    ''' </summary>
    Private Sub TreeView1_DragLeave(sender As Object, e As EventArgs) Handles TreeView1.DragLeave
        ' cleanup any highlighting if the mouse leaves the treeview
        If HighlightedRect <> Rectangle.Empty Then _
            TreeView1.Invalidate(HighlightedRect)
    End Sub

    ''' <summary>
    ''' Each stored value falls back to the current or minimum size when the setting is absent.
    ''' Window placement and column widths for all three lists are read under fixed keys.
    ''' </summary>
    Private Sub ReadWindowSettings()
        Dim ex As Exception


        ' READ POSITION SETTINGS FOR FORM AND GRID
        Try
            ' Any exception here is ignored. If the first assignment throws, the second splitter
            ' is left unchanged too.
            Splitter1.SplitPosition = clsShared.cSettings.sGet("Splitter1Pos", Splitter1.SplitPosition)
            Splitter2.SplitPosition = clsShared.cSettings.sGet("Splitter2Pos", Splitter2.SplitPosition)
        Catch ex
        End Try

        TreeView1.Height = clsShared.cSettings.sGet("TreeViewHeight2", TreeView1.MinimumSize.Height)
        ListServerMail.Height = clsShared.cSettings.sGet("ServerListHeight2", ListServerMail.MinimumSize.Height)

        clsShared.cSettings.ReadWindowSettings("Mailer2", Me, True)

        clsShared.cSettings.ReadColumnSettings("MLR_COL", ListView1)
        clsShared.cSettings.ReadColumnSettings("MAIN_COL", ListServerMail)
        clsShared.cSettings.ReadColumnSettings("EVENTS_COL", ListEvents)
    End Sub

    Private Sub SplitPanelMsgsPreview_Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles SplitPanelMsgsPreview.Paint

    End Sub

    Private Sub tsmSendOutbound_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmSendOutbound.Click
        RaiseEvent UploadMail()
    End Sub

    Private Sub tsmDLFromAllActive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmDLFromAllActive.Click
        RaiseEvent DownloadMailNoUpload()
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Relies on a focused item, which the Opening handler ensures by hiding this entry when none
    ''' is focused. The full message is read and the bounce event is raised to the Sender address.
    ''' </summary>
    Private Sub ctxBounceToSender_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxBounceToSender.Click
        Dim Msg As clsMessage
        Dim Email As String

        Msg = ReadFullMessage(CType(ListView1.FocusedItem.Tag, String))
        Email = ExtractEmail(Msg.Sender)
        RaiseEvent BounceMessage(Msg, Email)

        MsgBox("Selected message has been bounced. If you change your mind, delete the outbound message before you do another 'send/receive mail'")

    End Sub

    Private Sub CheckForUpdatToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckForUpdatToolStripMenuItem.Click
        RaiseEvent CheckForUpdate()
    End Sub

    ''' <summary>
    ''' Skips caches that were never filled and passes EvenIfUnchanged through to WriteCache.
    ''' </summary>
    Private Sub WriteAllCaches(ByVal EvenIfUnchanged As Boolean)
        Dim cacheOnce As clsCache

        For Each cacheOnce In Caches
            If cacheOnce.CacheFilled Then
                cacheOnce.WriteCache(EvenIfUnchanged)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Strips the root folder and the file name, leaving the folder path relative to the root. The
    ''' filename must start with ROOTMESSAGEFOLDER and contain a separator after it. If the root
    ''' were "C:\Mail", then "C:\Mail\Inbox\Work\100.msg" would become "Inbox\Work\100.msg" and then
    ''' "Inbox\Work".
    ''' </summary>
    Private Function ExtractFoldernameFromMsgFile(ByVal MsgFilename As String) As String
        Dim sFoldername As String

        sFoldername = Mid(MsgFilename, Len(ROOTMESSAGEFOLDER) + 1)            ' SO uniqueID\blah\100.msg becomes blah\100
        If sFoldername.StartsWith(SEPCHAR) Then
            sFoldername = Mid(sFoldername, 2)
        End If
        sFoldername = Microsoft.VisualBasic.Left(sFoldername, InStrRev(sFoldername, SEPCHAR) - 1)
        ExtractFoldernameFromMsgFile = sFoldername
    End Function

    Private Sub RescanToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RescanToolStripMenuItem.Click
        Dim Node As TreeNode
        Node = TreeView1.SelectedNode
        ' Reloads the selected folder in the same way as clicking its node.
        If Node IsNot Nothing Then ShowClickedFolder(Node)
    End Sub

    ''' <summary>
    ''' Stops any list fill already running before starting the new one, so two fills don't mix
    ''' items. Tree redrawing is suspended across the fill and the node expansion.
    ''' </summary>
    Private Sub ShowClickedFolder(ByRef Node As System.Windows.Forms.TreeNode)
        TreeView1.BeginUpdate()
        cDelay.DoEvents()

        cMailer.StopPopulating()
        clsShared.cSubs.BusyBGmouse()
        PopulateListView(CType(Node.Tag, String), Node.Name)
        clsShared.cSubs.NormalMouse()

        Node.Expand()

        TreeView1.EndUpdate()

        'ListView SO KEYSTROKES DIRECTED AT LISTVIEW 
        ' INSTEAD OF TREEVIEW TO SELECT NODE IF 
        ' TREEVIEW HAS FOCUS
        ListView1.Focus()
        cDelay.DoEvents()

    End Sub

    Private Sub ListEvents_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListEvents.DoubleClick
        Dim EventID As String
        If ListEvents.FocusedItem Is Nothing Then Exit Sub
        ' The item's Name holds the event ID passed to EditEvent.
        EventID = ListEvents.FocusedItem.Name
        RaiseEvent EditEvent(EventID)
    End Sub

    Private Sub ViewSourceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewSourceToolStripMenuItem.Click
        Dim MsgID As String

        If ListServerMail.FocusedItem Is Nothing Then Exit Sub

        ' The server list item's Name is the message ID. Items with an empty Name raise nothing.
        MsgID = ListServerMail.FocusedItem.Name
        If Not (MsgID = vbNullString) Then RaiseEvent ViewMessageSource(MsgID)

    End Sub


    ''' <summary>
    ''' Trailing separators are removed and the name is lowercased, so "Inbox\" matches the node
    ''' "inbox". Find searches every level and the first match wins. When nothing matches, a new
    ''' TreeNode that is not in the tree is returned instead of Nothing; after an exception, the
    ''' result is Nothing.
    ''' </summary>
    Private Function FindNode(ByVal Folder As String) As TreeNode
        Dim foundNodes() As TreeNode     'ARRAY OF NODES, NOT A SINGLE NODE

        ' LETS FIND THE NODE WITH A FOLDERNAME = FOLDER
        Folder = clsShared.cFile.RemoveSlashFromEnd(Folder)
        ' CAREFUL: TREENODE COLLECTION ITSELF IS FLAGGED CASE INSENSATIVE BUT NAME IS 
        'NOT. SO AM GOING TO CASE ALL THE NAMES AND PATHS IN TREENODE COLLECTION TO LOWERCASE
        FindNode = Nothing
        Try
            foundNodes = TreeView1.Nodes.Find(Folder.ToLower, True)
            If foundNodes.Length = 0 Then
                FindNode = New TreeNode
                Exit Function
            End If
            FindNode = foundNodes(0)

        Catch ex As Exception
            clsShared.cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Function

    Private Sub txtMessage_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMessage.TextChanged

    End Sub

#Region "USERCONTROL-DEFINED EVENTS USED AS PNLDOWNLOADCOPY EVENTS"

    Private Sub DownloadCopyToInboxToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownloadCopyToInboxToolStripMenuItem.Click
        Dim colIDs As Collection

        ' Can be an empty collection when no selected item has an ID, and it is raised even then.
        colIDs = SelectedMessageIDs()
        RaiseEvent DownloadCopyToInbox(colIDs)
    End Sub

    ''' <summary>
    ''' Collects the Name of each selected server message, skipping empty names, in selection order.
    ''' </summary>
    Private Function SelectedMessageIDs() As Collection
        Dim colIDs As New Collection
        Dim liSingleListItem As ListViewItem
        Dim sID As String
        For Each liSingleListItem In ListServerMail.SelectedItems
            sID = liSingleListItem.Name
            If Not (sID = vbNullString) Then
                colIDs.Add(sID)
            End If
        Next

        Return colIDs
    End Function
#End Region

    Private Sub ListEvents_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListEvents.SelectedIndexChanged

    End Sub

    Private Function SelectedNodeFolder() As String
        Dim Folder As String

        ' Needs a selected node and returns the folder path kept in its Tag.
        Folder = CType(TreeView1.SelectedNode.Tag, String)
        Return Folder
    End Function

    Private Sub ReadAloudToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReadAloudToolStripMenuItem.Click
        ' Speech availability is checked again here because the menu's enabled state was set when
        ' the menu opened.
        If modSubs.SpeechAvailable() Then cSpeech.Say(txtMessage.Text)
    End Sub

    Private Sub tsmClearFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmClearFilter.Click
        txtSearchString.Text = ""
    End Sub

    Private Sub txtSearchString_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSearchString.Click

    End Sub

    ''' <summary>
    ''' Shows progress as "Counter / Total", for example "3 / 10". The status strip is refreshed and
    ''' events are pumped so the display updates during a long run. Any exception here is ignored so
    ''' a progress update never stops the caller.
    ''' </summary>
    Private Sub cMailer_Progress(ByVal Counter As Integer, ByVal Total As Integer) Handles cMailer.Progress
        Try
            tssLeft.Text = Counter & " / " & Total
            StatusStrip1.Refresh()
            cDelay.RegularDoEvents()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Both auto-reply items share this handler, and the clicked item's text is the reply passed to
    ''' AutoReplyToMessage. Nothing happens without a current message; otherwise the selected
    ''' messages are then marked as read.
    ''' </summary>
    Private Sub tsmAuto1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmAuto1.Click, tsmAuto2.Click
        Dim menuItem As ToolStripMenuItem
        Dim sRes As String

        menuItem = CType(sender, ToolStripMenuItem)
        If CurrentMessage Is Nothing Then Exit Sub

        sRes = menuItem.Text
        AutoReplyToMessage(CurrentMessage, sRes)
        MarkSelectedReadUnread(True)
    End Sub

End Class
