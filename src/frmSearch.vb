' Lets the user search a chosen mail folder, and optionally its subfolders, for messages matching
' From, To, Subject, body-keyword and size criteria, then open, view or delete the hits. DoSearch
' copies the main tree's folders into two parallel combo boxes (display names and full paths) and
' shows the form. The search button toggles between StartSearch and StopTheSearch. StartSearch
' copies the criteria into fields, and DoCacheSearch walks the folders, filtering each message
' with ScanMessageHeader and then ScanMessageBody and passing hits to AddToList. Searching runs on
' the UI thread, and stopping is cooperative: bStopSearch is set by the button or ExitForm during
' DoEvents calls and is checked between messages. Each result row keeps the message path in its
' Tag, and a "*" in that path is treated as a message inside a zip archive.
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.ComponentModel
Imports SJMail.modLoadSaveMsg
Imports Spacejock
Imports SJVars

Friend Class frmSearch
    Inherits System.Windows.Forms.Form

    Private Const Modulename As String = "frmSearch"

    ''' <summary>
    ''' Set by StopTheSearch or ExitForm and checked before each message. Only StartSearch resets it
    ''' to False.
    ''' </summary>
    Private bStopSearch As Boolean
    Private Searching As Boolean
    Private FullLoad As Boolean
    Private LookforFrom As Boolean
    Private LookforTo As Boolean
    Private LookforSubject As Boolean
    Private LookforBody As Boolean
    Private LookAtSize As Boolean
    ''' <summary>
    ''' Read from txtKB through Val and CShort. Zero or a negative value turns the size test off.
    ''' Text above 32767 makes CShort raise an error, which StartSearch's handler logs before
    ''' carrying on.
    ''' </summary>
    Private BiggerThan As Short
    Private FromSearch As String
    Private ToSearch As String
    Private SubjectSearch As String
    Private BodySearch As String
    ''' <summary>
    ''' Body text split on ";", so "invoice;paid" gives two keywords, and every one of them must
    ''' appear in the body. NumKeywords is UBound plus one and is set only when body text was
    ''' entered.
    ''' </summary>
    Private Keywords() As String
    Private NumKeywords As Short
    ''' <summary>
    ''' Running totals across every folder of one search. TotMsg grows as each folder is loaded, so
    ''' the "of" figure rises while the search runs.
    ''' </summary>
    Private TotMsg As Integer
    Private CurMsg As Integer

    Public Sub DoSearch(ByVal TreeView1 As System.Windows.Forms.TreeView, ByVal SelectedFolder As String)

        On Error GoTo ErrorHandler

        Dim TreeNode As TreeNode

        ' cmbFolders and cmbHidden are filled in the same order so that one index addresses the
        ' same folder in both. StartSearch depends on this pairing.
        cmbFolders.Items.Clear()
        cmbHidden.Items.Clear()
        For Each TreeNode In TreeView1.Nodes
            CopyNodes(TreeNode)
        Next

        ' FindStringExact returns -1 when the path is not listed, which leaves both combos with no
        ' selection.
        cmbHidden.SelectedIndex = cmbHidden.FindStringExact(SelectedFolder)
        cmbFolders.SelectedIndex = cmbHidden.SelectedIndex

        Me.Show()
        Me.BringToFront()

        cDelay.DoEvents()

ResumeHere:
        Exit Sub

