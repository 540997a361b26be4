' Form for choosing a message store path and export scope: the close button hides the window, the
' path button fills the text box from a file selector, and the option buttons enable or disable
' the controls each choice uses. Errors in path selection are logged rather than raised.
Option Strict Off
Option Explicit On
Imports SJVars
Friend Class frmExport
    Inherits System.Windows.Forms.Form

    Private IsInitializing As Boolean
    Private Const Modulename As String = "frmExport"

    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        ' Hiding instead of closing keeps the form and its entered values for the next show;
        ' DoEvents then lets pending window messages run.
        Me.Hide()
        Spacejock.cDelay.DoEvents()
    End Sub

    Private Sub cmdExport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExport.Click
    End Sub

    Private Sub cmdSelectMailPath_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelectMailPath.Click
        ' An error is logged with this method's identity, and Resume Next continues to Exit Sub,
        ' so the text box keeps its old value.
        On Error GoTo lhError

        Dim sFolder As String
        sFolder = txtMessageStore.Text
        ' The current text is passed to the selector, and its return value replaces the text.
        txtMessageStore.Text = clsShared.cFileSel.GetFile(txtMessageStore.Text)

EH:
        Exit Sub

lhError:
        clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    Private Sub frmExport_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.yMail_BlueYIco
    End Sub

    Private Sub lblMailDate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblMailDate.Click
    End Sub


    Private Sub optAllMail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAllMail.CheckedChanged
        ' The date label only applies when newer mail is chosen.
        lblMailDate.Enabled = False

    End Sub

    Private Sub optNewerMail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optNewerMail.CheckedChanged
        lblMailDate.Enabled = True
    End Sub

    Private Sub optThisFolder_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optThisFolder.CheckedChanged
        ' The parent list and recursion box only apply to a single folder, so the all-folders
        ' option disables them.
        cmbParents.Enabled = True
        chkRecurse.Enabled = True

    End Sub

    Private Sub optAllFolders_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAllFolders.CheckedChanged
        cmbParents.Enabled = False
        chkRecurse.Enabled = False
    End Sub
End Class
