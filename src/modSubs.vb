' Works out the folders for messages, filters and data from stored path settings and creates any
' that are missing. It writes each resolved path back to the settings, so a first run saves the
' defaults, and fills the shared path variables other code reads. The Set routines store a new
' path and then rerun the matching Read or Setup routine, which rebuilds every path derived from
' it. It also loads the spam-filter thresholds, shows hint and systray dialogs, splits CC strings,
' builds unique message filenames and checks once whether speech works. Routines using On Error
' log through cLog and then continue at the next statement.
Option Strict On
Option Explicit On 
Option Compare Binary

Imports SJMail.modMailSubs
Imports Lorbeto
Imports SJVars.clsShared
Imports SJSpeech

Module modSubs
	Private Const Modulename As String = "modSubs"


    ''' <summary>
    ''' Caches the result of the first SpeechAvailable check, while AlreadyTested records that the
    ''' check has run, so clsTalker is constructed at most once.
    ''' </summary>
    Private mvarSpeechAvailable As Boolean
    Private AlreadyTested As Boolean

	''' <summary>
	''' Reads the stored count with a default of 0.
	''' </summary>
	Public Function GlobalSpamCount() As Double
		Return cSettings.sGet("SpamCount", 0)
	End Function

	Public Sub SaveGlobalSpamCount(ByVal NewCount As Long)
		cSettings.sSet("SpamCount", NewCount)
	End Sub

	Public Sub SetupMessageFolders()

		' Because the handler uses Resume Next, a step that fails is logged and the following
		' statement still runs, so one folder that cannot be created does not stop the others.
		On Error GoTo ErrorHandler

		Dim defaultPath As String = IO.Path.Combine(SETTINGSFOLDER, "Messages")
		ROOTMESSAGEFOLDER = cPathSettings.sGet("MessageFolder", defaultPath)

		' The value is normalised and then written back, so the default is saved on first run and
		' later reads return the same path.
		ROOTMESSAGEFOLDER = cFile.RemoveSlashFromEnd(ROOTMESSAGEFOLDER)
		cPathSettings.sSet("MessageFolder", ROOTMESSAGEFOLDER)

		INBOXFOLDER = IO.Path.Combine(ROOTMESSAGEFOLDER, "Inbox")
		OUTBOXFOLDER = IO.Path.Combine(ROOTMESSAGEFOLDER, "Outbox")
		SENTITEMSFOLDER = IO.Path.Combine(ROOTMESSAGEFOLDER, "Sent Items")
		ARCHIVEFOLDER = IO.Path.Combine(ROOTMESSAGEFOLDER, "Archive")
		TRASHFOLDER = IO.Path.Combine(ROOTMESSAGEFOLDER, "Deleted")
		SPAMFOLDER = IO.Path.Combine(ROOTMESSAGEFOLDER, "SpamBayes")

		' The temp folder comes from the system and does not depend on the message folder.
		TEMPFOLDER = My.Computer.FileSystem.SpecialDirectories.Temp

		cFile.MkMissingDir(ROOTMESSAGEFOLDER)
		cFile.MkMissingDir(SENTITEMSFOLDER)
		cFile.MkMissingDir(INBOXFOLDER)
		cFile.MkMissingDir(OUTBOXFOLDER)
		cFile.MkMissingDir(TRASHFOLDER)
		cFile.MkMissingDir(ARCHIVEFOLDER)
		cFile.MkMissingDir(SPAMFOLDER)

		Exit Sub

ErrorHandler:

		cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod())
		Resume Next

	End Sub

	Public Sub SetMessageFolder(ByVal NewFolder As String)

		On Error GoTo ErrorHandler

		' Stores the new root and rebuilds every message subfolder path from it, creating any that
		' are missing; this code does not move existing files.
		cPathSettings.sSet("MessageFolder", NewFolder)

		SetupMessageFolders()

		Exit Sub

ErrorHandler:

		cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod())
		Resume Next

	End Sub

	Public Sub SetFilterFolder(ByVal NewFolder As String)

		On Error GoTo ErrorHandler

		cPathSettings.sSet("FilterFolder", NewFolder)
		ReadFilterFolder()

		Exit Sub

ErrorHandler:

		cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod())
		Resume Next

	End Sub

	Public Sub ReadFilterFolder()

		On Error GoTo ErrorHandler

		' Falls back to SETTINGSFOLDER when no filter folder is stored, and writes the result
		' back.
		FILTERFOLDER = cPathSettings.sGet("FilterFolder", SETTINGSFOLDER)
		cPathSettings.sSet("FilterFolder", FILTERFOLDER)

		cFile.MkMissingDir(FILTERFOLDER)

		Exit Sub

ErrorHandler:

		cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod())
		Resume Next

	End Sub

	Public Sub SetDataFolder(ByVal NewFolder As String)

		cPathSettings.sSet("DataFolder", NewFolder)
		' ReadDataFolder reads the path again from the settings just written, so the stored value
		' is what takes effect.
		DATAFOLDER = NewFolder
		ReadDataFolder()

	End Sub

	Public Sub ReadDataFolder()

		Try
			DATAFOLDER = cPathSettings.sGet("DataFolder", SETTINGSFOLDER)
			cPathSettings.sSet("DataFolder", DATAFOLDER)
			cFile.MkMissingDir(DATAFOLDER)

			' Every data path is derived from DATAFOLDER, so they must be rebuilt whenever it
			' changes.
			FOLDER_LIST = IO.Path.Combine(DATAFOLDER, "folderlist.ini")
			AUTOREPLYFOLDER = IO.Path.Combine(DATAFOLDER, "AutoReply")
			SNIPPETSFOLDER = IO.Path.Combine(DATAFOLDER, "Snippets")
			SNIPPETSFILE = IO.Path.Combine(SNIPPETSFOLDER, "Snippets.txt")
			SIGSFOLDER = IO.Path.Combine(DATAFOLDER, "Sigs")

			cFile.MkMissingDir(AUTOREPLYFOLDER)
			cFile.MkMissingDir(SNIPPETSFOLDER)
			cFile.MkMissingDir(SIGSFOLDER)

			' Seeds the snippets file only when it is absent, so user edits are never overwritten.
			If Not cFile.FileExists(SNIPPETSFILE) Then
				cFile.WriteTextFile(SNIPPETSFILE, "# Lines starting with # are ignored" + vbCrLf + _
						"# Each line is the snippet folder, name, content." + vbCrLf + _
						"# E.g. Lorbeto\Thanks, Thanks for your email" + vbCrLf + _
						"# Use ^m in your text to indicate a new paragraph.", False)
			End If

			cFile.MkMissingDir(IO.Path.Combine(DATAFOLDER, "DB"))
			' The DB folder is created first so that its Attachments subfolder has a parent.
			cFile.MkMissingDir(IO.Path.Combine(IO.Path.Combine(DATAFOLDER, "DB"), "Attachments"))

		Catch ex As Exception
			cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod())
		End Try

	End Sub

	Public Sub DisplaySystrayWarning()
		' The dialog appears unless the DontShowSystrayWarning setting is True.
		If (Not (cSettings.sGet("DontShowSystrayWarning", False))) Then
			Dim frmSt As New frmSystrayNotice
			frmSt.ShowDialog()
		End If
	End Sub

	Public Sub DisplayMailerHint()
		Dim frmH As New frmHint
		Dim Message As String = "The mailer window is where you can read and reply to downloaded messages. "
		Message += "The left-hand pane shows your mail folders, clicking a folder will display the messages stored within it. "
		Message += ""
		frmH.DisplayForm("yMail hint", "MailerWindow", Message)
		frmH.Close()
		frmH = Nothing
	End Sub

	Public Sub DisplayScannerHint()
		Dim frmH As New frmHint
		Dim Message As String = "The scanner window displays messages yet to be downloaded. "
		Message += "To mark messages as spam, hold the ctrl key and left-click messages in the list to select them. "
		Message += "Once selected, right-click any selected message and choose 'Mark as Spam' from the menu. "
		Message += "Use 'Mark as Good' in the same way for non-spam messages."
		frmH.DisplayForm("yMail hint", "ScannerWindow", Message)
		frmH.Close()
		frmH = Nothing
	End Sub

	Public Sub DisplayBayesHint()
		Dim frmH As New frmHint
		Dim Message As String = "This form allows you to train your filters from mail in your database. "
		Message += "You should use 'Read spam mail from file generated during the previous run', "
		Message += "otherwise any training which has been done on headers only (mail not downloaded) "
		Message += "will be lost."
		frmH.DisplayForm("yMail hint", "BayesWindow", Message)
		frmH.Close()
		frmH = Nothing
	End Sub

	Public Sub ReadCurrentBayesSettings()

		' Values are converted to narrower types, and CShort fails if a stored value is outside
		' the Int16 range.
		SpamCutoff = CSng(cSettings.sGet("Spamminess", 0.99))
		SaveToSpamFolderScore = CSng(cSettings.sGet("SaveToSpamScore", 0.7))
		CheckCount = CShort(cSettings.sGet("HeaderWords", 12))
		MinCountAllowed = CShort(cSettings.sGet("SpamWordCount", 2))

	End Sub

	''' <summary>
	''' The ByRef outputs are only cleared on blank input; otherwise the results are appended to
	''' whatever they already hold. For two entries the address list becomes "addr1;addr2", and an
	''' entry with no name contributes its address to the name list instead.
	''' </summary>
	Public Sub SplitCC(ByVal CCString As String, ByRef CcRecipient As String, ByRef CCRecipientName As String)
		Dim myArray() As String = Split(CCString, ";")

		If myArray.Length = 0 Or Trim(CCString) = "" Then
			CcRecipient = ""
			CCRecipientName = ""
			Exit Sub
		End If

		Dim i As Int16
		Dim siName As String

		'CcRecipient holds the address of all the recipients, separated by a semicolon
		'CCRecipientName is the equivalent for names
		For i = 0 To CShort(myArray.Length - 1)
			CcRecipient = CcRecipient + ExtractEmail(myArray(i))
			siName = ExtractName(myArray(i))
			If siName = "" Then
				siName = ExtractEmail(myArray(i))
			End If
			CCRecipientName = CCRecipientName + siName

			' Separators go between entries only, so there is never a trailing semicolon.
			If i < myArray.Length - 1 Then
				CcRecipient = CcRecipient + ";"
				CCRecipientName = CCRecipientName + ";"
			End If
		Next

	End Sub

	''' <summary>
	''' For a root "report" and Ext "txt", the first candidate is "report (yyMMdd-HHmmss)_.txt" with
	''' the current time filled in, lower-cased. If that name exists, "_1", then "_2" and so on are
	''' tried until a free name is found.
	''' </summary>
	Public Function GetUnusedFilename(ByVal Read As Boolean, ByVal MsgPath As String, ByVal Fileroot As String, ByVal Ext As String) As String

		On Error GoTo ErrorHandler

		Dim Filename As String
		Dim Index As String
		Dim N As Integer

		If Ext <> "" Then
			' Makes sure the extension starts with a dot, and leaves an empty extension empty.
			If Left(Ext, 1) <> "." Then
				Ext = "." & Ext
			End If
		End If

		'Trim any index from the filename
		N = InStrRev(Fileroot, "(")
		If N > 0 Then
			Fileroot = Left(Fileroot, N - 1)
		End If

		cText.RemoveNonAlphaNumeric(Fileroot, True)
		Fileroot = Trim(Fileroot)
		' A root reduced to nothing falls back to "message".
		If Fileroot = "" Then Fileroot = "message"

		Index = ""
		'Add the date to the filename
		Fileroot = Fileroot & " " & Format(Now, "(yyMMdd-HHmmss)") & " "

		' The first pass uses an empty index, and each time the file already exists the numeric
		' index is increased by one.
		Do
			MsgPath = cFile.AddSlashIfMissing(MsgPath)
			Filename = MsgPath & Trim(Fileroot) & "_" & Trim(Index) & Ext
			Filename = LCase(Filename)

			If cFile.FileExists(Filename) Then
				If Index = "" Then
					Index = "1"
				Else
					Index = CStr(Val(Index) + 1)
				End If
			End If
		Loop While cFile.FileExists(Filename) = True

		'Force the all read messages to lower-case, all unread to upper
		If Read = True Then
			Filename = LCase(Filename)
		Else
			Filename = UCase(Filename)
		End If

		GetUnusedFilename = Filename

		Exit Function

ErrorHandler:

		cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod())
		Resume Next

	End Function

    ' Keeps the program from terminating when no sapi5 dll is present
    Public Function SpeechAvailable() As Boolean

        ' The first call tries to build clsTalker, and any exception means speech is unavailable.
        ' On success that instance also becomes cSpeech, and later calls return the cached result.
        Try
            If AlreadyTested Then
                Return mvarSpeechAvailable
            End If

            AlreadyTested = True
            Try
                Dim cTester As New clsTalker
                SpeechAvailable = True
                cSpeech = cTester
            Catch ex As Exception
                SpeechAvailable = False
            End Try

            mvarSpeechAvailable = SpeechAvailable

        Catch ex As Exception
            ' An unexpected failure also caches False, so the check is not repeated.
            AlreadyTested = True
            mvarSpeechAvailable = False

            cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod())

        End Try

    End Function

End Module
