' Handles the mailer window's own events: keyboard shortcuts, list clicks, sorting, dragging and
' timers, passing work to helper routines in the class or raising events for the send and receive
' side. Load builds the three list sorters, restores the window, fills the suggestion and bug
' menus and creates cMailer, while cMailer_FinishedAddingFolders later selects the Inbox and sets
' Loaded. AddNewMessage keeps the counters cache, the message cache and the visible list in step
' as mail arrives. Most handlers log errors through cLog and resume at the next statement, and a
' user close hides the form instead of closing it.
Option Strict Off
Option Explicit On

Imports Spacejock
Imports SJZip
Imports SJMail
Imports SJMail.modLoadSaveMsg
Imports SJVars
Imports SJVars.clsShared
Imports yMail2.modGlobals
Imports yMail2.modSubs
Imports yMail2.modMailSendReceive
Imports yMail2.modAttachments
Imports yMail2.modSpeech
Imports yMail2.modSettings

Partial Friend Class frmMailer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Records an arriving message in the counters cache and message cache, then adds it to
    ''' ListView1 only when the selected tree node is the message's folder; otherwise only that
    ''' folder's node is refreshed. An empty MessagePath files the message under the Inbox.
    ''' </summary>
    Public Sub AddNewMessage(ByVal MessageFilename As String, ByVal MessagePath As String, ByVal cMessage As clsMessage)
        Dim bUserHasClickedOnDifferentNode As Boolean

        On Error GoTo ErrHandler

        If MessagePath = "" Then
            MessagePath = INBOXFOLDER
        End If

        'Reflect the new message in the counters cache
        cCounters.AddToUnreadTag(MessagePath, 0)
        ' A missing receive date is stamped with the current local time in year-month-day
        ' hour:minute:second form, which sorts correctly as plain text.
        If cMessage.ReceiveDate = "" Then cMessage.ReceiveDate = Format(Now, "yyyy-MM-dd HH:mm:ss")

        'add the new message to the last message cache, but check if the user has selected a different folder
        cMessage.Colour = cMailer.SetAgeColour(cMessage)
        ' The age colour is set first so that the entries recorded by both cache calls already
        ' carry it.
        cCounters.AddToLastMessageTag(MessagePath, cMessage)
        AddMsgToCache(cMessage)

        If Not TreeView1.SelectedNode Is Nothing Then
            ' Both paths get a trailing slash before comparison, so a folder name written with or
            ' without one still matches.
            If cText.StringsEqual(cFile.AddSlashIfMissing(TreeView1.SelectedNode.Name), cFile.AddSlashIfMissing(MessagePath)) Then
                ' Filename is assigned only on this branch, just before the message is shown in
                ' the list.
                cMessage.Filename = MessageFilename
                AddMessageToListView(cMessage)
                UpdateNode(TreeView1.SelectedNode)
                ' The new row is the last one in Items, so scrolling to it brings the arrival into
                ' view.
                ListView1.Items(ListView1.Items.Count - 1).EnsureVisible()
            Else
                bUserHasClickedOnDifferentNode = True
            End If
        Else
            bUserHasClickedOnDifferentNode = True
        End If

        If bUserHasClickedOnDifferentNode = True Then
            Dim tvn As TreeNode
            ' FindNode returns Nothing for a folder missing from the tree, and then no node is
            ' refreshed.
            tvn = FindNode(MessagePath) '<-- looks like move to function required
            If Not tvn Is Nothing Then
                UpdateNode(tvn)
            End If
        End If
        Exit Sub

ErrHandler:
        ' Resume Next means a failing step is logged and the remaining steps still run.
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub

    ''' <summary>
    ''' Clicking the current sort column flips its direction; clicking another column sorts that one
    ''' ascending, so two clicks on column 2 give ascending and then descending.
    ''' </summary>
    Private Sub ListServerMail_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListServerMail.ColumnClick
        'For Multiple column sort.
        If e.Column = lvwServerSorter.SortColumn Then
            'Reverse the current sort direction for this column.
            If (lvwServerSorter.Order = Windows.Forms.SortOrder.Ascending) Then
                lvwServerSorter.Order = Windows.Forms.SortOrder.Descending
            Else
                lvwServerSorter.Order = Windows.Forms.SortOrder.Ascending
            End If
        Else
            'Set the column number that is to be sorted; default to ascending.
            lvwServerSorter.SortColumn = e.Column
            lvwServerSorter.Order = Windows.Forms.SortOrder.Ascending
        End If

        'Perform the sort with these new sort options.
        ListServerMail.ListViewItemSorter = lvwServerSorter
        ListServerMail.Sort()
    End Sub

    Private Sub ListServerMail_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListServerMail.DoubleClick
        DLAndReadSelectedMsg()
    End Sub

    ''' <summary>
    ''' Works only when ListView1 has a focused item: Ctrl+U marks unread, Ctrl+R read, Ctrl+W
    ''' replies to the open message, Ctrl+J marks junk and Ctrl+G marks not junk.
    ''' </summary>
    Private Sub frmMailer_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If ListView1.FocusedItem Is Nothing Then Exit Sub
        If eventArgs.Control = True Then
            If eventArgs.KeyCode = System.Windows.Forms.Keys.U Then
                eventArgs.Handled = True
                MarkSelectedReadUnread((False))
            End If
            If eventArgs.KeyCode = System.Windows.Forms.Keys.R Then
                eventArgs.Handled = True
                MarkSelectedReadUnread((True))
            End If
            If eventArgs.KeyCode = System.Windows.Forms.Keys.W Then
                eventArgs.Handled = True
                ' The reply is skipped when no message is loaded as CurrentMessage.
                If Not CurrentMessage Is Nothing Then
                    ReplyToMessage(CurrentMessage, False, False)
                End If
            End If
            If eventArgs.KeyCode = System.Windows.Forms.Keys.J Then
                eventArgs.Handled = True
                MarkSelectedAsJunkOrNot(True)
            End If
            If eventArgs.KeyCode = System.Windows.Forms.Keys.G Then
                eventArgs.Handled = True
                MarkSelectedAsJunkOrNot(False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Ctrl+Space hides the window and raises ShowScanner, and the checks below still run. Ctrl+U
    ''' with text selected in txtMessage opens that text as a web address; the KeyDown handler also
    ''' reacts to Ctrl+U by marking unread.
    ''' </summary>
    Private Sub frmMailer_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' Ctrl is read from the live keyboard state here, not from eventArgs as in the checks
        ' below.
        If My.Computer.Keyboard.CtrlKeyDown And eventArgs.KeyCode = System.Windows.Forms.Keys.Space Then
            eventArgs.Handled = True
            HideForm()
            RaiseEvent ShowScanner()

        End If
        Dim sURL As String
        Dim ControlKeyPressed As Boolean
        If eventArgs.Control = True Then
            ControlKeyPressed = True
        Else
            ControlKeyPressed = False
        End If

        If eventArgs.Control = True AndAlso eventArgs.KeyCode = Windows.Forms.Keys.U AndAlso txtMessage.SelectionLength > 0 Then

            sURL = cWWW.CombineAndCleanURL(txtMessage.SelectedText)
            cWWW.WebSiteVisit(Me.Handle.ToInt32, sURL)
        End If

        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then
            eventArgs.Handled = True
            StartIconFlash()
            ' The finished flag is cleared before either download event is raised.
            FinishedDownloading = False
            ' Ctrl+F2 raises DLWithClear and plain F2 raises DownloadMailNoUpload; both start the
            ' icon flashing and switch the toolbar button to the stop image.
            If ControlKeyPressed = True Then
                RaiseEvent DLWithClear()
            Else
                RaiseEvent DownloadMailNoUpload()
            End If
            tsbSendRcv.Image = My.Resources.yMail_Stop
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F3 Then
            eventArgs.Handled = True
            RaiseEvent UploadMail()
        End If

        ' Ctrl+F5 runs DoScanDelete and plain F5 runs DoScan.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F5 Then
            eventArgs.Handled = True
            If ControlKeyPressed = True Then
                DoScanDelete()
            Else
                DoScan()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same toggle rules as the server list, but lvwColumnSorter was attached at load, so only Sort
    ''' is needed.
    ''' </summary>
    Private Sub ListView1_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick
        'For Multiple column sort.
        If e.Column = lvwColumnSorter.SortColumn Then
            'Reverse the current sort direction for this column.
            If (lvwColumnSorter.Order = Windows.Forms.SortOrder.Ascending) Then
                lvwColumnSorter.Order = Windows.Forms.SortOrder.Descending
            Else
                lvwColumnSorter.Order = Windows.Forms.SortOrder.Ascending
            End If
        Else
            'Set the column number that is to be sorted; default to ascending.
            lvwColumnSorter.SortColumn = e.Column
            lvwColumnSorter.Order = Windows.Forms.SortOrder.Ascending
        End If

        ' Perform the sort with these new sort options.
        ListView1.Sort()

    End Sub

    ''' <summary>
    ''' Each selected item's Tag holds its message file path, and these paths become FileDrop data
    ''' so a drop target receives copies of the files. With nothing selected the array is sized to
    ''' -1, which yields an empty array.
    ''' </summary>
    Private Sub ListView1_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles ListView1.ItemDrag

        Dim sData() As String
        Dim li As ListViewItem
        ReDim sData(Me.ListView1.SelectedItems.Count - 1)
        Dim i As Integer
        i = 0
        For Each li In ListView1.SelectedItems
            sData(i) = CStr(li.Tag)
            i = i + 1
        Next

        Dim dta As DataObject = New DataObject(DataFormats.FileDrop, sData)
        DoDragDrop(dta, DragDropEffects.Copy)

    End Sub

    ''' <summary>
    ''' Ctrl+A selects every message in the list.
    ''' </summary>
    Private Sub ListView1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ListView1.KeyDown
        Dim li As ListViewItem
        If (eventArgs.KeyCode = System.Windows.Forms.Keys.A) And eventArgs.Control = True Then
            For Each li In ListView1.Items
                li.Selected = True
            Next
        End If
    End Sub

    Public Sub ctxRcvDelSpecific_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' The clicked menu item's Tag is converted to an integer and passed with the event;
        ' ctxRcvSpecific, ctxDelFromSpecific and ctxScanSpecific follow the same pattern.
        RaiseEvent SendRcvDelSpecific(CInt(eventSender.tag))
    End Sub

    Public Sub ctxRcvSpecific_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        RaiseEvent DLFrom(CInt(eventSender.tag))

    End Sub

    Private Sub frmMailer_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error GoTo ErrHandler

        cLog.AddAction("Loading Mailer Form", "", "")

        ' SuppressTagCombo is True only while the blank first entry is inserted into cmbTags.
        SuppressTagCombo = True
        cmbTags.Items.Insert(0, "")
        SuppressTagCombo = False

        Icon = My.Resources.yMail_BlueYIco
        cLang.TranslateForm((Me))
        cFormFont.SetFormFont(Me, cFormFont.DefaultUIFont.Name, cFormFont.DefaultUIFont.Size)

        ' The message list sorter starts with no column or order set, unlike the server list
        ' sorter below.
        lvwColumnSorter = New clsListViewSort
        ListView1.ListViewItemSorter = lvwColumnSorter

        'Create an instance of a ListView column sorter and assign it
        'to the ListView control.
        lvwServerSorter = New clsListViewSort
        ListServerMail.ListViewItemSorter = lvwServerSorter

        'Default Sorter to Ascending order.
        lvwServerSorter.Order = Windows.Forms.SortOrder.Ascending
        lvwServerSorter.SortColumn = 0
        'Perform Default sort.
        ListServerMail.Sort()

        ' The events list gets its sorter but no initial sort.
        lvwEventSorter = New clsListViewSort
        ListEvents.ListViewItemSorter = lvwEventSorter
        cMime = New clsMime


        cLog.AddAction("Setting Window state", "", "")
        ReadWindowSettings()

        ctxAddSuggestionTo.Visible = True
        ctxAddBugTo.Visible = True
        ctxOpenInCMS.Visible = True

        ' The suggestion and bug menus are each filled from a text file in DATAFOLDER; the last
        ' argument is False for suggestions and True for bugs.
        Dim sPathToSuggestionFile As String = IO.Path.Combine(DATAFOLDER, "SuggestionFiles.txt")
        FillSuggestionMenu(Me.ctxAddSuggestionTo, sPathToSuggestionFile, False)
        Dim sPathToBugFile As String
        sPathToBugFile = IO.Path.Combine(DATAFOLDER, "BugFiles.txt")
        FillSuggestionMenu(Me.ctxAddBugTo, sPathToBugFile, True)

        ' tsbRMP is enabled exactly when NoRMP is False.
        If NoRMP = True Then
            Me.tsbRMP.Enabled = False
        Else
            Me.tsbRMP.Enabled = True
        End If

        cLog.AddAction("Setting up account menus", "", "")
        SetupAccountMenus()
        SetFontSizes()

        ' cMailer is created last, after the menus and sorters are ready. Inbox selection and the
        ' Loaded flag are handled in cMailer_FinishedAddingFolders, not here.
        cMailer = New clsMailer
        cLog.AddAction("Populating folders", "", "")
        cMailer.PopulateFolders(False)

        Exit Sub
