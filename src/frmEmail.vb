''' <summary>
''' Shows a received message read-only and also composes new messages, replies and forwards, all in
''' one window. Callers choose the mode through ReadMessage, WriteNewMessage, ReplyToMessage or
''' ForwardMessage. Each of these swaps the header panels with SetupForReading or SetupForWriting,
''' fills the controls (reading and replying go through PopulateWithMessage), sets EditMode and
''' shows the form. OriginalMessage holds the message last viewed or answered, and the reply,
''' forward, print, signature and attachment handlers read it later. Typing, paste and subject
''' changes set mvarDirty, which FormClosing checks before edits are discarded. ctxSend_Click builds
''' a new message from the controls, spools it and raises SavedReply.
''' </summary>
Friend Class frmEmail
	
	Private Const Modulename As String = "frmEmail"
	
	''' <summary>
	''' When True, txtSubject_TextChanged returns at once, so a subject set during that time neither
	''' marks the form dirty nor changes the window caption.
	''' </summary>
	Private IsInitializing As Boolean
	
	''' <summary>
	''' Pulls the plain-text part out of a message, both for the read view and for the quoted reply
	''' body.
	''' </summary>
	Private cMime As New clsMime
    ''' <summary>
    ''' Message last shown or answered. ReadMessage and PopulateWithMessage set it; the reply,
    ''' forward, print, InsertSig, attachment double-click and post-send code read it.
    ''' WriteNewMessage leaves it as it was.
    ''' </summary>
    Private OriginalMessage As SJMail.clsMessage
	
	''' <summary>
	''' Set True when the user declines to discard a dirty edit on close; ReadMessage,
	''' WriteNewMessage and ReplyToMessage reset it to False.
	''' </summary>
	Public Cancelled As Boolean
	
	''' <summary>
	''' True enables the editing-only behaviour: Alt/Ctrl shortcuts, cut and paste that change the
	''' text, file drops, Delete on attachments and the close prompt. In read mode a double-click on
	''' an attachment extracts it from OriginalMessage instead of running a listed file.
	''' </summary>
	Private EditMode As Boolean ' Write mode or Read mode
	
	Private ReplyToFilename As String
	''' <summary>
	''' True only after ReplyToMessage; on a successful send it makes ctxSend_Click flag
	''' OriginalMessage as replied and rewrite its file.
	''' </summary>
	Private DoingReply As Boolean
	
	''' <summary>
	''' Raised after each successful spool. The argument is the original message's file when this
	''' send first marked it replied, and an empty string otherwise.
	''' </summary>
	Public Event SavedReply(ByVal Filename As String)
	
	''' <summary>
	''' Set True when a send succeeds or the user confirms discarding a dirty edit; SetupForm resets
	''' it to False.
	''' </summary>
	Public Finished As Boolean
	
	''' <summary>
	''' Unsaved-edit flag. Keystrokes, paste, cut, subject changes and template insertion set it.
	''' Each compose entry point clears it after loading its text, so the initial fill doesn't count
	''' as an edit.
	''' </summary>
	Private mvarDirty As Boolean
	
	Private Sub frmEmail_FormClosing(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		' Window placement is stored on every close attempt, before any cancel decision, under the
		' same key that SetupForm reads back.
		SJVars.clsShared.cSettings.StoreWindowSettings("EmailMsg", Me)
		
		' Only a user-initiated close of a dirty draft in write mode prompts; closes for any other
		' reason, such as application exit or Windows shutdown, skip the question.
		If eventArgs.CloseReason = System.Windows.Forms.CloseReason.UserClosing Then
			If EditMode Then
				If mvarDirty Then
                    ' Answering No cancels the close and sets Cancelled; Yes lets the form close
                    ' and sets Finished.
                    If MsgBox("You will lose any changes to this message. Are you sure?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        eventArgs.Cancel = True
                        Cancelled = True
                    Else
                        Finished = True
                    End If
				End If
			End If
		End If
		' Speech is stopped on every close attempt, including one the user just cancelled; any
		' failure here is only logged.
		Try
			If modSubs.SpeechAvailable() Then
                cSpeech.StopSpeaking()
            End If
		Catch ex As Exception
            SJVars.clsShared.cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
		End Try
	End Sub
	
	''' <summary>
	''' Prepares the form's look and data: it resets Finished, applies the icon and translation,
	''' loads the sender accounts, gives every header control and the body the message font, builds
	''' address autocomplete and restores the stored window placement.
	''' </summary>
	Private Sub SetupForm()
		
		' With On Error GoTo and Resume Next, a failing step is logged and execution continues at
		' the next statement, so one bad setting doesn't stop the rest of setup. The same pattern
		' recurs in most methods below.
		On Error GoTo ErrHandler
		
		Finished = False
		
		Icon = My.Resources.yMail_BlueYIco
		SJVars.clsShared.cLang.TranslateForm(Me)
		
		FillCombo()
		
        ' Each control gets its own Font object, built from the NewFontName and MsgFontSize
        ' settings with the module's defaults as fallback.
        txtTo.Font = New System.Drawing.Font(SJVars.clsShared.cSettings.sGet("NewFontName", modConst.DEFAULT_FONT_NAME), SJVars.clsShared.cSettings.sGet("MsgFontSize", modConst.DEFAULT_FONT_SIZE), System.Drawing.FontStyle.Regular)
        txtSubject.Font = New System.Drawing.Font(SJVars.clsShared.cSettings.sGet("NewFontName", modConst.DEFAULT_FONT_NAME), SJVars.clsShared.cSettings.sGet("MsgFontSize", modConst.DEFAULT_FONT_SIZE), System.Drawing.FontStyle.Regular)
        txtCC.Font = New System.Drawing.Font(SJVars.clsShared.cSettings.sGet("NewFontName", modConst.DEFAULT_FONT_NAME), SJVars.clsShared.cSettings.sGet("MsgFontSize", modConst.DEFAULT_FONT_SIZE), System.Drawing.FontStyle.Regular)
        cmbFrom.Font = New System.Drawing.Font(SJVars.clsShared.cSettings.sGet("NewFontName", modConst.DEFAULT_FONT_NAME), SJVars.clsShared.cSettings.sGet("MsgFontSize", modConst.DEFAULT_FONT_SIZE), System.Drawing.FontStyle.Regular)
        lblTo.Font = New System.Drawing.Font(SJVars.clsShared.cSettings.sGet("NewFontName", modConst.DEFAULT_FONT_NAME), SJVars.clsShared.cSettings.sGet("MsgFontSize", modConst.DEFAULT_FONT_SIZE), System.Drawing.FontStyle.Regular)
        lblSubject.Font = New System.Drawing.Font(SJVars.clsShared.cSettings.sGet("NewFontName", modConst.DEFAULT_FONT_NAME), SJVars.clsShared.cSettings.sGet("MsgFontSize", modConst.DEFAULT_FONT_SIZE), System.Drawing.FontStyle.Regular)
        lblCC.Font = New System.Drawing.Font(SJVars.clsShared.cSettings.sGet("NewFontName", modConst.DEFAULT_FONT_NAME), SJVars.clsShared.cSettings.sGet("MsgFontSize", modConst.DEFAULT_FONT_SIZE), System.Drawing.FontStyle.Regular)
        lblFrom.Font = New System.Drawing.Font(SJVars.clsShared.cSettings.sGet("NewFontName", modConst.DEFAULT_FONT_NAME), SJVars.clsShared.cSettings.sGet("MsgFontSize", modConst.DEFAULT_FONT_SIZE), System.Drawing.FontStyle.Regular)

        TB1.Font = New System.Drawing.Font(SJVars.clsShared.cSettings.sGet("NewFontName", modConst.DEFAULT_FONT_NAME), SJVars.clsShared.cSettings.sGet("MsgFontSize", modConst.DEFAULT_FONT_SIZE), System.Drawing.FontStyle.Regular)
		
		' Each contact becomes one entry of the form 'Name <email>', with spaces trimmed from the
		' name. The same collection serves both To and CC.
		Dim AutoCompleteList As New Windows.Forms.AutoCompleteStringCollection
		Dim acItem As clsContact
        For Each acItem In Contacts
            AutoCompleteList.Add(acItem.strName.Trim & " <" & acItem.strEmail & ">")
        Next
		txtTo.AutoCompleteCustomSource = AutoCompleteList
		txtCC.AutoCompleteCustomSource = AutoCompleteList
		
		' Speech menu items are hidden when speech isn't available; their click handlers also
		' check again before speaking.
		If Not modSubs.SpeechAvailable() Then
			ctxReadEmail.Visible = False
			ctxStopReading.Visible = False
		End If
        SJVars.clsShared.cSettings.ReadWindowSettings("EmailMsg", Me, False)
		Exit Sub
		
