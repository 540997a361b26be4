' Builds an outgoing e-mail as header and body text and writes it to a spool file. Callers fill
' the message through string properties, which split ';'-delimited lists into the nested
' clsSendMailData holder. SpoolToFile then validates, estimates the size, and assembles headers,
' body and base64 attachment parts in a StringBuilder before writing the file. Errors from every
' stage accumulate in colErrors, including missing-file errors that the holder raises as events.
' They stay there until SendFail logs them together and empties the list. An error left pending by
' a setter therefore makes the next SpoolToFile refuse to write.
Imports System.IO


Public Class clsSpool

#Region "Enums"
	''' <summary>
	''' The numeric value goes into the X-Priority header through Str, so HIGH_PRIORITY writes
	''' "X-Priority: 1".
	''' </summary>
	Public Enum MAIL_PRIORITY
		HIGH_PRIORITY = 1
		NORMAL_PRIORITY = 3
		LOW_PRIORITY = 5
	End Enum

	''' <summary>
	''' UU_ENCODE makes SpoolToFile skip every MIME header, and it turns an HTML body into a
	''' validation error.
	''' </summary>
	Public Enum ENCODE_METHOD
		MIME_ENCODE = 0
		UU_ENCODE = 1
	End Enum
#End Region

#Region "Class Variables"
	Dim etEncodeType As ENCODE_METHOD = ENCODE_METHOD.MIME_ENCODE
	Dim SendAsHtml As Boolean

	''' <summary>
	''' Pending error messages, keyed by their own text so each distinct message is held once;
	''' SendFail empties it.
	''' </summary>
	Dim colErrors As New Collection

	''' <summary>
	''' WithEvents lets cMail_AddError receive the holder's AddError event, which is how missing
	''' attachment files reach colErrors.
	''' </summary>
	Dim WithEvents cMail As clsSendMailData

	Const ERR_NO_REC_EMAIL As String = "No Recipient E-mail Address Specified"
	Const ERR_FILE_NOT_EXIST As String = "Attachment file not found"
	Const ERR_RECIPIENT_COUNT As String = "Too many recipients"
#End Region

#Region "Constants"
	Const ERR_HTML_REQUIRES_MIME As String = "Sending HTML requires MIME encoding"
	Private Const MAX_TEXTLINE_LEN As Short = 1000
	''' <summary>
	''' SpoolToFile adds 3 to the recipient total before comparing, so at most 97 To, Cc and Bcc
	''' addresses pass.
	''' </summary>
	Private Const MAX_RECIPIENTS As Short = 100

#End Region

#Region "Module Variables"
	Private plMailSize As Integer

	Private psUserName As String
	Private psPassword As String
	Private pbUseAuthentication As Boolean
	Private pbReceipt As Boolean
	Private etPriority As MAIL_PRIORITY
	''' <summary>
	''' Header text for etPriority, kept in step only by the Priority setter.
	''' </summary>
	Private psPriority As String
	Private pb8BitMail As Boolean
	Private psContentBase As String
	Private psTimeZoneBias As String
	''' <summary>
	''' Separator used by every list property to split input and join output.
	''' </summary>
	Dim sDelim As String

	Dim cAccount As SJMail.clsAccount
