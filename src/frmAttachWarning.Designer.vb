<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAttachWarning
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents _Label2_1 As System.Windows.Forms.Label
	Public WithEvents FrameNonExe As System.Windows.Forms.GroupBox
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents FrameWarning As System.Windows.Forms.GroupBox
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents FrameExe As System.Windows.Forms.GroupBox
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents optRun As System.Windows.Forms.RadioButton
	Public WithEvents optSaveToDisk As System.Windows.Forms.RadioButton
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.FrameNonExe = New System.Windows.Forms.GroupBox()
        Me._Label2_1 = New System.Windows.Forms.Label()
        Me.FrameWarning = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.FrameExe = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.optRun = New System.Windows.Forms.RadioButton()
        Me.optSaveToDisk = New System.Windows.Forms.RadioButton()
        Me.FrameNonExe.SuspendLayout()
        Me.FrameWarning.SuspendLayout()
        Me.FrameExe.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(18, 171)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(82, 39)
        Me.cmdCancel.TabIndex = 9
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'FrameNonExe
        '
        Me.FrameNonExe.BackColor = System.Drawing.SystemColors.Control
        Me.FrameNonExe.Controls.Add(Me._Label2_1)
        Me.FrameNonExe.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameNonExe.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameNonExe.Location = New System.Drawing.Point(9, 315)
        Me.FrameNonExe.Name = "FrameNonExe"
        Me.FrameNonExe.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameNonExe.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameNonExe.Size = New System.Drawing.Size(346, 82)
        Me.FrameNonExe.TabIndex = 7
        Me.FrameNonExe.TabStop = False
        '
        '_Label2_1
        '
        Me._Label2_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label2_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_1.Location = New System.Drawing.Point(15, 21)
        Me._Label2_1.Name = "_Label2_1"
        Me._Label2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_1.Size = New System.Drawing.Size(319, 58)
        Me._Label2_1.TabIndex = 8
        Me._Label2_1.Text = "The safest option is to save all attachments to disk and then check them with an " & _
            "UP TO DATE virus scanner."
        '
        'FrameWarning
        '
        Me.FrameWarning.BackColor = System.Drawing.SystemColors.Control
        Me.FrameWarning.Controls.Add(Me.Label1)
        Me.FrameWarning.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameWarning.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameWarning.Location = New System.Drawing.Point(9, 6)
        Me.FrameWarning.Name = "FrameWarning"
        Me.FrameWarning.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameWarning.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameWarning.Size = New System.Drawing.Size(346, 75)
        Me.FrameWarning.TabIndex = 5
        Me.FrameWarning.TabStop = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(9, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(328, 59)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Email attachments can contain viruses or malicious code. By opening an attachment" & _
            " you run the risk of infecting your computer."
        '
        'FrameExe
        '
        Me.FrameExe.BackColor = System.Drawing.SystemColors.Control
        Me.FrameExe.Controls.Add(Me.Label3)
        Me.FrameExe.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameExe.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameExe.Location = New System.Drawing.Point(9, 216)
        Me.FrameExe.Name = "FrameExe"
        Me.FrameExe.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameExe.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameExe.Size = New System.Drawing.Size(346, 93)
        Me.FrameExe.TabIndex = 3
        Me.FrameExe.TabStop = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(12, 21)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(322, 60)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Warning! This is an executable file. You can only save it to disk, and you should" & _
            " not run it until you have virus-scanned it."
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(267, 171)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(82, 39)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'optRun
        '
        Me.optRun.BackColor = System.Drawing.SystemColors.Control
        Me.optRun.Cursor = System.Windows.Forms.Cursors.Default
        Me.optRun.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optRun.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optRun.Location = New System.Drawing.Point(87, 120)
        Me.optRun.Name = "optRun"
        Me.optRun.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optRun.Size = New System.Drawing.Size(226, 19)
        Me.optRun.TabIndex = 1
        Me.optRun.TabStop = True
        Me.optRun.Text = "Open or Run the attachment"
        Me.optRun.UseVisualStyleBackColor = False
        '
        'optSaveToDisk
        '
        Me.optSaveToDisk.BackColor = System.Drawing.SystemColors.Control
        Me.optSaveToDisk.Checked = True
        Me.optSaveToDisk.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSaveToDisk.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSaveToDisk.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSaveToDisk.Location = New System.Drawing.Point(87, 96)
        Me.optSaveToDisk.Name = "optSaveToDisk"
        Me.optSaveToDisk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optSaveToDisk.Size = New System.Drawing.Size(211, 19)
        Me.optSaveToDisk.TabIndex = 0
        Me.optSaveToDisk.TabStop = True
        Me.optSaveToDisk.Text = "Save this attachment to disk"
        Me.optSaveToDisk.UseVisualStyleBackColor = False
        '
        'frmAttachWarning
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(366, 405)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.FrameNonExe)
        Me.Controls.Add(Me.FrameWarning)
        Me.Controls.Add(Me.FrameExe)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.optRun)
        Me.Controls.Add(Me.optSaveToDisk)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(613, 119)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAttachWarning"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Warning!"
        Me.FrameNonExe.ResumeLayout(False)
        Me.FrameWarning.ResumeLayout(False)
        Me.FrameExe.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
