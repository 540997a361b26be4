' Moves read mail received on or before a chosen cutoff date out of the message folders into
' per-year, per-month archive folders, and packs the loose messages under a chosen archive year
' folder into one zip per month folder. The constructor walks the main TreeView through CopyNodes
' to fill the archive-folder list. Load fills the date combos, OK runs ArchiveMail when its box is
' ticked, and cmdZipOld does the zipping, reporting through Zip_Progress. Where On Error GoTo
' getout is used, each failing statement is logged and execution resumes at the statement after
' it.
Option Strict Off
Option Explicit On

Imports Spacejock
Imports SJMail
Imports SJVars
Imports SJVars.clsShared
Imports SJZip

Friend Class frmArchive
	
	Const Modulename As String = "frmArchive"
	
	''' <summary>
	''' Set to True on every OK click, even when the archive box is unticked or steps failed and
	''' were skipped.
	''' </summary>
	Public DidSomething As Boolean
	
	Public Sub New(ByVal MainTreeView As TreeView)
		
		MyBase.New()
		
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		
		'Add any initialization after the InitializeComponent() call
		
        Dim NOD As TreeNode
		' Only the children of each root node are tested in CopyNodes; the root nodes themselves
		' are never added.
		For Each NOD In MainTreeView.Nodes
			CopyNodes(NOD)
		Next NOD
		
		' Selecting the first entry means cmdZipOld will not exit early whenever at least one
		' archive year folder was found.
		If cmbArchiveFolders.Items.Count > 0 Then
			cmbArchiveFolders.SelectedIndex = 0
		End If
	End Sub
	
	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		On Error GoTo getout
		
		If chkArchiveMail.CheckState = System.Windows.Forms.CheckState.Checked Then
			ArchiveMail()
		End If
		
		DidSomething = True
		
		Exit Sub
getout: 
        cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod)
		Resume Next
	End Sub
	
	Private Sub frmArchive_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
		
	End Sub
	
	Private Sub frmArchive_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		On Error GoTo getout
		
		Me.Icon = My.Resources.yMail_BlueYIco
		Call cLang.TranslateForm(Me)
		FillCombos()
		
		Exit Sub
getout: 
        cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod)
		Resume Next
	End Sub
	
	Private Sub FillCombos()
		Dim tmpDate As Date
		
		On Error GoTo getout
		' The default cutoff is two weeks before today.
		tmpDate = Now.AddDays(-14)
		
        ' Eleven years, from ten years ago up to this year; index Count-2 is last year, chosen
        ' when the cutoff falls in it (on 5 January 2024 the cutoff is 22 December 2023, so 2023
        ' is picked).
        For I As Short = Now.Year - 10 To Now.Year
            cmbYear.Items.Add(CStr(I))
        Next
		If tmpDate.Year < Now.Year Then
			cmbYear.SelectedIndex = cmbYear.Items.Count - 2
		Else
			cmbYear.SelectedIndex = cmbYear.Items.Count - 1
		End If
		
        For I As Short = 1 To 12
            cmbMonth.Items.Add(MonthName(I))
        Next
        cmbMonth.SelectedIndex = tmpDate.Month - 1
		
        ' Every month offers days 1 to 31; ArchiveMail pulls an impossible day back to the month's
        ' last day.
        For I As Short = 1 To 31
            cmbDay.Items.Add(CStr(I))
        Next
        cmbDay.SelectedIndex = tmpDate.Day - 1
		
		Exit Sub
