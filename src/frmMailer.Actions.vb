Option Strict Off
Option Explicit On
Imports RMP3lib.RMPLibrary
Imports SJVars
Imports SJMail
Imports Spacejock

Partial Friend Class frmMailer
    Inherits System.Windows.Forms.Form

    Public Sub SetFontSizes()
        Try
            ' All three controls use NewFontName. The lists use FontSize and the message pane
            ' uses MsgFontSize. A failure is logged and leaves the controls after it with
            ' their previous font.
            ListView1.Font = New System.Drawing.Font(clsShared.cSettings.sGet("NewFontName", DEFAULT_FONT_NAME), CSng(clsShared.cSettings.sGet("FontSize", DEFAULT_FONT_SIZE)), System.Drawing.FontStyle.Regular)
            TreeView1.Font = New System.Drawing.Font(clsShared.cSettings.sGet("NewFontName", DEFAULT_FONT_NAME), CSng(clsShared.cSettings.sGet("FontSize", DEFAULT_FONT_SIZE)), System.Drawing.FontStyle.Regular)
            txtMessage.Font = New System.Drawing.Font(clsShared.cSettings.sGet("NewFontName", DEFAULT_FONT_NAME), CSng(clsShared.cSettings.sGet("MsgFontSize", DEFAULT_FONT_SIZE)), System.Drawing.FontStyle.Regular)
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub


    Private Sub DisplaySpecialCounts()

        ' Disabling and re-enabling restarts the countdown. A burst of calls therefore
        ' produces one tick about 2000 ms after the last call.
        TimerSpecialCounts.Enabled = False
        TimerSpecialCounts.Enabled = True
        TimerSpecialCounts.Interval = 2000
        cDelay.RegularDoEvents()
    End Sub

    Private Sub RescanAllCaches()

        On Error GoTo L0

        clsShared.cSubs.BusyMouse()

        Dim C As clsCache
        For Each C In Caches
            ' A cache with no path is logged and skipped rather than filled.
            If C.CachePath <> "" Then
                C.FillCache(C.MailFolderName, C.CachePath)
            Else
                clsShared.cLog.AddAction("Cache.CachePath blank in RescanAllCaches", "", "")
            End If
        Next C

        ' The folders and tree nodes are refreshed only after every cache has been refilled.
        cMailer.PopulateFolders(True)

        UpdateNodes()

        clsShared.cSubs.NormalMouse()
        Exit Sub
L0:
        ' Any error is logged and execution resumes at the statement after the one that
        ' failed.
        clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub


    Private Sub MarkSelectedHighPriority()
        MarkPriority((True))

    End Sub

    Private Sub MarkSelectedLowPriority()
        MarkPriority((False))

    End Sub


    Private Sub MarkPriority(ByVal AsHigh As Boolean)

        Dim strMsgID As String
        Dim CurrMailItem As System.Windows.Forms.ListViewItem
        Dim cMessage As clsMessage

        On Error GoTo L0

        ' get the name from the left-hand pane selection
        strMsgID = TreeView1.SelectedNode.Tag
        clsShared.cSubs.BusyMouse()

        For Each CurrMailItem In ListView1.SelectedItems
            cMessage = modLoadSaveMsg.ReadFullMessage(CurrMailItem.Tag)
            If Not cMessage Is Nothing Then
                ' The message is saved and its cache entry updated only when the priority
                ' actually changes.
                If Not cMessage.HighPriority = AsHigh Then
                    cMessage.HighPriority = AsHigh
                    modLoadSaveMsg.SaveMessage(cMessage)
                    MarkMessageInCachePriority(strMsgID, cMessage.Filename, AsHigh)
                End If
                ' The icon is refreshed for every selected item, changed or not.
                SetMailIcon(CurrMailItem, cMessage)

                cMessage = Nothing
            End If
        Next CurrMailItem

        ListView1.Refresh()
        cDelay.DoEvents()

        clsShared.cSubs.NormalMouse()

        Exit Sub
