Imports SJMail
Imports SJVars.clsShared
Imports System.Reflection

''' <summary>
''' Edits one POP3 or SMTP server in place. OK writes the fields back into the same clsServer
''' and saves it through AddUpdatePOP3 or AddUpdateSMTP, which gives a new server its ID.
''' </summary>
Partial Friend Class frmEditServer

    ''' <summary>
    ''' Only OK clears this, so closing the window any other way reads as cancelled.
    ''' </summary>
    Public Cancelled As Boolean = True

    Private Server As clsServer
    Private IsPOP3 As Boolean

    Public Sub DataToForm(ByVal Server As clsServer, ByVal IsPOP3 As Boolean)
        Me.Server = Server
        Me.IsPOP3 = IsPOP3

        If IsPOP3 Then Me.Text = "POP3 server" Else Me.Text = "SMTP server"
        txtTitle.Text = Server.Title
        txtAddress.Text = Server.Address
        ' A new server has no port yet: the standard ports are offered.
        If Server.Port > 0 Then
            txtPort.Text = CStr(Server.Port)
        ElseIf IsPOP3 Then
            txtPort.Text = "110"
        Else
            txtPort.Text = "25"
        End If
        txtUsername.Text = Server.Username
        txtPassword.Text = Server.Password
        chkSSL.Checked = Server.SSLRqd
        ' Deleting after download is a POP3 setting, authorisation an SMTP one.
        chkDeleteOnRetrieve.Visible = IsPOP3
        chkDeleteOnRetrieve.Checked = Server.DeleteOnRetrieve
        chkAuthorisation.Visible = Not IsPOP3
        chkAuthorisation.Checked = Server.AuthorisationRqd
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Try
            Server.Title = txtTitle.Text
            Server.Address = txtAddress.Text
            Server.Port = CInt(Val(txtPort.Text))
            Server.Username = txtUsername.Text
            Server.Password = txtPassword.Text
            Server.SSLRqd = chkSSL.Checked
            If IsPOP3 Then
                Server.DeleteOnRetrieve = chkDeleteOnRetrieve.Checked
                SJMail.modSubs.AddUpdatePOP3(Server)
            Else
                Server.AuthorisationRqd = chkAuthorisation.Checked
                SJMail.modSubs.AddUpdateSMTP(Server)
            End If
            Cancelled = False
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
        Me.Hide()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Cancelled = True
        Me.Hide()
    End Sub

End Class
