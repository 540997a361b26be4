' Drives the mail window's folder tree, message list and preview panes. Events from cMailer build
' the tree (AddFolder) and the list (AddMessage, then FinishedAddingMessages), and each list item
' keeps the message's lowercased full path in Tag and its zip container in Name. MessagePreview
' reads those two values back to load CurrentMessage, then hands that message to the header,
' footer and body renderers. The marking routines and the drag-drop move work on the selected
' items through the same Tag path, so they keep the message files, the cache, the counters and the
' list in step.
Imports Lorbeto
Imports SJMail
Imports SJVars
Imports SJVars.clsShared
Imports SJMail.modLoadSaveMsg
Imports SJMail.clsMailFolder
Imports SJMail.modGlobalVars
Imports SJMail.clsMessage
Imports SJMail.modSendReceive
Imports SJMail.modMailSubs

Partial Friend Class frmMailer
    Inherits System.Windows.Forms.Form

#Region "Variables"

#End Region

#Region "Clearing Messages"
    ''' <summary>
    ''' Uses two separate Try blocks, so a failure while clearing the list still lets the header,
    ''' body and footer panes be blanked. The list is left with no sorter.
    ''' </summary>
    Private Sub ClearMessageList()
        Try
            ListView1.BeginUpdate()
            ListView1.ListViewItemSorter = Nothing
            ListView1.Items.Clear()
            ListView1.EndUpdate()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
        SetFontSizes()
        Try
            ' Printing empty text blanks the header picture before the body is cleared.
            cProgress.PrintCentered(picMailHeader, "", True, Color.Black)
            txtMessage.SuspendLayout()
            txtMessage.Text = ""
            txtMessage.ResumeLayout()
            cProgress.PrintCentered(picMailFooter, "", True, Color.Black)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

#End Region

#Region "Preview Message"
    ''' <summary>
    ''' Loads the focused list item's message into CurrentMessage and redraws the header, footer,
    ''' body and attachment menu from it.
    ''' </summary>
    Private Sub MessagePreview()
        On Error GoTo ErrorTrap
        Dim LastFolderName As String
        Dim i As Int16
        Dim FullFilename As String
        Dim TotalAttachments As Short
        Dim MessageFilename As String
        Dim MessageFolder As String
        Dim t1 As ToolStripMenuItem
        Dim msgZipped As Boolean

        ' The panes are blanked before the early exits below, so an empty list or a missing focus
        ' leaves nothing stale on screen.
        cProgress.PrintCentered(picMailHeader, "", True, Color.Black)
        cProgress.PrintCentered(picMailFooter, "", True, Color.Black)
        txtMessage.SuspendLayout()
        txtMessage.Text = ""
        txtMessage.ResumeLayout()
        If ListView1.Items.Count = 0 Then Exit Sub
        If (ListView1.FocusedItem Is Nothing) Then Exit Sub

        'get the message we want to preview
        FullFilename = CStr(ListView1.FocusedItem.Tag)
        MessageFolder = cFile.PathOnly(FullFilename)
        LastFolderName = cFile.LastFolder(MessageFolder)
        MessageFilename = ""

        ' AddMessageToListView fills Name with the zip container only for zipped messages. A
        ' non-empty Name therefore selects the two-argument read, which takes the container name
        ' as well as the path.
        If ListView1.FocusedItem.Name = "" Then
            msgZipped = False
        Else
            msgZipped = True
            MessageFilename = ListView1.FocusedItem.Name
        End If
        If msgZipped Then
            CurrentMessage = ReadFullMessage(FullFilename, MessageFilename)
        Else
            CurrentMessage = ReadFullMessage(FullFilename)
        End If
        CurrentSender = CurrentMessage.Sender
        CurrentFrom = CurrentMessage.From
        ' If Sender is empty, From is used in its place, so CurrentSender is never left blank when
        ' From has a value.
        If CurrentSender = "" Then CurrentSender = CurrentFrom
        ' The attachment toolbar starts hidden with an empty menu, and it is shown again only if a
        ' part with a filename turns up below.
        ToolStrip2.Visible = False
        tsbAttach.DropDown.Items.Clear()

        DisplayMailHeader(CurrentMessage)
        ' The footer is drawn only when there is something to report, which means tags or a zip
        ' container. Otherwise it is hidden.
        If CurrentMessage.Tags = "" And Not CurrentMessage.Zipped Then
            picMailFooter.Visible = False
        Else
            DisplayMailFooter(CurrentMessage)
        End If
        DisplayMailBody(CurrentMessage)

        If CurrentMessage.HasAttachment Then
            ' MIME parts are numbered from 1 up to MimePartCount inclusive. Parts without a
            ' filename, such as body parts, are skipped and not counted.
            For i = 1 To CurrentMessage.MimePartCount
                If Not CurrentMessage.MimePart(i).Filename = "" Then
                    TotalAttachments += 1
                    ToolStrip2.Visible = True
                    t1 = New ToolStripMenuItem()
                    ' The size is divided by 1024 and rounded to one decimal. For example, a Size
                    ' of 2560 gives the label "name (2.5kb)".
                    t1.Text = CurrentMessage.MimePart(i).Filename & " (" & CStr(Math.Round(CurrentMessage.MimePart(i).Size / 1024, 1)) & "kb)"
                    ' The part number is kept as text in Tag so the click handler can tell which
                    ' part was chosen.
                    t1.Tag = CStr(i)
                    AddHandler t1.Click, AddressOf tsmAttach_Click
                    tsbAttach.DropDown.Items.Add(t1)
                End If
            Next
            ' "Save All" and its separator are added only when two or more named attachments
            ' exist.
            If TotalAttachments > 1 Then
                tsbAttach.DropDown.Items.Add(New ToolStripSeparator)
                t1 = New ToolStripMenuItem()
                t1.Text = "Save All"
                AddHandler t1.Click, AddressOf SaveAllAttachments_Click
                tsbAttach.DropDown.Items.Add(t1)
            End If
        End If
        Exit Sub