ErrHandler: 
        SJVars.clsShared.cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod)
		Resume Next
		
	End Sub
	
	''' <summary>
	''' Shows a received message read-only. EditMode must be False before PopulateWithMessage runs,
	''' because that method picks the read panel for the attachment layout from it.
	''' </summary>
	Public Sub ReadMessage(ByVal cMessage As SJMail.clsMessage)
		
		On Error GoTo ErrHandler
		
		SetupForReading()
		
		Cancelled = False
		DoingReply = False
		EditMode = False
        SJVars.clsShared.cLog.AddAction("Populating with: " & Strings.Left(cMessage.Subject, 50), "", "")
		' The body shown is cMime's plain-text extraction, not the raw MessageBody; both address
		' flags are False, since nothing is being sent.
		PopulateWithMessage(cMessage, cMime.ExtractPlainMessage(cMessage), False, False)
		OriginalMessage = cMessage
		
		Spacejock.cDelay.DoEvents()
		
		' PopulateWithMessage put this message's own ID here; it is cleared for the read view.
		lblInReplyTo.Text = ""
		Me.Show()
		Me.BringToFront()
		
		Exit Sub
ErrHandler: 
        SJVars.clsShared.cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod)
		Resume Next
		
	End Sub
	
    ''' <summary>
    ''' The shorter overloads fill the missing arguments with empty strings, and all of them end in
    ''' the three-argument form.
    ''' </summary>
    Public Sub WriteNewMessage()
        WriteNewMessage("", "", "")
    End Sub
    Public Sub WriteNewMessage(ByVal ToEmail As String)
        WriteNewMessage(ToEmail, "", "")
    End Sub
    Public Sub WriteNewMessage(ByVal ToEmail As String, ByVal Subject As String)
        WriteNewMessage(ToEmail, Subject, "")
    End Sub
    ''' <summary>
    ''' Sets up a blank compose: writing panels, flags, the first sender account, and the optional
    ''' To, Subject and Body.
    ''' </summary>
    Public Sub WriteNewMessage(ByVal ToEmail As String, ByVal Subject As String, ByVal Body As String)
        On Error GoTo ErrHandler

        SetupForWriting()

        Cancelled = False
        DoingReply = False
        EditMode = True

        ' The first account in the combo is the default sender. With no accounts, nothing is
        ' selected and the user is warned; ctxSend_Click then refuses to send until a sender is
        ' chosen.
        If cmbFrom.Items.Count > 0 Then
            cmbFrom.SelectedIndex = 0
        Else
            cmbFrom.SelectedIndex = -1
            MsgBox("No reply address specified")
        End If

        TB1.DetectUrls = True
        TB1.Select(0, 0)
        lblInReplyTo.Text = ""
        txtTo.Text = ToEmail
        txtSubject.Text = Subject
        ' An empty Body leaves TB1's current text as it is.
        If Body <> "" Then
            TB1.Text = Body
        End If

        ' Cleared after the subject is set, because the subject's change handler marks the form
        ' dirty; a fresh compose therefore closes without a prompt.
        mvarDirty = False
        Me.Show()
        TB1.Focus()

        Exit Sub

