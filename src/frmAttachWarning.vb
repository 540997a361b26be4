' Shows a modal warning before an email attachment is opened or saved, choosing the outcome from
' the file's extension. The caller passes a filename to GetConfirmation and then reads
' SaveAttachment and OpenAttachment. Script and executable extensions get a save-only layout. Txt
' and html files are marked for opening without showing the form. Any other extension offers a
' choice between running and saving. Each layout shows the dialog modally, and OK or Cancel hides
' it so that ShowDialog returns.
#Region " Option Statements "

Option Strict On
Option Explicit On
Option Compare Binary

#End Region

#Region " Imports Statements "

Imports SJVars

#End Region

Friend Class frmAttachWarning

    Inherits System.Windows.Forms.Form

#Region " Private Constants "

	Private Const Modulename As String = "frmAttachWarning"

#End Region

#Region " Public Variables "

	''' <summary>
	''' When True, OK sets SaveAttachment whatever option is selected.
	''' </summary>
	Public IsExeFile As Boolean
	''' <summary>
	''' Result flags for the caller; Cancel clears both, and the other paths only ever set them to
	''' True.
	''' </summary>
	Public SaveAttachment As Boolean
	Public OpenAttachment As Boolean

#End Region

#Region " Private methods "

	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click

		SaveAttachment = False
		OpenAttachment = False
		' Hiding ends ShowDialog while keeping the form and its flags readable.
		Me.Hide()
		Spacejock.cDelay.DoEvents()

	End Sub

	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click

		On Error GoTo lErr
		If (IsExeFile) Then
			SaveAttachment = True
		Else
			' If neither option is checked, both flags are left as they were.
			If (optRun.Checked) Then
				OpenAttachment = True
			ElseIf (optSaveToDisk.Checked) Then
				SaveAttachment = True
			End If
		End If
		Me.Hide()
		Spacejock.cDelay.DoEvents()

		Exit Sub

lErr:
		' Logs the error and resumes at the next statement, so one failed step does not stop the
		' dialog closing.
		clsShared.cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod)
		Resume Next

    End Sub

    Private Sub frmAttachWarning_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

		On Error GoTo lErr

		Me.Icon = My.Resources.yMail_BlueYIco
		clsShared.cLang.TranslateForm(Me)

		Exit Sub

lErr:
		clsShared.cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod)
		Resume Next

    End Sub

#End Region

#Region " Public methods "

	Public Sub GetConfirmation(ByVal Filename As String)

		On Error GoTo lErr

        ' LCase makes the match case-insensitive; for example, "Setup.EXE" gives "exe", which goes
        ' to IllegalFile.
        Select Case LCase(clsShared.cFile.ExtOnly(Filename))
            Case "exe", "pif", "scr", "bat", "vbs", "com", "js", "wsh", "lnk", _
                 "cmd", "msi", "msp", "hta", "ps1", "jar", "vbe", "jse", "wsf", "cpl", "msc", "reg", "scf"
                IllegalFile()
            ' These set OpenAttachment directly, and no dialog appears.
            Case "txt", "html"
                AcceptedFile()
            Case Else
                AskAboutFile()
        End Select

		Exit Sub

lErr:
		clsShared.cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod)
		Resume Next

	End Sub

	Private Sub IllegalFile()

		On Error GoTo lErr

		' Run is unchecked and disabled, so save is the only choice; the exe frame sits 80 below
		' the warning.
		optRun.Checked = False
		optSaveToDisk.Checked = True
		optRun.Enabled = False
		FrameExe.Visible = True
		FrameNonExe.Visible = False
		FrameExe.Top = FrameWarning.Top + FrameWarning.Height + 80
		SetupRestOfForm(FrameExe.Top + FrameExe.Height)
		ShowDialog()

		Exit Sub

lErr:
		clsShared.cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod)
		Resume Next

	End Sub

    Private Sub AcceptedFile()

        OpenAttachment = True

    End Sub

	Private Sub AskAboutFile()

		On Error GoTo lErr

		' Defaults to save but leaves Run enabled; this frame sits 36 below the warning.
		optSaveToDisk.Checked = True
		optRun.Checked = False
		FrameExe.Visible = False
		FrameNonExe.Visible = True
		FrameNonExe.Top = FrameWarning.Top + FrameWarning.Height + 36
		SetupRestOfForm(FrameNonExe.Top + FrameNonExe.Height)
		ShowDialog()

		Exit Sub

lErr:
		clsShared.cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod)
		Resume Next

	End Sub

	Private Sub SetupRestOfForm(ByVal Top_Renamed As Single)

		On Error GoTo lErr

		optRun.Top = CInt(Top_Renamed + 22)
		optSaveToDisk.Top = optRun.Top + optRun.Height + 6
		cmdOK.Top = optSaveToDisk.Top + optSaveToDisk.Height + 35
		cmdCancel.Top = cmdOK.Top
		' Top_Renamed is the visible frame's bottom edge, and the options and buttons stack below
		' it. For example, a bottom of 200 puts optRun at 222. ExtraSpace adds the window chrome,
		' so the client area ends 18 below the buttons.
		Dim ExtraSpace As Single = Me.Height - Me.ClientRectangle.Height
		If ExtraSpace < 0 Then ExtraSpace = 0
		Me.Height = CInt(cmdOK.Top + cmdOK.Height + 18 + ExtraSpace)
		Spacejock.cDelay.DoEvents()

		Exit Sub

lErr:
		clsShared.cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod)
		Resume Next

	End Sub

#End Region

End Class
