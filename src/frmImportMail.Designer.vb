<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportMail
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
    Public WithEvents chkSubfolders As System.Windows.Forms.CheckBox
    Public WithEvents picProgress As System.Windows.Forms.PictureBox
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents cmdImport As System.Windows.Forms.Button
    Public WithEvents chkUnreadOnly As System.Windows.Forms.CheckBox
    Public WithEvents cmdSelectPath As System.Windows.Forms.Button
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents lblMessageStore As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkSubfolders = New System.Windows.Forms.CheckBox()
        Me.picProgress = New System.Windows.Forms.PictureBox()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.cmdImport = New System.Windows.Forms.Button()
        Me.chkUnreadOnly = New System.Windows.Forms.CheckBox()
        Me.cmdSelectPath = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lblMessageStore = New System.Windows.Forms.Label()
        CType(Me.picProgress, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkSubfolders
        '
        Me.chkSubfolders.BackColor = System.Drawing.SystemColors.Control
        Me.chkSubfolders.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSubfolders.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSubfolders.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSubfolders.Location = New System.Drawing.Point(294, 73)
        Me.chkSubfolders.Name = "chkSubfolders"
        Me.chkSubfolders.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSubfolders.Size = New System.Drawing.Size(149, 25)
        Me.chkSubfolders.TabIndex = 7
        Me.chkSubfolders.Text = "Include Subfolders"
        Me.chkSubfolders.UseVisualStyleBackColor = False
        '
        'picProgress
        '
        Me.picProgress.BackColor = System.Drawing.SystemColors.Control
        Me.picProgress.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picProgress.Cursor = System.Windows.Forms.Cursors.Default
        Me.picProgress.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picProgress.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picProgress.Location = New System.Drawing.Point(99, 128)
        Me.picProgress.Name = "picProgress"
        Me.picProgress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picProgress.Size = New System.Drawing.Size(232, 17)
        Me.picProgress.TabIndex = 6
        Me.picProgress.TabStop = False
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Location = New System.Drawing.Point(15, 119)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(78, 36)
        Me.cmdExit.TabIndex = 5
        Me.cmdExit.Text = "Exit"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'cmdImport
        '
        Me.cmdImport.BackColor = System.Drawing.SystemColors.Control
        Me.cmdImport.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdImport.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdImport.Location = New System.Drawing.Point(354, 119)
        Me.cmdImport.Name = "cmdImport"
        Me.cmdImport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdImport.Size = New System.Drawing.Size(87, 36)
        Me.cmdImport.TabIndex = 4
        Me.cmdImport.Text = "Import"
        Me.cmdImport.UseVisualStyleBackColor = True
        '
        'chkUnreadOnly
        '
        Me.chkUnreadOnly.BackColor = System.Drawing.SystemColors.Control
        Me.chkUnreadOnly.Checked = True
        Me.chkUnreadOnly.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUnreadOnly.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkUnreadOnly.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUnreadOnly.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUnreadOnly.Location = New System.Drawing.Point(151, 73)
        Me.chkUnreadOnly.Name = "chkUnreadOnly"
        Me.chkUnreadOnly.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkUnreadOnly.Size = New System.Drawing.Size(126, 25)
        Me.chkUnreadOnly.TabIndex = 3
        Me.chkUnreadOnly.Text = "Unread Only"
        Me.chkUnreadOnly.UseVisualStyleBackColor = False
        '
        'cmdSelectPath
        '
        Me.cmdSelectPath.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSelectPath.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSelectPath.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSelectPath.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSelectPath.Location = New System.Drawing.Point(399, 42)
        Me.cmdSelectPath.Name = "cmdSelectPath"
        Me.cmdSelectPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSelectPath.Size = New System.Drawing.Size(42, 25)
        Me.cmdSelectPath.TabIndex = 0
        Me.cmdSelectPath.Text = ". . ."
        Me.cmdSelectPath.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(12, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(429, 24)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "This routine will import EML files - one message per file."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.SystemColors.Control
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(12, 44)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(133, 23)
        Me.Label16.TabIndex = 2
        Me.Label16.Text = "Source Mail Store:"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblMessageStore
        '
        Me.lblMessageStore.BackColor = System.Drawing.SystemColors.Window
        Me.lblMessageStore.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMessageStore.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMessageStore.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessageStore.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMessageStore.Location = New System.Drawing.Point(151, 42)
        Me.lblMessageStore.Name = "lblMessageStore"
        Me.lblMessageStore.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMessageStore.Size = New System.Drawing.Size(227, 25)
        Me.lblMessageStore.TabIndex = 1
        '
        'frmImportMail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(453, 167)
        Me.Controls.Add(Me.chkSubfolders)
        Me.Controls.Add(Me.picProgress)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdImport)
        Me.Controls.Add(Me.chkUnreadOnly)
        Me.Controls.Add(Me.cmdSelectPath)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.lblMessageStore)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(3, 17)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmImportMail"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "Import Mail"
        CType(Me.picProgress, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