ErrorHandler:
        ' The error is logged, and Resume Next continues at the statement after the one that
        ' failed.
        clsShared.cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod)
        Resume Next

    End Sub
    ''' <summary>
    ''' Depth-first copy of the descendants of ParentNode, but not ParentNode itself. The display
    ''' name is the node Name with the ROOTMESSAGEFOLDER prefix cut off, so "&lt;root&gt;Inbox"
    ''' shows as "Inbox". A node whose Name is exactly the root gives an empty name and is skipped,
    ''' though its children are still visited.
    ''' </summary>
    Private Sub CopyNodes(ByVal ParentNode As TreeNode)

        Dim sRoot As String
        Dim TreeNode As TreeNode
        Dim sDisplayName As String

        sRoot = ROOTMESSAGEFOLDER
        For Each TreeNode In ParentNode.Nodes
            sDisplayName = Mid(TreeNode.Name, Len(sRoot) + 1)
            If sDisplayName <> "" Then
                cmbFolders.Items.Add(sDisplayName)
                cmbHidden.Items.Add(TreeNode.Name)
            End If
            CopyNodes(TreeNode)
        Next
    End Sub

    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        ExitForm()
    End Sub

    Private Sub frmSearch_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A user close is cancelled and turned into a hide, so the same instance stays alive for
        ' the next DoSearch call.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            ExitForm()
        End If
    End Sub

    ''' <summary>
    ''' Saves the window layout and raises the stop flag if a search is running. It then hides the
    ''' form, pumps messages and pauses for 2000 ms before returning.
    ''' </summary>
    Private Sub ExitForm()

        clsShared.cSettings.StoreWindowSettings("Search", Me)
        If Searching Then
            bStopSearch = True

        End If

        Me.Hide()
        cDelay.DoEvents()
        cDelay.Sleep(2000)

    End Sub

    Private Sub frmSearch_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load

        On Error GoTo ErrorHandler

        Me.Icon = My.Resources.yMail_BlueYIco

        clsShared.cSettings.ReadWindowSettings("Search", Me, True)

        clsShared.cLang.TranslateForm(Me)
        Me.BringToFront()

ResumeHere:
        Exit Sub

ErrorHandler:
        clsShared.cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod)
        Resume Next

    End Sub

    Private Sub listResults_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles listResults.DoubleClick
        Dim SelectedFile As String
        Dim MailMsg As SJMail.clsMessage

        On Error GoTo ErrorHandler

        ' The Tag holds the full message path set by AddToList. If no item is focused, the error
        ' goes to the handler below.
        SelectedFile = CStr(listResults.FocusedItem.Tag)

        MailMsg = ReadMessageFromCache(SelectedFile)

        If Not MailMsg Is Nothing Then
            Dim F As New frmEmail
            F.ReadMessage(MailMsg)
        End If

ResumeHere:
        Exit Sub

