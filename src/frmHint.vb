' Shows a modal hint unless the user earlier ticked the box to stop it, keeping that choice per
' hint under a "SKIPHINT_" setting key. DisplayForm must set the key before the dialog opens, and
' OK saves the checkbox.
Option Strict Off
Option Explicit On

Imports SJVars

Friend Class frmHint
	Inherits System.Windows.Forms.Form

	Dim SettingName As String

    Public Sub DisplayForm(ByVal FormTitle As String, ByVal vSettingName As String, ByVal LabelText As String)

        On Error GoTo ErrLabel

        Me.Text = FormTitle
        SettingName = vSettingName
        Me.lblWarning.Text = LabelText
        ' The setting defaults to False, so a hint never saved before is shown.
        If clsShared.cSettings.sGet("SKIPHINT_" & SettingName, False) = False Then
            Me.ShowDialog()
        End If

        Exit Sub

' Any error continues at the next statement.
ErrLabel:

        Resume Next

    End Sub

	Private Sub frmHint_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated

		' An empty name means the form was shown without DisplayForm, so it hides itself.
		If SettingName = "" Then
            clsShared.cLog.AddAction("Setting name not set when trying to display Hint form", "", "")
			Me.Hide()
		End If

	End Sub
	
	Private Sub frmHint_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

		Me.Icon = My.Resources.yMail_BlueYIco

	End Sub
	
	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		
		' Saves the checkbox either way, so leaving it unticked keeps the hint showing.
		clsShared.cSettings.sSet("SKIPHINT_" & SettingName, Me.chkDontShowAgain.Checked)
		
		Me.Hide()

        Spacejock.cDelay.DoEvents()

	End Sub
End Class