ErrorTrap:
        ' Errors 340 and 360 resume without logging. Every other error is logged and also resumes,
        ' so the routine carries on past any failing line.
        If Err.Number = 340 Or Err.Number = 360 Then
            Resume Next
        End If
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Draws the From/To/CC line and the Subject line onto a new bitmap sized to the picture box.
    ''' The height comes from the saved font size. For example, size 10 gives (10+1)*4+4 = 48
    ''' pixels.
    ''' </summary>
    Private Sub DisplayMailHeader(ByRef cMessage As clsMessage)
        Try
            Dim fontsize As Single = cSettings.sGet("MsgFontSize", DEFAULT_FONT_SIZE)
            Dim fontname As String = cSettings.sGet("NewFontName", DEFAULT_FONT_NAME)

            picMailHeader.Height = ((fontsize + 1) * 4) + 4
            ' The height is set even when there is nothing to draw. In that case the existing
            ' image is left in place.
            If cMessage.Subject = "" And cMessage.From = "" Then Exit Sub

            Dim b As New Bitmap(picMailHeader.Width, picMailHeader.Height)
            Dim g As Graphics = Graphics.FromImage(b)
            Dim f1 As New Font(fontname, fontsize, FontStyle.Regular)
            Dim f2 As New Font(f1, FontStyle.Regular)
            Dim fBold As New Font(f1, FontStyle.Bold)
            Dim fItalic As New Font(f1, FontStyle.Italic)
            Dim TextToPrint As String = ""
            Dim sngStartX As Single, sngStartY As Single
            Dim br As New SolidBrush(SystemColors.WindowText)
            Dim TextSize As SizeF

            g.Clear(picMailHeader.BackColor)

            sngStartY = 2
            sngStartX = 2

            ' Each segment is drawn at the running X position, which then advances by the
            ' segment's measured width. This places bold labels and regular values side by side on
            ' one line.
            TextToPrint = "From: "
            g.DrawString(TextToPrint, fBold, br, sngStartX, sngStartY)
            TextSize = g.MeasureString(TextToPrint, fBold)
            sngStartX += TextSize.Width
            ' When From is empty, ReturnPath is shown instead.
            If Not cMessage.From = "" Then
                TextToPrint = cMessage.From
                ' The tooltip starts here and gets " To:" and " Cc:" appended below. It holds the
                ' full raw addresses even when the drawn text runs past the bitmap's edge.
                ToolTip1.SetToolTip(picMailHeader, "From: " & cMessage.From)
            Else
                TextToPrint = cMessage.ReturnPath
                ToolTip1.SetToolTip(picMailHeader, "From: " & cMessage.ReturnPath)
            End If
            g.DrawString(TextToPrint, f2, br, sngStartX, sngStartY)
            TextSize = g.MeasureString(TextToPrint, f2)
            sngStartX += TextSize.Width

            TextToPrint = " To: "
            g.DrawString(TextToPrint, fBold, br, sngStartX, sngStartY)
            TextSize = g.MeasureString(TextToPrint, fBold)
            sngStartX += TextSize.Width
            If Not cMessage.To_Email = "" Then
                ' Only the address pulled out by ExtractEmail is drawn, while the tooltip keeps
                ' the whole To value. An empty To falls back to XEnvelopeTo.
                TextToPrint = ExtractEmail(cMessage.To_Email)
                ToolTip1.SetToolTip(picMailHeader, ToolTip1.GetToolTip(picMailHeader) & " To: " & cMessage.To_Email)
            Else
                TextToPrint = ExtractEmail(cMessage.XEnvelopeTo)
                ToolTip1.SetToolTip(picMailHeader, ToolTip1.GetToolTip(picMailHeader) & " To: " & cMessage.XEnvelopeTo)
            End If
            g.DrawString(TextToPrint, f2, br, sngStartX, sngStartY)
            TextSize = g.MeasureString(TextToPrint, f2)
            sngStartX += TextSize.Width

            If Not cMessage.CC = "" Then
                TextToPrint = " CC: "
                g.DrawString(TextToPrint, fBold, br, sngStartX, sngStartY)
                TextSize = g.MeasureString(TextToPrint, fBold)
                sngStartX += TextSize.Width
                TextToPrint = cMessage.CC
                g.DrawString(TextToPrint, f2, br, sngStartX, sngStartY)
                TextSize = g.MeasureString(TextToPrint, f2)
                sngStartX += TextSize.Width
                ToolTip1.SetToolTip(picMailHeader, ToolTip1.GetToolTip(picMailHeader) & " Cc: " & cMessage.CC)
            End If

            ' The second line starts at 2 plus the height of the last measured text, which is the
            ' CC value or the To value. X is reset to the left margin.
            sngStartY = 2 + TextSize.Height
            sngStartX = 2
            TextToPrint = "Subject: "
            g.DrawString(TextToPrint, fBold, br, sngStartX, sngStartY)
            TextSize = g.MeasureString(TextToPrint, fBold)
            sngStartX += TextSize.Width
            TextToPrint = cMessage.Subject
            g.DrawString(TextToPrint, f2, br, sngStartX, sngStartY)
            TextSize = g.MeasureString(TextToPrint, f2)
            sngStartX += TextSize.Width

            ' The new bitmap is assigned before the old one is disposed, so the picture box never
            ' points at a disposed image.
            Dim oldImage As Image = picMailHeader.Image
            picMailHeader.Image = b
            If oldImage IsNot Nothing Then oldImage.Dispose()
            g.Dispose()
            f1.Dispose()
            f2.Dispose()
            fBold.Dispose()
            fItalic.Dispose()
            br.Dispose()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Renders a single footer line: a bold "Tags: " label, then the tags or "None", plus a note
    ''' naming the zip container when the message is zipped. For example, tags "work" on a zipped
    ''' message give "Tags: work [Msg zipped in &lt;container&gt;]". The fonts come from the body
    ''' text box.
    ''' </summary>
    Private Sub DisplayMailFooter(ByRef cMessage As clsMessage)
        On Error GoTo ErrorTrap
        picMailFooter.Visible = True
        Dim b As New Bitmap(picMailFooter.Width, picMailFooter.Height)
        Dim g As Graphics = Graphics.FromImage(b)
        Dim f1 As New Font(txtMessage.Font, FontStyle.Regular)
        Dim fBold As New Font(txtMessage.Font, FontStyle.Bold)
        Dim fItalic As New Font(txtMessage.Font, FontStyle.Italic)
        Dim TextToPrint As String = ""
        Dim sngStartX As Single, sngStartY As Single
        Dim br As New SolidBrush(SystemColors.WindowText)
        Dim TextSize As SizeF

        g.Clear(picMailFooter.BackColor)
        ' Y starts at -4, which lifts the single line slightly above the bitmap's top edge.
        sngStartY = -4
        sngStartX = 2

        TextToPrint = "Tags: "
        g.DrawString(TextToPrint, fBold, br, sngStartX, sngStartY)
        TextSize = g.MeasureString(TextToPrint, fBold)
        sngStartX += TextSize.Width
        If Not cMessage.Tags = "" Then
            TextToPrint = cMessage.Tags
            ToolTip1.SetToolTip(picMailFooter, "Tags: " & cMessage.Tags)
        Else
            TextToPrint = "None"
            ToolTip1.SetToolTip(picMailFooter, "No tags")
        End If
        If cMessage.Zipped Then
            TextToPrint = TextToPrint & " [Msg zipped in " & cMessage.ZipContainer & "]"
        End If

        g.DrawString(TextToPrint, f1, br, sngStartX, sngStartY)
        TextSize = g.MeasureString(TextToPrint, f1)
        sngStartX += TextSize.Width

        Dim oldImage As Image = picMailFooter.Image
        picMailFooter.Image = b
        If oldImage IsNot Nothing Then oldImage.Dispose()
        g.Dispose()
        f1.Dispose()
        fBold.Dispose()
        fItalic.Dispose()
        br.Dispose()
        Exit Sub
' Any error is logged and execution resumes at the next line, so a drawing failure does not stop
' the image swap and cleanup.
ErrorTrap:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Fills the body box with the plain-text part of the message, with leading blank lines and
    ''' spaces removed.
    ''' </summary>
    Private Sub DisplayMailBody(ByRef cMessage As clsMessage)
        On Error GoTo ErrorTrap
        Dim strBody As String

        strBody = cMime.ExtractPlainMessage(cMessage)
        ' Stripping runs only for bodies longer than two characters. The outer loop repeats
        ' because removing spaces can expose another line break. For example, vbNewLine & "  " &
        ' vbNewLine & "Hi" loses the first break, then the spaces, and the second pass removes the
        ' remaining break to leave "Hi".
        If Len(strBody) > 2 Then
            Do
                While Microsoft.VisualBasic.Left(strBody, 2) = vbNewLine
                    strBody = Mid(strBody, 3)
                End While
                While Microsoft.VisualBasic.Left(strBody, 1) = " "
                    strBody = Mid(strBody, 2)
                End While
            Loop While Microsoft.VisualBasic.Left(strBody, 2) = vbNewLine
        End If

        ' Links are made clickable only when the message's Bayes score is below the spam-folder
        ' threshold. At or above it, URLs stay plain text.
        If cMessage.Bayes < modGlobals.SaveToSpamFolderScore Then
            txtMessage.DetectUrls = True
        Else
            txtMessage.DetectUrls = False
        End If

        txtMessage.Text = strBody
        Exit Sub

ErrorTrap:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub
#End Region

#Region "Mark as read/unread/replied/junk"
    ''' <summary>
    ''' Sets the read flag on every selected item whose file exists. The file is saved only when the
    ''' flag actually changes, but the font, cache entry and icon are always refreshed, so the
    ''' display re-syncs even for messages already in the wanted state.
    ''' </summary>
    Private Sub MarkSelectedReadUnread(ByVal AsRead As Boolean)
        On Error GoTo ErrorTrap
        Dim cMsg As clsMessage, lvItem As ListViewItem
        Dim FolderName As String, FolderPath As String

        ' The selected node's Tag goes to the cache call, and its Name goes to the unread count.
        FolderPath = CStr(TreeView1.SelectedNode.Tag)
        FolderName = TreeView1.SelectedNode.Name
        cSubs.BusyMouse()
        For Each lvItem In ListView1.SelectedItems
            If cFile.FileExists(CStr(lvItem.Tag)) Then
                cMsg = ReadFullMessage(CStr(lvItem.Tag))
                If Not cMsg Is Nothing Then
                    If Not cMsg.Read = AsRead Then
                        cMsg.Read = AsRead
                        SaveMessage(cMsg)
                    End If
                    If AsRead Then
                        lvItem.Font = New Font(ListView1.Font.Name, ListView1.Font.Size, FontStyle.Regular)
                    Else
                        lvItem.Font = New Font(ListView1.Font.Name, ListView1.Font.Size, FontStyle.Bold)
                    End If
                    MarkMessageInCacheReadUnread(FolderPath, cMsg.Filename, AsRead)
                    SetMailIcon(lvItem, cMsg)
                End If
            End If
        Next
        ' The unread count is recalculated once after the whole batch rather than per message.
        UpdateUnreadCount(FolderName)
        ' Pending events are processed so the list repaints before the cursor goes back to normal.
        cDelay.DoEvents()
        cSubs.NormalMouse()
        Exit Sub

