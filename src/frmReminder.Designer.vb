<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReminder
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblHeading = New System.Windows.Forms.Label()
        Me.colDays = New System.Windows.Forms.ColumnHeader()
        Me.colEvent = New System.Windows.Forms.ColumnHeader()
        Me.colDue = New System.Windows.Forms.ColumnHeader()
        Me.ListEvents = New System.Windows.Forms.ListView()
        Me.SuspendLayout()
        '
        'lblHeading
        '
        Me.lblHeading.Location = New System.Drawing.Point(12, 9)
        Me.lblHeading.Name = "lblHeading"
        Me.lblHeading.Size = New System.Drawing.Size(456, 24)
        Me.lblHeading.Text = "Upcoming events"
        Me.lblHeading.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        '
        'colDays
        '
        Me.colDays.Text = "Days"
        Me.colDays.Width = 60
        '
        'colEvent
        '
        Me.colEvent.Text = "Event"
        Me.colEvent.Width = 290
        '
        'colDue
        '
        Me.colDue.Text = "Due"
        Me.colDue.Width = 90
        '
        'ListEvents
        '
        Me.ListEvents.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colDays, Me.colEvent, Me.colDue})
        Me.ListEvents.Location = New System.Drawing.Point(12, 40)
        Me.ListEvents.Name = "ListEvents"
        Me.ListEvents.Size = New System.Drawing.Size(456, 228)
        Me.ListEvents.TabIndex = 0
        Me.ListEvents.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListEvents.FullRowSelect = True
        Me.ListEvents.UseCompatibleStateImageBehavior = False
        Me.ListEvents.View = System.Windows.Forms.View.Details
        '
        'frmReminder
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(480, 280)
        Me.Controls.Add(Me.ListEvents)
        Me.Controls.Add(Me.lblHeading)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Name = "frmReminder"
        Me.Text = "Reminders"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblHeading As System.Windows.Forms.Label
    Friend WithEvents colDays As System.Windows.Forms.ColumnHeader
    Friend WithEvents colEvent As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDue As System.Windows.Forms.ColumnHeader
    Friend WithEvents ListEvents As System.Windows.Forms.ListView
End Class
