' Collects a name list file, an email template file and a sending account for a mail merge, and
' keeps all three in settings between uses. Load restores the saved paths and fills the account
' list, reselecting the saved account. Go checks that both files exist, then saves and sets
' GoAhead to True; Cancel saves and sets it False. The form is hidden, not closed, so its caller
' can still read GoAhead.
Imports SJVars
Imports Lorbeto

Friend Class frmMailMerge

    Public GoAhead As Boolean

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        ' Cancel still saves the paths and account, so they reappear next time.
        StoreValues()
        GoAhead = False
        Me.Hide()
        cDelay.DoEvents()
    End Sub

    Private Sub cmdGo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdGo.Click
        If Not clsShared.cFile.FileExists(txtDataFile.Text) Then
            MsgBox("Name list file not found")
            Exit Sub
        End If
        If Not clsShared.cFile.FileExists(txtTemplateFile.Text) Then
            MsgBox("Email template file not found")
            Exit Sub
        End If
        Dim sTemp As String = ""
        clsShared.cFile.ReadTextFile(txtTemplateFile.Text, sTemp)
        ' InStr gives 1 only when the template starts with "Subject:" in any case, so a leading
        ' blank line triggers the warning; the merge still proceeds.
        If InStr(1, sTemp, "Subject:", CompareMethod.Text) <> 1 Then
            MsgBox("Warning: The first line of your email template should be 'Subject: [subject here]'", MsgBoxStyle.OkOnly)
        End If
        StoreValues()
        GoAhead = True
        Me.Hide()
        cDelay.DoEvents()
    End Sub

    Private Sub frmMailMerge_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.yMail_BlueYIco
        txtDataFile.Text = clsShared.cSettings.sGet("MergeDataFile", "")
        txtTemplateFile.Text = clsShared.cSettings.sGet("MergeTemplateFile", "")
        FillCombo()
    End Sub

    Private Sub StoreValues()
        clsShared.cSettings.sSet("MergeDataFile", txtDataFile.Text)
        clsShared.cSettings.sSet("MergeTemplateFile", txtTemplateFile.Text)
        ' With no accounts the combo stays empty, so the previously saved ID is left untouched.
        If cmbAccount.SelectedItem IsNot Nothing Then
            clsShared.cSettings.sSet("MergeSendAccountID", CType(cmbAccount.SelectedItem, SJMail.clsAccount).ID)
        End If
    End Sub

    Private Sub cmdSelectNames_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectNames.Click
        txtDataFile.Text = clsShared.cFileSel.AskForFilename("Select a file containing email addresses", clsShared.cSpecialFolders.MyDocsFolder, "*.csv;*.txt")
    End Sub

    Private Sub cmdSelectEmails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectEmails.Click
        txtTemplateFile.Text = clsShared.cFileSel.AskForFilename("Select your template file", clsShared.cSpecialFolders.MyDocsFolder, "*.csv;*.txt")
    End Sub

    Private Sub FillCombo()
        On Error GoTo Err_Handler
        Dim b As Boolean
        cmbAccount.Items.Clear()
        cmbAccount.DisplayMember = "Title"
        Dim objAccount As SJMail.clsAccount
        For Each objAccount In cAccounts
            cmbAccount.Items.Add(objAccount)
            b = True
        Next
        ' b is set only when at least one account was added.
        If Not b Then
            MsgBox("You can't send an email until you set up a mail account.")
            Exit Sub
        End If
        ' The first account is the default; the saved MergeSendAccountID is applied when it matches.
        cmbAccount.SelectedIndex = 0
        Dim sSavedID As String = clsShared.cSettings.sGet("MergeSendAccountID", "")
        ' The first account whose ID equals the saved value wins; if none match, index 0 stays
        ' selected.
        For i As Integer = 0 To cmbAccount.Items.Count - 1
            If CType(cmbAccount.Items(i), SJMail.clsAccount).ID = sSavedID Then
                cmbAccount.SelectedIndex = i
                Exit For
            End If
        Next
Exit_Handler:
        Exit Sub
Err_Handler:
        clsShared.cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod)
        ' Errors are logged and execution resumes at the next statement rather than aborting the
        ' fill.
        Resume Next
    End Sub
End Class
