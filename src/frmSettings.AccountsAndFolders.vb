' Backs the settings form's folder, general and account pages. On load it copies stored settings
' into the controls and builds the account list, the POP3 and SMTP server lists and the server
' combos. Each list item's key and Tag hold the object's ID, which the selection helpers use to
' look the object up again. Every add, edit, delete or move changes the collections first and then
' rebuilds the affected lists. Window placement and column widths are written on closing and read
' back on the next load. The handlers that use On Error log each failure and resume at the next
' statement, so the remaining steps still run.
#Region "Imports"

Imports SJMail
Imports SJMail.modSubs
Imports SJVars.clsShared



Imports System.IO


#End Region

Partial Friend Class frmSettings
    Inherits System.Windows.Forms.Form


#Region "Folders"

    ''' <summary>
    ''' Lets the user pick the data folder. If the folder really changes, this erases FOLDER_LIST
    ''' and loads a signature from sig.txt, looking in the new data folder first and then in the
    ''' message store folder.
    ''' </summary>
    Private Sub cmdSelectDataPath_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelectDataPath.Click
        On Error GoTo ErrHandler
        Dim OldSignaturePath As String

        ' The old value is captured before the picker overwrites the text box, because the
        ' comparison below needs both values.
        OldSignaturePath = txtDataFolder.Text
        txtDataFolder.Text = cFileSel.GetPath(txtDataFolder.Text, False)

        ' Both paths get a trailing slash and are lowercased, so "C:\Data" and "c:\data\" count as
        ' the same folder and nothing is erased.
        If LCase(cFile.AddSlashIfMissing(OldSignaturePath)) <> LCase(cFile.AddSlashIfMissing(txtDataFolder.Text)) Then
            'Settings path has changed, delete previously saved settings. Might not be necessary
            cFile.EraseFile(FOLDER_LIST)

            'If there is an sig.txt file in the new folder, read it in.
            If cFile.FileExists(System.IO.Path.Combine(txtDataFolder.Text, "sig.txt")) Then
                ' sig.txt in the new folder takes precedence. The message store copy is read only
                ' when that file is missing.
                cFile.ReadTextFile(System.IO.Path.Combine(txtDataFolder.Text, "sig.txt"), txtSig.Text)
            ElseIf cFile.FileExists(System.IO.Path.Combine(txtMessageStore.Text, "sig.txt")) Then
                ' The fallback reads from whatever txtMessageStore holds at this moment, so
                ' picking a mail path first changes where the signature is found.
                cFile.ReadTextFile(System.IO.Path.Combine(txtMessageStore.Text, "sig.txt"), txtSig.Text)
            End If

        End If
        Exit Sub

' Err is logged with the current method, and Resume Next continues after the failing statement
' rather than leaving the handler.
ErrHandler:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub


    ''' <summary>
    ''' Only replaces the filter folder text with the picker's result; no files are touched here.
    ''' </summary>
    Private Sub cmdSelectFilterPath_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelectFilterPath.Click
        On Error GoTo ErrHandler
        Dim OldSignaturePath As String

        OldSignaturePath = txtFilterFolder.Text
        txtFilterFolder.Text = cFileSel.GetPath(txtFilterFolder.Text, False)

        Exit Sub
ErrHandler:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub

    ''' <summary>
    ''' Only updates the message store text. The data folder handler above uses this value as its
    ''' fallback sig.txt location.
    ''' </summary>
    Private Sub cmdSelectMailPath_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdSelectMailPath.Click
        On Error GoTo ErrHandler
        Dim OldMessagePath As String

        OldMessagePath = txtMessageStore.Text
        txtMessageStore.Text = cFileSel.GetPath(txtMessageStore.Text, False)

        Exit Sub
