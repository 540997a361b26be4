<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmEmail
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		IsInitializing = True
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		SetupForm()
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
	Public WithEvents TB1 As System.Windows.Forms.RichTextBox
    Public WithEvents tssStatus As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
	Public WithEvents ImageList1 As System.Windows.Forms.ImageList
	Public WithEvents chkBCC As System.Windows.Forms.CheckBox
    Public WithEvents cmbFrom As System.Windows.Forms.ComboBox
    Public WithEvents cmdPickTo As System.Windows.Forms.Button
    Public WithEvents cmdPickCC As System.Windows.Forms.Button
    Public WithEvents txtCC As System.Windows.Forms.TextBox
    Public WithEvents txtTo As System.Windows.Forms.TextBox
    Public WithEvents txtSubject As System.Windows.Forms.TextBox
    Public WithEvents lstAttach As System.Windows.Forms.ListView
    Public WithEvents lblSubjectLabel As System.Windows.Forms.Label
    Public WithEvents lblFromLabel As System.Windows.Forms.Label
    Public WithEvents PanelReply As System.Windows.Forms.Panel
    Public WithEvents lblInReplyTo As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEmail))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkBCC = New System.Windows.Forms.CheckBox
        Me.txtCC = New System.Windows.Forms.TextBox
        Me.TB1 = New System.Windows.Forms.RichTextBox
        Me.ctxRightClick = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ctxReadEmail = New System.Windows.Forms.ToolStripMenuItem
        Me.ctxStopReading = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.ctxCut = New System.Windows.Forms.ToolStripMenuItem
        Me.ctxCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.ctxPaste = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.SnippetsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EditSnippetsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ReloadSnippetsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.EditShortcutsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip
        Me.tssStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.PanelReply = New System.Windows.Forms.Panel
        Me.lblWriteDate = New System.Windows.Forms.Label
        Me.cmbFrom = New System.Windows.Forms.ComboBox
        Me.cmdPickTo = New System.Windows.Forms.Button
        Me.cmdPickCC = New System.Windows.Forms.Button
        Me.txtTo = New System.Windows.Forms.TextBox
        Me.txtSubject = New System.Windows.Forms.TextBox
        Me.lblSubjectLabel = New System.Windows.Forms.Label
        Me.lblDateLab = New System.Windows.Forms.Label
        Me.lblFromLabel = New System.Windows.Forms.Label
        Me.lblSubject = New System.Windows.Forms.Label
        Me.lblTo = New System.Windows.Forms.Label
        Me.lblFrom = New System.Windows.Forms.Label
        Me.lstAttach = New System.Windows.Forms.ListView
        Me.lblInReplyTo = New System.Windows.Forms.Label
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ctxReply = New System.Windows.Forms.ToolStripSplitButton
        Me.ctxReplyToSender = New System.Windows.Forms.ToolStripMenuItem
        Me.ctxReplyToAll = New System.Windows.Forms.ToolStripMenuItem
        Me.ctxSend = New System.Windows.Forms.ToolStripButton
        Me.ctxForward = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ctxPrint = New System.Windows.Forms.ToolStripButton
        Me.ctxAttach = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ctxTemplates = New System.Windows.Forms.ToolStripButton
        Me.ctxCMS = New System.Windows.Forms.ToolStripButton
        Me.PanelBody = New System.Windows.Forms.Panel
        Me.PanelRead = New System.Windows.Forms.Panel
        Me.lblRcvDate = New System.Windows.Forms.Label
        Me.lblCC = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.CreateSnippetFromSelectionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ctxRightClick.SuspendLayout()
        Me.StatusBar1.SuspendLayout()
        Me.PanelReply.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.PanelBody.SuspendLayout()
        Me.PanelRead.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkBCC
        '
        Me.chkBCC.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkBCC.BackColor = System.Drawing.SystemColors.Control
        Me.chkBCC.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkBCC.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBCC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBCC.Location = New System.Drawing.Point(698, 70)
        Me.chkBCC.Name = "chkBCC"
        Me.chkBCC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkBCC.Size = New System.Drawing.Size(67, 27)
        Me.chkBCC.TabIndex = 5
        Me.chkBCC.Text = "Bcc"
        Me.ToolTip1.SetToolTip(Me.chkBCC, "Tick for BCC (Blind Carbon Copy - recipients cannot see addresses of other recipi" & _
                "ents.)")
        Me.chkBCC.UseVisualStyleBackColor = True
        '
        'txtCC
        '
        Me.txtCC.AcceptsReturn = True
        Me.txtCC.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCC.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtCC.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txtCC.BackColor = System.Drawing.SystemColors.Window
        Me.txtCC.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCC.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.txtCC.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCC.Location = New System.Drawing.Point(76, 70)
        Me.txtCC.MaxLength = 0
        Me.txtCC.Name = "txtCC"
        Me.txtCC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCC.Size = New System.Drawing.Size(616, 25)
        Me.txtCC.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtCC, "Use ; (semi-colon) or , (comma) to separate addresses")
        '
        'TB1
        '
        Me.TB1.ContextMenuStrip = Me.ctxRightClick
        Me.TB1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TB1.Font = New System.Drawing.Font("Arial", 9.6!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB1.Location = New System.Drawing.Point(3, 3)
        Me.TB1.Name = "TB1"
        Me.TB1.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.TB1.Size = New System.Drawing.Size(770, 91)
        Me.TB1.TabIndex = 4
        Me.TB1.Text = ""
        '
        'ctxRightClick
        '
        Me.ctxRightClick.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctxReadEmail, Me.ctxStopReading, Me.ToolStripSeparator3, Me.ctxCut, Me.ctxCopy, Me.ToolStripSeparator4, Me.ctxPaste, Me.ToolStripSeparator5, Me.SnippetsToolStripMenuItem, Me.CreateSnippetFromSelectionToolStripMenuItem, Me.EditSnippetsToolStripMenuItem, Me.ReloadSnippetsToolStripMenuItem, Me.ToolStripSeparator6, Me.EditShortcutsToolStripMenuItem})
        Me.ctxRightClick.Name = "ctxRightClick"
        Me.ctxRightClick.Size = New System.Drawing.Size(278, 290)
        '
        'ctxReadEmail
        '
        Me.ctxReadEmail.Name = "ctxReadEmail"
        Me.ctxReadEmail.Size = New System.Drawing.Size(277, 24)
        Me.ctxReadEmail.Text = "Read Aloud"
        '
        'ctxStopReading
        '
        Me.ctxStopReading.Name = "ctxStopReading"
        Me.ctxStopReading.Size = New System.Drawing.Size(277, 24)
        Me.ctxStopReading.Text = "Stop Reading"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(274, 6)
        '
        'ctxCut
        '
        Me.ctxCut.Name = "ctxCut"
        Me.ctxCut.Size = New System.Drawing.Size(277, 24)
        Me.ctxCut.Text = "Cut"
        '
        'ctxCopy
        '
        Me.ctxCopy.Name = "ctxCopy"
        Me.ctxCopy.Size = New System.Drawing.Size(277, 24)
        Me.ctxCopy.Text = "Copy"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(274, 6)
        '
        'ctxPaste
        '
        Me.ctxPaste.Name = "ctxPaste"
        Me.ctxPaste.Size = New System.Drawing.Size(277, 24)
        Me.ctxPaste.Text = "Paste"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(274, 6)
        '
        'SnippetsToolStripMenuItem
        '
        Me.SnippetsToolStripMenuItem.Name = "SnippetsToolStripMenuItem"
        Me.SnippetsToolStripMenuItem.Size = New System.Drawing.Size(277, 24)
        Me.SnippetsToolStripMenuItem.Text = "Snippets"
        '
        'EditSnippetsToolStripMenuItem
        '
        Me.EditSnippetsToolStripMenuItem.Name = "EditSnippetsToolStripMenuItem"
        Me.EditSnippetsToolStripMenuItem.Size = New System.Drawing.Size(277, 24)
        Me.EditSnippetsToolStripMenuItem.Text = "Edit Snippets"
        '
        'ReloadSnippetsToolStripMenuItem
        '
        Me.ReloadSnippetsToolStripMenuItem.Name = "ReloadSnippetsToolStripMenuItem"
        Me.ReloadSnippetsToolStripMenuItem.Size = New System.Drawing.Size(277, 24)
        Me.ReloadSnippetsToolStripMenuItem.Text = "Reload Snippets"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(274, 6)
        '
        'EditShortcutsToolStripMenuItem
        '
        Me.EditShortcutsToolStripMenuItem.Name = "EditShortcutsToolStripMenuItem"
        Me.EditShortcutsToolStripMenuItem.Size = New System.Drawing.Size(277, 24)
        Me.EditShortcutsToolStripMenuItem.Text = "Edit Shortcuts"
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tssStatus})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 444)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(782, 22)
        Me.StatusBar1.TabIndex = 18
        '
        'tssStatus
        '
        Me.tssStatus.AutoSize = False
        Me.tssStatus.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.tssStatus.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.tssStatus.Margin = New System.Windows.Forms.Padding(0)
        Me.tssStatus.Name = "tssStatus"
        Me.tssStatus.Size = New System.Drawing.Size(767, 22)
        Me.tssStatus.Spring = True
        Me.tssStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ImageList1
        '
        Me.ImageList1.Images.Add("attach", My.Resources.Resources.yMail_Attach)
        Me.ImageList1.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ImageList1.Images.SetKeyName(0, "attach")
        '
        'PanelReply
        '
        Me.PanelReply.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelReply.BackColor = System.Drawing.SystemColors.Control
        Me.PanelReply.Controls.Add(Me.lblWriteDate)
        Me.PanelReply.Controls.Add(Me.chkBCC)
        Me.PanelReply.Controls.Add(Me.cmbFrom)
        Me.PanelReply.Controls.Add(Me.cmdPickTo)
        Me.PanelReply.Controls.Add(Me.cmdPickCC)
        Me.PanelReply.Controls.Add(Me.txtCC)
        Me.PanelReply.Controls.Add(Me.txtTo)
        Me.PanelReply.Controls.Add(Me.txtSubject)
        Me.PanelReply.Controls.Add(Me.lblSubjectLabel)
        Me.PanelReply.Controls.Add(Me.lblDateLab)
        Me.PanelReply.Controls.Add(Me.lblFromLabel)
        Me.PanelReply.Cursor = System.Windows.Forms.Cursors.Default
        Me.PanelReply.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanelReply.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PanelReply.Location = New System.Drawing.Point(5, 193)
        Me.PanelReply.Name = "PanelReply"
        Me.PanelReply.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PanelReply.Size = New System.Drawing.Size(770, 138)
        Me.PanelReply.TabIndex = 8
        '
        'lblWriteDate
        '
        Me.lblWriteDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblWriteDate.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lblWriteDate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblWriteDate.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblWriteDate.Location = New System.Drawing.Point(582, 10)
        Me.lblWriteDate.Name = "lblWriteDate"
        Me.lblWriteDate.Size = New System.Drawing.Size(175, 21)
        Me.lblWriteDate.TabIndex = 21
        Me.lblWriteDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbFrom
        '
        Me.cmbFrom.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbFrom.BackColor = System.Drawing.SystemColors.Window
        Me.cmbFrom.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbFrom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFrom.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbFrom.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbFrom.Location = New System.Drawing.Point(76, 10)
        Me.cmbFrom.Name = "cmbFrom"
        Me.cmbFrom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbFrom.Size = New System.Drawing.Size(440, 24)
        Me.cmbFrom.TabIndex = 0
        '
        'cmdPickTo
        '
        Me.cmdPickTo.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPickTo.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPickTo.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPickTo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPickTo.Location = New System.Drawing.Point(15, 39)
        Me.cmdPickTo.Name = "cmdPickTo"
        Me.cmdPickTo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPickTo.Size = New System.Drawing.Size(55, 25)
        Me.cmdPickTo.TabIndex = 1
        Me.cmdPickTo.TabStop = False
        Me.cmdPickTo.Text = "To:"
        Me.cmdPickTo.UseVisualStyleBackColor = True
        '
        'cmdPickCC
        '
        Me.cmdPickCC.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPickCC.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPickCC.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPickCC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPickCC.Location = New System.Drawing.Point(15, 70)
        Me.cmdPickCC.Name = "cmdPickCC"
        Me.cmdPickCC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPickCC.Size = New System.Drawing.Size(55, 25)
        Me.cmdPickCC.TabIndex = 3
        Me.cmdPickCC.TabStop = False
        Me.cmdPickCC.Text = "Cc:"
        Me.cmdPickCC.UseVisualStyleBackColor = True
        '
        'txtTo
        '
        Me.txtTo.AcceptsReturn = True
        Me.txtTo.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtTo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txtTo.BackColor = System.Drawing.SystemColors.Window
        Me.txtTo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTo.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.txtTo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTo.Location = New System.Drawing.Point(76, 39)
        Me.txtTo.MaxLength = 0
        Me.txtTo.Name = "txtTo"
        Me.txtTo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTo.Size = New System.Drawing.Size(616, 25)
        Me.txtTo.TabIndex = 1
        '
        'txtSubject
        '
        Me.txtSubject.AcceptsReturn = True
        Me.txtSubject.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSubject.BackColor = System.Drawing.SystemColors.Window
        Me.txtSubject.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSubject.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.txtSubject.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSubject.Location = New System.Drawing.Point(76, 102)
        Me.txtSubject.MaxLength = 0
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSubject.Size = New System.Drawing.Size(681, 25)
        Me.txtSubject.TabIndex = 3
        '
        'lblSubjectLabel
        '
        Me.lblSubjectLabel.BackColor = System.Drawing.SystemColors.Control
        Me.lblSubjectLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSubjectLabel.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSubjectLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSubjectLabel.Location = New System.Drawing.Point(3, 106)
        Me.lblSubjectLabel.Name = "lblSubjectLabel"
        Me.lblSubjectLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSubjectLabel.Size = New System.Drawing.Size(67, 19)
        Me.lblSubjectLabel.TabIndex = 12
        Me.lblSubjectLabel.Text = "Subject:"
        Me.lblSubjectLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDateLab
        '
        Me.lblDateLab.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDateLab.BackColor = System.Drawing.SystemColors.Control
        Me.lblDateLab.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDateLab.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDateLab.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDateLab.Location = New System.Drawing.Point(522, 11)
        Me.lblDateLab.Name = "lblDateLab"
        Me.lblDateLab.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDateLab.Size = New System.Drawing.Size(59, 19)
        Me.lblDateLab.TabIndex = 10
        Me.lblDateLab.Text = "Date:"
        Me.lblDateLab.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblFromLabel
        '
        Me.lblFromLabel.BackColor = System.Drawing.SystemColors.Control
        Me.lblFromLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFromLabel.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFromLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFromLabel.Location = New System.Drawing.Point(15, 11)
        Me.lblFromLabel.Name = "lblFromLabel"
        Me.lblFromLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFromLabel.Size = New System.Drawing.Size(58, 19)
        Me.lblFromLabel.TabIndex = 9
        Me.lblFromLabel.Text = "From:"
        Me.lblFromLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSubject
        '
        Me.lblSubject.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSubject.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lblSubject.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSubject.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblSubject.Location = New System.Drawing.Point(76, 95)
        Me.lblSubject.Name = "lblSubject"
        Me.lblSubject.Size = New System.Drawing.Size(686, 21)
        Me.lblSubject.TabIndex = 21
        Me.lblSubject.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTo
        '
        Me.lblTo.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTo.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lblTo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTo.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblTo.Location = New System.Drawing.Point(76, 37)
        Me.lblTo.Name = "lblTo"
        Me.lblTo.Size = New System.Drawing.Size(686, 21)
        Me.lblTo.TabIndex = 21
        Me.lblTo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFrom
        '
        Me.lblFrom.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFrom.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lblFrom.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFrom.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblFrom.Location = New System.Drawing.Point(76, 8)
        Me.lblFrom.Name = "lblFrom"
        Me.lblFrom.Size = New System.Drawing.Size(417, 21)
        Me.lblFrom.TabIndex = 21
        Me.lblFrom.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lstAttach
        '
        Me.lstAttach.AllowDrop = True
        Me.lstAttach.BackColor = System.Drawing.SystemColors.Window
        Me.lstAttach.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstAttach.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstAttach.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lstAttach.HideSelection = False
        Me.lstAttach.Location = New System.Drawing.Point(536, 179)
        Me.lstAttach.Name = "lstAttach"
        Me.lstAttach.Size = New System.Drawing.Size(115, 46)
        Me.lstAttach.SmallImageList = Me.ImageList1
        Me.lstAttach.TabIndex = 5
        Me.lstAttach.UseCompatibleStateImageBehavior = False
        Me.lstAttach.View = System.Windows.Forms.View.SmallIcon
        Me.lstAttach.Visible = False
        '
        'lblInReplyTo
        '
        Me.lblInReplyTo.BackColor = System.Drawing.SystemColors.Control
        Me.lblInReplyTo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblInReplyTo.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInReplyTo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblInReplyTo.Location = New System.Drawing.Point(436, 277)
        Me.lblInReplyTo.Name = "lblInReplyTo"
        Me.lblInReplyTo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblInReplyTo.Size = New System.Drawing.Size(132, 17)
        Me.lblInReplyTo.TabIndex = 21
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctxReply, Me.ctxSend, Me.ctxForward, Me.ToolStripSeparator1, Me.ctxPrint, Me.ctxAttach, Me.ToolStripSeparator2, Me.ctxTemplates, Me.ctxCMS})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(782, 39)
        Me.ToolStrip1.TabIndex = 22
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ctxReply
        '
        Me.ctxReply.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ctxReply.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctxReplyToSender, Me.ctxReplyToAll})
        Me.ctxReply.Image = My.Resources.Resources.yMail_Reply
        Me.ctxReply.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ctxReply.Name = "ctxReply"
        Me.ctxReply.Size = New System.Drawing.Size(48, 36)
        Me.ctxReply.Text = "Reply"
        Me.ctxReply.ToolTipText = "Reply"
        '
        'ctxReplyToSender
        '
        Me.ctxReplyToSender.Name = "ctxReplyToSender"
        Me.ctxReplyToSender.Size = New System.Drawing.Size(183, 24)
        Me.ctxReplyToSender.Text = "Reply to Sender"
        '
        'ctxReplyToAll
        '
        Me.ctxReplyToAll.Name = "ctxReplyToAll"
        Me.ctxReplyToAll.Size = New System.Drawing.Size(183, 24)
        Me.ctxReplyToAll.Text = "Reply to All"
        '
        'ctxSend
        '
        Me.ctxSend.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ctxSend.Image = My.Resources.Resources.yMail_Send
        Me.ctxSend.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ctxSend.Name = "ctxSend"
        Me.ctxSend.Size = New System.Drawing.Size(36, 36)
        Me.ctxSend.Text = "Send"
        Me.ctxSend.ToolTipText = "Send this message"
        '
        'ctxForward
        '
        Me.ctxForward.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ctxForward.Image = My.Resources.Resources.yMail_Forward
        Me.ctxForward.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ctxForward.Name = "ctxForward"
        Me.ctxForward.Size = New System.Drawing.Size(36, 36)
        Me.ctxForward.Text = "Forward"
        Me.ctxForward.ToolTipText = "Forward this message"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.AutoSize = False
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(16, 39)
        '
        'ctxPrint
        '
        Me.ctxPrint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ctxPrint.Image = My.Resources.Resources.yMail_Print
        Me.ctxPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ctxPrint.Name = "ctxPrint"
        Me.ctxPrint.Size = New System.Drawing.Size(36, 36)
        Me.ctxPrint.Text = "Print"
        Me.ctxPrint.ToolTipText = "Print message"
        '
        'ctxAttach
        '
        Me.ctxAttach.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ctxAttach.Image = My.Resources.Resources.yMail_Attach
        Me.ctxAttach.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ctxAttach.Name = "ctxAttach"
        Me.ctxAttach.Size = New System.Drawing.Size(36, 36)
        Me.ctxAttach.Text = "Attach"
        Me.ctxAttach.ToolTipText = "Attach file(s)"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.AutoSize = False
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(16, 39)
        '
        'ctxTemplates
        '
        Me.ctxTemplates.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ctxTemplates.Image = My.Resources.Resources.yMail_Filters
        Me.ctxTemplates.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ctxTemplates.Name = "ctxTemplates"
        Me.ctxTemplates.Size = New System.Drawing.Size(36, 36)
        Me.ctxTemplates.Text = "Autoresponse"
        Me.ctxTemplates.ToolTipText = "Response Templates"
        '
        'ctxCMS
        '
        Me.ctxCMS.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ctxCMS.Enabled = False
        Me.ctxCMS.Image = My.Resources.Resources.yMail_CMS
        Me.ctxCMS.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ctxCMS.Name = "ctxCMS"
        Me.ctxCMS.Size = New System.Drawing.Size(36, 36)
        Me.ctxCMS.Text = "CMS"
        Me.ctxCMS.ToolTipText = "CMS"
        Me.ctxCMS.Visible = False
        '
        'PanelBody
        '
        Me.PanelBody.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelBody.Controls.Add(Me.TB1)
        Me.PanelBody.Location = New System.Drawing.Point(2, 339)
        Me.PanelBody.Margin = New System.Windows.Forms.Padding(5)
        Me.PanelBody.Name = "PanelBody"
        Me.PanelBody.Padding = New System.Windows.Forms.Padding(3)
        Me.PanelBody.Size = New System.Drawing.Size(776, 97)
        Me.PanelBody.TabIndex = 23
        '
        'PanelRead
        '
        Me.PanelRead.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelRead.Controls.Add(Me.lblRcvDate)
        Me.PanelRead.Controls.Add(Me.lblSubject)
        Me.PanelRead.Controls.Add(Me.lblCC)
        Me.PanelRead.Controls.Add(Me.lblTo)
        Me.PanelRead.Controls.Add(Me.lblFrom)
        Me.PanelRead.Controls.Add(Me.Label3)
        Me.PanelRead.Controls.Add(Me.Label5)
        Me.PanelRead.Controls.Add(Me.Label1)
        Me.PanelRead.Controls.Add(Me.Label2)
        Me.PanelRead.Controls.Add(Me.Label4)
        Me.PanelRead.Location = New System.Drawing.Point(5, 47)
        Me.PanelRead.Name = "PanelRead"
        Me.PanelRead.Size = New System.Drawing.Size(770, 126)
        Me.PanelRead.TabIndex = 22
        '
        'lblRcvDate
        '
        Me.lblRcvDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRcvDate.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lblRcvDate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRcvDate.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblRcvDate.Location = New System.Drawing.Point(567, 8)
        Me.lblRcvDate.Name = "lblRcvDate"
        Me.lblRcvDate.Size = New System.Drawing.Size(195, 21)
        Me.lblRcvDate.TabIndex = 21
        Me.lblRcvDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCC
        '
        Me.lblCC.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCC.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lblCC.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCC.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblCC.Location = New System.Drawing.Point(76, 66)
        Me.lblCC.Name = "lblCC"
        Me.lblCC.Size = New System.Drawing.Size(686, 21)
        Me.lblCC.TabIndex = 21
        Me.lblCC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(15, 98)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(55, 19)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Subject:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(27, 69)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(43, 19)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Cc:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(12, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(58, 19)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "From:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(27, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(43, 19)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "To:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(502, 11)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(59, 19)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Date:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CreateSnippetFromSelectionToolStripMenuItem
        '
        Me.CreateSnippetFromSelectionToolStripMenuItem.Name = "CreateSnippetFromSelectionToolStripMenuItem"
        Me.CreateSnippetFromSelectionToolStripMenuItem.Size = New System.Drawing.Size(277, 24)
        Me.CreateSnippetFromSelectionToolStripMenuItem.Text = "Create Snippet from Selection"
        '
        'frmEmail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(782, 466)
        Me.Controls.Add(Me.lstAttach)
        Me.Controls.Add(Me.PanelRead)
        Me.Controls.Add(Me.PanelBody)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.PanelReply)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.lblInReplyTo)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Location = New System.Drawing.Point(12, 31)
        Me.MinimumSize = New System.Drawing.Size(615, 500)
        Me.Name = "frmEmail"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "New Message"
        Me.ctxRightClick.ResumeLayout(False)
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.PanelReply.ResumeLayout(False)
        Me.PanelReply.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.PanelBody.ResumeLayout(False)
        Me.PanelRead.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ctxReply As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ctxSend As System.Windows.Forms.ToolStripButton
    Friend WithEvents ctxForward As System.Windows.Forms.ToolStripButton
    Friend WithEvents ctxPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents ctxAttach As System.Windows.Forms.ToolStripButton
    Friend WithEvents ctxTemplates As System.Windows.Forms.ToolStripButton
    Friend WithEvents ctxCMS As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lblWriteDate As System.Windows.Forms.Label
    Friend WithEvents lblSubject As System.Windows.Forms.Label
    Friend WithEvents lblTo As System.Windows.Forms.Label
    Friend WithEvents lblFrom As System.Windows.Forms.Label
    Public WithEvents lblDateLab As System.Windows.Forms.Label
    Friend WithEvents ctxReplyToSender As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PanelRead As System.Windows.Forms.Panel
    Friend WithEvents lblRcvDate As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents PanelBody As System.Windows.Forms.Panel
    Friend WithEvents lblCC As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ctxReplyToAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxRightClick As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ctxReadEmail As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxStopReading As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ctxCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ctxPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditShortcutsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SnippetsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditSnippetsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReloadSnippetsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CreateSnippetFromSelectionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
#End Region
End Class
