<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExport
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		IsInitializing = True
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		IsInitializing = False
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
	Public WithEvents cmdExit As System.Windows.Forms.Button
	Public WithEvents cmdExport As System.Windows.Forms.Button
	Public WithEvents txtMessageStore As System.Windows.Forms.TextBox
	Public WithEvents cmdSelectMailPath As System.Windows.Forms.Button
	Public WithEvents Frame3 As System.Windows.Forms.GroupBox
	Public WithEvents chkRecurse As System.Windows.Forms.CheckBox
	Public WithEvents cmbParents As System.Windows.Forms.ComboBox
	Public WithEvents optThisFolder As System.Windows.Forms.RadioButton
	Public WithEvents optAllFolders As System.Windows.Forms.RadioButton
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents optNewerMail As System.Windows.Forms.RadioButton
	Public WithEvents optAllMail As System.Windows.Forms.RadioButton
	Public WithEvents lblMailDate As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdExit = New System.Windows.Forms.Button
        Me.cmdExport = New System.Windows.Forms.Button
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me.txtMessageStore = New System.Windows.Forms.TextBox
        Me.cmdSelectMailPath = New System.Windows.Forms.Button
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.chkRecurse = New System.Windows.Forms.CheckBox
        Me.cmbParents = New System.Windows.Forms.ComboBox
        Me.optThisFolder = New System.Windows.Forms.RadioButton
        Me.optAllFolders = New System.Windows.Forms.RadioButton
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.optNewerMail = New System.Windows.Forms.RadioButton
        Me.optAllMail = New System.Windows.Forms.RadioButton
        Me.lblMailDate = New System.Windows.Forms.Label
        Me.Frame3.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Location = New System.Drawing.Point(20, 290)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(66, 30)
        Me.cmdExit.TabIndex = 13
        Me.cmdExit.Text = "Exit"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'cmdExport
        '
        Me.cmdExport.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExport.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExport.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExport.Location = New System.Drawing.Point(297, 290)
        Me.cmdExport.Name = "cmdExport"
        Me.cmdExport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExport.Size = New System.Drawing.Size(79, 30)
        Me.cmdExport.TabIndex = 12
        Me.cmdExport.Text = "Export"
        Me.cmdExport.UseVisualStyleBackColor = True
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.txtMessageStore)
        Me.Frame3.Controls.Add(Me.cmdSelectMailPath)
        Me.Frame3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(20, 214)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(356, 61)
        Me.Frame3.TabIndex = 9
        Me.Frame3.TabStop = False
        '
        'txtMessageStore
        '
        Me.txtMessageStore.AcceptsReturn = True
        Me.txtMessageStore.BackColor = System.Drawing.SystemColors.Window
        Me.txtMessageStore.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMessageStore.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMessageStore.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMessageStore.Location = New System.Drawing.Point(7, 16)
        Me.txtMessageStore.MaxLength = 0
        Me.txtMessageStore.Name = "txtMessageStore"
        Me.txtMessageStore.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMessageStore.Size = New System.Drawing.Size(300, 23)
        Me.txtMessageStore.TabIndex = 11
        '
        'cmdSelectMailPath
        '
        Me.cmdSelectMailPath.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSelectMailPath.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSelectMailPath.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSelectMailPath.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSelectMailPath.Location = New System.Drawing.Point(317, 16)
        Me.cmdSelectMailPath.Name = "cmdSelectMailPath"
        Me.cmdSelectMailPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSelectMailPath.Size = New System.Drawing.Size(31, 22)
        Me.cmdSelectMailPath.TabIndex = 10
        Me.cmdSelectMailPath.Text = "..."
        Me.cmdSelectMailPath.UseVisualStyleBackColor = True
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.chkRecurse)
        Me.Frame2.Controls.Add(Me.cmbParents)
        Me.Frame2.Controls.Add(Me.optThisFolder)
        Me.Frame2.Controls.Add(Me.optAllFolders)
        Me.Frame2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(20, 104)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(356, 104)
        Me.Frame2.TabIndex = 4
        Me.Frame2.TabStop = False
        '
        'chkRecurse
        '
        Me.chkRecurse.BackColor = System.Drawing.SystemColors.Control
        Me.chkRecurse.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkRecurse.Enabled = False
        Me.chkRecurse.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRecurse.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkRecurse.Location = New System.Drawing.Point(140, 74)
        Me.chkRecurse.Name = "chkRecurse"
        Me.chkRecurse.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRecurse.Size = New System.Drawing.Size(167, 21)
        Me.chkRecurse.TabIndex = 8
        Me.chkRecurse.Text = "Recursive"
        Me.chkRecurse.UseVisualStyleBackColor = False
        '
        'cmbParents
        '
        Me.cmbParents.BackColor = System.Drawing.SystemColors.Window
        Me.cmbParents.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbParents.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbParents.Enabled = False
        Me.cmbParents.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbParents.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbParents.Location = New System.Drawing.Point(140, 44)
        Me.cmbParents.Name = "cmbParents"
        Me.cmbParents.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbParents.Size = New System.Drawing.Size(208, 24)
        Me.cmbParents.TabIndex = 7
        '
        'optThisFolder
        '
        Me.optThisFolder.BackColor = System.Drawing.SystemColors.Control
        Me.optThisFolder.Cursor = System.Windows.Forms.Cursors.Default
        Me.optThisFolder.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optThisFolder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optThisFolder.Location = New System.Drawing.Point(7, 45)
        Me.optThisFolder.Name = "optThisFolder"
        Me.optThisFolder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optThisFolder.Size = New System.Drawing.Size(127, 21)
        Me.optThisFolder.TabIndex = 6
        Me.optThisFolder.TabStop = True
        Me.optThisFolder.Text = "This folder only"
        Me.optThisFolder.UseVisualStyleBackColor = False
        '
        'optAllFolders
        '
        Me.optAllFolders.BackColor = System.Drawing.SystemColors.Control
        Me.optAllFolders.Checked = True
        Me.optAllFolders.Cursor = System.Windows.Forms.Cursors.Default
        Me.optAllFolders.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAllFolders.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAllFolders.Location = New System.Drawing.Point(7, 16)
        Me.optAllFolders.Name = "optAllFolders"
        Me.optAllFolders.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optAllFolders.Size = New System.Drawing.Size(101, 24)
        Me.optAllFolders.TabIndex = 5
        Me.optAllFolders.TabStop = True
        Me.optAllFolders.Text = "All folders"
        Me.optAllFolders.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.optNewerMail)
        Me.Frame1.Controls.Add(Me.optAllMail)
        Me.Frame1.Controls.Add(Me.lblMailDate)
        Me.Frame1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(20, 10)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(356, 79)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        '
        'optNewerMail
        '
        Me.optNewerMail.BackColor = System.Drawing.SystemColors.Control
        Me.optNewerMail.Cursor = System.Windows.Forms.Cursors.Default
        Me.optNewerMail.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optNewerMail.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optNewerMail.Location = New System.Drawing.Point(7, 43)
        Me.optNewerMail.Name = "optNewerMail"
        Me.optNewerMail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optNewerMail.Size = New System.Drawing.Size(174, 20)
        Me.optNewerMail.TabIndex = 2
        Me.optNewerMail.TabStop = True
        Me.optNewerMail.Text = "Only mail newer than"
        Me.optNewerMail.UseVisualStyleBackColor = False
        '
        'optAllMail
        '
        Me.optAllMail.BackColor = System.Drawing.SystemColors.Control
        Me.optAllMail.Checked = True
        Me.optAllMail.Cursor = System.Windows.Forms.Cursors.Default
        Me.optAllMail.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAllMail.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAllMail.Location = New System.Drawing.Point(7, 16)
        Me.optAllMail.Name = "optAllMail"
        Me.optAllMail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optAllMail.Size = New System.Drawing.Size(79, 20)
        Me.optAllMail.TabIndex = 1
        Me.optAllMail.TabStop = True
        Me.optAllMail.Text = "All mail"
        Me.optAllMail.UseVisualStyleBackColor = False
        '
        'lblMailDate
        '
        Me.lblMailDate.BackColor = System.Drawing.SystemColors.Window
        Me.lblMailDate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMailDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMailDate.Enabled = False
        Me.lblMailDate.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMailDate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMailDate.Location = New System.Drawing.Point(187, 43)
        Me.lblMailDate.Name = "lblMailDate"
        Me.lblMailDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMailDate.Size = New System.Drawing.Size(151, 20)
        Me.lblMailDate.TabIndex = 3
        '
        'frmExport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(395, 334)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdExport)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Location = New System.Drawing.Point(4, 22)
        Me.Name = "frmExport"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "Export Mail"
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.Frame2.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
