' Handles the settings form's events. The constructor builds the age textbox and colour panel
' arrays that the OK handler reads by index, and the two startup checkboxes clear each other. OK
' validates the input, applies the folder paths, reloads the Bayes data and filters, writes the
' settings and saves the ini files and accounts before hiding the form. Cancel and OK set
' ChangesMade to False and True, which records how the form was closed. Most handlers log errors
' through cLog and resume at the next statement.
Option Strict Off
Option Explicit On

Imports System
Imports Microsoft.VisualBasic
Imports System.Reflection
Imports Spacejock
Imports SJVars.clsShared

Partial Friend Class frmSettings

    Inherits System.Windows.Forms.Form
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents ListAccounts As System.Windows.Forms.ListView
#Region "Windows Form Designer generated code "
    ''' <summary>
    ''' IsInitializing is True while InitializeComponent sets the designer values, so the
    ''' CheckStateChanged handlers below exit early instead of clearing each other.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        IsInitializing = True
        InitializeComponent()
        IsInitializing = False
        ' The arrays are built after InitializeComponent because the controls exist only then.
        ' txtAge(0) to txtAge(2) become Age1 to Age3 in cmdOK_Click, and the four panels become
        ' AgeColour0 to AgeColour3.
        txtAge = New TextBox() {txtAge1, txtAge2, txtAge3}
        ColourPanels = New Panel() {Me.Panel0, Panel1, Panel2, Panel3}
        'Add any initialization after the InitializeComponent() call
    End Sub

#End Region
    ''' <summary>
    ''' Only the change to Checked clears the other box, so both boxes can be unchecked. Unchecking
    ''' the other box raises its handler, which then does nothing, so the two handlers cannot loop.
    ''' </summary>
    Private Sub chkRetrieveOnStartup_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkRetrieveOnStartup.CheckStateChanged
        If IsInitializing Then Exit Sub
        On Error GoTo vbErrorHandler
        If chkRetrieveOnStartup.CheckState = System.Windows.Forms.CheckState.Checked Then
            chkScanOnStartup.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        Exit Sub
vbErrorHandler:
        cLog.AddAction(Err, MethodBase.GetCurrentMethod())
        Resume Next
    End Sub

    Private Sub chkScanOnStartup_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkScanOnStartup.CheckStateChanged
        If IsInitializing Then Exit Sub
        On Error GoTo vbErrorHandler
        If chkScanOnStartup.CheckState = System.Windows.Forms.CheckState.Checked Then
            chkRetrieveOnStartup.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        Exit Sub
vbErrorHandler:
        cLog.AddAction(Err, MethodBase.GetCurrentMethod())
        Resume Next
    End Sub
    ''' <summary>
    ''' Cancel writes nothing and only sets ChangesMade to False before hiding. DoEvents lets
    ''' pending window messages run after the hide.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        On Error GoTo vbErrorHandler
        ChangesMade = False
        Me.Hide()
        Call cDelay.DoEvents()
        Exit Sub
