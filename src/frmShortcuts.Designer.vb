<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmShortcuts
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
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
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents _txtSC_9 As System.Windows.Forms.TextBox
    Public WithEvents _txtSC_8 As System.Windows.Forms.TextBox
    Public WithEvents _txtSC_7 As System.Windows.Forms.TextBox
    Public WithEvents _txtSC_6 As System.Windows.Forms.TextBox
    Public WithEvents _txtSC_5 As System.Windows.Forms.TextBox
    Public WithEvents _txtSC_4 As System.Windows.Forms.TextBox
    Public WithEvents _txtSC_3 As System.Windows.Forms.TextBox
    Public WithEvents _txtSC_2 As System.Windows.Forms.TextBox
    Public WithEvents _txtSC_1 As System.Windows.Forms.TextBox
    Public WithEvents _txtSC_0 As System.Windows.Forms.TextBox
    Public WithEvents _Label2_1 As System.Windows.Forms.Label
    Public WithEvents _Label2_0 As System.Windows.Forms.Label
    Public WithEvents _Label1_9 As System.Windows.Forms.Label
    Public WithEvents _Label1_8 As System.Windows.Forms.Label
    Public WithEvents _Label1_7 As System.Windows.Forms.Label
    Public WithEvents _Label1_6 As System.Windows.Forms.Label
    Public WithEvents _Label1_5 As System.Windows.Forms.Label
    Public WithEvents _Label1_4 As System.Windows.Forms.Label
    Public WithEvents _Label1_3 As System.Windows.Forms.Label
    Public WithEvents _Label1_2 As System.Windows.Forms.Label
    Public WithEvents _Label1_1 As System.Windows.Forms.Label
    Public WithEvents _Label1_0 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdExit = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me._txtSC_9 = New System.Windows.Forms.TextBox
        Me._txtSC_8 = New System.Windows.Forms.TextBox
        Me._txtSC_7 = New System.Windows.Forms.TextBox
        Me._txtSC_6 = New System.Windows.Forms.TextBox
        Me._txtSC_5 = New System.Windows.Forms.TextBox
        Me._txtSC_4 = New System.Windows.Forms.TextBox
        Me._txtSC_3 = New System.Windows.Forms.TextBox
        Me._txtSC_2 = New System.Windows.Forms.TextBox
        Me._txtSC_1 = New System.Windows.Forms.TextBox
        Me._txtSC_0 = New System.Windows.Forms.TextBox
        Me._Label2_1 = New System.Windows.Forms.Label
        Me._Label2_0 = New System.Windows.Forms.Label
        Me._Label1_9 = New System.Windows.Forms.Label
        Me._Label1_8 = New System.Windows.Forms.Label
        Me._Label1_7 = New System.Windows.Forms.Label
        Me._Label1_6 = New System.Windows.Forms.Label
        Me._Label1_5 = New System.Windows.Forms.Label
        Me._Label1_4 = New System.Windows.Forms.Label
        Me._Label1_3 = New System.Windows.Forms.Label
        Me._Label1_2 = New System.Windows.Forms.Label
        Me._Label1_1 = New System.Windows.Forms.Label
        Me._Label1_0 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Location = New System.Drawing.Point(33, 360)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(80, 33)
        Me.cmdExit.TabIndex = 21
        Me.cmdExit.Text = "Cancel"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(378, 360)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(84, 33)
        Me.cmdOK.TabIndex = 20
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        '_txtSC_9
        '
        Me._txtSC_9.AcceptsReturn = True
        Me._txtSC_9.BackColor = System.Drawing.SystemColors.Window
        Me._txtSC_9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtSC_9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtSC_9.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtSC_9.Location = New System.Drawing.Point(106, 307)
        Me._txtSC_9.MaxLength = 0
        Me._txtSC_9.Name = "_txtSC_9"
        Me._txtSC_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtSC_9.Size = New System.Drawing.Size(356, 23)
        Me._txtSC_9.TabIndex = 19
        '
        '_txtSC_8
        '
        Me._txtSC_8.AcceptsReturn = True
        Me._txtSC_8.BackColor = System.Drawing.SystemColors.Window
        Me._txtSC_8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtSC_8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtSC_8.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtSC_8.Location = New System.Drawing.Point(106, 278)
        Me._txtSC_8.MaxLength = 0
        Me._txtSC_8.Name = "_txtSC_8"
        Me._txtSC_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtSC_8.Size = New System.Drawing.Size(356, 23)
        Me._txtSC_8.TabIndex = 17
        '
        '_txtSC_7
        '
        Me._txtSC_7.AcceptsReturn = True
        Me._txtSC_7.BackColor = System.Drawing.SystemColors.Window
        Me._txtSC_7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtSC_7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtSC_7.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtSC_7.Location = New System.Drawing.Point(106, 249)
        Me._txtSC_7.MaxLength = 0
        Me._txtSC_7.Name = "_txtSC_7"
        Me._txtSC_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtSC_7.Size = New System.Drawing.Size(356, 23)
        Me._txtSC_7.TabIndex = 15
        '
        '_txtSC_6
        '
        Me._txtSC_6.AcceptsReturn = True
        Me._txtSC_6.BackColor = System.Drawing.SystemColors.Window
        Me._txtSC_6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtSC_6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtSC_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtSC_6.Location = New System.Drawing.Point(106, 220)
        Me._txtSC_6.MaxLength = 0
        Me._txtSC_6.Name = "_txtSC_6"
        Me._txtSC_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtSC_6.Size = New System.Drawing.Size(356, 23)
        Me._txtSC_6.TabIndex = 13
        '
        '_txtSC_5
        '
        Me._txtSC_5.AcceptsReturn = True
        Me._txtSC_5.BackColor = System.Drawing.SystemColors.Window
        Me._txtSC_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtSC_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtSC_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtSC_5.Location = New System.Drawing.Point(106, 191)
        Me._txtSC_5.MaxLength = 0
        Me._txtSC_5.Name = "_txtSC_5"
        Me._txtSC_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtSC_5.Size = New System.Drawing.Size(356, 23)
        Me._txtSC_5.TabIndex = 11
        '
        '_txtSC_4
        '
        Me._txtSC_4.AcceptsReturn = True
        Me._txtSC_4.BackColor = System.Drawing.SystemColors.Window
        Me._txtSC_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtSC_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtSC_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtSC_4.Location = New System.Drawing.Point(106, 162)
        Me._txtSC_4.MaxLength = 0
        Me._txtSC_4.Name = "_txtSC_4"
        Me._txtSC_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtSC_4.Size = New System.Drawing.Size(356, 23)
        Me._txtSC_4.TabIndex = 9
        '
        '_txtSC_3
        '
        Me._txtSC_3.AcceptsReturn = True
        Me._txtSC_3.BackColor = System.Drawing.SystemColors.Window
        Me._txtSC_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtSC_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtSC_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtSC_3.Location = New System.Drawing.Point(106, 133)
        Me._txtSC_3.MaxLength = 0
        Me._txtSC_3.Name = "_txtSC_3"
        Me._txtSC_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtSC_3.Size = New System.Drawing.Size(356, 23)
        Me._txtSC_3.TabIndex = 7
        '
        '_txtSC_2
        '
        Me._txtSC_2.AcceptsReturn = True
        Me._txtSC_2.BackColor = System.Drawing.SystemColors.Window
        Me._txtSC_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtSC_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtSC_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtSC_2.Location = New System.Drawing.Point(106, 104)
        Me._txtSC_2.MaxLength = 0
        Me._txtSC_2.Name = "_txtSC_2"
        Me._txtSC_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtSC_2.Size = New System.Drawing.Size(356, 23)
        Me._txtSC_2.TabIndex = 5
        '
        '_txtSC_1
        '
        Me._txtSC_1.AcceptsReturn = True
        Me._txtSC_1.BackColor = System.Drawing.SystemColors.Window
        Me._txtSC_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtSC_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtSC_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtSC_1.Location = New System.Drawing.Point(106, 75)
        Me._txtSC_1.MaxLength = 0
        Me._txtSC_1.Name = "_txtSC_1"
        Me._txtSC_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtSC_1.Size = New System.Drawing.Size(356, 23)
        Me._txtSC_1.TabIndex = 3
        '
        '_txtSC_0
        '
        Me._txtSC_0.AcceptsReturn = True
        Me._txtSC_0.BackColor = System.Drawing.SystemColors.Window
        Me._txtSC_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtSC_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtSC_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtSC_0.Location = New System.Drawing.Point(106, 46)
        Me._txtSC_0.MaxLength = 0
        Me._txtSC_0.Name = "_txtSC_0"
        Me._txtSC_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtSC_0.Size = New System.Drawing.Size(356, 23)
        Me._txtSC_0.TabIndex = 1
        '
        '_Label2_1
        '
        Me._Label2_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label2_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_1.Location = New System.Drawing.Point(120, 7)
        Me._Label2_1.Name = "_Label2_1"
        Me._Label2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_1.Size = New System.Drawing.Size(290, 24)
        Me._Label2_1.TabIndex = 23
        Me._Label2_1.Text = "To insert this string in your email"
        '
        '_Label2_0
        '
        Me._Label2_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_0.Location = New System.Drawing.Point(19, 7)
        Me._Label2_0.Name = "_Label2_0"
        Me._Label2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_0.Size = New System.Drawing.Size(78, 24)
        Me._Label2_0.TabIndex = 22
        Me._Label2_0.Text = "Press this"
        Me._Label2_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label1_9
        '
        Me._Label1_9.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_9.Location = New System.Drawing.Point(30, 310)
        Me._Label1_9.Name = "_Label1_9"
        Me._Label1_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_9.Size = New System.Drawing.Size(51, 22)
        Me._Label1_9.TabIndex = 18
        Me._Label1_9.Text = "Alt+0"
        Me._Label1_9.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label1_8
        '
        Me._Label1_8.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_8.Location = New System.Drawing.Point(30, 281)
        Me._Label1_8.Name = "_Label1_8"
        Me._Label1_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_8.Size = New System.Drawing.Size(51, 22)
        Me._Label1_8.TabIndex = 16
        Me._Label1_8.Text = "Alt+9"
        Me._Label1_8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label1_7
        '
        Me._Label1_7.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_7.Location = New System.Drawing.Point(30, 252)
        Me._Label1_7.Name = "_Label1_7"
        Me._Label1_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_7.Size = New System.Drawing.Size(51, 22)
        Me._Label1_7.TabIndex = 14
        Me._Label1_7.Text = "Alt+8"
        Me._Label1_7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label1_6
        '
        Me._Label1_6.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_6.Location = New System.Drawing.Point(30, 223)
        Me._Label1_6.Name = "_Label1_6"
        Me._Label1_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_6.Size = New System.Drawing.Size(51, 22)
        Me._Label1_6.TabIndex = 12
        Me._Label1_6.Text = "Alt+7"
        Me._Label1_6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label1_5
        '
        Me._Label1_5.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_5.Location = New System.Drawing.Point(30, 194)
        Me._Label1_5.Name = "_Label1_5"
        Me._Label1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_5.Size = New System.Drawing.Size(51, 22)
        Me._Label1_5.TabIndex = 10
        Me._Label1_5.Text = "Alt+6"
        Me._Label1_5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label1_4
        '
        Me._Label1_4.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_4.Location = New System.Drawing.Point(30, 165)
        Me._Label1_4.Name = "_Label1_4"
        Me._Label1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_4.Size = New System.Drawing.Size(51, 22)
        Me._Label1_4.TabIndex = 8
        Me._Label1_4.Text = "Alt+5"
        Me._Label1_4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label1_3
        '
        Me._Label1_3.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_3.Location = New System.Drawing.Point(30, 136)
        Me._Label1_3.Name = "_Label1_3"
        Me._Label1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_3.Size = New System.Drawing.Size(51, 22)
        Me._Label1_3.TabIndex = 6
        Me._Label1_3.Text = "Alt+4"
        Me._Label1_3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label1_2
        '
        Me._Label1_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_2.Location = New System.Drawing.Point(30, 107)
        Me._Label1_2.Name = "_Label1_2"
        Me._Label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_2.Size = New System.Drawing.Size(51, 22)
        Me._Label1_2.TabIndex = 4
        Me._Label1_2.Text = "Alt+3"
        Me._Label1_2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label1_1
        '
        Me._Label1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_1.Location = New System.Drawing.Point(30, 78)
        Me._Label1_1.Name = "_Label1_1"
        Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_1.Size = New System.Drawing.Size(51, 22)
        Me._Label1_1.TabIndex = 2
        Me._Label1_1.Text = "Alt+2"
        Me._Label1_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label1_0
        '
        Me._Label1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_0.Location = New System.Drawing.Point(30, 49)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_0.Size = New System.Drawing.Size(51, 22)
        Me._Label1_0.TabIndex = 0
        Me._Label1_0.Text = "Alt+1"
        Me._Label1_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmShortcuts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(485, 415)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me._txtSC_9)
        Me.Controls.Add(Me._txtSC_8)
        Me.Controls.Add(Me._txtSC_7)
        Me.Controls.Add(Me._txtSC_6)
        Me.Controls.Add(Me._txtSC_5)
        Me.Controls.Add(Me._txtSC_4)
        Me.Controls.Add(Me._txtSC_3)
        Me.Controls.Add(Me._txtSC_2)
        Me.Controls.Add(Me._txtSC_1)
        Me.Controls.Add(Me._txtSC_0)
        Me.Controls.Add(Me._Label2_1)
        Me.Controls.Add(Me._Label2_0)
        Me.Controls.Add(Me._Label1_9)
        Me.Controls.Add(Me._Label1_8)
        Me.Controls.Add(Me._Label1_7)
        Me.Controls.Add(Me._Label1_6)
        Me.Controls.Add(Me._Label1_5)
        Me.Controls.Add(Me._Label1_4)
        Me.Controls.Add(Me._Label1_3)
        Me.Controls.Add(Me._Label1_2)
        Me.Controls.Add(Me._Label1_1)
        Me.Controls.Add(Me._Label1_0)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(3, 21)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmShortcuts"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "Shortcut Configuration"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
