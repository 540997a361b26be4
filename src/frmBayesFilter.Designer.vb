<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmBayesFilter
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()

        IsInitializing = True
        InitializeComponent()
        IsInitializing = False

    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            Static fTerminateCalled As Boolean
            If Not fTerminateCalled Then
                fTerminateCalled = True
            End If
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents cmdEditBlacklist As System.Windows.Forms.Button
    Public WithEvents cmdDefaults As System.Windows.Forms.Button
    Public WithEvents cmbSaveToSpamScore As System.Windows.Forms.ComboBox
    Public WithEvents cmbHeaderWordCount As System.Windows.Forms.ComboBox
    Public WithEvents cmbSpamminess As System.Windows.Forms.ComboBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents cmbWordCount As System.Windows.Forms.ComboBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBayesFilter))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmbSaveToSpamScore = New System.Windows.Forms.ComboBox
        Me.cmbHeaderWordCount = New System.Windows.Forms.ComboBox
        Me.cmbSpamminess = New System.Windows.Forms.ComboBox
        Me.cmbWordCount = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdEditBlacklist = New System.Windows.Forms.Button
        Me.cmdDefaults = New System.Windows.Forms.Button
        Me.Frame4 = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.Frame4.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmbSaveToSpamScore
        '
        Me.cmbSaveToSpamScore.BackColor = System.Drawing.SystemColors.Window
        Me.cmbSaveToSpamScore.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbSaveToSpamScore.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSaveToSpamScore.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSaveToSpamScore.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbSaveToSpamScore.Location = New System.Drawing.Point(419, 68)
        Me.cmbSaveToSpamScore.Name = "cmbSaveToSpamScore"
        Me.cmbSaveToSpamScore.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbSaveToSpamScore.Size = New System.Drawing.Size(75, 24)
        Me.cmbSaveToSpamScore.TabIndex = 23
        Me.ToolTip1.SetToolTip(Me.cmbSaveToSpamScore, resources.GetString("cmbSaveToSpamScore.ToolTip"))
        '
        'cmbHeaderWordCount
        '
        Me.cmbHeaderWordCount.BackColor = System.Drawing.SystemColors.Window
        Me.cmbHeaderWordCount.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbHeaderWordCount.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHeaderWordCount.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbHeaderWordCount.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbHeaderWordCount.Location = New System.Drawing.Point(419, 38)
        Me.cmbHeaderWordCount.Name = "cmbHeaderWordCount"
        Me.cmbHeaderWordCount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbHeaderWordCount.Size = New System.Drawing.Size(75, 24)
        Me.cmbHeaderWordCount.TabIndex = 19
        Me.ToolTip1.SetToolTip(Me.cmbHeaderWordCount, "The higher this value, the more accurate the filters. 10 is good.")
        '
        'cmbSpamminess
        '
        Me.cmbSpamminess.BackColor = System.Drawing.SystemColors.Window
        Me.cmbSpamminess.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbSpamminess.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSpamminess.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSpamminess.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbSpamminess.Location = New System.Drawing.Point(419, 98)
        Me.cmbSpamminess.Name = "cmbSpamminess"
        Me.cmbSpamminess.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbSpamminess.Size = New System.Drawing.Size(75, 24)
        Me.cmbSpamminess.TabIndex = 16
        Me.ToolTip1.SetToolTip(Me.cmbSpamminess, resources.GetString("cmbSpamminess.ToolTip"))
        '
        'cmbWordCount
        '
        Me.cmbWordCount.BackColor = System.Drawing.SystemColors.Window
        Me.cmbWordCount.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbWordCount.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbWordCount.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbWordCount.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbWordCount.Location = New System.Drawing.Point(203, 24)
        Me.cmbWordCount.Name = "cmbWordCount"
        Me.cmbWordCount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbWordCount.Size = New System.Drawing.Size(87, 24)
        Me.cmbWordCount.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.cmbWordCount, "Unless a word appears more than the selected number of times across all mail, it'" & _
                "s ignored.  3 is the recommended value, less will make the dictionary larger.")
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(75, 94)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(304, 28)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Block messages where score is higher than:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.Label1, "If a message scores higher than this it's SPAM, and won't download")
        '
        'cmdEditBlacklist
        '
        Me.cmdEditBlacklist.BackColor = System.Drawing.SystemColors.Control
        Me.cmdEditBlacklist.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdEditBlacklist.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.cmdEditBlacklist.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdEditBlacklist.Location = New System.Drawing.Point(118, 246)
        Me.cmdEditBlacklist.Name = "cmdEditBlacklist"
        Me.cmdEditBlacklist.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdEditBlacklist.Size = New System.Drawing.Size(132, 33)
        Me.cmdEditBlacklist.TabIndex = 29
        Me.cmdEditBlacklist.Text = "Edit Blacklist"
        Me.cmdEditBlacklist.UseVisualStyleBackColor = True
        '
        'cmdDefaults
        '
        Me.cmdDefaults.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDefaults.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDefaults.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.cmdDefaults.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDefaults.Location = New System.Drawing.Point(268, 245)
        Me.cmdDefaults.Name = "cmdDefaults"
        Me.cmdDefaults.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDefaults.Size = New System.Drawing.Size(152, 34)
        Me.cmdDefaults.TabIndex = 25
        Me.cmdDefaults.Text = "Reset To Defaults"
        Me.cmdDefaults.UseVisualStyleBackColor = True
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me.cmbSaveToSpamScore)
        Me.Frame4.Controls.Add(Me.cmbHeaderWordCount)
        Me.Frame4.Controls.Add(Me.cmbSpamminess)
        Me.Frame4.Controls.Add(Me.Label3)
        Me.Frame4.Controls.Add(Me.Label5)
        Me.Frame4.Controls.Add(Me.Label1)
        Me.Frame4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(9, 84)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(575, 139)
        Me.Frame4.TabIndex = 15
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "Applying the filters"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(74, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(305, 31)
        Me.Label3.TabIndex = 24
        Me.Label3.Text = "Save to spam folder when score is higher than:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(127, 40)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(252, 19)
        Me.Label5.TabIndex = 18
        Me.Label5.Text = "Number of significant words in header:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.cmbWordCount)
        Me.Frame3.Controls.Add(Me.Label2)
        Me.Frame3.Controls.Add(Me.Label4)
        Me.Frame3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(9, 7)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(575, 61)
        Me.Frame3.TabIndex = 11
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "Filter Generation Settings"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(17, 27)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(180, 21)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Words must appear"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(296, 27)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(266, 21)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "times before being included in the filters"
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(9, 245)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(75, 34)
        Me.cmdCancel.TabIndex = 0
        Me.cmdCancel.Text = "Exit"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(491, 245)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(93, 34)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'frmBayesFilter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(596, 291)
        Me.Controls.Add(Me.cmdEditBlacklist)
        Me.Controls.Add(Me.cmdDefaults)
        Me.Controls.Add(Me.Frame4)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(3, 17)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBayesFilter"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "Spam Filters"
        Me.Frame4.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
