' Runs the account wizard and, unless cancelled, turns its entries into a POP3 server on port 110
' with a blank password, an SMTP server on port 25, and an account linking both by ID, then saves
' the accounts.
Imports SJMail
Module modSetupWizard
    Public Sub SetupWizard()
        Dim AccWiz As New frmAccountWizard

        AccWiz.ShowDialog()

        If AccWiz.Cancelled Then
            MsgBox("Before using this program you will have to set up a mail account. Click the spanner icon on the main menu for the settings page.")
            Exit Sub
        End If

        Dim look_acc As SJMail.clsAccount
        look_acc = New clsAccount

        Dim clsPOP As SJMail.clsServer
        clsPOP = New SJMail.clsServer

        clsPOP.Address = AccWiz.txtPOP3.Text
        clsPOP.Username = AccWiz.txtUsername.Text
        clsPOP.Password = ""
        clsPOP.Title = clsPOP.Address
        clsPOP.Port = 110

        SJMail.modSubs.AddUpdatePOP3(clsPOP)

        ' Each server ID is read only after AddUpdatePOP3 or AddUpdateSMTP has run on that server.
        look_acc.POPID = clsPOP.ID
        look_acc.Title = AccWiz.txtAccountName.Text
        look_acc.CheckAcc = True

        'SMTP
        Dim look_SMTP As SJMail.clsServer
        look_SMTP = New SJMail.clsServer

        look_SMTP.Address = AccWiz.txtSMTP.Text
        look_SMTP.Title = look_SMTP.Address
        look_SMTP.Port = 25

        SJMail.modSubs.AddUpdateSMTP(look_SMTP)
        look_acc.SMTPID = look_SMTP.ID
        look_acc.ReturnAddress = AccWiz.txtEmail.Text
        look_acc.DisplayName = AccWiz.txtName.Text

        cAccounts.AddReplace(look_acc)
        cAccounts.SaveAccounts()
    End Sub
End Module