ErrHandler:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub


    ''' <summary>
    ''' Replaces the spam archive path with the folder the picker returns.
    ''' </summary>
    Private Sub cmdSelectSpamPath_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelectSpamPath.Click
        On Error GoTo ErrHandler

        txtSpamArchive.Text = cFileSel.GetPath(txtSpamArchive.Text, False)
        Exit Sub
ErrHandler:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next

    End Sub

#End Region

#Region "Form"

    ''' <summary>
    ''' Saves under the "Settings_*" keys that Load reads back after filling the lists. The Fill
    ''' methods also read the keys "Accounts", "POP3" and "SMTP", which are not written here.
    ''' </summary>
    Private Sub frmSettings_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        cSettings.StoreWindowSettings("Settings", Me)

        cSettings.StoreColumnSettings("Settings_Accounts", ListAccounts)
        cSettings.StoreColumnSettings("Settings_Pop3", ListPOP3)
        cSettings.StoreColumnSettings("Settings_SMTP", ListSMTP)
    End Sub

    Private Sub frmSettings_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error GoTo ErrHandler
        Dim fntsize As Single
        Dim Count As Integer,
            countp As Integer

        ' This one-time hint is shown only while the stored flag is False. Setting the flag right
        ' after the message keeps it from appearing on later loads.
        If cSettings.sGet("ShownHowToAddAccountWarning", False) = False Then
            MsgBox("To add a new account, first add POP3 and SMTP servers and then click Accounts - New in the menu")
            cSettings.sSet("ShownHowToAddAccountWarning", True)
        End If

        cLang.FillLanguageList(lstLanguages)

        cSettings.ReadWindowSettings("Settings", Me, True)

        Me.Icon = My.Resources.yMail_BlueYIco

        '** General
        txtMessageStore.Text = ROOTMESSAGEFOLDER

        ' The data folder and the filter folder both default to SETTINGSFOLDER when no path is
        ' stored, so they start out as the same folder.
        txtSpamArchive.Text = cPathSettings.sGet("SpamFolder", SPAMFOLDER)
        txtDataFolder.Text = cPathSettings.sGet("DataFolder", SETTINGSFOLDER)
        txtFilterFolder.Text = cPathSettings.sGet("FilterFolder", SETTINGSFOLDER)
        txtSig.Text = cSigs.DefaultSig

        '** Mailer

        chkScanOnStartup.Checked = cSettings.sGet("ScanOnStart", False)
        chkRetrieveOnStartup.Checked = cSettings.sGet("RetrieveOnStart", False)
        chkDisableReadFromServer.Checked = cSettings.sGet("DisableReadOnServer", False)

        ' The stored numbers go straight into Text properties and are converted to strings
        ' implicitly, so a missing delay or size shows as "0".
        txtSeconds.Text = cSettings.sGet("DELAY", 0)
        chkAutoDelete.Checked = cSettings.sGet("AUTODELETE", False)
        chkAudio.Checked = cSettings.sGet("AUDIO", False)
        chkStartMinimised.Checked = cSettings.sGet("STARTMIN", False)

        '** Bounce
        txtBounceSubject.Text = cSettings.sGet("BOUNCESUBJECT", "Failure Notice")
        txtBouncePrefix.Text = cSettings.sGet("BOUNCEPREFIX", "MAILER-DAEMON@")

        '* Limits
        txtMaxSize.Text = cSettings.sGet("MaxMailSize", 0)

        '** Scanner

        optScannerFirst.Checked = cSettings.sGet("ShowScannerFirst", True)
        ' The two options are kept opposite, so exactly one of them is checked after loading.
        optMailerFirst.Checked = Not (optScannerFirst.Checked)

        '*** Advanced

        txtTimeout.Text = Trim(cSettings.sGet("MailTimeout", "30"))

        ' Each Fill method applies column settings under its own key. The "Settings_*" reads below
        ' run afterwards, so the widths saved at closing win.
        FillAccountList()
        FillPOP3List()
        FillSMTPList()

        cSettings.ReadColumnSettings("Settings_Accounts", ListAccounts)
        cSettings.ReadColumnSettings("Settings_Pop3", ListPOP3)
        cSettings.ReadColumnSettings("Settings_SMTP", ListSMTP)

        ' The text boxes are zero-based, while the setting keys and AgeDefaults use 1 to 3. For
        ' example, Count = 1 fills txtAge(0) from "Age1", defaulting to AgeDefaults(1).
        For Count = 1 To 3
            txtAge(Count - 1).Text = cSettings.sGet("Age" & Count, AgeDefaults(Count))
        Next

        For countp = 0 To 3
            ' The colour panels use index 0 to 3 for the control, the key suffix
            ' ("AgeColour0".."AgeColour3") and AgeColourDefaults alike.
            ColourPanels(countp).BackColor = cSettings.sGet("AgeColour" & countp, AgeColourDefaults(countp))
        Next

        ' Translation runs after the values are filled.
        cLang.TranslateForm(Me)

        txtFontname.Text = cSettings.sGet("NewFontName", DEFAULT_FONT_NAME)

        '********** NOTE that there is no translation for the FONTNAME

        For fntsize = 6 To 16
            ' Both combos get the eleven entries "6" to "16", so index 0 is size 6 and index 10 is
            ' size 16.
            cmbFontSize.Items.Add(CStr(fntsize))
            cmbMsgFontSize.Items.Add(CStr(fntsize))
        Next
        ' Both combos start at the smallest size so the loops below can only step upward.
        cmbFontSize.SelectedIndex = 0
        cmbMsgFontSize.SelectedIndex = 0

        fntsize = cSettings.sGet("FontSize", DEFAULT_FONT_SIZE)
        ' A stored size below 6 falls back to 8, which the loop then selects at index 2.
        If fntsize < 6 Then fntsize = 8

        ' Steps up until the shown size reaches the stored one, stopping at the last entry. A
        ' stored 9.5 stops on "10" at index 4; a stored 20 stops on "16".
        While fntsize > Val(cmbFontSize.Text)
            cmbFontSize.SelectedIndex = cmbFontSize.SelectedIndex + 1
            If cmbFontSize.SelectedIndex = cmbFontSize.Items.Count - 1 Then Exit While
        End While

        ' The message font size is matched the same way, using its own combo and setting.
        fntsize = cSettings.sGet("MsgFontSize", DEFAULT_FONT_SIZE)

        If fntsize < 6 Then fntsize = 8

        While fntsize > Val(cmbMsgFontSize.Text)
            cmbMsgFontSize.SelectedIndex = cmbMsgFontSize.SelectedIndex + 1
            If cmbMsgFontSize.SelectedIndex = cmbMsgFontSize.Items.Count - 1 Then Exit While
        End While

        Exit Sub
ErrHandler:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub

    Private Sub lstLanguages_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstLanguages.SelectedIndexChanged
        If IsInitializing Then Exit Sub
        On Error GoTo ErrHandler

        Exit Sub
ErrHandler:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub


    Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Frame1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Frame1.Enter

    End Sub

#End Region

#Region "Accounts"

    ''' <summary>
    ''' Rebuilds the account list from cAccounts, using the account ID as both the item key and the
    ''' Tag. AddToolStripMenuItem_Click looks items up by that key, and SelectedAccount reads the
    ''' Tag.
    ''' </summary>
    Private Overloads Sub FillAccountList()
        Dim LI As ListViewItem,
        Account As clsAccount

        ListAccounts.Items.Clear()

        For Each Account In cAccounts
            LI = ListAccounts.Items.Add(Account.ID, Account.Title, "")

            LI.SubItems.Add(Account.DisplayName)
            LI.SubItems.Add(Account.ReturnAddress)
            LI.Tag = Account.ID
        Next

        ' The combos are refilled before DisplaySelectedAccount so that they already hold the
        ' current server objects when an account's servers are selected.
        FillPOP3Combo()
        FillSMTPCombo()

        ' After a rebuild the first account is focused and shown. With no accounts the editor
        ' controls are left in whatever state they had.
        If ListAccounts.Items.Count > 0 Then
            ListAccounts.Items(0).Selected = True
            ListAccounts.FocusedItem = ListAccounts.Items(0)
            DisplaySelectedAccount()
        End If

        cSettings.ReadColumnSettings("Accounts", ListAccounts)

    End Sub

    ''' <summary>
    ''' Rebuilds the POP3 list from POP3Servers(), keyed and tagged by server ID for SelectedPop3
    ''' and the delete handler.
    ''' </summary>
    Private Sub FillPOP3List()
        Dim LI As ListViewItem,
            Server As clsServer

        ListPOP3.Items.Clear()

        For Each Server In POP3Servers()
            LI = ListPOP3.Items.Add(Server.ID, Server.Title, "")

            LI.SubItems.Add(Server.Address)
            LI.SubItems.Add(Server.Username)
            LI.Tag = Server.ID
        Next

        cSettings.ReadColumnSettings("POP3", ListPOP3)
    End Sub

    ''' <summary>
    ''' SuppressChange is set while the items are cleared and re-added, and reset afterwards. The
    ''' combo holds the server objects themselves and shows their TitleAndUser property.
    ''' </summary>
    Private Sub FillPOP3Combo()
        Dim Server As clsServer
        SuppressChange = True
        cmbPOP3.Items.Clear()
        cmbPOP3.DisplayMember = "TitleAndUser"
        For Each Server In POP3Servers()
            cmbPOP3.Items.Add(Server)
        Next
        SuppressChange = False
    End Sub


    Private Sub FillSMTPList()
        Dim LI As ListViewItem,
            Server As clsServer

        ListSMTP.Items.Clear()

        For Each Server In SMTPServers()
            LI = ListSMTP.Items.Add(Server.ID, Server.Title, "")

            LI.SubItems.Add(Server.Address)
            LI.SubItems.Add(Server.Username)
            LI.Tag = Server.ID
        Next
        cSettings.ReadColumnSettings("SMTP", ListSMTP)
    End Sub

    ''' <summary>
    ''' Same as the POP3 combo, except the SMTP entries show only Title.
    ''' </summary>
    Private Sub FillSMTPCombo()
        Dim Server As clsServer

        SuppressChange = True
        cmbSMTP.Items.Clear()
        cmbSMTP.DisplayMember = "Title"

        For Each Server In SMTPServers()
            cmbSMTP.Items.Add(Server)
        Next
        SuppressChange = False
    End Sub

    ''' <summary>
    ''' The lookup goes through the focused item, so the editor follows focus rather than the whole
    ''' selection.
    ''' </summary>
    Private Sub ListAccounts_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListAccounts.SelectedIndexChanged
        DisplaySelectedAccount()
        'Load Account details into editor controls
    End Sub

    ''' <summary>
    ''' With no focused account, the editor is disabled and blanked. Otherwise it is enabled and
    ''' filled from the account, including its POP3 and SMTP server objects and CheckAcc.
    ''' </summary>
    Private Sub DisplaySelectedAccount()
        Dim Account As clsAccount
        Account = SelectedAccount()
        If Account Is Nothing Then
            DisableEditControls()
            txtAccDisplayName.Text = ""
            txtAccReplyAddress.Text = ""
            txtAccTitle.Text = ""
            cmbPOP3.SelectedItem = Nothing
            cmbSMTP.SelectedItem = Nothing
            chkUseServer.Checked = False
        Else

            EnableEditControls()

            txtAccDisplayName.Text = Account.DisplayName
            txtAccReplyAddress.Text = Account.ReturnAddress
            txtAccTitle.Text = Account.Title


            ' These assignments select entries only if the account's server objects match items
            ' that FillPOP3Combo and FillSMTPCombo added.
            cmbPOP3.SelectedItem = Account.POP3Server
            cmbSMTP.SelectedItem = Account.SMTPServer
            chkUseServer.Checked = Account.CheckAcc
        End If


    End Sub

    ''' <summary>
    ''' Opens the editor on the focused POP3 server, passing True where the SMTP handler passes
    ''' False. After a confirmed edit, both lists are rebuilt so titles and combos reflect the
    ''' change.
    ''' </summary>
    Private Sub listPop3_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListPOP3.DoubleClick
        'load server into editor form

        Dim Server As clsServer
        Dim x As frmEditServer

        Server = SelectedPop3()
        If Server Is Nothing Then Exit Sub
        x = New frmEditServer

        x.DataToForm(Server, True)
        x.ShowDialog()
        If x.Cancelled = False Then
            'load account details
            FillPOP3List()

            FillAccountList()
        End If

    End Sub

    Private Sub ListSMTP_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListSMTP.DoubleClick
        ' Load server into editor form
        Dim x As frmEditServer,
            Server As clsServer

        Server = SelectedSMTP()

        If Server Is Nothing Then Exit Sub

        x = New frmEditServer
        x.DataToForm(Server, False)
        x.ShowDialog()
        If x.Cancelled = False Then
            'load account details
            FillSMTPList()
            FillAccountList()
        End If

    End Sub

    ''' <summary>
    ''' Copies the editor into the focused account, then saves all accounts and rebuilds the list,
    ''' which refocuses the first account.
    ''' </summary>
    Private Sub cmdSaveAcct_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveAcct.Click
        Dim Account As clsAccount

        Account = SelectedAccount()

        If Account Is Nothing Then
            DisableEditControls()
            Exit Sub
        Else
            ' An empty combo leaves the stored server ID unchanged instead of clearing it.
            If cmbPOP3.SelectedItem IsNot Nothing Then Account.POPID = CType(cmbPOP3.SelectedItem, clsServer).ID
            If cmbSMTP.SelectedItem IsNot Nothing Then Account.SMTPID = CType(cmbSMTP.SelectedItem, clsServer).ID
            Account.Title = txtAccTitle.Text
            Account.DisplayName = txtAccDisplayName.Text
            Account.ReturnAddress = txtAccReplyAddress.Text
            Account.CheckAcc = chkUseServer.Checked

            cAccounts.SaveAccounts()
            FillAccountList()

        End If
    End Sub


