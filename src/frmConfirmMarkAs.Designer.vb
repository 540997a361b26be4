<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmConfirmMarkAs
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
	Public WithEvents cmdNo As System.Windows.Forms.Button
	Public WithEvents cmdYes As System.Windows.Forms.Button
	Public WithEvents _Label1_0 As System.Windows.Forms.Label
	Public WithEvents lblGood As System.Windows.Forms.Label
	Public WithEvents FrameAsGood As System.Windows.Forms.GroupBox
	Public WithEvents lblBad As System.Windows.Forms.Label
	Public WithEvents _Label1_1 As System.Windows.Forms.Label
	Public WithEvents FrameAsJunk As System.Windows.Forms.GroupBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConfirmMarkAs))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdNo = New System.Windows.Forms.Button
        Me.cmdYes = New System.Windows.Forms.Button
        Me.FrameAsGood = New System.Windows.Forms.GroupBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me._Label1_0 = New System.Windows.Forms.Label
        Me.lblGood = New System.Windows.Forms.Label
        Me.FrameAsJunk = New System.Windows.Forms.GroupBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me._Label1_1 = New System.Windows.Forms.Label
        Me.lblBad = New System.Windows.Forms.Label
        Me.FrameAsGood.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.FrameAsJunk.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdNo
        '
        Me.cmdNo.BackColor = System.Drawing.SystemColors.Control
        Me.cmdNo.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdNo.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdNo.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdNo.Location = New System.Drawing.Point(12, 243)
        Me.cmdNo.Name = "cmdNo"
        Me.cmdNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdNo.Size = New System.Drawing.Size(79, 36)
        Me.cmdNo.TabIndex = 1
        Me.cmdNo.Text = "No"
        Me.cmdNo.UseVisualStyleBackColor = True
        '
        'cmdYes
        '
        Me.cmdYes.BackColor = System.Drawing.SystemColors.Control
        Me.cmdYes.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdYes.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdYes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdYes.Location = New System.Drawing.Point(223, 243)
        Me.cmdYes.Name = "cmdYes"
        Me.cmdYes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdYes.Size = New System.Drawing.Size(79, 36)
        Me.cmdYes.TabIndex = 0
        Me.cmdYes.Text = "Yes"
        Me.cmdYes.UseVisualStyleBackColor = True
        '
        'FrameAsGood
        '
        Me.FrameAsGood.BackColor = System.Drawing.SystemColors.Control
        Me.FrameAsGood.Controls.Add(Me.Panel2)
        Me.FrameAsGood.Controls.Add(Me.lblGood)
        Me.FrameAsGood.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameAsGood.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameAsGood.Location = New System.Drawing.Point(15, 3)
        Me.FrameAsGood.Name = "FrameAsGood"
        Me.FrameAsGood.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameAsGood.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameAsGood.Size = New System.Drawing.Size(279, 201)
        Me.FrameAsGood.TabIndex = 5
        Me.FrameAsGood.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.ForestGreen
        Me.Panel2.Controls.Add(Me._Label1_0)
        Me.Panel2.Location = New System.Drawing.Point(17, 22)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(241, 41)
        Me.Panel2.TabIndex = 8
        '
        '_Label1_0
        '
        Me._Label1_0.BackColor = System.Drawing.Color.Transparent
        Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_0.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_0.ForeColor = System.Drawing.Color.White
        Me._Label1_0.Location = New System.Drawing.Point(-9, 6)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_0.Size = New System.Drawing.Size(257, 31)
        Me._Label1_0.TabIndex = 7
        Me._Label1_0.Text = "Mark as Good?"
        Me._Label1_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblGood
        '
        Me.lblGood.BackColor = System.Drawing.SystemColors.Control
        Me.lblGood.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblGood.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblGood.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblGood.Location = New System.Drawing.Point(36, 87)
        Me.lblGood.Name = "lblGood"
        Me.lblGood.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblGood.Size = New System.Drawing.Size(200, 72)
        Me.lblGood.TabIndex = 6
        Me.lblGood.Text = "Do you want to mark the @@@ as 'Good' mail?"
        Me.lblGood.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'FrameAsJunk
        '
        Me.FrameAsJunk.BackColor = System.Drawing.SystemColors.Control
        Me.FrameAsJunk.Controls.Add(Me.Panel1)
        Me.FrameAsJunk.Controls.Add(Me.lblBad)
        Me.FrameAsJunk.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameAsJunk.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameAsJunk.Location = New System.Drawing.Point(6, 12)
        Me.FrameAsJunk.Name = "FrameAsJunk"
        Me.FrameAsJunk.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameAsJunk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameAsJunk.Size = New System.Drawing.Size(299, 219)
        Me.FrameAsJunk.TabIndex = 2
        Me.FrameAsJunk.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.DarkRed
        Me.Panel1.Controls.Add(Me._Label1_1)
        Me.Panel1.Location = New System.Drawing.Point(19, 21)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(257, 41)
        Me.Panel1.TabIndex = 6
        '
        '_Label1_1
        '
        Me._Label1_1.BackColor = System.Drawing.Color.Transparent
        Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_1.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_1.ForeColor = System.Drawing.Color.White
        Me._Label1_1.Location = New System.Drawing.Point(41, 6)
        Me._Label1_1.Name = "_Label1_1"
        Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_1.Size = New System.Drawing.Size(184, 31)
        Me._Label1_1.TabIndex = 3
        Me._Label1_1.Text = "Mark as Junk?"
        Me._Label1_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblBad
        '
        Me.lblBad.BackColor = System.Drawing.SystemColors.Control
        Me.lblBad.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblBad.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBad.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBad.Location = New System.Drawing.Point(6, 63)
        Me.lblBad.Name = "lblBad"
        Me.lblBad.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblBad.Size = New System.Drawing.Size(290, 145)
        Me.lblBad.TabIndex = 4
        Me.lblBad.Text = resources.GetString("lblBad.Text")
        Me.lblBad.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmConfirmMarkAs
        '
        Me.AcceptButton = Me.cmdYes
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.cmdNo
        Me.ClientSize = New System.Drawing.Size(317, 291)
        Me.Controls.Add(Me.FrameAsGood)
        Me.Controls.Add(Me.cmdNo)
        Me.Controls.Add(Me.cmdYes)
        Me.Controls.Add(Me.FrameAsJunk)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConfirmMarkAs"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Confirm your selection"
        Me.FrameAsGood.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.FrameAsJunk.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
#End Region 
End Class