ErrorTrap:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Scans every list item and acts on the selected ones. Unlike read/unread, the file and cache
    ''' are touched only when the replied flag really changes, though the icon is always redrawn.
    ''' </summary>
    Private Sub MarkSelectedRepliedOrNot(ByVal Replied As Boolean)
        On Error GoTo ErrorTrap
        Dim cMsg As clsMessage, lvItem As ListViewItem
        cSubs.BusyMouse()
        For Each lvItem In ListView1.Items
            If lvItem.Selected Then
                cMsg = ReadFullMessage(CStr(lvItem.Tag))
                If Not cMsg Is Nothing Then
                    If Not cMsg.Replied = Replied Then
                        cMsg.Replied = Replied
                        SaveMessage(cMsg)
                        MarkMessageInCacheRepliedOrNot(cMsg.Filename, Replied)
                    End If
                    SetMailIcon(lvItem, cMsg)
                End If
            End If
        Next
        cSubs.NormalMouse()
        Exit Sub

ErrorTrap:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Reads only the headers of the selected messages, then passes them as one collection to
    ''' clsMarkJunk in a single call. Messages whose header cannot be read are left out.
    ''' </summary>
    Private Sub MarkSelectedAsJunkOrNot(ByVal AsJunk As Boolean)
        On Error GoTo ErrorTrap
        Dim cAllMsgs As New Collection, cMsg As clsMessage, lvItem As ListViewItem
        Dim cMarkJunk As clsMarkJunk
        cSubs.BusyMouse()

        For Each lvItem In ListView1.SelectedItems
            cMsg = ReadMessageHeader(CStr(lvItem.Tag))
            If Not cMsg Is Nothing Then
                cAllMsgs.Add(cMsg)
            End If
        Next
        cMarkJunk = New clsMarkJunk()
        ' Mark either as Junk or not Junk
        If AsJunk Then
            cMarkJunk.MarkAsJunk(cAllMsgs)
        Else
            cMarkJunk.MarkAsNotJunk(cAllMsgs)
        End If
        cAllMsgs.Clear()
        cSubs.NormalMouse()
        Exit Sub