#End Region

#Region "Edit controls"
    ''' <summary>
    ''' DisplaySelectedAccount turns these on when an account is focused.
    ''' </summary>
    Private Sub EnableEditControls()
        PanelAccount.Enabled = True
        txtAccTitle.Enabled = True
        txtAccDisplayName.Enabled = True
        txtAccReplyAddress.Enabled = True
        cmbPOP3.Enabled = True
        cmbSMTP.Enabled = True
        chkUseServer.Enabled = True
        cmdSaveAcct.Enabled = True
    End Sub

    ''' <summary>
    ''' Called when no account is focused, so the editor and the save button cannot be used.
    ''' </summary>
    Private Sub DisableEditControls()

        PanelAccount.Enabled = False
        txtAccTitle.Enabled = False
        txtAccDisplayName.Enabled = False
        txtAccReplyAddress.Enabled = False
        cmbPOP3.Enabled = False
        cmbSMTP.Enabled = False
        chkUseServer.Enabled = False
        cmdSaveAcct.Enabled = False
    End Sub
#End Region


#Region "Servers"


#Region "POP3"

    ''' <summary>
    ''' Creates a blank server and edits it in the dialog. The server is added only if the dialog
    ''' was not cancelled. The account list is rebuilt too, so the new server appears in the combos.
    ''' </summary>
    Private Sub cmdAddPOP3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddPOP3.Click

        Dim x As frmEditServer,
            Server As clsServer

        x = New frmEditServer
        Server = New clsServer
        x.DataToForm(Server, True)
        x.ShowDialog()

        If Not x.Cancelled Then
            AddUpdatePOP3(Server)
            FillPOP3List()
            FillAccountList()
        End If


    End Sub


