''' <summary>
''' First-run dialog for one mail account. SetupWizard shows it modally and builds the POP3 and
''' SMTP servers and the account from the text boxes unless Cancelled.
''' </summary>
Partial Friend Class frmAccountWizard

    ''' <summary>
    ''' Only OK clears this, so closing the window any other way reads as cancelled.
    ''' </summary>
    Public Cancelled As Boolean = True

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Cancelled = False
        ' Hidden rather than closed, so the caller can still read the text boxes.
        Me.Hide()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Cancelled = True
        Me.Hide()
    End Sub

End Class
