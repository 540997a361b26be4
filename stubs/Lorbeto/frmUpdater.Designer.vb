' Stand-in for the outside library Lorbeto (frmUpdater designer part).
Namespace Lorbeto

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
    Partial Class frmUpdater
        Inherits System.Windows.Forms.Form

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            Try
                If disposing AndAlso components IsNot Nothing Then components.Dispose()
            Finally
                MyBase.Dispose(disposing)
            End Try
        End Sub

        Private components As System.ComponentModel.IContainer

        <System.Diagnostics.DebuggerStepThrough()>
        Private Sub InitializeComponent()
            Me.lblMessage = New System.Windows.Forms.Label()
            Me.lnkDetails = New System.Windows.Forms.LinkLabel()
            Me.cmdDownload = New System.Windows.Forms.Button()
            Me.cmdClose = New System.Windows.Forms.Button()
            Me.SuspendLayout()
            '
            'lblMessage
            '
            Me.lblMessage.Location = New System.Drawing.Point(12, 12)
            Me.lblMessage.Name = "lblMessage"
            Me.lblMessage.Size = New System.Drawing.Size(340, 52)
            '
            'lnkDetails
            '
            Me.lnkDetails.Location = New System.Drawing.Point(12, 70)
            Me.lnkDetails.Name = "lnkDetails"
            Me.lnkDetails.Size = New System.Drawing.Size(200, 20)
            Me.lnkDetails.Text = "What's new in this version"
            '
            'cmdDownload
            '
            Me.cmdDownload.Location = New System.Drawing.Point(196, 100)
            Me.cmdDownload.Name = "cmdDownload"
            Me.cmdDownload.Size = New System.Drawing.Size(75, 25)
            Me.cmdDownload.Text = "Download"
            '
            'cmdClose
            '
            Me.cmdClose.Location = New System.Drawing.Point(277, 100)
            Me.cmdClose.Name = "cmdClose"
            Me.cmdClose.Size = New System.Drawing.Size(75, 25)
            Me.cmdClose.Text = "Close"
            '
            'frmUpdater
            '
            Me.CancelButton = Me.cmdClose
            Me.ClientSize = New System.Drawing.Size(364, 137)
            Me.Controls.Add(Me.lblMessage)
            Me.Controls.Add(Me.lnkDetails)
            Me.Controls.Add(Me.cmdDownload)
            Me.Controls.Add(Me.cmdClose)
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.Name = "frmUpdater"
            Me.ShowInTaskbar = False
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            Me.Text = "Update"
            Me.ResumeLayout(False)
        End Sub

        Friend WithEvents lblMessage As System.Windows.Forms.Label
        Friend WithEvents lnkDetails As System.Windows.Forms.LinkLabel
        Friend WithEvents cmdDownload As System.Windows.Forms.Button
        Friend WithEvents cmdClose As System.Windows.Forms.Button
    End Class

End Namespace