#End Region

#Region "smtp"

    ''' <summary>
    ''' Same flow as adding a POP3 server, with the dialog flag False and the SMTP collection.
    ''' </summary>
    Private Sub cmdAddSMTP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddSMTP.Click

        Dim x As frmEditServer,
            Server As clsServer

        x = New frmEditServer
        Server = New clsServer
        x.DataToForm(Server, False)
        x.ShowDialog()

        If Not x.Cancelled Then
            AddUpdateSMTP(Server)
            FillSMTPList()
            FillAccountList()
        End If

    End Sub

    ''' <summary>
    ''' After confirmation, each selected SMTP server is deleted by its Tag ID, and any account
    ''' pointing at it gets SMTPID -1.
    ''' </summary>
    Private Sub cmdDelSMTP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelSMTP.Click
        Dim LI As ListViewItem,
            Account As clsAccount

        If MsgBox("Are you sure you want to delete the selected SMTP server(s)?", vbYesNo) = vbNo Then Exit Sub

        For Each LI In ListSMTP.Items
            If LI.Selected Then

                DeleteSMTPServer(LI.Tag)

                For Each Account In cAccounts
                    If Account.SMTPID = LI.Tag Then
                        Account.SMTPID = -1
                    End If
                Next

            End If
        Next

        FillSMTPList()
        FillAccountList()

    End Sub

#End Region

    ''' <summary>
    ''' Same as the SMTP delete: each selected POP3 server is removed, and the accounts that used it
    ''' are set to POPID -1.
    ''' </summary>
    Private Sub cmdDeletePOP3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeletePOP3.Click
        Dim LI As ListViewItem,
            Account As clsAccount

        If MsgBox("Are you sure you want to delete the selected POP3 server(s)?", vbYesNo) = vbNo Then Exit Sub

        For Each LI In ListPOP3.Items
            If LI.Selected Then

                DeletePOP3Server(LI.Tag)
                For Each Account In cAccounts
                    If Account.POPID = LI.Tag Then
                        Account.POPID = -1
                    End If
                Next
            End If
        Next

        FillPOP3List()
        FillAccountList()

    End Sub

#End Region

#Region "Selection"

    ''' <summary>
    ''' Returns Nothing when no item has focus, or when the Tag lookup throws; the exception is
    ''' logged.
    ''' </summary>
    Private Function SelectedAccount() As clsAccount
        SelectedAccount = Nothing
        Try
            Dim LI As ListViewItem = ListAccounts.FocusedItem
            If LI Is Nothing Then Exit Function
            SelectedAccount = cAccounts.Account(CInt(LI.Tag))
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Function

    ''' <summary>
    ''' Resolves the focused POP3 item's Tag through POP3Server, returning Nothing when there is no
    ''' focus or the lookup fails.
    ''' </summary>
    Private Function SelectedPop3() As clsServer
        SelectedPop3 = Nothing
        Try
            Dim LI As ListViewItem = ListPOP3.FocusedItem
            If LI Is Nothing Then Exit Function
            SelectedPop3 = POP3Server(CInt(LI.Tag))
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Function

    ''' <summary>
    ''' Same as SelectedPop3, but for the SMTP list and SMTPServer.
    ''' </summary>
    Private Function SelectedSMTP() As clsServer
        SelectedSMTP = Nothing
        Try
            Dim LI As ListViewItem = ListSMTP.FocusedItem
            If LI Is Nothing Then Exit Function
            SelectedSMTP = SMTPServer(CInt(LI.Tag))
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Function