ErrHandler:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub

    Private Sub cMailer_FolderMessageCount(ByVal MessageCount As Integer) Handles cMailer.FolderMessageCount

        On Error GoTo ErrHandler

        ' A count of 501 adds the archive hint as well, while 500 does not; the hint is also
        ' skipped when ShowUnreadOnly is on for the selected folder. Nothing here clears the hint
        ' once it is shown.
        tssLeft.Text = MessageCount & " messages"
        If MessageCount > 500 Then
            If Not TreeView1.SelectedNode Is Nothing Then
                Dim sFolder As String
                sFolder = TreeView1.SelectedNode.Name
                If Not ShowUnreadOnly(sFolder) Then 'Check to see if the skip large folders check box has been set, that forces us into unread only mode in this folder
                    tssMiddle.Text = "Speed the program up by using 'Archive old mail'"

                End If
            End If
        End If

        ' Lets the window process pending messages while folders are counted.
        cDelay.RegularDoEvents()

        Exit Sub
ErrHandler:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub

    Private Sub cMailer_FinishedAddingFolders() Handles cMailer.FinishedAddingFolders
        On Error GoTo ErrHandler
        cLog.AddAction("Finished adding folders", "", "")
        ' If the Inbox is missing, the folders are rebuilt with PopulateFolders(True) and looked
        ' up again below, because the rebuild replaces the tree nodes. Loaded is set even if the
        ' second lookup also fails.
        TreeView1.SelectedNode = FindNode(INBOXFOLDER)
        If TreeView1.SelectedNode Is Nothing Then
            cLog.AddAction("Inbox not found, rescanning", "", "")
            cMailer.PopulateFolders(True)
        End If
        Loaded = True 'do this here as the load screen will finish now
        cLog.AddAction("Populating message folder", "", "")
        TreeView1.SelectedNode = FindNode(INBOXFOLDER)
        UpdateNodes()
        DisplaySpecialCounts()

        Exit Sub