ErrHandler:
        SJVars.clsShared.cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod)
        Resume Next

    End Sub
	
	''' <summary>
	''' Turns a received message into a quoted reply draft. It edits cMessage in place: CC,
	''' MessageBody, attachments and receive date change on the caller's object. That same object
	''' then goes to PopulateWithMessage and becomes OriginalMessage.
	''' </summary>
	Public Sub ReplyToMessage(ByVal cMessage As SJMail.clsMessage, ByVal ReplyToAll As Boolean, ByVal UseSender As Boolean)
		
		Dim iLength As Integer
		
		On Error GoTo ErrHandler
		
		' A reply needs a return address on the first active account; without one, the form is
		' never shown.
		If cAccounts.Account(cAccounts.FirstActiveID).ReturnAddress = "" Then
			MsgBox("You must set up an email account before writing or sending mail.")
			Exit Sub
		End If
		
		Cancelled = False
		EditMode = True
		
		SetupForWriting()
		
		' Reply-to-all folds the other To recipients into CC. A comma list is rewritten with
		' semicolons, a semicolon list is appended as is, and a single recipient isn't added. For
		' example, an empty CC with To 'a;b' gives ' ; a;b'; after the trim and leading-';' strip
		' this becomes 'a;b'.
		If ReplyToAll Then
			If InStr(cMessage.To_Email, ",") > 0 Then
				cMessage.CC = cMessage.CC & " ; " & Replace(cMessage.To_Email, ",", ";")
			ElseIf InStr(cMessage.To_Email, ";") > 0 Then 
				cMessage.CC = cMessage.CC & " ; " & cMessage.To_Email
			End If
			cMessage.CC = Trim(cMessage.CC)
			If Len(cMessage.CC) > 0 Then
				If Strings.Left(cMessage.CC, 1) = ";" Then
					cMessage.CC = Trim(Mid(cMessage.CC, 2))
				End If
			End If
		End If
		
		ReplyToFilename = cMessage.Filename
		' Tells ctxSend_Click to mark the original as replied once the send succeeds.
		DoingReply = True
		
        cMessage.MessageBody = SJVars.clsShared.cText.CRLF2CR(cMessage.MessageBody)
        ' The plain text gets '> ' at its start and a CR at its end, then every CR becomes CR plus
        ' '> ', so each line is quoted. For example, 'hi' CR 'yo' becomes '> hi' CR '> yo' CR '>
        ' '.
        cMessage.MessageBody = "> " & cMime.ExtractPlainMessage(cMessage) & vbCr
		
		cMessage.MessageBody = Replace(cMessage.MessageBody, vbCr, vbCr & "> ")
		' A CR LF pair in the text would have become CR '> ' LF in the previous step; this folds
		' it back to CR '> ', so no empty line appears between quoted lines.
		cMessage.MessageBody = Replace(cMessage.MessageBody, vbCr & "> " & vbLf, vbCr & "> ")
		' Each CR then becomes an LF: Mono's RichTextBox breaks no line on a lone CR, and Send
		' turns each LF into CR LF.
		cMessage.MessageBody = Replace(cMessage.MessageBody, vbCr, vbLf)
		' Two CR LF pairs end the quoted block; they are added after the CR-to-LF step, so they
		' keep their CRs.
		cMessage.MessageBody = cMessage.MessageBody & vbCr & vbLf & vbCr & vbLf
		iLength = Len(cMessage.MessageBody) - 1
		
		' Attachments aren't carried into a reply and the receive date is dropped; the attachment
		' list is then laid out under the reply header.
		cMessage.ClearAttachments()
		cMessage.RemoveReceiveDate()
		ShowOrHideAttachmentPanel(PanelReply)
        ' The attribution line uses the sender's name when one can be extracted from From, and
        ' reads 'You wrote:' otherwise.
        If SJMail.modMailSubs.ExtractName(cMessage.From) = "" Then
            cMessage.MessageBody = "You wrote: " & vbCrLf & vbCrLf & cMessage.MessageBody
        Else
            cMessage.MessageBody = SJMail.modMailSubs.ExtractName(cMessage.From) & " wrote: " & vbCrLf & vbCrLf & cMessage.MessageBody
        End If
        ' The signature goes above the attribution and the quote, after two blank lines at the
        ' very top, where the cursor is placed. It is chosen by the folder that holds the original
        ' message's file.
        cMessage.MessageBody = vbCrLf & vbCrLf & cSigs.ReadSigWithDefault(SJVars.clsShared.cFile.PathOnly(cMessage.Filename)) & vbCrLf & cMessage.MessageBody
		' UseSender makes From the To address in place of ReplyTo. ReplyToAll doubles as WithCC,
		' so CC is copied only for reply-all.
		PopulateWithMessage(cMessage, cMessage.MessageBody, UseSender, ReplyToAll)
		TB1.Select(0, 0)
		
		TB1.Focus()
		' Cleared after PopulateWithMessage has set the subject and text, so the draft starts out
		' unchanged.
		mvarDirty = False
		Me.Show()
		
		Spacejock.cDelay.DoEvents()
		
		Exit Sub
ErrHandler: 
        SJVars.clsShared.cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod)
		Resume Next
		
	End Sub
	
	''' <summary>
	''' Builds a forward draft: either the original's file is attached, or the text is inlined
	''' between header and footer lines. The signature is appended in both cases. Like
	''' ReplyToMessage it changes cMessage in place; it doesn't call PopulateWithMessage, and it
	''' clears To and CC itself.
	''' </summary>
	Public Sub ForwardMessage(ByVal cMessage As SJMail.clsMessage, ByVal AsAttachment As Boolean)
		
		On Error GoTo ErrHandler
		
		Dim strMessage As String
		
		' The text to forward is captured before MessageBody is rewritten below. It is the first
		' MIME part's content (parts are numbered from 1), or the whole body when there are no
		' parts.
		If cMessage.MimePartCount = 0 Then
			strMessage = cMessage.MessageBody
		Else
            strMessage = cMessage.MimePart(1).Content
		End If
		EditMode = True
		
		SetupForWriting()
		
		DoingReply = False
		' The original's attachments are dropped from both the message and the list, so the only
		' attachment is the forwarded file when AsAttachment is set.
		cMessage.ClearAttachments()
		ClearAttachmentsFromListbox()
		
		txtTo.Text = ""
		txtCC.Text = ""
		If AsAttachment Then
			' The original's stored file is listed like any file the user adds, and the body keeps
			' only the signature appended below.
			AttachFile(cMessage.Filename)
			cMessage.MessageBody = ""
		Else
			cMessage.MessageBody = "- - - - Begin Forwarded Message: - - - - - - - - - - " & vbCr & vbCr
			' The 'Original Sender' line falls back from Sender to From to ReplyTo, and the chosen
			' value is written back into cMessage.Sender.
			If cMessage.Sender = "" Then
				cMessage.Sender = cMessage.From
			End If
			If cMessage.Sender = "" Then
				cMessage.Sender = cMessage.ReplyTo
			End If
			cMessage.MessageBody = cMessage.MessageBody & "Original Sender: " & cMessage.Sender & vbCr
			cMessage.MessageBody = cMessage.MessageBody & "Original Subject: " & cMessage.Subject & vbCr & vbCr
			
			cMessage.MessageBody = cMessage.MessageBody & strMessage & vbCr & vbCr
			
			cMessage.MessageBody = cMessage.MessageBody & vbCr
			cMessage.MessageBody = cMessage.MessageBody & "- - - - - End Forwarded Message: - - - - - - - - - - " & vbCr & vbCr
		End If
		
		ShowOrHideAttachmentPanel(PanelReply)
		
		' A message with no valid account ID is forwarded from the first active account.
		If cMessage.FromAccountID <= 0 Then cMessage.FromAccountID = cAccounts.FirstActiveID
		' The sender combo is matched by account Title, which is the display text FillCombo sets.
		' No match gives index -1, which ctxSend_Click rejects as 'no sender'.
		cmbFrom.SelectedIndex = cmbFrom.FindStringExact(cAccounts.Account(cMessage.FromAccountID).Title)
		
        cMessage.MessageBody = cMessage.MessageBody & vbCrLf & vbCrLf & cSigs.ReadSigWithDefault(SJVars.clsShared.cFile.PathOnly(cMessage.Filename))
		
		TB1.DetectUrls = True
		' The forward's lines end in lone CRs, which Mono's RichTextBox doesn't break on: LF breaks them.
		TB1.Text = Replace(Replace(Replace(cMessage.MessageBody, vbNullChar, ""), vbCrLf, vbLf), vbCr, vbLf)
		
		' The cursor goes to the start, so typing lands above the forwarded text.
		TB1.Select(0, 0)
		
		Spacejock.cDelay.DoEvents()
		
		' Cleared before showing, so the new draft counts as unchanged.
		mvarDirty = False
		Me.Show()
		
		Spacejock.cDelay.DoEvents()
		
		Exit Sub
ErrHandler: 
        SJVars.clsShared.cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod)
		Resume Next
		
	End Sub
	
	''' <summary>
	''' Puts text at the very start of the body: it selects an empty range at 0, replaces it, then
	''' moves the cursor back to 0. It doesn't set mvarDirty.
	''' </summary>
	Public Sub InsertResponse(ByVal strResponse As String)
		
		TB1.Select(0, 0)
		TB1.SelectedText = strResponse
		TB1.Select(0, 0)
		
	End Sub
	
    ''' <summary>
    ''' Fills both the read labels and the editable fields from one message; it serves the read view
    ''' and replies alike. The attachment layout it picks depends on EditMode, so callers set that
    ''' first.
    ''' </summary>
    Private Sub PopulateWithMessage(ByVal cMessage As SJMail.clsMessage, ByVal Messagetext As String, ByVal UseSender As Boolean, ByVal WithCC As Boolean)
		
		' if UseSender then reply to sender - if not, reply to ReplyTo field first.
		
        Dim intMimeCounter As Short

        On Error GoTo ErrHandler

        ' Null characters are stripped from the text before display.
        Messagetext = Replace(Messagetext, vbNullChar, "")

		' The attachment list is rebuilt from the message's MIME parts. Each named part keeps its
		' part index, so a read-mode double-click can extract it.
		ClearAttachmentsFromListbox()
		tssStatus.Text = cMessage.Filename
		txtTo.Text = cMessage.To_Email
		lblTo.Text = cMessage.To_Email
		lblFrom.Text = cMessage.From
		lblCC.Text = Replace(cMessage.CC, ",", ";")
		lblRcvDate.Text = cMessage.SendDate
		' The write date is the current time, not a value from the message.
		lblWriteDate.Text = CStr(Now)
		lblSubject.Text = cMessage.Subject
		lblInReplyTo.Text = cMessage.MessageID
		If cMessage.HasAttachment Then
			For intMimeCounter = 1 To cMessage.MimePartCount
				If cMessage.MimePart(intMimeCounter).Filename <> "" Then
					ListAttachedFile(cMessage.MimePart(intMimeCounter).Filename, intMimeCounter)
				End If
			Next 
		End If
		' To falls back to From whenever ReplyTo holds no extractable address, whatever UseSender
		' says.
		If UseSender Or SJMail.modMailSubs.ExtractEmail(cMessage.ReplyTo) = "" Then
			txtTo.Text = cMessage.From
		Else
			txtTo.Text = cMessage.ReplyTo
		End If
		If WithCC Then
			txtCC.Text = cMessage.CC
		Else
			txtCC.Text = ""
		End If
		' An account ID of 0 or less counts as unknown; the first active account is written into
		' the message and used to pick the sender.
		If cMessage.FromAccountID <= 0 Then
            cMessage.FromAccountID = cAccounts.FirstActiveID
		End If
		cmbFrom.SelectedIndex = cmbFrom.FindStringExact(cAccounts.Account(cMessage.FromAccountID).Title)
		
		' 'Re: ' is added only if the subject doesn't already start with 're:' in any letter case.
		' For example, 'RE: Plan' stays as is and 'Plan' becomes 'Re: Plan'.
		If LCase(Strings.Left(cMessage.Subject, 3)) <> "re:" Then
			txtSubject.Text = "Re: " & cMessage.Subject
		Else
			txtSubject.Text = cMessage.Subject
		End If
		
		' Layout is suspended while the text and its font are replaced.
		TB1.SuspendLayout()
		' Messages scoring above SaveToSpamFolderScore show their links as plain text, so nothing
		' in them can be clicked through.
		If cMessage.Bayes > SaveToSpamFolderScore Then
			TB1.DetectUrls = False
		Else
			TB1.DetectUrls = True
		End If
		TB1.Text = Messagetext
		' The whole text is selected so the message font applies to all of it, then the selection
		' collapses to the start.
		TB1.Select(0, TB1.TextLength)
        TB1.SelectionFont = New System.Drawing.Font(SJVars.clsShared.cSettings.sGet("NewFontName", modConst.DEFAULT_FONT_NAME), SJVars.clsShared.cSettings.sGet("MsgFontSize", modConst.DEFAULT_FONT_SIZE), System.Drawing.FontStyle.Regular)
		TB1.Select(0, 0)
		TB1.ResumeLayout()
		
		If EditMode Then
			ShowOrHideAttachmentPanel(PanelReply)
		Else
			ShowOrHideAttachmentPanel(PanelRead)
		End If
		OriginalMessage = cMessage
		
		Exit Sub