#End Region

#Region "Layout"

    Private Sub _optWindow_0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optScannerFirst.CheckedChanged

    End Sub
#End Region

#Region "Layout"
    ''' <summary>
    ''' Adds an account titled "New Account". Its ID is read after AddReplace and used as the item
    ''' key to refocus the new row, since the rebuild focuses the first item.
    ''' </summary>
    Private Sub AddToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddToolStripMenuItem.Click, ClickToAddNewAccounToolStripMenuItem.Click
        'new account
        Dim Account As New clsAccount
        Dim ID As String
        Account.Title = "New Account"
        cAccounts.AddReplace(Account)
        ID = Account.ID
        FillAccountList()

        ListAccounts.FocusedItem = ListAccounts.Items(ID)
        ListAccounts.FocusedItem.Selected = True
        DisplaySelectedAccount()

    End Sub

    ''' <summary>
    ''' Deletes every selected account, not just the focused one, by its Tag ID, then rebuilds the
    ''' list. Servers stay untouched.
    ''' </summary>
    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        Dim ID As String,
            LI As ListViewItem

        If ListAccounts.SelectedItems.Count > 0 AndAlso MsgBox("Do you want to delete all selected accounts? (Will not delete pop3 or smtp servers)", vbYesNo) = vbYes Then

            For Each LI In ListAccounts.SelectedItems
                ID = LI.Tag

                cAccounts.Delete(ID)
            Next

            FillAccountList()
        End If

    End Sub

    Private Sub AccountsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AccountsToolStripMenuItem.Click

    End Sub

    ''' <summary>
    ''' Delete is enabled only while the first tab is active.
    ''' </summary>
    Private Sub AccountsToolStripMenuItem_DropDownOpening(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AccountsToolStripMenuItem.DropDownOpening
        If TabControl1.SelectedIndex <> 0 Then
            DeleteToolStripMenuItem.Enabled = False
        Else
            DeleteToolStripMenuItem.Enabled = True
        End If
    End Sub


#End Region

#Region "Layout"


    ''' <summary>
    ''' Moves the focused account to the top, then rebuilds the list. The rebuild focuses the first
    ''' item, which is now this account.
    ''' </summary>
    Private Sub MoveToTopToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveToTopToolStripMenuItem.Click
        'MoveTop account
        Dim Account As clsAccount = SelectedAccount()
        If Account Is Nothing Then Exit Sub
        cAccounts.MoveToTop(Account.ID)
        FillAccountList()

    End Sub

    ''' <summary>
    ''' Moves the focused account to the bottom. The rebuild then focuses the first item, so the
    ''' moved account is no longer shown in the editor.
    ''' </summary>
    Private Sub MoveToBottomToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveToBottomToolStripMenuItem.Click
        'MovebottomAccount
        Dim Account As clsAccount = SelectedAccount()
        If Account Is Nothing Then Exit Sub
        cAccounts.MoveToBottom(Account.ID)
        FillAccountList()

    End Sub

#End Region
    Private Sub TabPage3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage3.Click

    End Sub

End Class