L0:
        clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    Private Sub SetMailIcon(ByRef MailListItem As System.Windows.Forms.ListViewItem, ByRef cMessage As clsMessage)

        Dim high As Boolean
        Dim unread As Boolean
        Dim replied As Boolean
        high = cMessage.HighPriority
        unread = Not cMessage.Read
        replied = cMessage.Replied

        ' Combined states are tested first, so the most specific icon wins.
        If high And unread And replied Then
            MailListItem.ImageKey = "yMail_List_HiRepliedUnread.png"
        ElseIf high And unread Then
            MailListItem.ImageKey = "yMail_List_HiUnread.png"
        ElseIf high And replied Then
            MailListItem.ImageKey = "yMail_List_HiReplied.png"
        ElseIf unread And replied Then
            MailListItem.ImageKey = "yMail_List_UnreadReplied.png"
        ElseIf unread Then
            MailListItem.ImageKey = "yMail_List_Unread.png"
        ElseIf replied Then
            MailListItem.ImageKey = "yMail_List_Replied.png"
        Else
            MailListItem.ImageKey = "Blank"
        End If

        ' Spam scores override the status icon. The SaveToSpamFolderScore test runs first, so
        ' a score above both thresholds shows "suspect". Both tests are strict, so a score
        ' equal to a threshold does not trigger them.
        If cMessage.Bayes > SaveToSpamFolderScore Then
            MailListItem.ImageKey = "suspect"
        ElseIf cMessage.Bayes > SpamCutoff Then
            MailListItem.ImageKey = "junk"
        End If

    End Sub

    Private Sub SaveWindowSizes()
        Try
            clsShared.cSettings.sSet("Splitter1Pos", Splitter1.SplitPosition)
            clsShared.cSettings.sSet("Splitter2Pos", Splitter2.SplitPosition)
            clsShared.cSettings.sSet("TreeViewHeight2", TreeView1.Height)

            clsShared.cSettings.StoreWindowSettings("Mailer2", Me)
            clsShared.cSettings.StoreColumnSettings("MLR_COL", ListView1)
            clsShared.cSettings.StoreColumnSettings("MAIN_COL", ListServerMail)
            clsShared.cSettings.StoreColumnSettings("EVENTS_COL", ListEvents)
        Catch ex As Exception

        End Try

    End Sub

    Public Sub ShowEvents(ByRef AllEvents As Collection)

        Dim CurrentEvent As clsEvent
        Dim EventColour As System.Drawing.Color
        Dim CurrentListItem As System.Windows.Forms.ListViewItem

        Try
            ListEvents.SuspendLayout()
            ListEvents.Items.Clear()
            ListEvents.ListViewItemSorter = lvwEventSorter
            ' The order stays None while items are added. It becomes Ascending only
            ' afterwards, so the single Sort call below does the ordering.
            lvwEventSorter.Order = System.Windows.Forms.SortOrder.None

            For Each CurrentEvent In AllEvents
                ' Zero-padding to four digits makes text order match numeric order for 0 to
                ' 9999 days. For example, "0007" sorts before "0012", whereas unpadded "7"
                ' would sort after "12".
                CurrentListItem = ListEvents.Items.Add(CurrentEvent.IDCode, Format(CurrentEvent.DaysLeft, "0000"), "")
                CurrentListItem.Tag = CurrentEvent.IDCode
                CurrentListItem.SubItems.Add(CurrentEvent.DescSingleLine)
                ' Every "/20" is removed, so a date such as 05/03/2025 is shown as 05/03/25.
                CurrentListItem.SubItems.Add(Replace(clsShared.cDateSubs.ShortFormatDate(CurrentEvent.DueDate), "/20", "/"))
                ' Shared-database events are always blue whatever their due date. Otherwise 0
                ' days left is dark red and anything up to 3 is green.
                If CurrentEvent.FromSharedDB Then
                    EventColour = System.Drawing.Color.Blue
                ElseIf CurrentEvent.DaysLeft = 0 Then
                    EventColour = System.Drawing.Color.DarkRed
                ElseIf CurrentEvent.DaysLeft <= 3 Then
                    EventColour = System.Drawing.Color.Green
                Else
                    EventColour = System.Drawing.SystemColors.WindowText
                End If
                CurrentListItem.ForeColor = EventColour
                CurrentListItem.SubItems(1).ForeColor = EventColour
                CurrentListItem.SubItems(2).ForeColor = EventColour
            Next CurrentEvent
            lvwEventSorter.Order = System.Windows.Forms.SortOrder.Ascending
            lvwEventSorter.SortColumn = 0
            ListEvents.Sort()
            ListEvents.ResumeLayout()
        Catch ex As Exception
            clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Public Sub SetupAccountMenus()
        Dim mnuItem As System.Windows.Forms.ToolStripMenuItem
        Dim strAccountTitle As String
        Dim ex As Exception
        Dim ThisAccount As clsAccount

        Try
            ' The first three send/receive entries and the first two entries of each context
            ' submenu are fixed. Only the per-account items after them are removed, so calling
            ' this again does not duplicate accounts.
            While tsbSendRcv.DropDown.Items.Count > 3
                tsbSendRcv.DropDown.Items.RemoveAt(3)
            End While

            tsbSendRcvDel.DropDown.Items.Clear()

            While ctxScanAccount.DropDown.Items.Count > 2
                ctxScanAccount.DropDown.Items.RemoveAt(2)
            End While

            While ctxDelFrom.DropDown.Items.Count > 2
                ctxDelFrom.DropDown.Items.RemoveAt(2)
            End While

            While ctxRcv.DropDown.Items.Count > 2
                ctxRcv.DropDown.Items.RemoveAt(2)
            End While

            While ctxRcvDel.DropDown.Items.Count > 2
                ctxRcvDel.DropDown.Items.RemoveAt(2)
            End While
        Catch ex
            clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        ' Each account has its own Try, so a failure on one account is logged and the
        ' remaining accounts still get their items.
        For Each ThisAccount In cAccounts
            Try
                strAccountTitle = ThisAccount.Title

                mnuItem = New System.Windows.Forms.ToolStripMenuItem()
                mnuItem.Text = "Scan " & strAccountTitle
                ' The click handlers identify the account from this Tag.
                mnuItem.Tag = ThisAccount.ID
                ctxScanAccount.DropDownItems.Add(mnuItem)
                AddHandler mnuItem.Click, AddressOf ctxScanSpecific_Click

                mnuItem = New System.Windows.Forms.ToolStripMenuItem()
                mnuItem.Text = "Clean junk from " & strAccountTitle
                mnuItem.Tag = ThisAccount.ID
                ctxDelFrom.DropDownItems.Add(mnuItem)
                AddHandler mnuItem.Click, AddressOf ctxDelFromSpecific_Click

                mnuItem = New System.Windows.Forms.ToolStripMenuItem()
                mnuItem.Text = "Get mail and clean junk from " & strAccountTitle
                mnuItem.Tag = ThisAccount.ID
                ctxRcvDel.DropDownItems.Add(mnuItem)
                AddHandler mnuItem.Click, AddressOf ctxRcvDelSpecific_Click

                mnuItem = New System.Windows.Forms.ToolStripMenuItem()
                mnuItem.Text = "Send/Receive and delete spam: " & strAccountTitle ' do not change these titles
                mnuItem.Tag = ThisAccount.ID
                tsbSendRcvDel.DropDown.Items.Add(mnuItem)
                AddHandler mnuItem.Click, AddressOf ctxRcvDelSpecific_Click

                mnuItem = New System.Windows.Forms.ToolStripMenuItem()
                mnuItem.Text = "Send/Receive: " & strAccountTitle
                mnuItem.Tag = ThisAccount.ID
                tsbSendRcv.DropDown.Items.Add(mnuItem)
                AddHandler mnuItem.Click, AddressOf ctxRcvSpecific_Click

                mnuItem = New System.Windows.Forms.ToolStripMenuItem()
                mnuItem.Text = "Get mail from " & strAccountTitle
                mnuItem.Tag = ThisAccount.ID
                ctxRcv.DropDownItems.Add(mnuItem)
                AddHandler mnuItem.Click, AddressOf ctxRcvSpecific_Click

            Catch ex
                clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try
        Next

    End Sub

    Private Sub DoScan()
        RaiseEvent Scan()
    End Sub

    Private Sub DoScanDelete()
        RaiseEvent ScanDel()
    End Sub

    Private Sub DoMailMerge()

        On Error GoTo L0

        Dim strSubject As String
        Dim strBody As String
        Dim lngPosition As Integer
        Dim strSubjLast As String
        Dim Message As clsMessage
        Dim NumErrors As Integer
        Dim NumSuccess As Integer
        Dim FormMM As frmMailMerge
        Dim mailer As clsSendmailWrapperNew
        Dim strData As String
        Dim i As Short
        Dim j As Short

        strSubject = ""
        strSubjLast = ""
        strData = ""

        Message = New clsMessage()

        FormMM = New frmMailMerge
        FormMM.ShowDialog()

        If Not FormMM.GoAhead Then Exit Sub

        Dim strEmailTemplate As String
        Dim strDataFile As String
        Dim CurAccount As clsAccount

        strEmailTemplate = FormMM.txtTemplateFile.Text
        strDataFile = FormMM.txtDataFile.Text
        CurAccount = FormMM.cmbAccount.SelectedItem

        If CurAccount Is Nothing Then
            MsgBox("You must select a sending account")
            Exit Sub
        End If

        clsShared.cFile.LoadTextFile(strEmailTemplate, strSubject, False)

        clsShared.cFile.LoadTextFile(strDataFile, strData, False)

        If strSubject = "" Or strData = "" Then
            MsgBox("Error: One or both files are empty.")
            Exit Sub
        End If

        ' The template must begin with "Subject:" (any case) at the very first character to
        ' have a subject. Otherwise the user is asked whether to send without one.
        If InStr(1, strSubject, "Subject:", CompareMethod.Text) <> 1 Then
            If MsgBox("Warning: Your email will have no subject line. Continue anyway?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If
        Else
            ' Only the text before the first CR is kept as the template's subject line.
            strSubjLast = Microsoft.VisualBasic.Left(strSubject, InStr(strSubject, vbCr) - 1)
        End If

        Dim strLines() As String
        Dim strColumns() As String
        Dim strHeadings() As String
        Dim EmailField As Short

        strLines = Split(strData, vbCrLf)
        strHeadings = Split(strLines(0), ",")
        EmailField = -1
        For i = 0 To UBound(strHeadings)
            If Trim(UCase(strHeadings(i))) = "$EMAIL" Then
                EmailField = i
                Exit For
            End If
        Next

        If EmailField = -1 Then
            MsgBox("Error: Your mail merge data file must contain an $EMAIL field")
            Exit Sub
        End If

        clsShared.cSubs.BusyMouse()

        mailer = New clsSendmailWrapperNew
        For i = 1 To UBound(strLines)
            strBody = strSubject
            strColumns = Split(strLines(i), ",")
            If strColumns.Length > strHeadings.Length Then
                For j = strHeadings.Length + 1 To strColumns.Length
                    strColumns(strHeadings.Length - 1) &= "," & strColumns(j - 1)
                Next
            End If
            ' Rows with fewer columns than headings are skipped and count as neither success
            ' nor error. A blank last line is one such row when there are two or more
            ' headings.
            If strColumns.Length >= strHeadings.Length Then ' prevent error with corrupted incoming data file
                For j = 0 To UBound(strHeadings)
                    ' Each heading is used untrimmed as literal search text and replaced
                    ' everywhere in the template, ignoring case. The replacement is the
                    ' trimmed column value. For example, heading "$NAME" and value " Ann "
                    ' turn every "$name" into "Ann".
                    strBody = Replace(strBody, strHeadings(j), Trim(strColumns(j)), 1, -1, CompareMethod.Text)
                Next j

                ' One clsMessage instance is reused for every row. The fields set below are
                ' overwritten each time, and any field not set here keeps its earlier value.
                Message.FromAccountID = CurAccount.ID
                Message.Sender = CurAccount.DisplayName
                Message.From = CurAccount.ReturnAddress

                Message.ReplyTo = Message.From
                Message.ReturnPath = Message.From

                ' The subject is taken from the body after substitution, so placeholders in
                ' the Subject line are filled per row.
                If InStr(1, strBody, "Subject:", CompareMethod.Text) = 1 Then
                    ' extract subject if present
                    lngPosition = InStr(strBody, vbCr)
                    If lngPosition > 0 Then
                        strSubjLast = Microsoft.VisualBasic.Left(strBody, lngPosition)

                        clsShared.cText.EatCrapFromEnd(strSubjLast)

                        ' The +2 skips the CR and the LF that follows it, so the body starts
                        ' on the line after the subject.
                        strBody = Mid(strBody, lngPosition + 2)

                        clsShared.cText.EatCrapFromStart(strBody)
                        clsShared.cText.EatCrapFromEnd(strBody)
                    End If
                End If
                Message.Subject = Trim(Replace(strSubjLast, "Subject:", "", 1, -1, CompareMethod.Text))
                Message.To_Email = strColumns(EmailField)

                Message.MessageBody = strBody

                ' An address needs "@" at position 2 or later. "a@b" is spooled, while "ab" or
                ' "@b" is counted as an error. A spool failure is only logged, so it counts as
                ' neither success nor error.
                If (InStr(Message.To_Email, "@") > 1) Then
                    If Not (mailer.SpoolMessage(Message)) Then
                        clsShared.cLog.AddAction("Failed to spool message. Path configuration error?", "", "")
                    Else
                        NumSuccess = NumSuccess + 1
                    End If
                Else
                    NumErrors = NumErrors + 1
                End If

            End If
            ' This counter, and the final total, include only spooled and invalid-address
            ' rows, not skipped or failed ones.
            tssLeft.Text = "Merged " & NumSuccess + NumErrors & " messages"
            cDelay.RegularDoEvents()

        Next i

        clsShared.cSubs.NormalMouse()

        ' The outbox is rescanned so the spooled messages show in the list.
        RescanSingleFolder(OUTBOXFOLDER, "outbox")

        tssLeft.Text = ""
        MsgBox("Processed " & NumSuccess + NumErrors & " name(s)" & vbCrLf & CStr(NumSuccess) & " saved to the outbox and " & vbCrLf & CStr(NumErrors) & " had invalid email address(es) (skipped)")

        Exit Sub
L0:
        clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub


    Private Sub SelectAndPreviewLastMsg()

        On Error GoTo L0
        If ListView1.Items.Count > 0 Then
            ListView1.FocusedItem = Nothing
            ListView1.FocusedItem = ListView1.Items(ListView1.Items.Count - 1)
            ListView1.Items(ListView1.Items.Count - 1).EnsureVisible()
            ListView1.Items(ListView1.Items.Count - 1).Selected = True
            MessagePreview()
        End If
        Exit Sub
L0:
        ' Error 5 (invalid procedure call or argument) is resumed without logging. Any other
        ' error is logged first.
        If Err.Number = 5 Then
            Resume Next
        End If
        clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    Private Sub SelectAndPreviewSpecificMsg(ByVal Msgindex As Integer)

        On Error GoTo L0
        ' An index past the end is clamped to the last item. The count check below covers an
        ' empty list.
        If Msgindex >= ListView1.Items.Count Then Msgindex = ListView1.Items.Count - 1
        If ListView1.Items.Count > 0 Then
            ListView1.FocusedItem = ListView1.Items(Msgindex)
            ListView1.Items(Msgindex).EnsureVisible()
            ListView1.Items(Msgindex).Selected = True
            MessagePreview()
        End If
        Exit Sub
L0:
        clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    Private Sub MarkServerSelectedAsJunkOrNot(ByVal AsJunk As Boolean)
        On Error GoTo L0
        Dim msgIDs As Collection

        msgIDs = SelectedMessageIDs()
        RaiseEvent MarkServerMail(AsJunk, msgIDs)
        Exit Sub
L0:
        clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    Public Sub mnuSaveAllAttach_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim CurrMailItem As System.Windows.Forms.ListViewItem
        Dim Message As clsMessage
        Dim strMsgFile As String
        clsShared.cSubs.BusyMouse()
        For Each CurrMailItem In ListView1.Items
            If CurrMailItem.Selected Then
                strMsgFile = CurrMailItem.Tag
                Message = modLoadSaveMsg.ReadFullMessage(strMsgFile)
                SaveAllAttachmentsNoUserInput(Message)
            End If
        Next CurrMailItem
        clsShared.cSubs.NormalMouse()
    End Sub


    Private Sub FillSuggestionMenu(ByRef ctxParent As System.Windows.Forms.ToolStripMenuItem, ByVal InputFilename As String, ByVal IsBug As Boolean)

        On Error GoTo L0

        Dim i As Short
        Dim strFolder As String
        Dim mnuItem As System.Windows.Forms.ToolStripMenuItem
        Dim strLines() As String
        Dim strBits() As String
        Dim strFName As String

        strLines = clsShared.cFile.TextFileIntoArray(InputFilename)

        ' The menu is cleared first so refilling it does not duplicate entries.
        ctxParent.DropDown.Items.Clear()

        For i = 0 To UBound(strLines)
            ' Each line is "name,folder", and only the first two fields are used. Lines
            ' without a comma are ignored.
            If InStr(strLines(i), ",") > 0 Then

                strBits = Split(strLines(i), ",")

                strFName = strBits(0)
                strFolder = strBits(1)
                ' "{userdocs}" is replaced, in any case, with the user's Documents folder.
                strFolder = Replace(strFolder, "{userdocs}", My.Computer.FileSystem.SpecialDirectories.MyDocuments, 1, -1, CompareMethod.Text)
                mnuItem = New System.Windows.Forms.ToolStripMenuItem
                mnuItem.Text = strFName
                mnuItem.Tag = strFolder

                If IsBug Then mnuItem.Text = "BUG: " & strFName
                AddHandler mnuItem.Click, AddressOf ctxAddSuggTo_Click
                ctxParent.DropDown.Items.Add(mnuItem)
                ' The entry stays listed but is disabled when the folder returned by PathOnly
                ' does not exist.
                If Not clsShared.cFile.FolderExists(clsShared.cFile.PathOnly(strFolder)) Then
                    mnuItem.Enabled = False
                    mnuItem.Text = mnuItem.Text & " (Folder not found)"
                End If
            End If
        Next i
        Exit Sub
L0:
        clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next

    End Sub

    Private Sub BlockOrUnblockRecipient(ByVal Unblock As Boolean)
        Dim item As System.Windows.Forms.ListViewItem
        Dim msgNum As Integer
        Dim msgNo As Collection

        msgNo = New Collection
        For Each item In ListServerMail.SelectedItems
            msgNum = 0
            Try
                ' Missing or non-numeric values, and numbers outside the Short range, leave
                ' msgNum at 0.
                msgNum = CShort(item.SubItems("msgnum").Text)
            Catch ex As Exception
            End Try
            ' Zero marks an unreadable number, so it is never passed on. The event is raised
            ' even when no numbers were collected.
            If Not msgNum = 0 Then msgNo.Add(msgNum)
        Next item

        RaiseEvent BlockOrUnblockRecip(Unblock, msgNo)

    End Sub


    Private Sub SelectDupes()
        Dim AllSenders As Collection
        Dim lngItemCount As Integer

        AllSenders = New Collection

        clsShared.cSubs.BusyMouse()
        tssLeft.Text = "Scanning"
        cDelay.DoEvents()

        Dim i As Short
        Dim j As Short
        Dim CurListItem As System.Windows.Forms.ListViewItem
        Dim CurMessage As clsMessage
        ' Senders are read once and lowercased, so the pairwise loop compares plain strings.
        ' Because Collection is 1-based, AllSenders.Item(k) belongs to ListView1.Items(k - 1).
        For Each CurListItem In ListView1.Items
            CurListItem.Selected = False
            CurMessage = modLoadSaveMsg.ReadMessageHeader(CurListItem.Tag)
            AllSenders.Add(LCase(ExtractEmail(CurMessage.From)))
        Next

        lngItemCount = ListView1.Items.Count
        For i = 1 To lngItemCount - 1
            ' Items already selected as duplicates are not used as the outer item again.
            If Not ListView1.Items(i - 1).Selected Then
                tssLeft.Text = i & "/" & lngItemCount & ": " & AllSenders.Item(i)
                cDelay.RegularDoEvents()

                For j = i + 1 To lngItemCount
                    If clsShared.cText.StringsEqual(ListView1.Items(i - 1).SubItems(2).Text, ListView1.Items(j - 1).SubItems(2).Text) Then
                        'Sender's name matches so select that one
                        ListView1.Items(i - 1).Selected = True
                    ElseIf (AllSenders.Item(i) = AllSenders.Item(j)) Then
                        ListView1.Items(i - 1).Selected = True
                    End If
                Next
            End If
        Next
        tssLeft.Text = "Tidying up"
        cDelay.DoEvents()
        AllSenders.Clear()
        tssLeft.Text = ""
        clsShared.cSubs.NormalMouse()
    End Sub

    Public Sub SelectFromClipboard()
        ' First get what is in the clipboard...

        Dim ClipTarget As String
        Dim AllSenders As Collection

        ClipTarget = LCase(My.Computer.Clipboard.GetText())
        ' An empty clipboard leaves the current selection untouched.
        If ClipTarget = "" Then Exit Sub

        AllSenders = New Collection

        clsShared.cSubs.BusyMouse()
        tssLeft.Text = "Scanning"
        cDelay.DoEvents()

        Dim i As Short
        Dim CurListItem As System.Windows.Forms.ListViewItem
        Dim CurMessage As clsMessage
        Dim msgCount As Integer

        For Each CurListItem In ListView1.Items
            CurListItem.Selected = False
            CurMessage = modLoadSaveMsg.ReadMessageHeader(CurListItem.Tag)
            AllSenders.Add(LCase(ExtractEmail(CurMessage.From)))
        Next
        ListView1.FocusedItem = Nothing
        msgCount = ListView1.Items.Count
        For i = 1 To msgCount
            If InStr(ClipTarget, CStr(AllSenders.Item(i))) > 0 Then
                ListView1.Items(i - 1).Selected = True
            End If
        Next

        clsShared.cSubs.NormalMouse()
    End Sub

End Class