vbErrorHandler:
        cLog.AddAction(Err, MethodBase.GetCurrentMethod())
        Resume Next
    End Sub

    ''' <summary>
    ''' Errors from the editor are ignored. The textbox is then reloaded from the stored signature
    ''' so it shows what was saved.
    ''' </summary>
    Private Sub cmdEditSignature_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdEditSignature.Click
        On Error Resume Next
        cSigs.EditSig(SETTINGSFOLDER)
        txtSig.Text = cSigs.ReadSig(SETTINGSFOLDER)
    End Sub
    Private Sub cmdHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdHelp.Click
        cHelp.ShowHelp("index.htm#settings")
    End Sub
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        On Error GoTo vbErrorHandler

        ' The reply address must be non-blank and contain an @. Any failed check below shows a
        ' message and exits, so nothing is saved until every check passes.
        If Trim(txtAccReplyAddress.Text) = "" Or InStr(txtAccReplyAddress.Text, "@") = 0 Then
            MsgBox("Please enter a valid email for the reply address")
            Exit Sub
        End If
        For i As Integer = 0 To 2
            If Val(txtAge(i).Text) <= 0 Then
                MsgBox("Message ages cannot be zero or less")
                Exit Sub
            End If
        Next
        ' The ages must strictly increase. For example, 3, 7 and 14 pass, but 7, 7 and 14 stop
        ' here because 7 <= 7.
        If Val(txtAge(1).Text) <= Val(txtAge(0).Text) Then
            MsgBox("Age 1 is less than Age 2")
            Exit Sub
        End If
        If Val(txtAge(2).Text) <= Val(txtAge(1).Text) Then
            MsgBox("Age 2 is less than Age 3")
            Exit Sub
        End If
        ' Val returns 0 for blank or non-numeric text, so an empty timeout is rejected too.
        If Val(txtTimeout.Text) <= 0 Then
            MsgBox("Timeout must be 0 to 999 seconds")
            Exit Sub
        End If
        ' A negative size is replaced with 0 and the handler exits, so the user has to press OK
        ' again to save.
        If Val(txtMaxSize.Text) < 0 Then
            txtMaxSize.Text = 0
            Exit Sub
        End If
        If Trim(txtMessageStore.Text) = "" Then
            MsgBox("Please specify a message store location.")
            Exit Sub
        End If
        ' One trailing separator is stripped before the comparison. The value equal to
        ' ROOTMESSAGEFOLDER skips the existence check.
        If txtMessageStore.Text.EndsWith(SEPCHAR) Then
            txtMessageStore.Text = Microsoft.VisualBasic.Left(txtMessageStore.Text, Len(txtMessageStore.Text) - 1)
        End If
        If txtMessageStore.Text <> ROOTMESSAGEFOLDER Then
            If cFile.FolderExists(txtMessageStore.Text) = False Then
                MsgBox("Please specify a valid path to your message store folder")
                Exit Sub
            End If
        End If
        ' Unlike the checks above, invalid paths here are reset to defaults and saving continues.
        If cFile.FolderExists(txtSpamArchive.Text) = False Then
            MsgBox("Invalid spam archive path. Resetting to " & SPAMFOLDER)
            txtSpamArchive.Text = SPAMFOLDER
        End If
        If cFile.FolderExists(txtFilterFolder.Text) = False Then
            MsgBox("Invalid filters path. Resetting to " & SETTINGSFOLDER)
            txtFilterFolder.Text = SETTINGSFOLDER
        End If
        If cFile.FolderExists(txtDataFolder.Text) = False Then

            MsgBox("Invalid data path. Resetting to " & SETTINGSFOLDER)
            txtDataFolder.Text = SETTINGSFOLDER
        End If
        ' The trailing separators are stripped only after the existence checks, so the stored
        ' paths have no trailing separator.
        If txtDataFolder.Text.EndsWith(SEPCHAR) Then
            txtDataFolder.Text = Microsoft.VisualBasic.Left(txtDataFolder.Text, Len(txtDataFolder.Text) - 1)
        End If
        If txtFilterFolder.Text.EndsWith(SEPCHAR) Then
            txtFilterFolder.Text = Microsoft.VisualBasic.Left(txtFilterFolder.Text, Len(txtFilterFolder.Text) - 1)
        End If

        ' The three folders are set before the Bayes refresh and the two filter reloads run.
        SetMessageFolder(txtMessageStore.Text)
        SetDataFolder(txtDataFolder.Text)
        SetFilterFolder(txtFilterFolder.Text)
        fBayes.ForceRefresh()


        fFilters.ReloadFilters(False)
        fLocalFilters.ReloadFilters(True)
        cPathSettings.sSet("SpamFolder", txtSpamArchive.Text)
        cSigs.SaveSig(SETTINGSFOLDER, txtSig.Text)
        ' A negative delay is set to 0 and, unlike MaxMailSize, saving continues.
        If Val(txtSeconds.Text) < 0 Then
            txtSeconds.Text = 0
        End If
        cSettings.sSet("DELAY", txtSeconds.Text)
        cSettings.sSet("AUTODELETE", chkAutoDelete.Checked)
        cSettings.sSet("AUDIO", chkAudio.Checked)
        cSettings.sSet("STARTMIN", chkStartMinimised.Checked)
        cSettings.sSet("BOUNCESUBJECT", txtBounceSubject.Text)
        cSettings.sSet("BOUNCEPREFIX", txtBouncePrefix.Text)
        cSettings.sSet("ScanOnStart", chkScanOnStartup.Checked)
        cSettings.sSet("RetrieveOnStart", chkRetrieveOnStartup.Checked)
        cSettings.sSet("DisableReadOnServer", chkDisableReadFromServer.Checked)
        cSettings.sSet("ShowScannerFirst", optScannerFirst.Checked)
        cSettings.sSet("MaxMailSize", txtMaxSize.Text)
        For i As Integer = 1 To 3
            cSettings.sSet("Age" & CStr(i), txtAge(i - 1).Text)
        Next
        For i As Integer = 0 To 3
            cSettings.sSet("AgeColour" & CStr(i), ColourPanels(i).BackColor)
        Next
        ' MailTimeout is stored as the number from Val, while most of the other values are stored
        ' as raw text.
        cSettings.sSet("MailTimeout", Val(txtTimeout.Text))
        cSettings.sSet("FontSize", cmbFontSize.Text)
        cSettings.sSet("MsgFontSize", cmbMsgFontSize.Text)
        cSettings.sSet("NewFontName", txtFontname.Text)
        ' ChangesMade is set before the files are written. Because of Resume Next, it stays True
        ' even if a later save fails.
        ChangesMade = True

        ' The general settings go to yMail.ini and the paths to Paths.ini, both in SETTINGSFOLDER.
        ' The column layouts of the three list views are stored after these two SaveSettings
        ' calls.
        cSettings.SaveSettings(System.IO.Path.Combine(SETTINGSFOLDER, "yMail.ini"))
        cPathSettings.SaveSettings(System.IO.Path.Combine(SETTINGSFOLDER, "Paths.ini"))
        cSettings.StoreColumnSettings("Accounts", ListAccounts)
        cSettings.StoreColumnSettings("POP3", ListPOP3)
        cSettings.StoreColumnSettings("SMTP", ListSMTP)

        cAccounts.SaveAccounts()
        Me.Hide()
        Call cDelay.DoEvents()
        Exit Sub
vbErrorHandler:
        cLog.AddAction(Err, MethodBase.GetCurrentMethod())
        Resume Next
    End Sub



End Class