#End Region


	''' <summary>
	''' Takes the sender address, display name and SMTP username from the account, and the timezone
	''' bias from clsTimezone.
	''' </summary>
	Public Sub New(ByVal AccountClass As SJMail.clsAccount)

		cAccount = AccountClass

		Dim TZ As New clsTimezone
		cMail = New clsSendMailData

		cMail.sFromAddr = cAccount.ReturnAddress
		cMail.sFromDisplayName = cAccount.DisplayName

		etEncodeType = ENCODE_METHOD.MIME_ENCODE
		psUserName = cAccount.SMTPServer.Username
		psTimeZoneBias = TZ.GetTimezoneBias

		sDelim = ";"

		' Goes through the property rather than the field so psPriority is filled as well;
		' otherwise X-MSMail-Priority would be written empty.
		Priority = MAIL_PRIORITY.NORMAL_PRIORITY

	End Sub

	''' <summary>
	''' Returns True only when the file was written; every failure path logs the collected errors
	''' through SendFail and returns False, leaving no file written by this call.
	''' </summary>
	Public Function SpoolToFile(ByVal Filename As String) As Boolean

		Dim bReturn As Boolean = False

		Try
			Dim recipientDisplayName As String = ""
			Dim recipientCCDisplayName As String = ""
			Dim recipientBCC As String = ""
			Dim sFrom As String = ""
			Dim sContentType As String = ""
			Dim sBoundary As String = ""
			Dim sMessageType As String = ""

			Dim iMark As Short
			Dim bIsAttachment As Boolean

			Dim r As String
			r = ""
			r = """"

			' Attachments get a multipart body only in MIME mode.
			If etEncodeType = ENCODE_METHOD.MIME_ENCODE And cMail.lAttachCount > 0 Then
				bIsAttachment = True
			Else
				bIsAttachment = False
			End If

			If SendAsHtml And etEncodeType = ENCODE_METHOD.UU_ENCODE Then
				AddError(ERR_HTML_REQUIRES_MIME)
			End If

			If cMail.cToAddr.Count = 0 Then
				AddError(ERR_NO_REC_EMAIL)
			End If

			' Example: 90 To plus 7 Cc gives 97 + 3 = 100, which is not over the limit; a 98th
			' address fails.
			If (cMail.cToAddr.Count + cMail.cCcAddr.Count + cMail.cBccAddr.Count + 3) > MAX_RECIPIENTS Then
				AddError(ERR_RECIPIENT_COUNT)
			End If

			' colErrors can already hold errors raised earlier by the Attachment setter, so a
			' missing attachment stops spooling here.
			If colErrors.Count > 0 Then
				' Report any failures and exit
				SendFail()
				Exit Try
			End If

			' Work out just how big the email is going to get
			plMailSize = EstimateMailSize()


			Dim sOutput As System.Text.StringBuilder = New System.Text.StringBuilder

			'The code for "From:" (sender)
			If Len(cMail.sFromDisplayName) <> 0 Then
				sFrom = SJVars.clsShared.cText.AddQuotes(cMail.sFromDisplayName) & " "
			Else
				sFrom = r & cMail.sFromAddr & r & " "
			End If
			sFrom = sFrom & "<" & cMail.sFromAddr & ">"

			' Work out what all the recipients are
			For iMark = 1 To cMail.cToAddr.Count
				' Names pair with addresses by position; an address past the end of the name list
				' gets no quoted name, just <addr>. Example: To "a@x;b@y" with names ";Bob" gives
				' "a@x" <a@x>, then "Bob" <b@y>.
				If iMark <= cMail.cToDisplayName.Count Then
					If Len(cMail.cToDisplayName(iMark)) <> 0 Then
						recipientDisplayName = recipientDisplayName & r & cMail.cToDisplayName(iMark) & r
					Else
						recipientDisplayName = recipientDisplayName & r & cMail.cToAddr(iMark) & r
					End If
					If Len(recipientDisplayName) <> 0 Then
						recipientDisplayName = recipientDisplayName & " "
					End If
				End If
				recipientDisplayName = recipientDisplayName & "<" & cMail.cToAddr(iMark) & ">"
				' Addresses after the first go on continuation lines that begin with four spaces,
				' which folds one long header over several lines.
				If iMark < cMail.cToAddr.Count Then
					recipientDisplayName = recipientDisplayName & ", " & vbCrLf & "    "
				End If

			Next iMark

			For iMark = 1 To cMail.cCcAddr.Count
				If iMark <= cMail.cCcDisplayName.Count Then
					If Len(cMail.cCcDisplayName(iMark)) <> 0 Then
						recipientCCDisplayName = recipientCCDisplayName & r & cMail.cCcDisplayName(iMark) & r
					Else
						recipientCCDisplayName = recipientCCDisplayName & r & cMail.cCcAddr(iMark) & r
					End If
					If Len(recipientCCDisplayName) <> 0 Then
						recipientCCDisplayName = recipientCCDisplayName & " "
					End If
				End If
				recipientCCDisplayName = recipientCCDisplayName & "<" & cMail.cCcAddr(iMark) & ">"
				If iMark < cMail.cCcAddr.Count Then
					recipientCCDisplayName = recipientCCDisplayName & ", " & vbCrLf & "    "
				End If
			Next iMark

			' Bcc addresses carry no display name, and each is trimmed.
			For iMark = 1 To cMail.cBccAddr.Count
				recipientBCC = recipientBCC & "<" & Trim(cMail.cBccAddr(iMark)) & ">"
				If iMark < cMail.cBccAddr.Count Then
					recipientBCC = recipientBCC & ", " & vbCrLf & "    "
				End If
			Next iMark

			sOutput.AppendLine("From: " & sFrom)
			sOutput.AppendLine("To: " & recipientDisplayName)
			If Len(recipientCCDisplayName) <> 0 Then
				sOutput.AppendLine("Cc: " & recipientCCDisplayName)
			End If
			If Len(recipientBCC) <> 0 Then
				sOutput.AppendLine("Bcc: " & recipientBCC)
			End If

			If Len(cMail.sReplyToAddr) <> 0 Then
				sOutput.AppendLine("Reply-to: <" & cMail.sReplyToAddr & ">")
			End If
			If Len(cMail.sInReplyTo) <> 0 Then
				sOutput.AppendLine("In-Reply-To: " & cMail.sInReplyTo)
			End If

			sOutput.AppendLine("Subject: " & cMail.sSubject)

			If etEncodeType = ENCODE_METHOD.MIME_ENCODE Then
				' The boundary text is built from the current time through Format. The same value
				' opens each part and, with a trailing "--", closes the message.
				sBoundary = "----_=_NextPart_000_" & Format(Now, "00000000.00000000")
				sOutput.AppendLine("MIME-Version: 1.0")
				sOutput.AppendLine("X-Priority: " & Trim(Str(etPriority)))
				' psPriority is filled only by the Priority setter, which the constructor calls
				' with the normal priority.
				sOutput.AppendLine("X-MSMail-Priority: " & psPriority)
				sOutput.AppendLine("X-Mailer: yMail " & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Revision)
				If pbReceipt Then
					sOutput.AppendLine("Disposition-Notification-To: " & sFrom)
				End If
				' The multipart header, preamble and first boundary come before the body part
				' headers, so the text body becomes the first MIME part.
				If bIsAttachment Then
					sOutput.AppendLine("Content-Type: multipart/mixed;")
					sOutput.AppendLine(vbTab & "boundary=" & r & sBoundary & r & vbCrLf)
					sOutput.AppendLine("This is a multi-part message in MIME format." & vbCrLf)
					sOutput.AppendLine("--" & sBoundary)
				End If

				If SendAsHtml Then
					sMessageType = "text/html;"
				Else
					sMessageType = "text/plain;"
				End If
				sOutput.AppendLine("Content-Type: " & sMessageType)
				sOutput.AppendLine(vbTab & "charset=" & r & "iso-8859-1" & r)
				' pb8BitMail is set by the Message setter when the body holds any byte above 127.
				If pb8BitMail Then
					sMessageType = "8bit"
				Else
					sMessageType = "7bit"
				End If
				sOutput.AppendLine("Content-Transfer-Encoding: " & sMessageType)
				If SendAsHtml Then
					' Content-Base is written only for HTML bodies and only when ContentBase holds
					' a value.
					If Len(psContentBase) <> 0 Then
						sOutput.AppendLine("Content-Base: " & r & psContentBase & r)
					End If
				End If
			End If
			' Adds blank lines after the header block so that everything after them reads as body.
			sOutput.AppendLine(vbCrLf)
			sOutput.AppendLine(cMail.sMailMessage & vbCrLf)

			' One part per attachment, each opened by the boundary and headed with its name-only
			' file name. GetContentType currently returns the octet-stream default for every file.
			For iMark = 1 To cMail.lAttachCount
				sOutput.AppendLine("--" & sBoundary)
				sOutput.AppendLine("Content-Type: " & GetContentType(cMail.cAttachNamesOnly(iMark), "application/octet-stream") & ";")

				sOutput.AppendLine(vbTab & "name=" & r & cMail.cAttachNamesOnly(iMark) & r)
				sOutput.AppendLine("Content-Transfer-Encoding: base64")
				sOutput.AppendLine("Content-Disposition: attachment;")
				sOutput.AppendLine(vbTab & "filename=" & r & cMail.cAttachNamesOnly(iMark) & r & vbCrLf)
				' EncodeFile has already logged its own error by this point. Throwing lands in the
				' Catch below, which records the failure again and returns False without writing
				' the file.
				If Not EncodeFile(cMail.cAttachments(iMark), sOutput) Then
					AddError("Unable to encode attachment.")
					SendFail()
					Throw New Exception("Unable to encode attachment")
				End If
				sOutput.AppendLine(vbCrLf)
			Next iMark

			' The closing boundary ends with "--", marking the last part.
			If bIsAttachment Then
				sOutput.AppendLine("--" & sBoundary & "--" & vbCrLf)
			End If

			Dim bResult As Boolean
			' The 8-bit flag selects which file writer receives the finished text; a False result
			' is reported as a spool failure.
			If pb8BitMail Then
				bResult = SJVars.clsShared.cFile.WriteUnicodeForced(Filename, sOutput.ToString)
			Else
				bResult = SJVars.clsShared.cFile.WriteTextFile(Filename, sOutput.ToString, False)
			End If
			If bResult Then
				bReturn = True
			Else
				AddError("Unable to spool message. Disk full/error?")
				SendFail()

			End If

		Catch ex As Exception
			bReturn = False
			' Any exception is logged with this method's identity, then its message is added to
			' colErrors and flushed so the list starts empty next time.
			SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
			AddError(ex.Message)
			SendFail()
		End Try

		Return bReturn

	End Function

	Public Property Recipient() As String
		Get
			On Error Resume Next
			' Reads back the stored addresses, each trimmed and joined with ';'.
			Return cMail.AllTo(sDelim)
		End Get
		Set(ByVal Value As String)
			On Error Resume Next
			' Entries that are blank after trimming are dropped, so "a@x; ;b@y" stores two
			' addresses.
			cMail.Tos = Split(Value, sDelim)
		End Set
	End Property

	Public Property RecipientDisplayName() As String
		Get
			On Error Resume Next
			Return cMail.AllToDisplayName(sDelim)
		End Get
		Set(ByVal Value As String)
			' Unlike the address setters, blank names keep their slots so positions still line up
			' with Recipient.
			cMail.ToDisplayNames = Split(Value, sDelim)
		End Set
	End Property

	Public Property ReplyToAddress() As String
		Get
			Return cMail.sReplyToAddr
		End Get
		Set(ByVal Value As String)
			cMail.sReplyToAddr = Value
		End Set
	End Property

	Public Property Subject() As String
		Get
			On Error Resume Next
			Return cMail.sSubject
		End Get
		Set(ByVal Value As String)
			On Error Resume Next
			cMail.sSubject = Value
		End Set
	End Property

	Public Property From() As String
		Get
			Return cMail.sFromAddr
		End Get
		Set(ByVal Value As String)
			cMail.sFromAddr = Value
		End Set
	End Property

	Public Property InReplyTo() As String
		Get
			Return cMail.sInReplyTo
		End Get
		Set(ByVal Value As String)
			cMail.sInReplyTo = Value
		End Set
	End Property

	Public Property FromDisplayName() As String
		Get
			Return cMail.sFromDisplayName
		End Get
		Set(ByVal Value As String)
			cMail.sFromDisplayName = Value
		End Set
	End Property

	Public Property UseAuthentication() As Boolean
		Get
			On Error Resume Next
			Return pbUseAuthentication
		End Get
		Set(ByVal Value As Boolean)
			On Error Resume Next
			pbUseAuthentication = Value
			' The setting is stored as a number: -True is 1 and -False is 0.
			SJVars.clsShared.cSettings.sSet("UseAuthentication", -Value)
		End Set
	End Property

	Public Property Message() As String
		Get
			Return cMail.sMailMessage
		End Get
		Set(ByVal Value As String)
			On Error Resume Next
			' FormatMail runs first, so the stored body is already dot-stuffed and folded, and the
			' 8-bit scan sees the final text.
			cMail.sMailMessage = FormatMail(Value)
			'If the message is ascii 7-bit, then just send it as normal. If it is 8-bit, 
			' then we need to declare this in the type of mail sent.
			pb8BitMail = False
			Dim bytMessage() As Byte
			' Scans the UTF-16 bytes of the body. Plain ASCII yields only bytes of 127 or less,
			' while "é" (U+00E9) gives byte 233 and sets the flag.
			bytMessage = System.Text.Encoding.Unicode.GetBytes(cMail.sMailMessage.ToCharArray)
			Dim i As Integer
			For i = 0 To bytMessage.Length - 1
				If bytMessage(i) > 127 Then
					pb8BitMail = True
					Exit Property
				End If
			Next i
		End Set
	End Property

	Public Property Attachment() As String
		Get
			On Error Resume Next
			' Uses the holder's default property, AllAttachments, joined with ';'.
			Return cMail(sDelim)
		End Get
		Set(ByVal Value As String)
			On Error Resume Next

			' An empty value clears the attachment list and any pending missing-file error.
			If Value = "" Then
				RemoveError(ERR_FILE_NOT_EXIST)
				cMail.Attachments = New String() {}
				Exit Property
			End If
			' The old missing-file error is removed before the new list is checked. A file that is
			' still missing raises the error again through the holder's event.
			RemoveError(ERR_FILE_NOT_EXIST)
			cMail.Attachments = Split(Value, sDelim)
		End Set
	End Property

	Public Property BccRecipient() As String
		Get
			On Error Resume Next
			Return cMail.AllBcc(sDelim)
		End Get
		Set(ByVal Value As String)
			On Error Resume Next
			cMail.Bccs = Split(Value, sDelim)

		End Set
	End Property

	Public Property CcDisplayName() As String
		Get
			On Error Resume Next
			Return cMail.AllCcDisplayName(sDelim)
		End Get
		Set(ByVal Value As String)
			On Error Resume Next
			cMail.CcDisplayNames = Split(Value, sDelim)
		End Set
	End Property

	Public Property CcRecipient() As String
		Get
			On Error Resume Next
			Return cMail.AllCc(sDelim)
		End Get
		Set(ByVal Value As String)
			On Error Resume Next
			cMail.Ccs = Split(Value, sDelim)
		End Set
	End Property

	''' <summary>
	''' Forwards holder errors, such as missing attachment files, into colErrors.
	''' </summary>
	Public Sub cMail_AddError(ByVal ErrStr As String) Handles cMail.AddError
		AddError(ErrStr)
	End Sub

	Private Sub AddError(ByVal ErrStr As String)
		Try
			' The raw message is the key and the CR-stripped text is the item. A duplicate message
			' makes Add throw, so the Catch logs that exception instead and the message stays
			' stored once.
			colErrors.Add(Replace(ErrStr, vbCr, ""), ErrStr)
			SJVars.clsShared.cLog.AddAction(ErrStr, "", "")
		Catch ex As Exception
			SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
		End Try
	End Sub

	''' <summary>
	''' Joins every pending message with CRLF between them and logs the result twice, once plainly
	''' and once with this method's identity. It then empties colErrors; with no errors it logs an
	''' empty string.
	''' </summary>
	Private Sub SendFail()
		On Error GoTo ErrHandler
		Dim iMark As Short
		Dim SourceStr As String

		SourceStr = ""

		If Not colErrors Is Nothing Then
			If colErrors.Count > 0 Then
				For iMark = 1 To colErrors.Count - 1
					SourceStr = SourceStr & colErrors.Item(iMark) & vbCrLf
				Next iMark
				SourceStr = SourceStr & colErrors.Item(colErrors.Count)
			End If
		End If

		SJVars.clsShared.cLog.AddAction(SourceStr, "", "")
		SJVars.clsShared.cLog.AddAction(SourceStr, System.Reflection.MethodBase.GetCurrentMethod)

		colErrors.Clear()
		Exit Sub
ErrHandler:
		SJVars.clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
		Resume Next

	End Sub

	Private Function EstimateMailSize() As Integer
		On Error GoTo ErrHandler
		Dim iMark As Short
		Dim lMailSize As Integer


		lMailSize = 93 'MIME headers assumedly.
		lMailSize = lMailSize + Len(cMail.sFromAddr)
		If pbUseAuthentication Then
			lMailSize = lMailSize + 25 + Len(cMail.sFromAddr)
			If Len(psUserName) > 0 Then
				lMailSize = lMailSize + (Len(psUserName) * 4) \ 3
			End If
			If Len(psPassword) > 0 Then
				lMailSize = lMailSize + (Len(psPassword) * 4) \ 3
			End If
		End If

		For iMark = 1 To cMail.cToAddr.Count
			' The loop starts at 1, so the iMark > 0 test always holds and each address adds 21
			' plus twice its length.
			lMailSize = lMailSize + 15 + (Len(cMail.cToAddr(iMark)) * 2)
			If iMark > 0 Then
				lMailSize = lMailSize + 6
			End If
		Next iMark

		For iMark = 1 To cMail.cToDisplayName.Count
			lMailSize = lMailSize + Len(cMail.cToDisplayName(iMark)) + 11
		Next iMark

		For iMark = 1 To cMail.cCcAddr.Count
			lMailSize = lMailSize + 15 + (Len(cMail.cCcAddr(iMark)) * 2)
			If iMark > 0 Then
				lMailSize = lMailSize + 6
			End If
		Next iMark

		For iMark = 1 To cMail.cCcDisplayName.Count
			lMailSize = lMailSize + Len(cMail.cCcDisplayName(iMark)) + 11
		Next iMark

		For iMark = 1 To cMail.cBccAddr.Count
			lMailSize = lMailSize + 15 + Len(cMail.cBccAddr(iMark))
			If iMark > 0 Then
				lMailSize = lMailSize + 6
			End If
		Next iMark

		If Len(cMail.sFromDisplayName) <> 0 Then
			lMailSize = lMailSize + Len(cMail.sFromDisplayName) + 3
		End If
		lMailSize = lMailSize + Len(cMail.sFromAddr)

		If Len(cMail.sReplyToAddr) <> 0 Then
			lMailSize = lMailSize + Len(cMail.sReplyToAddr) + 14
		End If
		lMailSize = lMailSize + Len(cMail.sSubject)
		lMailSize = lMailSize + Len(cMail.sMailMessage)

		If etEncodeType = ENCODE_METHOD.MIME_ENCODE Then
			lMailSize = lMailSize + 64
			If SendAsHtml And Len(psContentBase) > 0 Then
				lMailSize = lMailSize + Len(psContentBase) + 18
			End If
			If pbReceipt Then
				lMailSize = lMailSize + Len(cMail.sFromDisplayName) + Len(cMail.sFromAddr) + 36
			End If
		End If

		If cMail.lAttachCount > 0 Then
			If etEncodeType = ENCODE_METHOD.MIME_ENCODE Then
				' Example: attachments totalling 5700 bytes add 5700*4\3 + 42 = 7642, plus
				' (5700\57)*2 = 200, before the name and per-file terms.
				lMailSize = lMailSize + (cMail.lAttachFileSize * 4) \ 3 + 42
				lMailSize = lMailSize + ((cMail.lAttachFileSize \ 57) * 2)
				lMailSize = lMailSize + (cMail.lAttachNameSize * 2)
				lMailSize = lMailSize + (cMail.lAttachCount * 182)
				lMailSize = lMailSize + 290
			Else
				lMailSize = lMailSize + (cMail.lAttachFileSize * 4) \ 3
				lMailSize = lMailSize + ((cMail.lAttachFileSize \ 45) * 3)
				lMailSize = lMailSize + (cMail.lAttachNameSize)
				lMailSize = lMailSize + (cMail.lAttachCount * 20)
			End If
		End If

		EstimateMailSize = lMailSize
		Exit Function
ErrHandler:
		SJVars.clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
		Resume Next

	End Function

	''' <summary>
	''' Setting the priority also fills psPriority with "Normal", "High" or "Low"; a value outside
	''' the enum leaves it unchanged.
	''' </summary>
	Private Property Priority() As MAIL_PRIORITY
		Get
			Priority = etPriority
		End Get
		Set(ByVal Value As MAIL_PRIORITY)
			On Error Resume Next
			etPriority = Value
			Select Case etPriority
				Case MAIL_PRIORITY.NORMAL_PRIORITY
					psPriority = "Normal"
				Case MAIL_PRIORITY.HIGH_PRIORITY
					psPriority = "High"
				Case MAIL_PRIORITY.LOW_PRIORITY
					psPriority = "Low"
			End Select
		End Set
	End Property

	Public Property ContentBase() As String
		Get
			Return psContentBase
		End Get
		Set(ByVal Value As String)
			On Error Resume Next

			If Len(Value) <> 0 Then
				Value = Replace(Value, "\", "/")
				If InStr(1, Value, "http://", CompareMethod.Text) = 0 AndAlso InStr(1, Value, "https://", CompareMethod.Text) = 0 Then
					Value = "http://" & Value
				End If
				If Not Value.EndsWith("/") Then
					Value = Value & "/"
				End If
			End If
			psContentBase = Value
		End Set
	End Property

	''' <summary>
	''' Returns strDefault whatever the file name is.
	''' </summary>
	Public Function GetContentType(ByVal strFile As String, Optional ByRef strDefault As String = "application/octet-stream") As String
		GetContentType = strDefault
	End Function

	''' <summary>
	''' Appends the file as base64 lines to SB. It returns True only after the whole file has been
	''' read; any exception leaves the default False after logging and flushing the error.
	''' </summary>
	Private Function EncodeFile(ByVal strFile As String, ByRef SB As System.Text.StringBuilder) As Boolean
		Dim fs As FileStream = Nothing
		Dim r As BinaryReader = Nothing

		Try
			Dim outBuf As Byte()
			' 11400 is a multiple of 3, so under base64 each full chunk encodes without "="
			' padding; only the final short chunk can carry padding.
			Dim buf As Byte() = New Byte(11399) {}
			Dim chunk As Byte()
			Dim outStr As String
			Dim size As Integer

			fs = New FileStream(SJMail.modCasePath.CaseTolerantPath(strFile), FileMode.Open, FileAccess.Read, FileShare.Read)
			r = New BinaryReader(fs)

			size = r.Read(buf, 0, 11400)
			While size > 0
				chunk = buf
				' A short read is copied into an exact-size array so bytes left from the previous
				' chunk are not encoded again.
				If size < buf.Length Then
					chunk = New Byte(size - 1) {}
					Array.Copy(buf, chunk, size)
				End If
				outBuf = SJVars.clsShared.cHtml.EncodeMime64Array(chunk)
				outStr = SJVars.clsShared.cHtml.ByteArrayToString(outBuf)
				SB.AppendLine(outStr)
				size = r.Read(buf, 0, 11400)
			End While
			EncodeFile = True
			Lorbeto.cDelay.RegularDoEvents()

		Catch ex As Exception
			' Inside a VB Catch, Err reflects the caught exception, so its description is what
			' gets recorded.
			AddError(Err.Description)
			SendFail()
		Finally
			' The reader and stream are closed even after a failure, and errors from closing are
			' ignored.
			Try
				If Not r Is Nothing Then r.Close()
				If Not fs Is Nothing Then fs.Close()
			Catch ex As Exception
			End Try
		End Try
	End Function

	''' <summary>
	''' Walks backwards so removing an entry does not shift items not yet checked. It matches on the
	''' stored, CR-stripped text but removes by key, so a message containing CR is not found.
	''' </summary>
	Private Sub RemoveError(ByVal ErrStr As String)
		On Error GoTo ErrHandler
		Dim iMark As Integer

		On Error Resume Next
		For iMark = colErrors.Count To 1 Step -1
			If (colErrors.Item(iMark) = ErrStr) Then
				colErrors.Remove(ErrStr)
			End If
		Next iMark
		Exit Sub
ErrHandler:
		SJVars.clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
		Resume Next
	End Sub

	''' <summary>
	''' Prepares a body for SMTP: lines starting with "." get a second "." and lines over 998
	''' characters are broken. Empty input returns "".
	''' </summary>
	Public Function FormatMail(ByVal strIn As String) As String
		On Error GoTo ErrHandler

		If Len(strIn) = 0 Then
			FormatMail = ""
			Exit Function
		End If

		Dim X As Integer
		Dim nuCR As Integer
		Dim sCR As String
		' CRLF is preferred and a lone CR is used otherwise. Text with only LF breaks, or none, is
		' treated as a single line.
		If InStr(strIn, vbCrLf) > 0 Then
			sCR = vbCrLf
		ElseIf InStr(strIn, vbCr) > 0 Then
			sCR = vbCr
		End If

		Dim mes() As String
		mes = Split(strIn, sCR)
		For X = 0 To UBound(mes)
			' Doubling a leading dot stops a line holding only "." from being read as the SMTP
			' end-of-data marker.
			If mes(X).StartsWith(".") Then
				mes(X) = "." & mes(X)
			End If

			If Len(mes(X)) > 998 Then
				Dim Str1 As String
				Dim sTemp As String

				sTemp = mes(X)
				Str1 = vbNullString
				If sCR = vbNullString Then
					sCR = vbCrLf
				End If
				' Breaks after the last space within the first 998 characters, or hard at 998 when
				' there is none. Example: a 1200-character line with its last early space at 990
				' becomes 990 characters, a break, then 210.
				Do While Len(sTemp) > 998
					nuCR = InStrRev(sTemp, " ", 998)
					If nuCR = 0 Then nuCR = 998
					Str1 = Str1 & Mid(sTemp, 1, nuCR) & sCR
					sTemp = Mid(sTemp, nuCR + 1)
				Loop

				mes(X) = Str1 & sTemp
			End If
		Next X

		FormatMail = Join(mes, sCR)
		Exit Function
ErrHandler:
		SJVars.clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
		Resume Next
	End Function

#Region "Class clsSendMailData"

	''' <summary>
	''' Holds the message fields and lists for clsSpool; its setters take arrays already split by
	''' clsSpool's delimiter.
	''' </summary>
	Private Class clsSendMailData
		Public cToAddr As clsSendMailDataItem
		Public cToDisplayName As clsSendMailDataItem
		Public cCcAddr As clsSendMailDataItem
		Public cCcDisplayName As clsSendMailDataItem
		Public cBccAddr As clsSendMailDataItem
		Public sFromAddr As String
		Public sFromDisplayName As String
		Public cAttachments As clsSendMailDataItem
		Public cAttachNamesOnly As clsSendMailDataItem
		Public lAttachNameSize As Integer
		Public lAttachFileSize As Integer
		Public sReplyToAddr As String
		Public sSubject As String
		Public sInReplyTo As String
		Public sMailMessage As String
		Const ERR_FILE_NOT_EXIST As String = "Attachment file not found"

		Public Event AddError(ByVal sError As String)

		Public Sub New()
			cToAddr = New clsSendMailDataItem
			cToDisplayName = New clsSendMailDataItem
			cCcAddr = New clsSendMailDataItem
			cCcDisplayName = New clsSendMailDataItem
			cBccAddr = New clsSendMailDataItem
			cAttachments = New clsSendMailDataItem
			cAttachNamesOnly = New clsSendMailDataItem
		End Sub



		Public ReadOnly Property lAttachCount() As Integer
			Get
				lAttachCount = cAttachments.Count
			End Get
		End Property

		''' <summary>
		''' Default property, so cMail(sDelim) returns the attachment paths joined with the
		''' delimiter.
		''' </summary>
		Default Public ReadOnly Property AllAttachments(ByVal Delimiter As String) As String
			Get
				AllAttachments = cAttachments.JoinCol(Delimiter)
			End Get
		End Property

		''' <summary>
		''' Rebuilds the attachment lists and size totals from scratch. Blank entries are skipped; a
		''' missing file raises AddError instead of being added, so paths and names always stay
		''' paired.
		''' </summary>
		Public WriteOnly Property Attachments() As String()
			Set(ByVal Value As String())
				Dim iMark As Integer
				Dim sVal As String

				cAttachNamesOnly.Clear()
				lAttachFileSize = 0
				lAttachNameSize = 0
				cAttachments.Clear()

				For iMark = 0 To UBound(Value)
					sVal = Trim(Value(iMark))
					If sVal <> "" Then
						If SJVars.clsShared.cFile.FileExists(sVal) Then
							cAttachments.Add(sVal)
							cAttachNamesOnly.Add(SJVars.clsShared.cFile.FileOnly(sVal))
							' The totals feed EstimateMailSize. CInt throws once the sum passes
							' Integer.MaxValue.
							lAttachFileSize = CInt(lAttachFileSize + SJVars.clsShared.cFile.FileSize(sVal))
							lAttachNameSize = lAttachNameSize + Len(SJVars.clsShared.cFile.FileOnly(sVal))
						Else
							RaiseEvent AddError(ERR_FILE_NOT_EXIST)
						End If
					End If
				Next iMark
			End Set
		End Property

		Public WriteOnly Property AttachmentNamesOnly() As String()
			Set(ByVal Value As String())
				cAttachNamesOnly.ArrayToCollection(Value)
			End Set
		End Property

		Public ReadOnly Property AllTo(ByVal Delimiter As String) As String
			Get
				AllTo = cToAddr.JoinCol(Delimiter)
			End Get
		End Property

		Public WriteOnly Property Tos() As String()
			Set(ByVal Value As String())
				cToAddr.ArrayToCollection(Value)
			End Set
		End Property

		Public ReadOnly Property AllToDisplayName(ByVal Delimiter As String) As String
			Get
				AllToDisplayName = cToDisplayName.JoinCol(Delimiter)
			End Get
		End Property

		Public WriteOnly Property ToDisplayNames() As String()
			Set(ByVal Value As String())
				cToDisplayName.ArrayToPairedCollection(Value)
			End Set
		End Property

		Public ReadOnly Property AllBcc(ByVal Delimiter As String) As String
			Get
				AllBcc = cBccAddr.JoinCol(Delimiter)
			End Get
		End Property

		Public WriteOnly Property Bccs() As String()
			Set(ByVal Value As String())
				cBccAddr.ArrayToCollection(Value)
			End Set
		End Property

		Public ReadOnly Property AllCc(ByVal Delimiter As String) As String
			Get
				AllCc = cCcAddr.JoinCol(Delimiter)
			End Get
		End Property

		Public WriteOnly Property Ccs() As String()
			Set(ByVal Value As String())
				cCcAddr.ArrayToCollection(Value)
			End Set
		End Property

		Public ReadOnly Property AllCcDisplayName(ByVal Delimiter As String) As String
			Get
				AllCcDisplayName = cCcDisplayName.JoinCol(Delimiter)
			End Get
		End Property

		Public WriteOnly Property CcDisplayNames() As String()
			Set(ByVal Value As String())
				cCcDisplayName.ArrayToPairedCollection(Value)
			End Set
		End Property

	End Class
#End Region

#Region "Class clsSendMailDataItem"

	''' <summary>
	''' Wraps a 1-based Collection of strings.
	''' </summary>
	Private Class clsSendMailDataItem
		Public cData As New Collection

		Public Sub Add(ByVal StringToAdd As String)
			cData.Add(StringToAdd)
		End Sub

		Public Sub Clear()
			cData.Clear()
		End Sub

		Public ReadOnly Property Count() As Integer
			Get
				Count = cData.Count
			End Get
		End Property

		''' <summary>
		''' An index outside 1..Count returns "" instead of throwing.
		''' </summary>
		Default Public ReadOnly Property Item(ByVal Index As Integer) As String
			Get
				Try
					Item = cData(Index)
				Catch ex As Exception
					Item = ""
				End Try
			End Get
		End Property

		''' <summary>
		''' Keeps entries that are not blank after trimming, but stores them untrimmed; trimming
		''' happens in JoinCol.
		''' </summary>
		Public Sub ArrayToCollection(ByRef sArr As String())
			Dim iMark As Integer
			cData.Clear()
			For iMark = 0 To UBound(sArr)
				If Trim(sArr(iMark)) <> "" Then
					cData.Add(sArr(iMark))
				End If
			Next iMark
		End Sub

		''' <summary>
		''' For names that pair with addresses by position: blank entries keep their place, so a
		''' later name stays with its own address. A list of blanks only gives no entries.
		''' </summary>
		Public Sub ArrayToPairedCollection(ByRef sArr As String())
			cData.Clear()
			' An all-blank array, including an empty one, leaves the list empty.
			If Trim(Join(sArr, "")) = "" Then Exit Sub
			For Each sName As String In sArr
				cData.Add(sName)
			Next sName
		End Sub

		''' <summary>
		''' Trims each entry and puts the delimiter only between entries. Example: ["a ", " b"] with
		''' ";" gives "a;b"; an empty list gives "".
		''' </summary>
		Public Function JoinCol(ByVal Delimiter As String) As String
			Dim iMark As Integer
			JoinCol = ""
			If cData.Count <> 0 Then
				For iMark = 1 To cData.Count - 1
					JoinCol = JoinCol & Trim(cData(iMark)) & Delimiter
				Next iMark
				JoinCol = JoinCol & Trim(cData(cData.Count))
			End If
		End Function

	End Class
#End Region

End Class
