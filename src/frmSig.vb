Imports SJVars.clsShared
Imports System.Reflection

''' <summary>
''' Edits one signature file (a folder's sig.txt, see clsSigs.EditSig). Save writes it back.
''' </summary>
Partial Friend Class frmSig

    ''' <summary>
    ''' The signature file to edit; set before ShowDialog.
    ''' </summary>
    Public Filename As String = ""

    Private Sub frmSig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim TextStr As String = ""
        Try
            Me.Icon = My.Resources.yMail_BlueYIco
            Me.Text = "Signature: " & Filename
            ' A missing file leaves the box empty; Save creates it.
            If cFile.FileExists(Filename) Then cFile.LoadTextFile(Filename, TextStr, False)
            txtSig.Text = TextStr
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Try
            cFile.WriteTextFile(Filename, txtSig.Text, False)
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
        Me.Hide()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Hide()
    End Sub

End Class