ErrHandler:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub

    ''' <summary>
    ''' Speech stops on every close. Only a close by the user is cancelled and turned into a hide,
    ''' so other close reasons shut the form down.
    ''' </summary>
    Private Sub frmMailer_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If SpeechAvailable() Then
            cSpeech.StopSpeaking()
        End If
        If eventArgs.CloseReason = CloseReason.UserClosing Then
            eventArgs.Cancel = True
            HideForm()
        End If


    End Sub

    Private Sub frmMailer_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Loaded goes back to False once the form is really closed.
        Loaded = False
    End Sub

    ''' <summary>
    ''' Marks the selection read, then opens the focused message in a new frmEmail. The item's Tag
    ''' is the file path, and a non-empty item Name is passed as the folder to ReadFullMessage.
    ''' </summary>
    Private Sub ListView1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListView1.DoubleClick
        On Error GoTo ErrHandler

        Dim sFolder As String = ""
        MarkSelectedReadUnread(True)
        Dim oMessage As clsMessage
        Dim ThePath As String
        Dim UseFolder As Boolean

        ThePath = CStr(ListView1.FocusedItem.Tag)

        If ListView1.FocusedItem.Name = "" Then
            UseFolder = False
        Else
            UseFolder = True
        End If
        If UseFolder Then
            sFolder = ListView1.FocusedItem.Name
            oMessage = ReadFullMessage(ThePath, sFolder)
        Else
            oMessage = ReadFullMessage(ThePath)
        End If

        Dim NewMessageForm As New frmEmail
        ' The SavedReply handler is attached before ReadMessage, so a reply saved from the new
        ' form reaches fEmail_SavedReply.
        AddHandler NewMessageForm.SavedReply, AddressOf fEmail_SavedReply
        NewMessageForm.ReadMessage(oMessage)

        Exit Sub
