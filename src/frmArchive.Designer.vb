<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmArchive
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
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
	Public WithEvents chkArchiveMail As System.Windows.Forms.CheckBox
	Public WithEvents cmbDay As System.Windows.Forms.ComboBox
	Public WithEvents cmbYear As System.Windows.Forms.ComboBox
	Public WithEvents cmbMonth As System.Windows.Forms.ComboBox
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents lblSentLoc As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmArchive))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkArchiveMail = New System.Windows.Forms.CheckBox()
        Me.cmbDay = New System.Windows.Forms.ComboBox()
        Me.cmbYear = New System.Windows.Forms.ComboBox()
        Me.cmbMonth = New System.Windows.Forms.ComboBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.lblSentLoc = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmdZipOld = New System.Windows.Forms.Button()
        Me.cmbArchiveFolders = New System.Windows.Forms.ComboBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkArchiveMail
        '
        Me.chkArchiveMail.BackColor = System.Drawing.Color.Transparent
        Me.chkArchiveMail.Checked = True
        Me.chkArchiveMail.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkArchiveMail.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkArchiveMail.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkArchiveMail.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkArchiveMail.Location = New System.Drawing.Point(64, 167)
        Me.chkArchiveMail.Name = "chkArchiveMail"
        Me.chkArchiveMail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkArchiveMail.Size = New System.Drawing.Size(184, 19)
        Me.chkArchiveMail.TabIndex = 7
        Me.chkArchiveMail.Text = "Archive mail older than:"
        Me.chkArchiveMail.UseVisualStyleBackColor = False
        '
        'cmbDay
        '
        Me.cmbDay.BackColor = System.Drawing.SystemColors.Window
        Me.cmbDay.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDay.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDay.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbDay.Location = New System.Drawing.Point(269, 164)
        Me.cmbDay.Name = "cmbDay"
        Me.cmbDay.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbDay.Size = New System.Drawing.Size(77, 24)
        Me.cmbDay.TabIndex = 5
        '
        'cmbYear
        '
        Me.cmbYear.BackColor = System.Drawing.SystemColors.Window
        Me.cmbYear.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbYear.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbYear.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbYear.Location = New System.Drawing.Point(472, 164)
        Me.cmbYear.Name = "cmbYear"
        Me.cmbYear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbYear.Size = New System.Drawing.Size(82, 24)
        Me.cmbYear.TabIndex = 2
        '
        'cmbMonth
        '
        Me.cmbMonth.BackColor = System.Drawing.SystemColors.Window
        Me.cmbMonth.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMonth.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbMonth.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbMonth.Location = New System.Drawing.Point(352, 164)
        Me.cmbMonth.Name = "cmbMonth"
        Me.cmbMonth.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbMonth.Size = New System.Drawing.Size(114, 24)
        Me.cmbMonth.TabIndex = 1
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(472, 228)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(86, 42)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "Archive Now"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'lblSentLoc
        '
        Me.lblSentLoc.BackColor = System.Drawing.Color.Transparent
        Me.lblSentLoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSentLoc.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSentLoc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSentLoc.Location = New System.Drawing.Point(32, 88)
        Me.lblSentLoc.Name = "lblSentLoc"
        Me.lblSentLoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSentLoc.Size = New System.Drawing.Size(451, 25)
        Me.lblSentLoc.TabIndex = 10
        Me.lblSentLoc.Text = "'Sent Items' will be stored in Archive\YYYY\Sent Items\MM"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(33, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(534, 62)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(72, 149)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(108, 16)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Zip all emails in:"
        '
        'cmdZipOld
        '
        Me.cmdZipOld.Location = New System.Drawing.Point(472, 229)
        Me.cmdZipOld.Name = "cmdZipOld"
        Me.cmdZipOld.Size = New System.Drawing.Size(86, 41)
        Me.cmdZipOld.TabIndex = 13
        Me.cmdZipOld.Text = "Zip Now"
        Me.cmdZipOld.UseVisualStyleBackColor = True
        '
        'cmbArchiveFolders
        '
        Me.cmbArchiveFolders.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbArchiveFolders.FormattingEnabled = True
        Me.cmbArchiveFolders.Location = New System.Drawing.Point(199, 146)
        Me.cmbArchiveFolders.Name = "cmbArchiveFolders"
        Me.cmbArchiveFolders.Size = New System.Drawing.Size(284, 24)
        Me.cmbArchiveFolders.TabIndex = 14
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(20, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(598, 327)
        Me.TabControl1.TabIndex = 15
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.lblSentLoc)
        Me.TabPage1.Controls.Add(Me.chkArchiveMail)
        Me.TabPage1.Controls.Add(Me.cmbDay)
        Me.TabPage1.Controls.Add(Me.cmdOK)
        Me.TabPage1.Controls.Add(Me.cmbMonth)
        Me.TabPage1.Controls.Add(Me.cmbYear)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(590, 298)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Move Emails to Archive Folders"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.ProgressBar1)
        Me.TabPage2.Controls.Add(Me.Label4)
        Me.TabPage2.Controls.Add(Me.Label3)
        Me.TabPage2.Controls.Add(Me.cmbArchiveFolders)
        Me.TabPage2.Controls.Add(Me.cmdZipOld)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(590, 298)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Move Archive Folders to Zip Files"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(27, 238)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(396, 23)
        Me.ProgressBar1.TabIndex = 16
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(34, 35)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(528, 78)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "All emails in the selected archive folder will be moved into a ZIP file within th" & _
            "at folder. You'll still be able to search and view messages, but you won't be ab" & _
            "le to delete them or view the source."
        '
        'frmArchive
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(630, 357)
        Me.Controls.Add(Me.TabControl1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(4, 23)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmArchive"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Mail Archival"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmdZipOld As System.Windows.Forms.Button
    Friend WithEvents cmbArchiveFolders As System.Windows.Forms.ComboBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
#End Region
End Class
