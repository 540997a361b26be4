' Stand-in for the outside library Lorbeto (frmAbout designer part).
Namespace Lorbeto

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
    Partial Class frmAbout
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
            Me.lblTitle = New System.Windows.Forms.Label()
            Me.lblVersion = New System.Windows.Forms.Label()
            Me.lblCompany = New System.Windows.Forms.Label()
            Me.lblDonate = New System.Windows.Forms.Label()
            Me.cmdOK = New System.Windows.Forms.Button()
            Me.SuspendLayout()
            '
            'lblTitle
            '
            Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
            Me.lblTitle.Location = New System.Drawing.Point(12, 12)
            Me.lblTitle.Name = "lblTitle"
            Me.lblTitle.Size = New System.Drawing.Size(300, 24)
            '
            'lblVersion
            '
            Me.lblVersion.Location = New System.Drawing.Point(12, 42)
            Me.lblVersion.Name = "lblVersion"
            Me.lblVersion.Size = New System.Drawing.Size(300, 20)
            '
            'lblCompany
            '
            Me.lblCompany.Location = New System.Drawing.Point(12, 64)
            Me.lblCompany.Name = "lblCompany"
            Me.lblCompany.Size = New System.Drawing.Size(300, 20)
            '
            'lblDonate
            '
            Me.lblDonate.Location = New System.Drawing.Point(12, 88)
            Me.lblDonate.Name = "lblDonate"
            Me.lblDonate.Size = New System.Drawing.Size(300, 20)
            Me.lblDonate.Text = "If you find this program useful, please consider a donation."
            '
            'cmdOK
            '
            Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.cmdOK.Location = New System.Drawing.Point(237, 116)
            Me.cmdOK.Name = "cmdOK"
            Me.cmdOK.Size = New System.Drawing.Size(75, 25)
            Me.cmdOK.Text = "OK"
            '
            'frmAbout
            '
            Me.AcceptButton = Me.cmdOK
            Me.ClientSize = New System.Drawing.Size(324, 153)
            Me.Controls.Add(Me.lblTitle)
            Me.Controls.Add(Me.lblVersion)
            Me.Controls.Add(Me.lblCompany)
            Me.Controls.Add(Me.lblDonate)
            Me.Controls.Add(Me.cmdOK)
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.Name = "frmAbout"
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            Me.Text = "About"
            Me.ResumeLayout(False)
        End Sub

        Friend WithEvents lblTitle As System.Windows.Forms.Label
        Friend WithEvents lblVersion As System.Windows.Forms.Label
        Friend WithEvents lblCompany As System.Windows.Forms.Label
        Friend WithEvents lblDonate As System.Windows.Forms.Label
        Friend WithEvents cmdOK As System.Windows.Forms.Button
    End Class

End Namespace