ErrHandler:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub

    Private Sub ListView1_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ListView1.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Integer division by &H10000 moves the modifier bits down, giving Shift 1, Ctrl 2 and Alt
        ' 4. Delete alone is &H2E, so Shift is 0; Ctrl+Delete is &H2002E, so Shift is 2 and no
        ' delete happens.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim oMessage As clsMessage
        Dim i As Short

        On Error GoTo ErrHandler
        Dim OldRow As Short
        Dim NewFilename As String

        If ListView1.FocusedItem Is Nothing Then Exit Sub
        OldRow = ListView1.FocusedItem.Index

        If KeyCode = System.Windows.Forms.Keys.Delete And Shift = 0 Then
            KeyCode = CSng(0)

            cSubs.BusyMouse()
            ' Runs from the last selected item to the first because each pass removes an item, and
            ' a forward loop would skip items.
            For i = ListView1.SelectedItems.Count - 1 To 0 Step -1
                Dim sDeleteFile As String
                sDeleteFile = CStr(ListView1.SelectedItems(i).Tag)
                RemoveMsgFromCache(CStr(TreeView1.SelectedNode.Tag), sDeleteFile)
                ' In the folder tagged "Deleted" the file is erased for good; anywhere else it is
                ' moved into TRASHFOLDER.
                If TreeView1.SelectedNode.Tag = "Deleted" Then
                    cFile.EraseFile(sDeleteFile)
                Else
                    NewFilename = IO.Path.Combine(TRASHFOLDER, cFile.FileOnly(sDeleteFile))
                    ' filecounter is declared inside the loop without an initializer, so VB keeps
                    ' its value from one deleted file to the next.
                    Dim filecounter As Short
                    Dim sFileOnly As String
                    ' On a name clash, an underscore and counter are added: abc.eml becomes
                    ' abc_1.eml, and if that exists, ".eml" is stripped from abc_1.eml and _2
                    ' appended, giving abc_1_2.eml.
                    While cFile.FileExists(NewFilename)
                        filecounter += 1
                        sFileOnly = Replace(cFile.FileOnly(NewFilename), ".eml", "")
                        NewFilename = IO.Path.Combine(cFile.PathOnly(NewFilename), sFileOnly & "_" & filecounter & "." & cFile.ExtOnly(NewFilename))
                    End While
                    cFile.MoveFile(sDeleteFile, NewFilename)
                    'mark the original as read in the source folder
                    oMessage = ReadMessageHeader(NewFilename)
                    ' An unread message lowers the unread count of the folder it came from and is
                    ' saved in the trash marked as read; a read one is only cached.
                    If Not oMessage.Read Then
                        cCounters.RemoveFromUnreadTag(cFile.PathOnly(CStr(ListView1.SelectedItems(i).Tag)), 0)
                        oMessage = ReadFullMessage(NewFilename)
                        oMessage.Read = True
                        AddMsgToCache(oMessage)
                        SaveMessage(oMessage)
                    Else
                        AddMsgToCache(oMessage)
                    End If
                End If

                ListView1.SelectedItems(i).Remove()
                cDelay.RegularDoEvents()

            Next i
            ' Caches for the current folder and the trash are rescanned once after the loop, then
            ' node counts and the preview are refreshed.
            RescanCache(CStr(TreeView1.SelectedNode.Name), TreeView1.SelectedNode.Tag)
            RescanCache(TRASHFOLDER, "deleted")
            UpdateNodes()
            cSubs.NormalMouse()
            ListView1.Refresh()
            MessagePreview()
        End If

        Select Case KeyCode
            ' Navigation keys preview whichever item now has focus.
            Case System.Windows.Forms.Keys.Up, System.Windows.Forms.Keys.Down, System.Windows.Forms.Keys.PageDown, System.Windows.Forms.Keys.PageUp, System.Windows.Forms.Keys.Home, System.Windows.Forms.Keys.End
                KeyCode = CSng(0)
                OldRow = ListView1.FocusedItem.Index
                ListView1.FocusedItem = ListView1.Items(OldRow)
                MessagePreview()
        End Select


        Exit Sub
