' A yes/no dialog that confirms marking messages as junk or as good. The caller sets MessageCount,
' then calls one of the two Display methods to choose the icon, the visible frame and the wording.
' Either button sets ClickedYes and hides the form, so the answer can be read afterwards.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic


Friend Class frmConfirmMarkAs
    Inherits System.Windows.Forms.Form
    Public ClickedYes As Boolean
    Public MessageCount As Short


    Public Sub DisplayMarkAsJunkQuestion()
        Me.Icon = My.Resources.yMail_Junk_Icon
        Me.FrameAsJunk.Visible = True
        Me.FrameAsGood.Visible = False

        ' The "@@@" placeholder is overwritten in the label itself, so a second call finds no
        ' placeholder left to fill.
        Me.lblBad.Text = Replace(lblBad.Text, "@@@", MessageCount & " message(s)")
        ' For example, a count of 1 gives "1 message" and a count of 3 gives "3 messages".
        If MessageCount = 1 Then
            Me.lblBad.Text = Replace(lblBad.Text, "(s)", "")
        Else
            Me.lblBad.Text = Replace(lblBad.Text, "(s)", "s")
        End If

        Lorbeto.cDelay.DoEvents()
    End Sub

    Public Sub DisplayMarkAsNOTJunkQuestion()
        Me.Icon = My.Resources.yMail_OK_Icon
        Me.FrameAsJunk.Visible = False
        Me.FrameAsGood.Visible = True

        ' The singular wording leaves out the number.
        If MessageCount = 1 Then
            Me.lblGood.Text = Replace(lblGood.Text, "@@@", "selected message")
        Else
            Me.lblGood.Text = Replace(lblGood.Text, "@@@", MessageCount & " selected messages")
        End If

        Lorbeto.cDelay.DoEvents()
    End Sub

    Private Sub cmdNo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNo.Click
        Me.ClickedYes = False
        Me.Hide()
        Lorbeto.cDelay.DoEvents()
    End Sub

    Private Sub cmdYes_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdYes.Click
        Me.ClickedYes = True
        Me.Hide()
        Lorbeto.cDelay.DoEvents()
    End Sub


End Class