getout: 
        cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod)
		Resume Next
	End Sub
	
	Private Sub ArchiveMail()
		
        On Error GoTo getout
		
        Dim lngNewIndex As Integer
		Dim strMessageFilename As String
		Dim datArchiveDate As Date
		Dim datMessageReceived As Date
		Dim objMessage As SJMail.clsMessage
		Dim colMessages As Collection
		Dim colFolders As New Collection
		Dim strMessageFolder As String
        Dim strTitle As String
        Dim wasKeepSent As String
		Dim intMessage As Short
		Dim intCount As Integer
        Dim strFullPath As String
        Dim strSearchString As String

		cFile.MkMissingDir(ARCHIVEFOLDER)

        wasKeepSent = lblSentLoc.Text

        cSubs.BusyMouse()

		' DateSerial rolls a day past the month's end into the next month (31 February 2023
		' becomes 3 March), so the loop steps back one day at a time until the month matches,
		' ending on 28 February; the day combo is then reset to show it.
		datArchiveDate = DateSerial(CInt(Val(cmbYear.Text)), cmbMonth.SelectedIndex + 1, CInt(Val(cmbDay.Text)))
        Do Until Month(datArchiveDate) = cmbMonth.SelectedIndex + 1
            datArchiveDate = Date.FromOADate(datArchiveDate.ToOADate - 1)
        Loop

		cmbDay.SelectedIndex = datArchiveDate.Day - 1

        ' Folder names come back relative to ROOTMESSAGEFOLDER and are compared below in lower
        ' case with a trailing SEPCHAR.
        cFile.FillFoldersRecursed(ROOTMESSAGEFOLDER, "", colFolders)

		' Main folder loop
        For intMessage = 1 To colFolders.Count
            strSearchString = LCase(colFolders.Item(intMessage))
            ' Any path containing a bayes or archive folder is skipped, but only the top-level
            ' outbox and deleted folders are excluded by exact match.
            If InStr(strSearchString, "bayes" & SEPCHAR) = 0 And _
                InStr(strSearchString, "archive" & SEPCHAR) = 0 And _
                strSearchString <> "outbox" & SEPCHAR And _
                strSearchString <> "deleted" & SEPCHAR Then

                colMessages = New Collection

                ' The lowercased name is used for the disk path as well, which is why the sent
                ' items test below compares against lower case.
                strMessageFolder = strSearchString
                Me.Text = "Archiving " & strMessageFolder

                cFile.FillFiles(System.IO.Path.Combine(ROOTMESSAGEFOLDER, strMessageFolder), "*.EML", colMessages)

                ' Messagefile loop
                If colMessages.Count > 0 Then
                    For lngNewIndex = 1 To colMessages.Count
                        strMessageFilename = System.IO.Path.Combine(System.IO.Path.Combine(ROOTMESSAGEFOLDER, strMessageFolder), CStr(colMessages.Item(lngNewIndex)))
                        objMessage = SJMail.modLoadSaveMsg.ReadMessageHeader(strMessageFilename)
                        ' Names over 65 characters are lowercased, stripped of repeated "re re",
                        ' padded and cut to 35 characters, then moved to an unused name in the
                        ' same folder; strMessageFilename takes the new path so the archive move
                        ' uses it.
                        If Len(colMessages.Item(lngNewIndex)) > 65 Then
                            strTitle = LCase(colMessages.Item(lngNewIndex))
                            Do While InStr(1, strTitle, "re re", CompareMethod.Text) <> 0
                                strTitle = Replace(strTitle, "re re", "", 1, -1, CompareMethod.Text)
                            Loop
                            strTitle = (strTitle & Space(50)).Substring(0, 35)
                            strTitle = GetUnusedFilename(objMessage.Read, System.IO.Path.Combine(ROOTMESSAGEFOLDER, strMessageFolder), cFile.Fileroot(strTitle), ".EML")
                            cFile.MoveFile(strMessageFilename, strTitle)
                            strMessageFilename = strTitle
                        End If
                        datMessageReceived = objMessage.ReceiveDate
                        ' The cutoff includes the whole chosen day: with a 28 February cutoff,
                        ' anything received before midnight starting 1 March qualifies. Only
                        ' messages flagged as read are moved.
                        If objMessage IsNot Nothing AndAlso datMessageReceived < datArchiveDate.AddDays(1).Date AndAlso objMessage.Read Then
                            ' Find year folder
                            strFullPath = System.IO.Path.Combine(ARCHIVEFOLDER, "Y" & Format(datMessageReceived, "yyyy"))
                            cFile.MkMissingDir(strFullPath)
                            If strMessageFolder = "sent items" & SEPCHAR Then
                                strFullPath = System.IO.Path.Combine(strFullPath, Format(datMessageReceived, "yyyy") & "M" & Format(datMessageReceived, "MM") & " Sent Items")
                            Else
                                strFullPath = System.IO.Path.Combine(strFullPath, Format(datMessageReceived, "yyyy") & "M" & Format(datMessageReceived, "MM"))
                            End If
                            cFile.MkMissingDir(strFullPath)
                            strTitle = GetUnusedFilename(objMessage.Read, strFullPath, cFile.Fileroot(cFile.FileOnly(strMessageFilename)), ".EML")
                            ' Empty message files are erased instead of moved but are still
                            ' counted as moved.
                            If FileLen(strMessageFilename) > 0 Then
                                cFile.MoveFile(strMessageFilename, strTitle)
                            Else
                                cFile.EraseFile(strMessageFilename)
                            End If
                            intCount = intCount + 1

                        End If
                        objMessage = Nothing

                        ' Every 25th message updates the label and pumps events; the label's
                        ' earlier text is restored once all folders are done.
                        If lngNewIndex Mod 25 = 0 Then
                            lblSentLoc.Text = "File " & CStr(lngNewIndex) & "/" & CStr(colMessages.Count)
                            cDelay.RegularDoEvents()
                        End If

                    Next lngNewIndex
                End If
                colMessages.Clear()
                cDelay.RegularDoEvents()
            End If
        Next intMessage
        colFolders.Clear()

        Me.Text = "Archiving Complete"
        lblSentLoc.Text = wasKeepSent

        cSubs.NormalMouse()

        MsgBox(CStr(intCount) & " file(s) moved")
		
		Exit Sub
getout: 
        cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod)
		Resume Next
	End Sub
	
	Private Sub cmdZipOld_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdZipOld.Click
        Dim fullPath As String
        Dim fileList As New Collection
        Dim toZip As Collection
        Dim inList As String
        Dim FilesToChange As Integer
        Dim msgFile As String
        Dim TotalFiles As Integer
        Dim zipFilename As String

        ProgressBar1.Visible = True

        fullPath = ""
        msgFile = ""
        FilesToChange = 0

        toZip = New Collection

		' Assume that this is an archive sub-folder
		If cmbArchiveFolders.SelectedIndex < 0 Then
			Exit Sub
		End If
		
		' The combo text is a path relative to ROOTMESSAGEFOLDER, such as SEPCHAR Archive SEPCHAR
		' followed by a year folder, so fileList below holds its month folders.
		fullPath = cFile.PathCombine(ROOTMESSAGEFOLDER, cmbArchiveFolders.Text)
		If Not cFile.FolderExists(fullPath) Then
            MsgBox("Source folder not found")
			Exit Sub
		End If

        cSubs.BusyMouse()

        cFile.FillFolders(fullPath, fileList)

        For Each inList In fileList

            inList = cFile.PathCombine(fullPath, inList)
            ' Emptied so each month folder's list starts fresh.
            toZip.Clear()
            ' Each month folder gets a zip named after itself inside it, for example
            ' 2023M02\2023M02.zip.
            zipFilename = System.IO.Path.Combine(inList, cFile.LastFolder(inList) & ".zip")
            ' With no zip yet, a new one is built and the messages are erased only when
            ' MakeZipFile returns 0; otherwise the messages stay on disk.
            If Not cFile.FileExists(zipFilename) Then
                Me.Text = "Creating " & cFile.FileOnly(zipFilename)
                cFile.FillFiles(inList, "*.eml", toZip)

                cDelay.RegularDoEvents()

                If toZip.Count > 0 Then
                    TotalFiles = toZip.Count
                    Dim objZip As New clsZip

                    objZip.ZipFilename = zipFilename
                    FilesToChange = 0
                    For Each msgFile In toZip
                        FilesToChange = FilesToChange + 1
                        objZip.AddSingleFile(System.IO.Path.Combine(inList, msgFile))
                        Call Zip_Progress(TotalFiles, FilesToChange)
                    Next
                    If objZip.MakeZipFile = 0 Then
                        FilesToChange = 0
                        For Each msgFile In toZip
                            FilesToChange = FilesToChange + 1
                            cFile.EraseFile(System.IO.Path.Combine(inList, msgFile))
                            Call Zip_Progress(TotalFiles, FilesToChange)
                        Next
                    End If

                    cDelay.RegularDoEvents()

                End If
            Else
                Me.Text = "Updating " & cFile.FileOnly(zipFilename)

                ' With an existing zip, clsUpdate adds or updates the messages and raises progress
                ' through Zip_Progress; files are erased only when it returns True.
                cFile.FillFiles(inList, "*.eml", toZip)

                cDelay.RegularDoEvents()

                If toZip.Count > 0 Then
                    Dim Zip As New clsUpdate
                    AddHandler Zip.UpdateProgress, AddressOf Zip_Progress

                    If Zip.AddOrUpdateMultipleFiles(zipFilename, inList, toZip) Then
                        cDelay.RegularDoEvents()
                        FilesToChange = 0
                        TotalFiles = toZip.Count
                        For Each msgFile In toZip
                            FilesToChange = FilesToChange + 1
                            cFile.EraseFile(System.IO.Path.Combine(inList, msgFile))
                            Call Zip_Progress(TotalFiles, FilesToChange)
                        Next
                    End If

                    cDelay.RegularDoEvents()

                End If

            End If
        Next

        Me.Text = "Archive old mail"
        ProgressBar1.Visible = False

        cSubs.NormalMouse()

	End Sub
	
	Private Sub CopyNodes(ByVal ParentNode As System.Windows.Forms.TreeNode)
		
        Dim NOD As TreeNode
		Dim strRef As String
		Dim strNodeName As String
        Dim spParts As String()

		' Node names are full disk paths, so this prefix is cut off to leave a path relative to
		' the message root.
		strRef = ROOTMESSAGEFOLDER
		
		For Each NOD In ParentNode.Nodes
			' Node names are disk paths; where the system separator is "/" it is read as SEPCHAR.
			strNodeName = Replace(Mid(NOD.Name, Len(strRef) + 1), System.IO.Path.DirectorySeparatorChar, SEPCHAR)
			' The name must begin with SEPCHAR, Archive and SEPCHAR in any case; splitting it then
			' gives an empty first part, Archive and one more part when the node is a folder
			' directly under Archive.
			If InStr(strNodeName, SEPCHAR & "Archive" & SEPCHAR, CompareMethod.Text) = 1 Then
				If strNodeName <> "" Then
                    spParts = strNodeName.Split(SEPCHAR)
                    If spParts.Length = 3 Then
                        cmbArchiveFolders.Items.Add(strNodeName)
                    End If
                End If
			End If
			' Recursion continues below every node, matched or not, so nested archive folders are
			' reached through their parents.
			CopyNodes(NOD)
		Next NOD
		
	End Sub
	
	Private Sub Zip_Progress(ByVal TotalToZip As Integer, ByVal Current As Integer)
		' some dinky code to make the progress bar change
		
        Try
            ' The maximum is reset only when the total changes, since a new folder brings a new
            ' total.
            If ProgressBar1.Maximum <> TotalToZip Then
                ProgressBar1.Maximum = TotalToZip
            End If

            ' Any exception, such as a value outside the bar's range, is swallowed so progress
            ' display can never stop a zip run.
            ProgressBar1.Value = Current
            cDelay.RegularDoEvents()
        Catch Ex As Exception
        End Try
		
	End Sub
End Class
