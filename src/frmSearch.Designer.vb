<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSearch
#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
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
    Public WithEvents cmbHidden As System.Windows.Forms.ComboBox
    Public WithEvents cmbFolders As System.Windows.Forms.ComboBox
    Public WithEvents txtKB As System.Windows.Forms.TextBox
    Public WithEvents txtMessage As System.Windows.Forms.TextBox
    Public WithEvents txtSubject As System.Windows.Forms.TextBox
    Public WithEvents txtTo As System.Windows.Forms.TextBox
    Public WithEvents txtFrom As System.Windows.Forms.TextBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents cmdSearch As System.Windows.Forms.Button
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents _listResults_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
    Public WithEvents _listResults_ColumnHeader_2 As System.Windows.Forms.ColumnHeader
    Public WithEvents _listResults_ColumnHeader_3 As System.Windows.Forms.ColumnHeader
    Public WithEvents _listResults_ColumnHeader_4 As System.Windows.Forms.ColumnHeader
    Public WithEvents _listResults_ColumnHeader_5 As System.Windows.Forms.ColumnHeader
    Public WithEvents _listResults_ColumnHeader_6 As System.Windows.Forms.ColumnHeader
    Public WithEvents listResults As System.Windows.Forms.ListView
    Public WithEvents chkSubfolders As System.Windows.Forms.CheckBox
    Public WithEvents Label5 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtMessage = New System.Windows.Forms.TextBox
        Me.cmbHidden = New System.Windows.Forms.ComboBox
        Me.cmbFolders = New System.Windows.Forms.ComboBox
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.txtKB = New System.Windows.Forms.TextBox
        Me.txtSubject = New System.Windows.Forms.TextBox
        Me.txtTo = New System.Windows.Forms.TextBox
        Me.txtFrom = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdSearch = New System.Windows.Forms.Button
        Me.cmdExit = New System.Windows.Forms.Button
        Me.listResults = New System.Windows.Forms.ListView
        Me._listResults_ColumnHeader_1 = New System.Windows.Forms.ColumnHeader
        Me._listResults_ColumnHeader_2 = New System.Windows.Forms.ColumnHeader
        Me._listResults_ColumnHeader_3 = New System.Windows.Forms.ColumnHeader
        Me._listResults_ColumnHeader_4 = New System.Windows.Forms.ColumnHeader
        Me._listResults_ColumnHeader_5 = New System.Windows.Forms.ColumnHeader
        Me._listResults_ColumnHeader_6 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ctxRC = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ctxViewSource = New System.Windows.Forms.ToolStripMenuItem
        Me.ctxDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.chkSubfolders = New System.Windows.Forms.CheckBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.tssStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker
        Me.Frame1.SuspendLayout()
        Me.ctxRC.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtMessage
        '
        Me.txtMessage.AcceptsReturn = True
        Me.txtMessage.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtMessage.BackColor = System.Drawing.SystemColors.Window
        Me.txtMessage.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMessage.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMessage.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMessage.Location = New System.Drawing.Point(179, 154)
        Me.txtMessage.MaxLength = 0
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMessage.Size = New System.Drawing.Size(345, 23)
        Me.txtMessage.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.txtMessage, "Use ; for a seperator")
        '
        'cmbHidden
        '
        Me.cmbHidden.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmbHidden.BackColor = System.Drawing.SystemColors.Window
        Me.cmbHidden.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbHidden.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHidden.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbHidden.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbHidden.Location = New System.Drawing.Point(219, 370)
        Me.cmbHidden.Name = "cmbHidden"
        Me.cmbHidden.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbHidden.Size = New System.Drawing.Size(157, 24)
        Me.cmbHidden.TabIndex = 15
        Me.cmbHidden.Visible = False
        '
        'cmbFolders
        '
        Me.cmbFolders.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmbFolders.BackColor = System.Drawing.SystemColors.Window
        Me.cmbFolders.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbFolders.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFolders.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbFolders.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbFolders.Location = New System.Drawing.Point(166, 9)
        Me.cmbFolders.Name = "cmbFolders"
        Me.cmbFolders.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbFolders.Size = New System.Drawing.Size(222, 24)
        Me.cmbFolders.TabIndex = 13
        '
        'Frame1
        '
        Me.Frame1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me.txtKB)
        Me.Frame1.Controls.Add(Me.txtMessage)
        Me.Frame1.Controls.Add(Me.txtSubject)
        Me.Frame1.Controls.Add(Me.txtTo)
        Me.Frame1.Controls.Add(Me.txtFrom)
        Me.Frame1.Controls.Add(Me.Label7)
        Me.Frame1.Controls.Add(Me.Label6)
        Me.Frame1.Controls.Add(Me.Label4)
        Me.Frame1.Controls.Add(Me.Label3)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(9, 39)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(587, 266)
        Me.Frame1.TabIndex = 4
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Parameters"
        '
        'txtKB
        '
        Me.txtKB.AcceptsReturn = True
        Me.txtKB.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtKB.BackColor = System.Drawing.SystemColors.Window
        Me.txtKB.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtKB.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtKB.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtKB.Location = New System.Drawing.Point(179, 184)
        Me.txtKB.MaxLength = 0
        Me.txtKB.Name = "txtKB"
        Me.txtKB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtKB.Size = New System.Drawing.Size(57, 23)
        Me.txtKB.TabIndex = 17
        '
        'txtSubject
        '
        Me.txtSubject.AcceptsReturn = True
        Me.txtSubject.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtSubject.BackColor = System.Drawing.SystemColors.Window
        Me.txtSubject.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSubject.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSubject.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSubject.Location = New System.Drawing.Point(179, 125)
        Me.txtSubject.MaxLength = 0
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSubject.Size = New System.Drawing.Size(345, 23)
        Me.txtSubject.TabIndex = 11
        '
        'txtTo
        '
        Me.txtTo.AcceptsReturn = True
        Me.txtTo.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtTo.BackColor = System.Drawing.SystemColors.Window
        Me.txtTo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTo.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTo.Location = New System.Drawing.Point(179, 96)
        Me.txtTo.MaxLength = 0
        Me.txtTo.Name = "txtTo"
        Me.txtTo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTo.Size = New System.Drawing.Size(345, 23)
        Me.txtTo.TabIndex = 10
        '
        'txtFrom
        '
        Me.txtFrom.AcceptsReturn = True
        Me.txtFrom.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtFrom.BackColor = System.Drawing.SystemColors.Window
        Me.txtFrom.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFrom.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFrom.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFrom.Location = New System.Drawing.Point(179, 67)
        Me.txtFrom.MaxLength = 0
        Me.txtFrom.Name = "txtFrom"
        Me.txtFrom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFrom.Size = New System.Drawing.Size(345, 23)
        Me.txtFrom.TabIndex = 9
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(243, 187)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(38, 20)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "kb"
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(70, 188)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(99, 19)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "Bigger than:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(66, 157)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(103, 19)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Message:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(104, 128)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(65, 19)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Subject:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(108, 99)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(61, 19)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "To:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(108, 70)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(61, 19)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "From:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmdSearch
        '
        Me.cmdSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSearch.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSearch.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSearch.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSearch.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSearch.Location = New System.Drawing.Point(504, 362)
        Me.cmdSearch.Name = "cmdSearch"
        Me.cmdSearch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSearch.Size = New System.Drawing.Size(118, 37)
        Me.cmdSearch.TabIndex = 3
        Me.cmdSearch.Text = "Search"
        Me.cmdSearch.UseVisualStyleBackColor = True
        '
        'cmdExit
        '
        Me.cmdExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Location = New System.Drawing.Point(16, 362)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(87, 37)
        Me.cmdExit.TabIndex = 2
        Me.cmdExit.Text = "Exit"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'listResults
        '
        Me.listResults.BackColor = System.Drawing.SystemColors.Window
        Me.listResults.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._listResults_ColumnHeader_1, Me._listResults_ColumnHeader_2, Me._listResults_ColumnHeader_3, Me._listResults_ColumnHeader_4, Me._listResults_ColumnHeader_5, Me._listResults_ColumnHeader_6, Me.ColumnHeader1})
        Me.listResults.ContextMenuStrip = Me.ctxRC
        Me.listResults.Dock = System.Windows.Forms.DockStyle.Fill
        Me.listResults.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.listResults.ForeColor = System.Drawing.SystemColors.WindowText
        Me.listResults.FullRowSelect = True
        Me.listResults.Location = New System.Drawing.Point(6, 6)
        Me.listResults.Name = "listResults"
        Me.listResults.Size = New System.Drawing.Size(590, 303)
        Me.listResults.TabIndex = 1
        Me.listResults.UseCompatibleStateImageBehavior = False
        Me.listResults.View = System.Windows.Forms.View.Details
        Me.listResults.Visible = False
        '
        '_listResults_ColumnHeader_1
        '
        Me._listResults_ColumnHeader_1.Text = "Subject"
        Me._listResults_ColumnHeader_1.Width = 224
        '
        '_listResults_ColumnHeader_2
        '
        Me._listResults_ColumnHeader_2.Text = "To"
        Me._listResults_ColumnHeader_2.Width = 82
        '
        '_listResults_ColumnHeader_3
        '
        Me._listResults_ColumnHeader_3.Text = "From"
        Me._listResults_ColumnHeader_3.Width = 88
        '
        '_listResults_ColumnHeader_4
        '
        Me._listResults_ColumnHeader_4.Text = "Date"
        Me._listResults_ColumnHeader_4.Width = 89
        '
        '_listResults_ColumnHeader_5
        '
        Me._listResults_ColumnHeader_5.Text = "Size"
        Me._listResults_ColumnHeader_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me._listResults_ColumnHeader_5.Width = 92
        '
        '_listResults_ColumnHeader_6
        '
        Me._listResults_ColumnHeader_6.Text = "Filename"
        Me._listResults_ColumnHeader_6.Width = 109
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Zip Container"
        Me.ColumnHeader1.Width = 108
        '
        'ctxRC
        '
        Me.ctxRC.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctxViewSource, Me.ctxDelete})
        Me.ctxRC.Name = "ctxRC"
        Me.ctxRC.Size = New System.Drawing.Size(160, 52)
        '
        'ctxViewSource
        '
        Me.ctxViewSource.Name = "ctxViewSource"
        Me.ctxViewSource.Size = New System.Drawing.Size(159, 24)
        Me.ctxViewSource.Text = "View Source"
        '
        'ctxDelete
        '
        Me.ctxDelete.Name = "ctxDelete"
        Me.ctxDelete.Size = New System.Drawing.Size(159, 24)
        Me.ctxDelete.Text = "Delete"
        '
        'chkSubfolders
        '
        Me.chkSubfolders.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.chkSubfolders.BackColor = System.Drawing.Color.Transparent
        Me.chkSubfolders.Checked = True
        Me.chkSubfolders.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSubfolders.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSubfolders.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSubfolders.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSubfolders.Location = New System.Drawing.Point(394, 11)
        Me.chkSubfolders.Name = "chkSubfolders"
        Me.chkSubfolders.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSubfolders.Size = New System.Drawing.Size(157, 20)
        Me.chkSubfolders.TabIndex = 0
        Me.chkSubfolders.Text = "Search sub-folders"
        Me.chkSubfolders.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(54, 12)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(106, 20)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Search Folder:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(610, 344)
        Me.TabControl1.TabIndex = 20
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.chkSubfolders)
        Me.TabPage1.Controls.Add(Me.cmbFolders)
        Me.TabPage1.Controls.Add(Me.Frame1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(602, 315)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Search"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.listResults)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(6)
        Me.TabPage2.Size = New System.Drawing.Size(602, 315)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Results"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tssStatus})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 410)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(634, 25)
        Me.StatusStrip1.TabIndex = 16
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tssStatus
        '
        Me.tssStatus.Name = "tssStatus"
        Me.tssStatus.Size = New System.Drawing.Size(619, 20)
        Me.tssStatus.Spring = True
        Me.tssStatus.Text = " "
        Me.tssStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmSearch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(634, 435)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.cmbHidden)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdSearch)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Location = New System.Drawing.Point(4, 23)
        Me.MinimumSize = New System.Drawing.Size(550, 403)
        Me.Name = "frmSearch"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Search"
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.ctxRC.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ctxRC As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ctxViewSource As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tssStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
#End Region
End Class
