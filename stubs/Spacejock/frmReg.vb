' Stand-in for the outside library Spacejock (frmReg): the registration dialog. It only stores
' what the user typed under the settings RegName and RegSer; it makes and checks no key.
Namespace Spacejock

    Public Class frmReg

        Private mLog As SJVars.clsLog
        Private mSettings As Spacejock.clsSettings

        Public Sub New(ByVal cLog As SJVars.clsLog, ByVal cSettings As Spacejock.clsSettings, ByVal ShortCode As String, ByVal ProgName As String)
            InitializeComponent()
            mLog = cLog
            mSettings = cSettings
            Me.Text = "Register " & ProgName
        End Sub

        Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
            Try
                ' Stored as typed: the settings are read back through cDecrypt, and that stand-in has
                ' no encryption to invert.
                mSettings.sSet("RegName", Trim(txtName.Text))
                mSettings.sSet("RegSer", Trim(txtSerial.Text))
            Catch ex As Exception
                mLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
            End Try
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End Sub

        Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        End Sub

    End Class

End Namespace