ErrorTrap:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub
#End Region

    ''' <summary>
    ''' Adds a row only when the message's folder matches the selected tree node's Name. Both sides
    ''' are lowercased and compared with StringsEqual. If the selected node or the filename cannot
    ''' be read, the message is skipped silently.
    ''' </summary>
    Private Sub AddMessageToListView(ByVal cMessage As clsMessage)
        Dim LvItem As ListViewItem, lvSubItem As ListViewItem.ListViewSubItem
        Dim strFolder As String, strFileName As String

        If cMessage Is Nothing Then Exit Sub
        Try
            strFolder = LCase(cFile.AddSlashIfMissing(TreeView1.SelectedNode.Name))
        Catch ex As Exception
            'tree is being sorted or something
            Exit Sub
        End Try

        Try
            strFileName = LCase(cFile.PathOnly(cMessage.Filename))
        Catch ex As Exception
            Exit Sub
        End Try

        If Not cText.StringsEqual(strFileName, strFolder) Then Exit Sub
        ' The sorter is removed so each new row is appended without re-sorting.
        ' FinishedAddingMessages sorts once at the end.
        ListView1.ListViewItemSorter = Nothing

        Try
            Try
                ' The item key is the lowercased bare file name, which the drag-drop handler uses
                ' to find and remove rows. If the name cannot be worked out, an unkeyed item is
                ' added instead.
                LvItem = ListView1.Items.Add(cFile.FileOnly(cMessage.Filename).ToLower, "", "")
            Catch ex As Exception
                LvItem = ListView1.Items.Add("")
            End Try
            lvSubItem = LvItem.SubItems.Add(CStr(cMessage.Size) & "KB")
            lvSubItem.Name = "size"

            ' The Sent Items and Outbox folders show the recipient in a "to" column. Every other
            ' folder shows the sender in a "from" column.
            If cText.StringsEqual(strFileName, cFile.AddSlashIfMissing(SENTITEMSFOLDER)) Then
                lvSubItem = LvItem.SubItems.Add(ExtractName(cMessage.To_Email))
                lvSubItem.Name = "to"
            ElseIf cText.StringsEqual(strFileName, cFile.AddSlashIfMissing(OUTBOXFOLDER)) Then
                lvSubItem = LvItem.SubItems.Add(ExtractName(cMessage.To_Email))
                lvSubItem.Name = "to"
            Else
                lvSubItem = LvItem.SubItems.Add(ExtractName(cMessage.From))
                lvSubItem.Name = "from"
            End If

            lvSubItem = LvItem.SubItems.Add(cMessage.Subject)
            lvSubItem.Name = "subject"
            lvSubItem = LvItem.SubItems.Add(cMessage.ReceiveDate)
            lvSubItem.Name = "received"
            lvSubItem = LvItem.SubItems.Add(cMessage.SendDate)
            lvSubItem.Name = "sent"
            ' The filter score is shown with two decimals, so 0.5 displays as "0.50".
            lvSubItem = LvItem.SubItems.Add(Format(cMessage.Bayes, "0.00"))
            lvSubItem.Name = "filter"
            ' The Tag holds the full lowercased path, which MessagePreview, the marking routines
            ' and the reply code read back.
            LvItem.Tag = LCase(cMessage.Filename)

            If cMessage.Zipped Then
                LvItem.Name = cMessage.ZipContainer
            Else
                LvItem.Name = ""
            End If

            ' Unread messages are shown in bold, using the same font rule as
            ' MarkSelectedReadUnread.
            If cMessage.Read Then
                LvItem.Font = New Font(ListView1.Font.Name, ListView1.Font.Size, FontStyle.Regular)
            Else
                LvItem.Font = New Font(ListView1.Font.Name, ListView1.Font.Size, FontStyle.Bold)
            End If
            LvItem.ForeColor = cMessage.Colour
            SetMailIcon(LvItem, cMessage)
            LvItem.Selected = False
        Catch ex As Exception
            cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
            Exit Sub
        End Try
    End Sub

#Region "Drag & Drop"

    ''' <summary>
    ''' Moves dropped message files into the folder under the drop point. Move and copy effects are
    ''' handled the same way: the files are moved. The source folder is taken from the first file's
    ''' path and used for every file.
    ''' </summary>
    Private Sub TreeView1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragDrop
        Dim msg As clsMessage, NewFilename As String
        Dim ListViewIndex As Integer, ItemIndex As Integer
        Dim NeedsPopulateListView As Boolean
        Dim DestFolder As String
        Dim FullFilename As String, FileOnly As String
        Dim DropPoint As Point, DestinationNode2, NodeToUpdate As New TreeNode
        Dim strFiles() As String

        'on a cut and paste, DragEffects is "move"
        'on a copy and paste, DragEffects is "copy"
        If (e.Effect = DragDropEffects.Move Or e.Effect = DragDropEffects.Copy) Then
            ' Repaints the area highlighted during the drag, which clears the highlight.
            If Not HighlightedRect = Rectangle.Empty Then
                TreeView1.Invalidate(HighlightedRect)
            End If
            strFiles = CType(e.Data.GetData(DataFormats.FileDrop), String())
            If strFiles.Length = 0 Then Exit Sub

            'Return the screen location
            DropPoint = TreeView1.PointToClient(New Point(e.X, e.Y))
            DestinationNode2 = TreeView1.GetNodeAt(DropPoint) 'tree where we're dropping into

            If DestinationNode2 Is Nothing Then Exit Sub
            DestFolder = DestinationNode2.Name
            NodeToUpdate = FindNode(cFile.PathOnly(strFiles(0))) 'tree we're dropping from

            If NodeToUpdate Is Nothing Then Exit Sub
            ' Dropping onto the source folder, onto empty space, or from a folder not found in the
            ' tree does nothing.
            If DestinationNode2.Equals(NodeToUpdate) Then
                Exit Sub
            End If

            For ListViewIndex = 0 To strFiles.Length - 1
                FullFilename = strFiles(ListViewIndex)
                NewFilename = FullFilename
                FileOnly = cFile.FileOnly(FullFilename)

                msg = ReadMessageHeader(NewFilename)
                Dim strF As String = cFile.FileOnly(NewFilename)
                ' Zipped messages, and files whose header cannot be read, are not moved.
                If msg IsNot Nothing AndAlso msg.Zipped = False Then
                    ' The destination name keeps the original base name with an .eml extension.
                    ' GetUnusedFilename is given the read flag and the destination folder.
                    NewFilename = modSubs.GetUnusedFilename(msg.Read, DestFolder, cFile.FileWithoutExt(strF), ".eml")

                    Try
                        ' After the move, the entry is removed from the source cache and the
                        ' header is re-read from its new path before being added to the cache.
                        ' This way the cache records the new filename.
                        cFile.MoveFile(FullFilename, NewFilename)
                        RemoveMsgFromCache(CStr(NodeToUpdate.Tag), FileOnly)
                        msg = ReadMessageHeader(NewFilename)
                        ' Only unread messages shift unread counters: the destination gains one,
                        ' records the message as its latest, and the source loses one.
                        If msg.Read = False Then
                            cCounters.AddToUnreadTag(DestFolder, 0)
                            cCounters.AddToLastMessageTag(DestFolder, msg)
                            cCounters.RemoveFromUnreadTag(cFile.PathOnly(FullFilename), 0)
                        End If
                        AddMsgToCache(msg)
                        Try
                            If ListView1.Items.ContainsKey(FileOnly) Then ItemIndex = ListView1.Items(FileOnly).Index
                        Catch ex As Exception
                            'attempt to resuscitate flakey listview
                        End Try
                        Try
                            ' If the row is in the current list it is removed. If not, the list is
                            ' rebuilt from the source folder after the loop.
                            If ListView1.Items.ContainsKey(FileOnly) Then
                                ListView1.Items.RemoveByKey(FileOnly)
                            Else
                                NeedsPopulateListView = True
                            End If
                        Catch ex As Exception
                            'attempt to resuscitate flakey listview
                        End Try
                    Catch ex As Exception
                        'attempting to move a message that isn't there
                        'just continue as per normal
                    End Try
                End If
            Next

            ' Pending events are processed before both tree nodes are refreshed.
            cDelay.RegularDoEvents()
            UpdateNode(NodeToUpdate)
            UpdateNode(DestinationNode2)

        End If
        ' The rebuild shows the source node's folder, since the dropped files came from there.
        Try
            If NeedsPopulateListView Then
                PopulateListView(CStr(NodeToUpdate.Tag), NodeToUpdate.Name)
            End If
        Catch ex As Exception
            'attempt to resuscitate flakey listview
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Opens a reply window for the message and listens for its SavedReply event. The caller's
    ''' message object has its attachments cleared first, so they are not carried into the reply.
    ''' </summary>
    Private Sub ReplyToMessage(ByVal cMessage As clsMessage, ByVal ReplyToAll As Boolean, ByVal UseSender As Boolean)
        On Error GoTo ErrorTrap
        Dim fEmail As New frmEmail()
        AddHandler fEmail.SavedReply, AddressOf fEmail_SavedReply
        cMessage.ClearAttachments()
        fEmail.ReplyToMessage(cMessage, ReplyToAll, UseSender)
        Exit Sub