ErrHandler:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub

    ''' <summary>
    ''' A right click focuses the item under the pointer and previews it only if it differs from
    ''' CurrentMessage's file. A left click previews only without Ctrl or Shift, so extending a
    ''' selection doesn't change the preview.
    ''' </summary>
    Private Sub ListView1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseUp
        On Error GoTo ErrHandler

        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
            If ListView1.FocusedItem Is Nothing Then
                ListView1.FocusedItem = ListView1.GetItemAt(eventArgs.X, eventArgs.Y)
                MessagePreview()
            Else
                ListView1.FocusedItem = ListView1.GetItemAt(eventArgs.X, eventArgs.Y)
                If cText.StringsEqual(CStr(ListView1.FocusedItem.Tag), CurrentMessage.Filename) = False Then
                    MessagePreview()
                End If
            End If
        End If
        If eventArgs.Button = System.Windows.Forms.MouseButtons.Left Then
            If My.Computer.Keyboard.CtrlKeyDown = False And My.Computer.Keyboard.ShiftKeyDown = False Then
                MessagePreview()
            End If
        End If

        Exit Sub
ErrHandler:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub

    ''' <summary>
    ''' An empty ParentNodeName after the dialog closes means no parent was chosen, and nothing is
    ''' created. Otherwise the new path joins the parent node's Name with the new folder name, the
    ''' directory is created and the tree is rebuilt.
    ''' </summary>
    Private Sub AddFolder(ByVal DefaultParentFolder As String)
        'adds a folder to the directory structure and refreshes the treeview
        Dim sNewFolder As String
        Dim dlgNewFolder As New yMail2.frmNewFolder

        Try

            If DefaultParentFolder <> "" Then dlgNewFolder.ShowFolder(DefaultParentFolder)
            dlgNewFolder.ShowDialog()

            If dlgNewFolder.ParentNodeName <> "" Then
                sNewFolder = cFile.PathCombine(FindNode(dlgNewFolder.ParentNodeName).Name, dlgNewFolder.NewFolderName)
                cFile.MkMissingDir(sNewFolder)
                cMailer.PopulateFolders(True)
            End If

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub
    Private Sub tsmAttach_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Val turns a non-numeric Tag into 0.
        Call SaveOrRunAttachment(CurrentMessage, Val(sender.Tag))
    End Sub
    Private Sub ShowBayes()
        On Error GoTo ErrHandler

        fBayes.Show()
        DisplayBayesHint()
        Exit Sub
