Imports SJVars.clsShared

''' <summary>
''' Tells the user that hiding the window leaves the program running in the tray. Ticking the
''' box sets DontShowSystrayWarning, which DisplaySystrayWarning checks.
''' </summary>
Partial Friend Class frmSystrayNotice

    Private Sub frmSystrayNotice_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.yMail_BlueYIco
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        cSettings.sSet("DontShowSystrayWarning", chkDontShowAgain.Checked)
        Me.Hide()
    End Sub

End Class