ErrHandler: 
        SJVars.clsShared.cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod)
		Resume Next
	End Sub
	
	''' <summary>
	''' Makes the body read-only, hides the writing-only menu items, empties the snippets menu and
	''' places the read header panel just under the toolbar.
	''' </summary>
	Private Sub SetupForReading()
		
		On Error GoTo ErrHandler
		
		TB1.ReadOnly = True
		
		ctxSend.Visible = False
		ctxAttach.Visible = False
		ctxTemplates.Visible = False
		SnippetsToolStripMenuItem.Visible = False
		ClearSnippetsMenu()
		ToolStripSeparator1.Visible = False
		ToolStripSeparator2.Visible = False
		
		
		PanelRead.Visible = True
		PanelReply.Visible = False
		
        ' The header sits 3 pixels below the toolbar and 3 from the left edge;
        ' ShowOrHideAttachmentPanel then lays out everything beneath it.
        PanelRead.Top = ToolStrip1.Height + 3 : PanelRead.Left = 3
		
		ShowOrHideAttachmentPanel(PanelRead)
		
		Exit Sub
ErrHandler: 
        SJVars.clsShared.cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod)
		Resume Next
	End Sub
	
	''' <summary>
	''' Does the opposite of SetupForReading. It makes the body editable, puts the reply header in
	''' the same place and reloads the snippets menu from file. It shows send, attach, templates and
	''' snippets, and hides forward, reply and print.
	''' </summary>
	Private Sub SetupForWriting()
		
		On Error GoTo ErrHandler
		
		TB1.ReadOnly = False
		
		' swap panels
		PanelRead.Visible = False
		PanelReply.Visible = True
        PanelReply.Top = ToolStrip1.Height + 3 : PanelReply.Left = 3
		
        FillSnippetsMenu()

        ctxSend.Visible = True
		ctxAttach.Visible = True
		ctxForward.Visible = False
		ctxReply.Visible = False
		ctxPrint.Visible = False
		ctxTemplates.Visible = True
		SnippetsToolStripMenuItem.Visible = True
		
		ShowOrHideAttachmentPanel(PanelReply)
		
		Exit Sub
ErrHandler: 
        SJVars.clsShared.cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod)
		Resume Next
	End Sub
	
	Private Sub ClearAttachmentsFromListbox()
		lstAttach.Items.Clear()
	End Sub
	
	''' <summary>
	''' Stacks the attachment list (when it has items) and the body panel under the given header,
	''' and sizes the body to fill the client area above the status bar. It must run again whenever
	''' the item count or the header changes. For example, a header bottom of 100, client height 600
	''' and status bar 22 with no attachments give body top 105 and height 600-100-22-20 = 458.
	''' </summary>
	Private Sub ShowOrHideAttachmentPanel(ByVal UpperPanel As System.Windows.Forms.Panel)
		
		If lstAttach.Items.Count > 0 Then
			lstAttach.Visible = True
            lstAttach.Top = UpperPanel.Bottom + 3
            lstAttach.Left = UpperPanel.Left + txtSubject.Left
			lstAttach.Width = UpperPanel.Width - 10
            PanelBody.Top = lstAttach.Bottom + 5
            PanelBody.Height = Me.ClientRectangle.Height - lstAttach.Bottom - StatusBar1.Height - 10
		Else
			lstAttach.Visible = False
			PanelBody.Top = UpperPanel.Bottom + 5
			PanelBody.Height = Me.ClientRectangle.Height - (UpperPanel.Bottom) - StatusBar1.Height - 20
			TB1.BackColor = System.Drawing.SystemColors.Window
		End If
		
	End Sub
	
	''' <summary>
	''' In edit mode the item's Name is the file path to run. In read mode the Tag holds the MIME
	''' part index, which is converted back to a number to extract the part from OriginalMessage.
	''' </summary>
	Private Sub lstAttach_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles lstAttach.DoubleClick
        If EditMode Then
            SJVars.clsShared.cFile.RunFile(lstAttach.FocusedItem.Name)
        Else
            If OriginalMessage IsNot Nothing Then
                modAttachments.SaveOrRunAttachment(OriginalMessage, CShort(Val(lstAttach.FocusedItem.Tag)))
            End If
        End If
	End Sub
	
	''' <summary>
	''' Delete removes every selected attachment, walking from the last selected position down so
	''' that removals don't shift the items still to be visited. The layout is then redone.
	''' </summary>
	Private Sub lstAttach_KeyUp(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles lstAttach.KeyUp
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		
		Dim Counter As Short
		
		On Error GoTo ErrHandler
		
		
		If EditMode Then
			If KeyCode = System.Windows.Forms.Keys.Delete Then
				KeyCode = 0
				
				For Counter = lstAttach.SelectedItems.Count - 1 To 0 Step -1
					lstAttach.SelectedItems.Item(Counter).Remove()
				Next 
				
				ShowOrHideAttachmentPanel(PanelReply)
			End If
		End If
		
		Exit Sub
ErrHandler: 
        SJVars.clsShared.cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod)
		Resume Next
		
	End Sub
	
	''' <summary>
	''' Handles both the body and the attachment list. Drops are refused in read mode; in edit mode
	''' only file drops are accepted, as copies.
	''' </summary>
	Private Sub TB1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TB1.DragEnter, lstAttach.DragEnter
        If Not EditMode Then
            e.Effect = DragDropEffects.None
            Exit Sub
        End If

        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        End If
	End Sub
	
	''' <summary>
	''' In edit mode, Alt+digit inserts a stored shortcut text, Ctrl+S inserts the signature and
	''' Ctrl+U opens the selected text as a web address. Any key, in either mode, sets mvarDirty.
	''' </summary>
	Private Sub TB1_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TB1.KeyDown
		
        Dim sShortcut As String
        Dim Url As String

		On Error GoTo ErrHandler
		
		If EditMode Then
			If eventArgs.Alt Then
                Select Case eventArgs.KeyCode
                    ' Keys D1 to D9 map to settings Shortcut_1 to Shortcut_9 by subtracting 48
                    ' from the key code, which equals the digit's character code. For example,
                    ' Alt+3 reads Shortcut_3 with default 'Shortcut 3'. D0 maps to Shortcut_10, so
                    ' it comes after 9.
                    Case Windows.Forms.Keys.D0 To Windows.Forms.Keys.D9

                        If eventArgs.KeyCode = Windows.Forms.Keys.D0 Then
                            sShortcut = SJVars.clsShared.cSettings.sGet("Shortcut_10", "Shortcut 0")
                        Else
                            sShortcut = SJVars.clsShared.cSettings.sGet("Shortcut_" & CStr(CInt(eventArgs.KeyCode) - 48), "Shortcut " & CStr(CInt(eventArgs.KeyCode) - 48))
                        End If
                        Insert(sShortcut)
                        eventArgs.Handled = True
                End Select

			End If
			If eventArgs.Control Then
				If (eventArgs.KeyCode = System.Windows.Forms.Keys.S) Then ' CTRL-S
					eventArgs.Handled = True
					InsertSig()
				End If
				If (eventArgs.KeyCode = System.Windows.Forms.Keys.U) Then
					' ctrl-U - Go to web page for the selected text
					If TB1.SelectionLength > 0 Then
                        ' The selected text is cleaned into a URL and opened with this window's
                        ' handle.
                        Url = SJVars.clsShared.cWWW.CombineAndCleanURL(TB1.SelectedText)
                        SJVars.clsShared.cWWW.WebSiteVisit(Me.Handle.ToInt32, Url)
                    End If
				End If
			End If
		End If
		
		mvarDirty = True
		
		Exit Sub
ErrHandler: 
        SJVars.clsShared.cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod)
		Resume Next
		
	End Sub
	
	Private Sub TB1_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TB1.KeyPress
		mvarDirty = True
	End Sub
	
	''' <summary>
	''' Adds a file to be sent. The item shows the bare file name, keeps the full path in Name
	''' (which ctxSend_Click and double-click read), and gets Tag -1 because it doesn't come from a
	''' MIME part.
	''' </summary>
	Private Sub AttachFile(ByVal Filename As String)
		Dim Item As System.Windows.Forms.ListViewItem
		Item = lstAttach.Items.Add("", SJVars.clsShared.cFile.FileOnly(Filename), "attach")
		Item.Name = Filename
		Item.Tag = -1
		ShowOrHideAttachmentPanel(PanelReply)
	End Sub

    ''' <summary>
    ''' Lists an attachment of a received message, with its MIME part index as text in Tag. Unlike
    ''' AttachFile it doesn't redo the layout; PopulateWithMessage does that at the end.
    ''' </summary>
    Private Sub ListAttachedFile(ByVal Filename As String, ByVal MimeIndex As Short)
        Dim Item As System.Windows.Forms.ListViewItem
        Item = lstAttach.Items.Add("", Filename, "attach")
        Item.Name = Filename
        Item.Tag = CStr(MimeIndex)
    End Sub

    ''' <summary>
    ''' The account objects themselves go into the combo, displayed by Title. SelectedItem in
    ''' ctxSend_Click is therefore the account, and FindStringExact matches titles.
    ''' </summary>
    Private Sub FillCombo()

        Dim Account As SJMail.clsAccount
        Dim FoundOne As Boolean

        On Error GoTo ErrHandler

        cmbFrom.Items.Clear()
        cmbFrom.DisplayMember = "Title"
        For Each Account In cAccounts
            cmbFrom.Items.Add(Account)
            FoundOne = True
        Next

        If Not FoundOne Then
            MsgBox("You can't send an email until you set up a mail account.")
        End If

        Exit Sub