ErrHandler:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub
    Private Sub EditLocalFilters()
        On Error GoTo ErrHandler
        ' Local filters are shown with True and server filters with False, each form in its own
        ' modal dialog.
        fLocalFilters.DisplayFilters(True)
        fLocalFilters.ShowDialog()

        Exit Sub
ErrHandler:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub
    Private Sub EditServerFilters()
        On Error GoTo ErrHandler
        fFilters.DisplayFilters(False)
        fFilters.ShowDialog()

        Exit Sub
ErrHandler:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub
    Private Sub RescanSingleFolder(ByVal FullPath As String, ByVal Foldername As String)
        cCounters.RemoveUnreadTag(FullPath)
        RescanCache(FullPath, Foldername)
        ' The unread tag is cleared and the cache rescanned first. The path is then lowercased and
        ' stripped of its trailing slash, so "C:\Mail\Inbox\" becomes "c:\mail\inbox", and the
        ' list is refilled only when the selected node's Name equals that form.
        FullPath = LCase(cFile.RemoveSlashFromEnd(FullPath))
        If Not TreeView1.SelectedNode Is Nothing AndAlso TreeView1.SelectedNode.Name = FullPath Then
            PopulateListView(CStr(TreeView1.SelectedNode.Tag), TreeView1.SelectedNode.Name)
        End If
    End Sub
    Private Sub ClickedRescanFolders()
        RescanAllCaches()
    End Sub

    Public Sub ctxDelFromSpecific_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        RaiseEvent ScanDelSpecific(CInt(eventSender.tag))
    End Sub

    Public Sub ctxScanSpecific_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        RaiseEvent ScanSpecific(CInt(eventSender.tag))

    End Sub

    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TimerSpecialCounts.Tick
        On Error GoTo ErrHandler
        ' Special counts are skipped until the tree has at least one node.
        If TreeView1.Nodes.Count > 0 Then
            DisplaySpecialCounts()
        End If

        Exit Sub
ErrHandler:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub

    Private Sub TimerIconFlasher_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TimerIconFlasher.Tick
        ' CurrentIcon alternates between 0 and 1, switching the window icon between the
        ' scan-delete and scan-only images on each tick.
        If CurrentIcon = 0 Then
            Icon = My.Resources.yMail_ScanDelIco
            CurrentIcon = 1
        Else
            CurrentIcon = 0
            Icon = My.Resources.yMail_ScanOnlyIco
        End If
    End Sub

    Private Sub TimerSearchString_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TimerSearchString.Tick
        ' The search text is applied on the timer tick, not on each keystroke.
        ApplySearchString()
    End Sub

End Class
