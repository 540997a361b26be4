' Stand-in for the maker's separate reminders program (its main window, designer part).
Namespace RMP3lib.RMPLibrary

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
    Partial Class frmEvents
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
            Me.lblFormat = New System.Windows.Forms.Label()
            Me.txtEvents = New System.Windows.Forms.TextBox()
            Me.cmdSave = New System.Windows.Forms.Button()
            Me.cmdUpdate = New System.Windows.Forms.Button()
            Me.cmdClose = New System.Windows.Forms.Button()
            Me.SuspendLayout()
            '
            'lblFormat
            '
            Me.lblFormat.Location = New System.Drawing.Point(12, 9)
            Me.lblFormat.Name = "lblFormat"
            Me.lblFormat.Size = New System.Drawing.Size(460, 20)
            Me.lblFormat.Text = "One event per line:  yyyy-MM-dd|description|email to remind (optional)"
            '
            'txtEvents
            '
            Me.txtEvents.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.txtEvents.Font = New System.Drawing.Font("Courier New", 9.0!)
            Me.txtEvents.Location = New System.Drawing.Point(12, 32)
            Me.txtEvents.Multiline = True
            Me.txtEvents.Name = "txtEvents"
            Me.txtEvents.ScrollBars = System.Windows.Forms.ScrollBars.Both
            Me.txtEvents.Size = New System.Drawing.Size(460, 280)
            Me.txtEvents.TabIndex = 0
            Me.txtEvents.WordWrap = False
            '
            'cmdSave
            '
            Me.cmdSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.cmdSave.Location = New System.Drawing.Point(235, 322)
            Me.cmdSave.Name = "cmdSave"
            Me.cmdSave.Size = New System.Drawing.Size(75, 25)
            Me.cmdSave.TabIndex = 1
            Me.cmdSave.Text = "Save"
            '
            'cmdUpdate
            '
            Me.cmdUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
            Me.cmdUpdate.Location = New System.Drawing.Point(12, 322)
            Me.cmdUpdate.Name = "cmdUpdate"
            Me.cmdUpdate.Size = New System.Drawing.Size(120, 25)
            Me.cmdUpdate.TabIndex = 3
            Me.cmdUpdate.Text = "Check for update"
            '
            'cmdClose
            '
            Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.cmdClose.Location = New System.Drawing.Point(316, 322)
            Me.cmdClose.Name = "cmdClose"
            Me.cmdClose.Size = New System.Drawing.Size(75, 25)
            Me.cmdClose.TabIndex = 2
            Me.cmdClose.Text = "Close"
            '
            'frmEvents
            '
            Me.ClientSize = New System.Drawing.Size(484, 359)
            Me.Controls.Add(Me.lblFormat)
            Me.Controls.Add(Me.txtEvents)
            Me.Controls.Add(Me.cmdSave)
            Me.Controls.Add(Me.cmdUpdate)
            Me.Controls.Add(Me.cmdClose)
            Me.Name = "frmEvents"
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            Me.Text = "Reminders"
            Me.ResumeLayout(False)
            Me.PerformLayout()
        End Sub

        Friend WithEvents lblFormat As System.Windows.Forms.Label
        Friend WithEvents txtEvents As System.Windows.Forms.TextBox
        Friend WithEvents cmdSave As System.Windows.Forms.Button
        Friend WithEvents cmdUpdate As System.Windows.Forms.Button
        Friend WithEvents cmdClose As System.Windows.Forms.Button
    End Class

End Namespace