ErrorHandler:
        clsShared.cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod)
        Resume Next

    End Sub

    Private Sub cmdSearch_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSearch.Click
        If Searching Then
            StopTheSearch()
        Else
            StartSearch()
        End If

    End Sub

    ''' <summary>
    ''' Searches .EML files on disk instead of the folder cache. Subfolders are searched before the
    ''' current folder, so their hits are listed first. Each file's header is read first, and the
    ''' full message is read only if the header matched and body keywords were given.
    ''' </summary>
    Private Sub DoDiskSearch(ByVal BasePath As String)

        On Error GoTo ErrorHandler

        Dim colFolders As New Collection
        Dim sFolder As String
        Dim colMessages As Collection
        Dim MailMsg As SJMail.clsMessage
        Dim MatchFound As Boolean
        Dim Scanned As Boolean
        Dim i As Integer

        ' A non-zero CheckState, meaning checked, converts to True.
        If chkSubfolders.CheckState Then
            clsShared.cFile.FillFolders(BasePath, colFolders)
            For Each sFolder In colFolders
                DoDiskSearch(clsShared.cFile.PathCombine(BasePath, sFolder))
            Next
        End If

        colMessages = New Collection

        'Fill the collection with the filenames in the selected folder
        clsShared.cFile.FillFiles(BasePath, "*.EML", colMessages)
        cDelay.DoEvents()

        'If there are emails in this folder then loop through them
        If colMessages.Count > 0 Then
            'increment the total message count
            TotMsg = TotMsg + colMessages.Count
            For i = 1 To colMessages.Count
                ' CurMsg keeps counting across folders, while i restarts at 1 for each folder's
                ' 1-based collection.
                CurMsg = CurMsg + 1
                'if the stop button has been clicked then clear the table and the collection and get outta here
                If bStopSearch Then
                    tssStatus.Text = "Search stopped"
                    cDelay.DoEvents()
                    colMessages.Clear()
                    SetSearchButton()
                    Searching = False
                    clsShared.cSubs.NormalMouse()
                    Exit Sub
                End If

                MailMsg = ReadMessageHeader(System.IO.Path.Combine(BasePath, CStr(colMessages.Item(i))))
                MatchFound = ScanMessageHeader(MailMsg)
                If LookforBody And MatchFound Then
                    MailMsg = ReadFullMessage(clsShared.cFile.PathCombine(BasePath, CStr(colMessages(i))))
                    Scanned = ScanMessageBody(MailMsg)
                End If

                ' When body keywords were given, a message matches only if the body scan also
                ' succeeded.
                If LookforBody And Not (Scanned) Then
                    MatchFound = False
                End If

                If MatchFound Then
                    'put the message in the search results list
                    AddToList(MailMsg)
                    tssStatus.Text = "Found in ... " & CurMsg & " of " & TotMsg
                    cDelay.DoEvents()

                Else
                    ' Progress is shown on every 25th file of the folder that does not match,
                    ' which keeps the number of repaints down.
                    If i Mod 25 = 0 Then
                        tssStatus.Text = "Searching... " & CurMsg & " of " & TotMsg & " messages"
                        cDelay.DoEvents()
                    End If
                End If
            Next
        End If


ResumeHere:
        Exit Sub

ErrorHandler:
        clsShared.cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod)
        Resume Next

    End Sub

    ''' <summary>
    ''' Does the same walk as DoDiskSearch, but reads each folder's message list through clsCache
    ''' instead of parsing every file. The stop check on entry keeps a cancelled search from
    ''' descending into more subfolders.
    ''' </summary>
    Private Sub DoCacheSearch(ByVal BasePath As String)

        On Error GoTo ErrorHandler

        Dim colFolders As New Collection
        Dim sFolder As String
        Dim cCache As clsCache
        Dim MailMsg As SJMail.clsMessage
        Dim Searchdotters As Integer
        Dim MatchFound As Boolean
        Dim Scanned As Boolean
        Dim i As Integer
        Dim curfolder As String

        If bStopSearch Then Exit Sub

        If chkSubfolders.CheckState Then
            tssStatus.Text = "Scanning " & BasePath
            Application.DoEvents()

            clsShared.cFile.FillFolders(BasePath, colFolders)
            For Each sFolder In colFolders
                DoCacheSearch(clsShared.cFile.PathCombine(BasePath, sFolder))
            Next
        End If

        tssStatus.Text = "Loading cache: " & clsShared.cFile.LastFolder(BasePath)
        Application.DoEvents()

        ' The cache is identified by the last folder name plus the full BasePath.
        curfolder = clsShared.cFile.LastFolder(BasePath)

        'Load up the cache for the current folder
        cCache = New clsCache()
        cCache.FillCache(curfolder, BasePath)
        cCache.WriteCache(False)

        'If there are emails in this cache then loop through them
        If cCache.Count > 0 Then
            'increment the total message count
            TotMsg = TotMsg + cCache.Count

            For Each MailMsg In cCache.MailCol
                CurMsg = CurMsg + 1
                Searchdotters += 1

                'If the stop button has been clicked then clear the table and the collection and wrap up the search
                If bStopSearch Then
                    ' SearchCancelled resets the UI. Only this folder's loop is left here, and
                    ' each enclosing call still runs its own entry and loop checks.
                    SearchCancelled()
                    Exit Sub
                End If

                'check if this email meets all the criteria
                MatchFound = ScanMessageHeader(MailMsg)
                ' Cache entries are matched on header fields alone. The body is read from disk
                ' only after the header test passes.
                If LookforBody And MatchFound Then
                    'To scan the body, load it into memory separately then scan it
                    If MailMsg.Zipped Then
                        MailMsg = ReadFullMessage(clsShared.cFile.PathCombine(BasePath, clsShared.cFile.FileOnly(MailMsg.Filename)), MailMsg.ZipContainer)
                    Else
                        MailMsg = ReadFullMessage(clsShared.cFile.PathCombine(BasePath, clsShared.cFile.FileOnly(MailMsg.Filename)))
                    End If
                    Scanned = ScanMessageBody(MailMsg)
                End If

                If LookforBody And Not Scanned Then
                    MatchFound = False
                End If

                If MatchFound Then
                    'put the message in the search results list
                    AddToList(MailMsg)
                    tssStatus.Text = "Found in ... " & CurMsg & " of " & TotMsg
                    cDelay.DoEvents()

                Else
                    ' Searchdotters counts every message in this folder. The status is refreshed
                    ' when the count reaches exactly 50 on a non-matching message, and then the
                    ' count starts again.
                    If Searchdotters = 50 Then
                        Searchdotters = 0
                        tssStatus.Text = "Searching... " & CurMsg & " of " & TotMsg & " messages"
                        cDelay.DoEvents()
                    End If
                End If
            Next
        End If