ErrorTrap:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Builds a reply to the sender only (not all, not Sender), inserts the given response text,
    ''' then clicks the send item in code so it goes out without user input.
    ''' </summary>
    Private Sub AutoReplyToMessage(ByVal cMessage As clsMessage, ByVal strResponse As String)
        On Error GoTo ErrorTrap
        Dim fEmail As New frmEmail()
        AddHandler fEmail.SavedReply, AddressOf fEmail_SavedReply
        cMessage.ClearAttachments()
        fEmail.ReplyToMessage(cMessage, False, False)
        fEmail.InsertResponse(strResponse)
        fEmail.ctxSend.PerformClick()
        Exit Sub

ErrorTrap:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

#Region "Mail client"
    ''' <summary>
    ''' Empties the whole folder tree so cMailer can rebuild it with AddFolder.
    ''' </summary>
    Private Sub cMailer_ClearFolders() Handles cMailer.ClearFolders
        TreeView1.Nodes.Clear()
    End Sub

    ''' <summary>
    ''' Clears the list and panes, then processes pending events so the emptied list paints at once.
    ''' </summary>
    Private Sub cMailer_ClearMessages() Handles cMailer.ClearMessages
        ClearMessageList()
        cDelay.DoEvents()
    End Sub

    ''' <summary>
    ''' The first folder added becomes the root node, with the lowercased disk path as its key and
    ''' ROOTMESSAGEFOLDER as its Name. Later folders are hung under the node for their parent path,
    ''' so parents must arrive before children. A folder whose parent is missing is logged and
    ''' dropped. Each node keeps its path, without the trailing slash, in Name and its display text
    ''' in Tag.
    ''' </summary>
    Private Sub cMailer_AddFolder(ByVal NodeText As String, ByVal DiskPath As String) Handles cMailer.AddFolder
        On Error GoTo ErrorTrap
        DiskPath = LCase(DiskPath)
        Dim FoundNode As TreeNode
        Dim ParentFolder As String = "", NodeName As String = ""
        If TreeView1.Nodes.Count = 0 Then
            'inbox
            FoundNode = TreeView1.Nodes.Add(DiskPath, NodeText)
            FoundNode.Name = LCase(ROOTMESSAGEFOLDER)
            FoundNode.Tag = NodeText
            Exit Sub
        End If
        'messages\<tagname> for use searching up the tree
        ParentFolder = cFile.RemoveLastFolder(DiskPath)
        ParentFolder = cFile.RemoveSlashFromEnd(ParentFolder)

        FoundNode = FindNode(ParentFolder)
        If FoundNode Is Nothing Then
            cLog.AddAction("Couldn't find parent node " & ParentFolder, System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
            Exit Sub
        End If

        NodeName = cFile.RemoveSlashFromEnd(DiskPath)
        FoundNode = FoundNode.Nodes.Add(NodeName, NodeText)
        FoundNode.Name = NodeName
        FoundNode.Tag = NodeText
        Exit Sub

ErrorTrap:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' The progress counts are ignored; each message goes straight to the list filter and add.
    ''' </summary>
    Private Sub cMailer_AddMessage(ByVal cMessage As SJMail.clsMessage, ByVal CurrentCount As Integer, ByVal TotalCount As Integer) Handles cMailer.AddMessage
        AddMessageToListView(cMessage)
    End Sub

    ''' <summary>
    ''' Read state for the selected node is shown through the two handlers below.
    ''' </summary>
    Private Sub cMailer_SomeUnreadMessages() Handles cMailer.SomeUnreadMessages
        ShowNodeAsUnread()
    End Sub

    Private Sub cMailer_NoUnreadMessages() Handles cMailer.NoUnreadMessages
        ShowNodeAsRead()
    End Sub

    ''' <summary>
    ''' Finishes a list load in order: shows the count, refreshes the unread count, fills the tag
    ''' list, sorts, ends the update batch, scrolls to the last row, then selects and previews the
    ''' last message. The unread count is skipped while a tag filter or search is active. Error 5
    ''' resumes without logging.
    ''' </summary>
    Private Sub cMailer_FinishedAddingMessages(ByVal UnreadCount As Integer, ByVal MostRecentUnread As Integer) Handles cMailer.FinishedAddingMessages
        On Error GoTo ErrorTrap
        Dim NodeName As String, UnreadOnly As Boolean
        NodeName = CStr(TreeView1.SelectedNode.Name)
        UnreadOnly = ShowUnreadOnly(NodeName)
        DisplayCount(UnreadOnly)

        If TagFilter = "" And SearchString = "" Then
            UpdateUnreadCount(TreeView1.SelectedNode.Name)
        End If

        FillTagCombo()
        SortMailWindow()

        ListView1.EndUpdate()
        ' Scrolling to the last row happens after sorting, so it targets the last row in sorted
        ' order.
        If ListView1.Items.Count > 0 Then ListView1.Items(ListView1.Items.Count - 1).EnsureVisible()
        SelectAndPreviewLastMsg()

        cDelay.DoEvents()
        ListView1.Refresh()
        Exit Sub

ErrorTrap:
        If Err.Number = 5 Then Resume Next
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub
#End Region
End Class