ErrHandler:
        SJVars.clsShared.cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    Private Sub txtSubject_TextChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles txtSubject.TextChanged

        If IsInitializing Then Return

        On Error GoTo ErrHandler

        mvarDirty = True
        ' Besides marking the form dirty, the window caption follows the subject.
        Me.Text = txtSubject.Text

        Exit Sub

ErrHandler:
        SJVars.clsShared.cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub
	
	
    Public Sub ctxCopy_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ctxCopy.Click
        ' The clipboard is cleared and replaced only when there is a selection; otherwise it keeps
        ' its content.
        If TB1.SelectedText <> "" Then
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(TB1.SelectedText)
        End If

    End Sub

    Public Sub ctxCut_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ctxCut.Click

        If TB1.SelectedText <> "" Then
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(TB1.SelectedText)
            ' In read mode, cut only copies and the read-only text stays in place.
            If EditMode Then
                mvarDirty = True
                TB1.SelectedText = ""
            End If
        End If

    End Sub

    Public Sub mnuPaste_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ctxPaste.Click
        ' Paste replaces a selection directly, or inserts at the cursor when nothing is selected;
        ' in read mode it does nothing.
        If EditMode Then
            mvarDirty = True
            If TB1.SelectionLength > 0 Then
                TB1.SelectedText = My.Computer.Clipboard.GetText()
            Else
                Insert(My.Computer.Clipboard.GetText())
            End If
        End If
    End Sub

    ''' <summary>
    ''' With no path given, the file dialog opens at the stored AttachmentPath (My Documents by
    ''' default), and that setting is written afterwards. A path passed in from a template is used
    ''' without being stored.
    ''' </summary>
    Private Sub RequestAttachment(Optional ByVal DefaultPath As String = "")
        Dim SaveDefault As Boolean

        If DefaultPath = "" Then
            SaveDefault = True
            DefaultPath = SJVars.clsShared.cSettings.sGet("AttachmentPath", SJVars.clsShared.cSpecialFolders.MyDocsFolder)
        End If

        Dim Filename As Collection
        Dim iFile As Short
        Filename = SJVars.clsShared.cFileSel.GetFiles(DefaultPath, "Choose file(s) to attach", "*.*")

        If Filename IsNot Nothing Then
            ' Collection indices run from 1; blank entries are skipped.
            For iFile = 1 To Filename.Count
                If Trim(CStr(Filename(iFile))) <> "" Then
                    AttachFile(CStr(Filename(iFile)))
                End If
            Next
        End If

        If SaveDefault Then
            SJVars.clsShared.cSettings.sSet("AttachmentPath", DefaultPath)
        End If

    End Sub

    ''' <summary>
    ''' The signature is chosen by the folder of OriginalMessage's file, or the default signature is
    ''' used when there is none. It is inserted at the cursor, replacing any selection.
    ''' </summary>
    Private Sub InsertSig()
        Dim Sig As String

        If OriginalMessage Is Nothing Then
            Sig = cSigs.DefaultSig()
        Else
            Sig = cSigs.ReadSigWithDefault(SJVars.clsShared.cFile.PathOnly(OriginalMessage.Filename))
        End If

        Insert(Sig)
    End Sub

    ''' <summary>
    ''' Replaces the current selection, or inserts at the cursor when nothing is selected; it
    ''' doesn't set mvarDirty itself.
    ''' </summary>
    Private Sub Insert(ByVal InsertText As String)
        TB1.SelectedText = InsertText
    End Sub

    ''' <summary>
    ''' Opens the template picker, seeded with the current subject. On a pick, a non-empty template
    ''' subject replaces ours, an attachment entry is resolved and the content is inserted at the
    ''' cursor.
    ''' </summary>
    Private Sub PickTemplate()

        Dim frmTemplate As New frmResponseTemplate

        frmTemplate.Guess(txtSubject.Text)
        frmTemplate.ShowDialog()

        If frmTemplate.DidPick Then
            If frmTemplate.txtSubject.Text <> "" Then
                txtSubject.Text = frmTemplate.txtSubject.Text
            End If

            If frmTemplate.txtAttach.Text <> "" Then
                Dim AttachItem As String

                AttachItem = frmTemplate.txtAttach.Text
                ' A leading '?' opens the file dialog at the folder written after it, or at the
                ' stored path for a bare '?'. Anything else names a file relative to the template
                ' file's folder.
                If AttachItem.StartsWith("?") Then
                    If Len(AttachItem) > 1 Then
                        RequestAttachment(Trim(Mid(AttachItem, 2)))
                    Else
                        RequestAttachment()
                    End If
                Else
                    AttachFile(System.IO.Path.Combine(SJVars.clsShared.cFile.PathOnly(frmTemplate.txtFilename.Text), AttachItem))
                End If
            End If

            Insert(frmTemplate.txtContent.Text)
            mvarDirty = True
        End If
    End Sub

    Private Sub SpellCheck()
        cSpell.SpellCheckRichText(TB1, System.Drawing.SystemColors.WindowText, System.Drawing.Color.Red)
    End Sub

    ''' <summary>
    ''' Shared by the To and CC pick buttons; index 0 means the To button.
    ''' </summary>
    Private Sub cmdPickTo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPickCC.Click, cmdPickTo.Click

        Dim index As Short

        If sender.Equals(cmdPickTo) Then
            index = 0
        Else
            index = 1
        End If

        On Error GoTo ErrHandler

        Dim strName As String
        Dim strEMail As String = ""
        Dim strEmail2 As String = ""
        Dim strEmails As String

        strName = "" : strEmails = ""

        modContacts.SelectContact(strEMail, strEmail2, strName, strEmails)

        ' A multi-address result goes to CC, or to To only when it has no ';'; so even from the To
        ' button, a ';'-separated list lands in CC.
        If strEmails <> "" Then
            If index = 0 Then
                If InStr(strEmails, ";") > 0 Then
                    txtCC.Text = strEmails
                Else
                    txtTo.Text = strEmails
                End If
            Else
                txtCC.Text = strEmails
            End If
            If (txtCC.Text <> "") And (txtTo.Text = "") Then
                Exit Sub
            End If
        ElseIf strEMail <> "" Then
            If index = 0 Then
                txtTo.Text = strEmail2 & " <" & strEMail & ">"
            Else
                If Trim(txtCC.Text) <> "" Then
                    txtCC.Text = txtCC.Text & ";"
                End If
                txtCC.Text = txtCC.Text & strEmail2 & " <" & strEMail & ">"
            End If
        End If

        Exit Sub

ErrHandler:
        SJVars.clsShared.cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    Private Sub ctxReplyToSender_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxReplyToSender.Click
        ' Reply to sender forces From as the To address; plain reply prefers ReplyTo; reply-all
        ' also copies CC. Each passes OriginalMessage, which ReplyToMessage edits in place.
        ReplyToMessage(OriginalMessage, False, True)
    End Sub

    Private Sub ctxReply_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctxReply.ButtonClick
		ReplyToMessage(OriginalMessage, False, False)
    End Sub

	
    Private Sub ctxTemplates_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctxTemplates.Click
        PickTemplate()
    End Sub

    Private Sub ctxForward_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctxForward.Click
        ' Forwarding from the read view always sends the original file as an attachment.
        OriginalMessage.ClearAttachments()
        ForwardMessage(OriginalMessage, True)
    End Sub

    Private Sub ctxPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctxPrint.Click

        Dim cPrintOp As New clsPrintEmail

        cPrintOp.PrintEmail(OriginalMessage)

    End Sub

	Private Sub ToolStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStrip1.ItemClicked
	End Sub
	
    ''' <summary>
    ''' Builds a new message from the form and spools it. On success it hides the form and updates
    ''' the outbox counter; for a first reply it also marks the original as replied. Checks run in
    ''' order: a sender account, a non-blank To, then an overridable warning when To has no '@'.
    ''' </summary>
    Private Sub ctxSend_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctxSend.Click

        Dim newMessage As SJMail.clsMessage
        Dim FromAccount As SJMail.clsAccount
        Dim iCounter As Integer
        Dim strReplyPath As String

        FromAccount = cmbFrom.SelectedItem

        If FromAccount Is Nothing Then
            MsgBox("Please choose a valid sender account")
            Exit Sub
        End If

        If Trim(txtTo.Text) = "" Then
            MsgBox("Please enter a 'To:' address")
            Exit Sub
        End If

        If InStr(txtTo.Text, "@") = 0 Then
            If MsgBox("'To:' email address (" & txtTo.Text & ") does not seem to be valid. Click 'Cancel' to change it or 'OK' to continue.", MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
                Exit Sub
            End If
        End If

        SJVars.clsShared.cSubs.BusyMouse()

        newMessage = New SJMail.clsMessage
        ' RichTextBox text uses bare LF line breaks (Mono's keeps CR LF as given), and mail lines need CR LF.
        newMessage.MessageBody = Replace(Replace(TB1.Text, vbCrLf, vbLf), vbLf, vbCrLf)
        ' From and ReturnPath take the account title as shown in the combo; ReplyTo takes the
        ' account's return address.
        newMessage.From = cmbFrom.Text
        newMessage.ReplyTo = FromAccount.ReturnAddress
        newMessage.ReturnPath = cmbFrom.Text
        newMessage.InReplyTo = lblInReplyTo.Text

        ' CC separators are normalised: commas become ';' and spaces next to ';' are removed. The
        ' loops are there because one pass leaves a space when two were present. For example, 'a ,
        ' b;  c' ends as 'a;b;c'.
        newMessage.CC = Replace(txtCC.Text, ",", ";")

        Do While InStr(newMessage.CC, " ;") > 0
            newMessage.CC = Replace(newMessage.CC, " ;", ";")
        Loop

        Do While InStr(newMessage.CC, "; ") > 0
            newMessage.CC = Replace(newMessage.CC, "; ", ";")
        Loop

        ' With BCC ticked, the whole CC list moves to BCC and CC is emptied; there is no separate
        ' BCC field.
        If chkBCC.CheckState = System.Windows.Forms.CheckState.Checked Then
            newMessage.BCC = newMessage.CC
            newMessage.CC = ""
        Else
            newMessage.BCC = ""
        End If

        newMessage.Subject = txtSubject.Text
        newMessage.To_Email = txtTo.Text
        ' Each attachment is added by the full path kept in its item's Name.
        For iCounter = 0 To lstAttach.Items.Count - 1
            newMessage.AddAttachment(lstAttach.Items(iCounter).Name)
        Next
        newMessage.FromAccountID = CType(cmbFrom.SelectedItem, SJMail.clsAccount).ID
        newMessage.RemoveReceiveDate()

        Dim oSMTP As New clsSendmailWrapperNew

        ' On failure the form stays open with its content, so the user can correct the problem and
        ' send again.
        If Not oSMTP.SpoolMessage(newMessage) Then
            SJVars.clsShared.cSubs.NormalMouse()
            MsgBox("Failed to spool message. Path configuration error or missing attachment file or attachment file(s) in use?")
        Else
            Me.Hide()
            Spacejock.cDelay.DoEvents()

            cCounters.AddToUnreadTag(OUTBOXFOLDER, 0)

            SJVars.clsShared.cSubs.NormalMouse()

            ' strReplyPath stays empty unless this send is the first to mark the original as
            ' replied. In that case the flagged original is written back to its own file through
            ' RawMessage before SavedReply is raised with that path.
            strReplyPath = ""
            If DoingReply Then
                If Not (OriginalMessage.Replied) Then
                    OriginalMessage.Replied = True
                    strReplyPath = OriginalMessage.Filename
                    SJVars.clsShared.cFile.WriteTextFile(strReplyPath, OriginalMessage.RawMessage, False)
                End If
            End If

            RaiseEvent SavedReply(strReplyPath)

            ' Clearing EditMode means a later close of the hidden form won't prompt about changes.
            EditMode = False
            Finished = True
        End If

        Spacejock.cDelay.DoEvents()

    End Sub

    Private Sub ctxAttach_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctxAttach.Click
        RequestAttachment()
    End Sub

    Private Sub frmEmail_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Lets files be dropped onto the body and applies the default UI font to the whole form.
        TB1.AllowDrop = True
        SJVars.clsShared.cFormFont.SetFormFont(Me, SJVars.clsShared.cFormFont.DefaultUIFont.Name, SJVars.clsShared.cFormFont.DefaultUIFont.Size)

    End Sub

    Private Sub PanelRead_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanelRead.Paint

    End Sub

    Private Sub TB1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles TB1.LinkClicked
        ' Links found by DetectUrls open in the browser; messages scored as spam have detection
        ' turned off, so they give none.
        SJVars.clsShared.cWWW.WebSiteVisit(e.LinkText)
    End Sub

    Private Sub ctxReplyToAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctxReplyToAll.Click
        ReplyToMessage(OriginalMessage, True, False)
    End Sub

    Private Sub lstAttach_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TB1.DragDrop, lstAttach.DragDrop
        Dim vArray As Object
        Dim i As Integer

        ' Each dropped path is attached; DragEnter has already refused drops in read mode and
        ' drops that aren't files.
        vArray = e.Data.GetData(DataFormats.FileDrop)
        For i = 0 To UBound(vArray)
            AttachFile(vArray(i))
        Next
    End Sub

    Private Sub TB1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB1.TextChanged

    End Sub

    Private Sub ctxReadEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxReadEmail.Click
        If SpeechAvailable() Then
            ' Mid counts from 1, so SelectionStart + 1 starts reading at the cursor and continues
            ' to the end of the text.
            cSpeech.Say(Mid(TB1.Text, TB1.SelectionStart + 1))
        End If
    End Sub

    Private Sub ctxStopReading_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxStopReading.Click
        If SpeechAvailable() Then
            cSpeech.StopSpeaking()
        End If
    End Sub

    Private Sub ctxRightClick_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ctxRightClick.Opening
    End Sub

    Private Sub lstAttach_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstAttach.SelectedIndexChanged

    End Sub

    Private Sub EditShortcutsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditShortcutsToolStripMenuItem.Click
        Dim frmShortcut As New frmShortcuts
        frmShortcut.ShowDialog()
    End Sub

    Private Sub SnippetsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SnippetsToolStripMenuItem.Click
    End Sub

    Private Sub ClearSnippetsMenu()
        ' clear the snippets menu.
        SnippetsToolStripMenuItem.DropDownItems.Clear()
    End Sub

    ''' <summary>
    ''' Rebuilds the snippets menu from SNIPPETSFILE, one CR LF line per entry, in the form
    ''' 'Folder\Title, text'. Trimmed lines starting with '#' are comments, and lines with neither a
    ''' comma nor '[Sep]' are skipped. Only the first comma splits, so the text may itself contain
    ''' commas.
    ''' </summary>
    Private Sub FillSnippetsMenu()
        Dim sData As String
        Dim sLine As String, sTitle As String, sSnippet As String, sSubsections As String
        Dim sTree() As String, sParts() As String
        Dim aSnippets() As String

        ClearSnippetsMenu()

        sData = ""
        SJVars.clsShared.cFile.LoadTextFile(modGlobals.SNIPPETSFILE, sData, False)
        aSnippets = Split(sData, vbCrLf)

        Dim menuitem As ToolStripMenuItem
        Dim targetItem As ToolStripMenuItem
        Dim subItem As ToolStripMenuItem
        Dim subsection As String
        Dim i As Integer


        For Each sLine In aSnippets
            If Not sLine.Trim.StartsWith("#") Then
                If sLine.Contains(",") Or sLine.Contains("[Sep]") Then
                    sParts = Split(sLine, ",", 2)
                    ' Backslashes before the comma make nested folders; a title of '[Sep]' adds a
                    ' separator instead of an item. For example, 'Work\Sign, Thanks^mBye' adds
                    ' Sign under a Work folder, and it inserts two lines.
                    sTree = Split(sParts(0), "\")
                    If sTree.Length = 1 Then
                        sSubsections = ""
                        sTitle = sTree(0).Trim
                    Else
                        sTitle = sTree(sTree.Length - 1).Trim
                        sSubsections = Replace(sLine, sTitle, "")
                    End If
                    If sParts.Length > 1 Then
                        ' '^m' in any letter case becomes a line break in the inserted text.
                        sSnippet = Replace(sParts(1).Trim, "^m", vbCrLf, 1, -1, CompareMethod.Text)
                    Else
                        sSnippet = ""
                    End If
                    menuitem = New ToolStripMenuItem
                    menuitem.Text = sTitle
                    menuitem.Tag = sSnippet
                    If sSubsections = "" Then
                        targetItem = Me.SnippetsToolStripMenuItem
                        If menuitem.Text = "[Sep]" Then
                            targetItem.DropDownItems.Add(New ToolStripSeparator)
                        Else
                            targetItem.DropDownItems.Add(menuitem)
                            AddHandler menuitem.Click, AddressOf tsSnippet_Clicked
                        End If
                    Else
                        targetItem = Me.SnippetsToolStripMenuItem
                        For i = 0 To sTree.Length - 2
                            subsection = sTree(i)
                            ' ContainsKey looks items up by Name, which only folder items get (set
                            ' to their text); an existing folder is reused rather than created
                            ' again.
                            If Not targetItem.DropDownItems.ContainsKey(subsection) Then
                                subItem = New ToolStripMenuItem
                                subItem.Text = subsection
                                subItem.Name = subsection
                                subItem.Image = My.Resources.folder
                                targetItem.DropDownItems.Add(subItem)
                                targetItem = subItem
                            Else
                                targetItem = CType(targetItem.DropDownItems(subsection), ToolStripMenuItem)
                            End If
                        Next
                        If menuitem.Text = "[Sep]" Then
                            targetItem.DropDownItems.Add(New ToolStripSeparator)
                        Else
                            targetItem.DropDownItems.Add(menuitem)
                            AddHandler menuitem.Click, AddressOf tsSnippet_Clicked
                        End If
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' The snippet text stored in Tag replaces the selection or goes in at the cursor; this doesn't
    ''' set mvarDirty.
    ''' </summary>
    Private Sub tsSnippet_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim mi As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Me.TB1.SelectedText = CStr(mi.Tag)
    End Sub

    Private Sub EditSnippetsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditSnippetsToolStripMenuItem.Click
        ' Opens the snippets file with its associated program; the menu changes only after Reload
        ' is chosen.
        SJVars.clsShared.cFile.RunFile(SNIPPETSFILE)
        tssStatus.Text = "Remember to reload snippets when you've finished editing the file"
    End Sub

    Private Sub ReloadSnippetsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReloadSnippetsToolStripMenuItem.Click
        FillSnippetsMenu()
        tssStatus.Text = ""
    End Sub

    Private Sub cmbFrom_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFrom.SelectedIndexChanged

    End Sub

    Private Sub txtTo_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtTo.TextChanged

    End Sub


    ''' <summary>
    ''' Seeds the add-snippet dialog with the selection and the title 'New', then reloads the menu
    ''' whatever the dialog's result.
    ''' </summary>
    Private Sub CreateSnippetFromSelectionToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CreateSnippetFromSelectionToolStripMenuItem.Click
        If TB1.SelectedText = "" Then Return
        Dim frm As New frmAddSnippet
        frm.TextBox1.Text = TB1.SelectedText
        frm.txtTitle.Text = "New"
        frm.ShowDialog()
        FillSnippetsMenu()
        tssStatus.Text = ""
    End Sub
End Class