ResumeHere:
        Exit Sub

ErrorHandler:
        clsShared.cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod)
        Resume Next

    End Sub

    ''' <summary>
    ''' Adds one row with these columns: subject, To address, From, the file date as yyyy-MM-dd,
    ''' size, file name and, for zipped messages only, the zip container. The Tag keeps the full
    ''' Filename for the open, view and delete actions.
    ''' </summary>
    Private Sub AddToList(ByVal cMessage As SJMail.clsMessage)

        Dim MailItem As ListViewItem

        'put the message in the search results list
        MailItem = listResults.Items.Add(cMessage.Subject)
        MailItem.SubItems.Add(cMessage.To_Email)
        MailItem.SubItems.Add(cMessage.From)
        MailItem.SubItems.Add(Format(clsShared.cFile.FileDate(cMessage.Filename), "yyyy-MM-dd"))
        MailItem.SubItems.Add(CStr(cMessage.Size))
        MailItem.SubItems.Add((clsShared.cFile.FileOnly(cMessage.Filename)))
        If cMessage.Zipped Then
            MailItem.SubItems.Add(cMessage.ZipContainer)
        End If
        MailItem.Tag = cMessage.Filename


    End Sub

    ''' <summary>
    ''' Every enabled criterion must pass, and criteria that are turned off are ignored. With none
    ''' enabled, every message matches. Text tests are case-insensitive substring searches, so "bob"
    ''' matches a From of "Bob Smith".
    ''' </summary>
    Private Function ScanMessageHeader(ByVal cMessage As SJMail.clsMessage) As Boolean
        Dim MatchFound As Boolean
        Dim SizeMatch As Boolean
        Dim fromMatch As Boolean
        Dim ToMatch As Boolean
        Dim SubjectMatch As Boolean

        If LookAtSize Then
            ' Strictly greater: with BiggerThan 10, a Size of 10 fails and 11 passes.
            If cMessage.Size > BiggerThan Then SizeMatch = True Else SizeMatch = False
        End If

        If LookforFrom Then
            ' InStr returns a position, and any non-zero result counts as found. The From
            ' criterion accepts a hit in either From or Sender.
            If InStr(1, cMessage.From, FromSearch, CompareMethod.Text) Or InStr(1, cMessage.Sender, FromSearch, CompareMethod.Text) Then fromMatch = True Else fromMatch = False
        End If

        If LookforTo Then
            If InStr(1, cMessage.To_Email, ToSearch, CompareMethod.Text) Then ToMatch = True Else ToMatch = False
        End If

        If LookforSubject Then
            If InStr(1, cMessage.Subject, SubjectSearch, CompareMethod.Text) Then SubjectMatch = True Else SubjectMatch = False
        End If

        MatchFound = True

        If LookAtSize And Not (SizeMatch) Then MatchFound = False
        If LookforSubject And Not (SubjectMatch) Then MatchFound = False
        If LookforTo And Not (ToMatch) Then MatchFound = False
        If LookforFrom And Not (fromMatch) Then MatchFound = False

        Return MatchFound

    End Function

    ''' <summary>
    ''' Returns True only if every keyword occurs in StrippedBody, ignoring case, and stops at the
    ''' first missing one. Keywords is zero-based, hence i - 1. An empty keyword, as from "a;;b",
    ''' always matches because InStr finds an empty string at the start position.
    ''' </summary>
    Private Function ScanMessageBody(ByVal cMessage As SJMail.clsMessage) As Boolean

        Dim Scanned As Boolean
        Dim i As Short

        Scanned = True

        For i = 1 To NumKeywords
            If InStr(1, cMessage.StrippedBody, Keywords(i - 1), CompareMethod.Text) = 0 Then
                Scanned = False
                Exit For
            End If
        Next

        Return Scanned

    End Function

    Private Sub SetSearchButton()
        cmdSearch.Text = "Search"
        ' Re-enables the button that StopTheSearch disabled while the stop was in progress.
        cmdSearch.Enabled = True
    End Sub

    Private Sub SetStopButton()
        ' The button stays enabled, so a second click reaches StopTheSearch through
        ' cmdSearch_Click.
        cmdSearch.Text = "Stop Searching"
    End Sub

    Private Sub ctxRC_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ctxRC.Opening
        ' Cancels the context menu when no row is focused, so the menu handlers always have an
        ' item to act on.
        If listResults.FocusedItem Is Nothing Then
            e.Cancel = True
        End If
    End Sub

    Private Sub ctxViewSource_Click(sender As Object, e As System.EventArgs) Handles ctxViewSource.Click

        If Not listResults.FocusedItem Is Nothing Then
            ' A "*" in the stored path marks a message inside a zip archive, which has no single
            ' file to open.
            If CStr(listResults.FocusedItem.Tag).Contains("*") Then
                MsgBox("Message is contained in a zip file. Source can't be viewed.")
            Else
                Shell("notepad " & (listResults.FocusedItem.Tag), AppWinStyle.NormalFocus)
            End If
        Else
            MsgBox("Please select a message first")
        End If

    End Sub

    Private Sub ctxDelete_Click(sender As Object, e As System.EventArgs) Handles ctxDelete.Click
        Dim SelectedFile As String
        Dim NewFilename As String
        Dim i As Int16
        Dim ZipError As Boolean

        If listResults.SelectedItems.Count = 0 Then Exit Sub
        If MsgBox("Are you sure you want to move the selected message(s) to the deleted folder?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ' Walks the selection backwards so that removing a row does not shift the indexes
            ' still to be visited.
            For i = CShort(listResults.SelectedItems.Count - 1) To 0 Step -1
                SelectedFile = CStr(listResults.SelectedItems.Item(i).Tag)
                ' Zipped messages are left in place and in the list. A single warning after the
                ' loop covers all of them.
                If SelectedFile.Contains("*") Then
                    ZipError = True
                Else
                    'move the file to the trash
                    NewFilename = GetUnusedFilename(True, TRASHFOLDER, clsShared.cFile.FileOnly(clsShared.cFile.Fileroot(SelectedFile)), ".eml")
                    clsShared.cFile.MoveFile(SelectedFile, NewFilename)
                    'Delete the cachefile
                    clsShared.cFile.EraseFile(clsShared.cFile.PathOnly(CStr(listResults.SelectedItems.Item(i).Tag)) & "cache.csv")
                    'remove the message from the listbox
                    listResults.SelectedItems.Item(i).Remove()
                End If
            Next

            If ZipError Then
                MsgBox("One or more of the selected files are contained in a ZIP archive, and cannot be deleted.")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Loads the message's folder cache to learn whether it is zipped, first looking it up by file
    ''' name and then by "*" plus the file name. If neither key is found, it reads the file
    ''' directly. In every case the full message is then read again, from its ZipContainer when
    ''' zipped, so the body is available. A busy cursor is shown while this runs.
    ''' </summary>
    Private Function ReadMessageFromCache(ByVal MessageFile As String) As SJMail.clsMessage
        Dim Curfolder As String
        Dim BasePath As String
        Dim cCache As clsCache
        Dim tmpMsg As SJMail.clsMessage

        BasePath = clsShared.cFile.PathOnly(MessageFile)
        Curfolder = clsShared.cFile.LastFolder(BasePath)

        clsShared.cSubs.BusyMouse()

        cCache = New clsCache
        cCache.FillCache(Curfolder, BasePath)

        If cCache.Contains(clsShared.cFile.FileOnly(MessageFile)) Then
            tmpMsg = cCache.Item(clsShared.cFile.FileOnly(MessageFile))

        ElseIf cCache.Contains("*" & clsShared.cFile.FileOnly(MessageFile)) Then
            tmpMsg = cCache.Item("*" & clsShared.cFile.FileOnly(MessageFile))
        Else
            tmpMsg = ReadFullMessage(MessageFile)

        End If

        If tmpMsg.Zipped Then
            tmpMsg = SJMail.modLoadSaveMsg.ReadFullMessage(MessageFile, tmpMsg.ZipContainer)
        Else
            tmpMsg = SJMail.modLoadSaveMsg.ReadFullMessage(MessageFile)
        End If

        ReadMessageFromCache = tmpMsg

        clsShared.cSubs.NormalMouse()

    End Function

    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork

    End Sub

    Private Sub BackgroundWorker1_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged

    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted

    End Sub

    ''' <summary>
    ''' Resets the results, captures the criteria into fields, clears the stop flag and counters,
    ''' runs the recursive cache search, and then wraps up. Control returns only when the whole walk
    ''' has finished or been cut short.
    ''' </summary>
    Private Sub StartSearch()

        On Error GoTo ErrorHandler

        Searching = True

        ' Index 1 is the results tab, and StopTheSearch switches back to index 0.
        TabControl1.SelectedIndex = 1 ' this is the results tab
        SetStopButton()
        cDelay.DoEvents()
        listResults.Visible = True

        clsShared.cSubs.BusyBGmouse()

        listResults.Items.Clear()

        'get all the search parameters and put them into local variables
        FromSearch = Trim(txtFrom.Text)
        ToSearch = Trim(txtTo.Text)
        SubjectSearch = Trim(txtSubject.Text)
        BodySearch = Trim(txtMessage.Text)
        ' Val reads only a leading number, so "12kb" gives 12 and "abc" gives 0, which turns the
        ' size test off.
        BiggerThan = CShort(Val(txtKB.Text))
        Keywords = Split(BodySearch, ";")
        LookAtSize = False
        LookforFrom = False
        LookforTo = False
        LookforSubject = False
        LookforBody = False
        ' Each criterion is active only when its box holds non-blank text after Trim, or a
        ' positive size.
        If BiggerThan > 0 Then LookAtSize = True
        If FromSearch <> "" Then LookforFrom = True
        If ToSearch <> "" Then LookforTo = True
        If SubjectSearch <> "" Then LookforSubject = True
        If BodySearch <> "" Then
            LookforBody = True
            NumKeywords = CShort(UBound(Keywords) + 1)
        End If
        ' it might be faster in some cases to search inside the header files rather than read the complete
        ' message into memory, when all we are interested in is the Header
        If LookforBody Then
            FullLoad = True 'we have to read the message file if we are going to scan the body
        Else
            FullLoad = False ' otherwise we don't
        End If
        bStopSearch = False

        tssStatus.Text = "Searching..."
        cDelay.DoEvents()

        TotMsg = 0
        CurMsg = 0

        ' The display combo's selected index picks the full path from the hidden combo.
        ' SearchEnded runs after the recursion returns, whether it finished or was stopped.
        DoCacheSearch(cmbHidden.Items(cmbFolders.SelectedIndex).ToString)
        SearchEnded()

ResumeHere:
        Exit Sub

ErrorHandler:
        clsShared.cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod)
        Resume Next

    End Sub

    Private Sub SearchCancelled()

        tssStatus.Text = "Search stopped"
        cDelay.DoEvents()
        SetSearchButton()
        Searching = False
        clsShared.cSubs.NormalMouse()

    End Sub

    Private Sub SearchEnded()

        ' The final status depends only on whether any rows were added.
        If listResults.Items.Count = 0 Then
            tssStatus.Text = "Search Complete. No matches found."
        Else
            tssStatus.Text = "Search Complete. Results listed below."
        End If
        SetSearchButton()
        Searching = False

        cDelay.DoEvents()

        clsShared.cSubs.NormalMouse()

    End Sub

    Private Sub StopTheSearch()

        ' Switches back to the criteria tab and shows "Stopping ..." with the button disabled
        ' until the running loop reaches its next stop check.
        TabControl1.SelectedIndex = 0
        cmdSearch.Enabled = False
        cmdSearch.Text = "Stopping ..."
        bStopSearch = True

    End Sub

End Class
