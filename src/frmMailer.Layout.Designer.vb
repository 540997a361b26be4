Partial Class frmMailer
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMailer))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdScan = New System.Windows.Forms.Button()
        Me.cmdScanDel = New System.Windows.Forms.Button()
        Me.txtMessage = New System.Windows.Forms.RichTextBox()
        Me.ctxRightClickEdit = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ctxCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxDupe = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxSpeechSep = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxReadAloud = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxStopReading = New System.Windows.Forms.ToolStripMenuItem()
        Me.TimerSpecialCounts = New System.Windows.Forms.Timer(Me.components)
        Me.TimerSearchString = New System.Windows.Forms.Timer(Me.components)
        Me.TimerTags = New System.Windows.Forms.Timer(Me.components)
        Me.ListEvents = New System.Windows.Forms.ListView()
        Me._ListEvents_ColumnHeader_1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me._ListEvents_ColumnHeader_2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me._ListEvents_ColumnHeader_3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TimerIconFlasher = New System.Windows.Forms.Timer(Me.components)
        Me.PanelPreview = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Splitter5 = New System.Windows.Forms.Splitter()
        Me.Splitter4 = New System.Windows.Forms.Splitter()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.tsbAttach = New System.Windows.Forms.ToolStripDropDownButton()
        Me.picMailHeader = New System.Windows.Forms.PictureBox()
        Me.picMailFooter = New System.Windows.Forms.PictureBox()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.colIcon = New System.Windows.Forms.ColumnHeader()
        Me.colSize = New System.Windows.Forms.ColumnHeader()
        Me.colFrom = New System.Windows.Forms.ColumnHeader()
        Me.colSubject = New System.Windows.Forms.ColumnHeader()
        Me.colRcvd = New System.Windows.Forms.ColumnHeader()
        Me.colSent = New System.Windows.Forms.ColumnHeader()
        Me.colBayes = New System.Windows.Forms.ColumnHeader()
        Me.ctxRightClick = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ctxMark = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxMarkRead = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxMarkUnread = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxMarkAsJunk = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxMarkAsNotJunk = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxMarkReplied = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxMarkNotReplied = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxMarkHigh = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxMarkLow = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxMoveTO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReadAloudToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxAddTags = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxSetTags = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxAddSuggestionTo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxAddBugTo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxSaveAllAttachments = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxOpenInCMS = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxReply = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReplyWithToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAuto1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAuto2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxReplyToSender = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxReplyToAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxForwardAsAttachment = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxForwardInline = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxViewSource = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxBounceToSender = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxBounceToFrom = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxCreateServerFilter = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxCreateLocalFilter = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxShowBayes = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxAddSenderToContacts = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxAddFromToContacts = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxCopySenderToClipboard = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxCopyFromEmlToClipboard = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxRescanFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxExportAllAddresses = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxExportFirstEmailMentioned = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.ctxRightClickTree = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ctxSearch = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxEditSig = New System.Windows.Forms.ToolStripMenuItem()
        Me.UseThisSendAccountToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RescanToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxNewFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxExportMail = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxDeleteFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tssLeft = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tssMiddle = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tssMiddle2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tssRight = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.cmbTags = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.tsmClearFilter = New System.Windows.Forms.ToolStripLabel()
        Me.txtSearchString = New System.Windows.Forms.ToolStripTextBox()
        Me.tsbScanner = New System.Windows.Forms.ToolStripButton()
        Me.tsbNewMail = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbSendRcv = New System.Windows.Forms.ToolStripSplitButton()
        Me.tsmSendOutbound = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmDLFromAllActive = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbSendRcvDel = New System.Windows.Forms.ToolStripSplitButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbReply = New System.Windows.Forms.ToolStripButton()
        Me.tsbPrint = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbReadUnread = New System.Windows.Forms.ToolStripButton()
        Me.tsbContacts = New System.Windows.Forms.ToolStripButton()
        Me.tsbRMP = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbFilters = New System.Windows.Forms.ToolStripSplitButton()
        Me.tsmEditServerFilters = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmEditLocalFilters = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmApplyInboxFilters = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbSettings = New System.Windows.Forms.ToolStripSplitButton()
        Me.tsmArchiveMail = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmImportMail = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator29 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmCreateFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmRescanAllFolders = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator30 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmMailMerge = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmSelectEarliestDupes = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSelectEmailsListedOnClipboard = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator31 = New System.Windows.Forms.ToolStripSeparator()
        Me.CheckForUpdatToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbHelp = New System.Windows.Forms.ToolStripSplitButton()
        Me.tsmAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbExit = New System.Windows.Forms.ToolStripSplitButton()
        Me.tsmQuitYMail = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlServerList = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.ListServerMail = New System.Windows.Forms.ListView()
        Me._ListServerMail_ColumnHeader_1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me._ListServerMail_ColumnHeader_2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me._ListServerMail_ColumnHeader_3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me._ListServerMail_ColumnHeader_4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me._ListServerMail_ColumnHeader_6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me._ListServerMail_ColumnHeader_5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me._ListServerMail_ColumnHeader_7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me._ListServerMail_ColumnHeader_8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me._ListServerMail_ColumnHeader_9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ctxServer = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ctxServerMarkAsJunk = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxServerMarkAsNotJunk = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator34 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxServerReadMessage = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewSourceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator35 = New System.Windows.Forms.ToolStripSeparator()
        Me.DownloadCopyToInboxToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator32 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxServerBlockRecipientEmail = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxServerUnblockRecipientEmail = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxScanAccount = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxScanActive = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator33 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxDelFrom = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxDelFromActive = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxRcv = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxRcvFromActive = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem15 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxRcvDel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxRcvDelFromActive = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem18 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.splitpanelFoldersEvents = New System.Windows.Forms.SplitContainer()
        Me.SplitPanelMsgsPreview = New System.Windows.Forms.SplitContainer()
        Me.Splitter2 = New System.Windows.Forms.Splitter()
        Me.ctxRightClickEdit.SuspendLayout()
        Me.PanelPreview.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        CType(Me.picMailHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picMailFooter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ctxRightClick.SuspendLayout()
        Me.ctxRightClickTree.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.pnlServerList.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.ctxServer.SuspendLayout()
        Me.splitpanelFoldersEvents.Panel1.SuspendLayout()
        Me.splitpanelFoldersEvents.Panel2.SuspendLayout()
        Me.splitpanelFoldersEvents.SuspendLayout()
        Me.SplitPanelMsgsPreview.Panel1.SuspendLayout()
        Me.SplitPanelMsgsPreview.Panel2.SuspendLayout()
        Me.SplitPanelMsgsPreview.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdScan
        '
        Me.cmdScan.AccessibleName = "Scan"
        Me.cmdScan.AutoSize = True
        Me.cmdScan.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdScan.Image = My.Resources.Resources.yMail_Scan
        Me.cmdScan.Location = New System.Drawing.Point(3, 3)
        Me.cmdScan.Name = "cmdScan"
        Me.cmdScan.Padding = New System.Windows.Forms.Padding(2)
        Me.cmdScan.Size = New System.Drawing.Size(42, 42)
        Me.cmdScan.TabIndex = 27
        Me.ToolTip1.SetToolTip(Me.cmdScan, "Scan active accounts")
        Me.cmdScan.UseVisualStyleBackColor = False
        '
        'cmdScanDel
        '
        Me.cmdScanDel.AccessibleName = "Scan Delete"
        Me.cmdScanDel.AutoSize = True
        Me.cmdScanDel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdScanDel.Image = My.Resources.Resources.yMail_ScanDel
        Me.cmdScanDel.Location = New System.Drawing.Point(3, 51)
        Me.cmdScanDel.Name = "cmdScanDel"
        Me.cmdScanDel.Padding = New System.Windows.Forms.Padding(2)
        Me.cmdScanDel.Size = New System.Drawing.Size(42, 42)
        Me.cmdScanDel.TabIndex = 27
        Me.ToolTip1.SetToolTip(Me.cmdScanDel, "Delete spam from active accounts")
        Me.cmdScanDel.UseVisualStyleBackColor = False
        '
        'txtMessage
        '
        Me.txtMessage.BackColor = System.Drawing.SystemColors.Window
        Me.txtMessage.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtMessage.ContextMenuStrip = Me.ctxRightClickEdit
        Me.txtMessage.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.txtMessage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMessage.Location = New System.Drawing.Point(3, 3)
        Me.txtMessage.MinimumSize = New System.Drawing.Size(510, 108)
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.ReadOnly = True
        Me.txtMessage.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.txtMessage.Size = New System.Drawing.Size(723, 161)
        Me.txtMessage.TabIndex = 7
        Me.txtMessage.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtMessage, "Urls are not clickable in suspected spam emails.")
        '
        'ctxRightClickEdit
        '
        Me.ctxRightClickEdit.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctxCopy, Me.ctxDupe, Me.ctxSpeechSep, Me.ctxReadAloud, Me.ctxStopReading})
        Me.ctxRightClickEdit.Name = "ctxRightClickEdit"
        Me.ctxRightClickEdit.Size = New System.Drawing.Size(347, 106)
        '
        'ctxCopy
        '
        Me.ctxCopy.Name = "ctxCopy"
        Me.ctxCopy.Size = New System.Drawing.Size(346, 24)
        Me.ctxCopy.Text = "Copy"
        '
        'ctxDupe
        '
        Me.ctxDupe.Name = "ctxDupe"
        Me.ctxDupe.Size = New System.Drawing.Size(346, 24)
        Me.ctxDupe.Text = "Move selected text to duplicate of email"
        '
        'ctxSpeechSep
        '
        Me.ctxSpeechSep.Name = "ctxSpeechSep"
        Me.ctxSpeechSep.Size = New System.Drawing.Size(343, 6)
        '
        'ctxReadAloud
        '
        Me.ctxReadAloud.Name = "ctxReadAloud"
        Me.ctxReadAloud.Size = New System.Drawing.Size(346, 24)
        Me.ctxReadAloud.Text = "Read email aloud"
        '
        'ctxStopReading
        '
        Me.ctxStopReading.Name = "ctxStopReading"
        Me.ctxStopReading.Size = New System.Drawing.Size(346, 24)
        Me.ctxStopReading.Text = "Stop reading"
        '
        'TimerSpecialCounts
        '
        Me.TimerSpecialCounts.Interval = 1000
        '
        'TimerSearchString
        '
        Me.TimerSearchString.Enabled = True
        Me.TimerSearchString.Interval = 2000
        '
        'TimerTags
        '
        Me.TimerTags.Enabled = True
        Me.TimerTags.Interval = 2000
        '
        'ListEvents
        '
        Me.ListEvents.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._ListEvents_ColumnHeader_1, Me._ListEvents_ColumnHeader_2, Me._ListEvents_ColumnHeader_3})
        Me.ListEvents.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListEvents.FullRowSelect = True
        Me.ListEvents.HideSelection = False
        Me.ListEvents.Location = New System.Drawing.Point(3, 3)
        Me.ListEvents.MinimumSize = New System.Drawing.Size(173, 153)
        Me.ListEvents.Name = "ListEvents"
        Me.ListEvents.Size = New System.Drawing.Size(223, 200)
        Me.ListEvents.TabIndex = 8
        Me.ListEvents.UseCompatibleStateImageBehavior = False
        Me.ListEvents.View = System.Windows.Forms.View.Details
        '
        '_ListEvents_ColumnHeader_1
        '
        Me._ListEvents_ColumnHeader_1.Text = "D"
        Me._ListEvents_ColumnHeader_1.Width = 35
        '
        '_ListEvents_ColumnHeader_2
        '
        Me._ListEvents_ColumnHeader_2.Text = "Event"
        Me._ListEvents_ColumnHeader_2.Width = 138
        '
        '_ListEvents_ColumnHeader_3
        '
        Me._ListEvents_ColumnHeader_3.Text = "Date"
        Me._ListEvents_ColumnHeader_3.Width = 63
        '
        'TimerIconFlasher
        '
        Me.TimerIconFlasher.Interval = 1000
        '
        'PanelPreview
        '
        Me.PanelPreview.BackColor = System.Drawing.SystemColors.Control
        Me.PanelPreview.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelPreview.Controls.Add(Me.Panel2)
        Me.PanelPreview.Controls.Add(Me.Splitter5)
        Me.PanelPreview.Controls.Add(Me.Splitter4)
        Me.PanelPreview.Controls.Add(Me.ToolStrip2)
        Me.PanelPreview.Controls.Add(Me.picMailHeader)
        Me.PanelPreview.Controls.Add(Me.picMailFooter)
        Me.PanelPreview.Cursor = System.Windows.Forms.Cursors.Default
        Me.PanelPreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelPreview.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanelPreview.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PanelPreview.Location = New System.Drawing.Point(3, 3)
        Me.PanelPreview.Name = "PanelPreview"
        Me.PanelPreview.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PanelPreview.Size = New System.Drawing.Size(733, 241)
        Me.PanelPreview.TabIndex = 2
        Me.PanelPreview.TabStop = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.txtMessage)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 45)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(3)
        Me.Panel2.Size = New System.Drawing.Size(729, 167)
        Me.Panel2.TabIndex = 35
        '
        'Splitter5
        '
        Me.Splitter5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter5.Location = New System.Drawing.Point(0, 212)
        Me.Splitter5.Name = "Splitter5"
        Me.Splitter5.Size = New System.Drawing.Size(729, 3)
        Me.Splitter5.TabIndex = 34
        Me.Splitter5.TabStop = False
        '
        'Splitter4
        '
        Me.Splitter4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter4.Location = New System.Drawing.Point(0, 42)
        Me.Splitter4.Name = "Splitter4"
        Me.Splitter4.Size = New System.Drawing.Size(729, 3)
        Me.Splitter4.TabIndex = 33
        Me.Splitter4.TabStop = False
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ToolStrip2.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip2.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbAttach})
        Me.ToolStrip2.Location = New System.Drawing.Point(685, 2)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip2.Size = New System.Drawing.Size(48, 39)
        Me.ToolStrip2.TabIndex = 32
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'tsbAttach
        '
        Me.tsbAttach.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbAttach.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbAttach.Image = My.Resources.Resources.yMail_Attach
        Me.tsbAttach.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAttach.Name = "tsbAttach"
        Me.tsbAttach.Size = New System.Drawing.Size(45, 36)
        Me.tsbAttach.Text = "ToolStripButton1"
        Me.tsbAttach.ToolTipText = "Attachments"
        '
        'picMailHeader
        '
        Me.picMailHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.picMailHeader.Location = New System.Drawing.Point(0, 0)
        Me.picMailHeader.Name = "picMailHeader"
        Me.picMailHeader.Size = New System.Drawing.Size(729, 42)
        Me.picMailHeader.TabIndex = 11
        Me.picMailHeader.TabStop = False
        '
        'picMailFooter
        '
        Me.picMailFooter.BackColor = System.Drawing.SystemColors.Control
        Me.picMailFooter.Cursor = System.Windows.Forms.Cursors.Default
        Me.picMailFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.picMailFooter.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picMailFooter.ForeColor = System.Drawing.SystemColors.WindowText
        Me.picMailFooter.Location = New System.Drawing.Point(0, 215)
        Me.picMailFooter.Name = "picMailFooter"
        Me.picMailFooter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picMailFooter.Size = New System.Drawing.Size(729, 22)
        Me.picMailFooter.TabIndex = 10
        Me.picMailFooter.TabStop = False
        '
        'ListView1
        '
        Me.ListView1.AllowColumnReorder = True
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colIcon, Me.colSize, Me.colFrom, Me.colSubject, Me.colRcvd, Me.colSent, Me.colBayes})
        Me.ListView1.ContextMenuStrip = Me.ctxRightClick
        Me.ListView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView1.FullRowSelect = True
        Me.ListView1.HideSelection = False
        Me.ListView1.Location = New System.Drawing.Point(3, 3)
        Me.ListView1.MinimumSize = New System.Drawing.Size(510, 172)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(733, 211)
        Me.ListView1.SmallImageList = Me.ImageList1
        Me.ListView1.TabIndex = 0
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'colIcon
        '
        Me.colIcon.Text = "  "
        Me.colIcon.Width = 33
        '
        'colSize
        '
        Me.colSize.Text = "Size"
        Me.colSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colSize.Width = 41
        '
        'colFrom
        '
        Me.colFrom.Text = "From"
        Me.colFrom.Width = 127
        '
        'colSubject
        '
        Me.colSubject.Text = "Subject"
        Me.colSubject.Width = 229
        '
        'colRcvd
        '
        Me.colRcvd.Text = "Received"
        Me.colRcvd.Width = 121
        '
        'colSent
        '
        Me.colSent.Text = "Sent"
        Me.colSent.Width = 112
        '
        'colBayes
        '
        Me.colBayes.Text = "Bayes"
        Me.colBayes.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colBayes.Width = 65
        '
        'ctxRightClick
        '
        Me.ctxRightClick.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctxMark, Me.ctxMoveTO, Me.ReadAloudToolStripMenuItem, Me.ToolStripSeparator16, Me.ctxAddTags, Me.ctxSetTags, Me.ToolStripSeparator12, Me.ctxAddSuggestionTo, Me.ctxAddBugTo, Me.ctxSaveAllAttachments, Me.ctxOpenInCMS, Me.ToolStripSeparator17, Me.ctxReply, Me.ReplyWithToolStripMenuItem, Me.ctxReplyToSender, Me.ctxReplyToAll, Me.ToolStripSeparator18, Me.ctxForwardAsAttachment, Me.ctxForwardInline, Me.ToolStripSeparator19, Me.ctxViewSource, Me.ctxBounceToSender, Me.ctxBounceToFrom, Me.ToolStripSeparator20, Me.ctxCreateServerFilter, Me.ctxCreateLocalFilter, Me.ToolStripSeparator24, Me.ctxShowBayes, Me.ToolStripSeparator21, Me.ctxAddSenderToContacts, Me.ctxAddFromToContacts, Me.ToolStripSeparator22, Me.ctxCopySenderToClipboard, Me.ctxCopyFromEmlToClipboard, Me.ToolStripSeparator23, Me.ctxRescanFolder, Me.ctxExportAllAddresses, Me.ctxExportFirstEmailMentioned})
        Me.ctxRightClick.Name = "ctxRightClick"
        Me.ctxRightClick.Size = New System.Drawing.Size(445, 758)
        '
        'ctxMark
        '
        Me.ctxMark.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctxMarkRead, Me.ctxMarkUnread, Me.ToolStripSeparator13, Me.ctxMarkAsJunk, Me.ctxMarkAsNotJunk, Me.ToolStripSeparator14, Me.ctxMarkReplied, Me.ctxMarkNotReplied, Me.ToolStripSeparator15, Me.ctxMarkHigh, Me.ctxMarkLow})
        Me.ctxMark.Name = "ctxMark"
        Me.ctxMark.Size = New System.Drawing.Size(444, 24)
        Me.ctxMark.Text = "Mark"
        '
        'ctxMarkRead
        '
        Me.ctxMarkRead.AccessibleName = "Mark Read"
        Me.ctxMarkRead.Image = My.Resources.Resources.yMail_ReadMsg_Menu
        Me.ctxMarkRead.Name = "ctxMarkRead"
        Me.ctxMarkRead.Size = New System.Drawing.Size(188, 24)
        Me.ctxMarkRead.Text = "Read (Ctrl-R)"
        '
        'ctxMarkUnread
        '
        Me.ctxMarkUnread.AccessibleName = "Mark Unread"
        Me.ctxMarkUnread.Name = "ctxMarkUnread"
        Me.ctxMarkUnread.Size = New System.Drawing.Size(188, 24)
        Me.ctxMarkUnread.Text = "Unread (Ctrl-U)"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(185, 6)
        '
        'ctxMarkAsJunk
        '
        Me.ctxMarkAsJunk.AccessibleName = "Mark Junk"
        Me.ctxMarkAsJunk.Image = My.Resources.Resources.yMail_Junk16
        Me.ctxMarkAsJunk.Name = "ctxMarkAsJunk"
        Me.ctxMarkAsJunk.Size = New System.Drawing.Size(188, 24)
        Me.ctxMarkAsJunk.Text = "Junk (Ctrl-J)"
        '
        'ctxMarkAsNotJunk
        '
        Me.ctxMarkAsNotJunk.AccessibleName = "Not Junk"
        Me.ctxMarkAsNotJunk.Name = "ctxMarkAsNotJunk"
        Me.ctxMarkAsNotJunk.Size = New System.Drawing.Size(188, 24)
        Me.ctxMarkAsNotJunk.Text = "Not Junk (Ctrl-G)"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(185, 6)
        '
        'ctxMarkReplied
        '
        Me.ctxMarkReplied.AccessibleName = "Mark Replied"
        Me.ctxMarkReplied.Image = My.Resources.Resources.yMail_List_Replied
        Me.ctxMarkReplied.Name = "ctxMarkReplied"
        Me.ctxMarkReplied.Size = New System.Drawing.Size(188, 24)
        Me.ctxMarkReplied.Text = "Replied"
        '
        'ctxMarkNotReplied
        '
        Me.ctxMarkNotReplied.AccessibleName = "Not Replied"
        Me.ctxMarkNotReplied.Name = "ctxMarkNotReplied"
        Me.ctxMarkNotReplied.Size = New System.Drawing.Size(188, 24)
        Me.ctxMarkNotReplied.Text = "Not Replied"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(185, 6)
        '
        'ctxMarkHigh
        '
        Me.ctxMarkHigh.AccessibleName = "High Priority"
        Me.ctxMarkHigh.Image = My.Resources.Resources.yMail_List_Hi
        Me.ctxMarkHigh.Name = "ctxMarkHigh"
        Me.ctxMarkHigh.Size = New System.Drawing.Size(188, 24)
        Me.ctxMarkHigh.Text = "High Priority"
        '
        'ctxMarkLow
        '
        Me.ctxMarkLow.AccessibleName = "Low Priority"
        Me.ctxMarkLow.Name = "ctxMarkLow"
        Me.ctxMarkLow.Size = New System.Drawing.Size(188, 24)
        Me.ctxMarkLow.Text = "Low Priority"
        '
        'ctxMoveTO
        '
        Me.ctxMoveTO.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem6})
        Me.ctxMoveTO.Name = "ctxMoveTO"
        Me.ctxMoveTO.Size = New System.Drawing.Size(444, 24)
        Me.ctxMoveTO.Text = "Move to ..."
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(136, 24)
        Me.ToolStripMenuItem6.Text = "Move To"
        '
        'ReadAloudToolStripMenuItem
        '
        Me.ReadAloudToolStripMenuItem.Name = "ReadAloudToolStripMenuItem"
        Me.ReadAloudToolStripMenuItem.Size = New System.Drawing.Size(444, 24)
        Me.ReadAloudToolStripMenuItem.Text = "Read Aloud"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(441, 6)
        '
        'ctxAddTags
        '
        Me.ctxAddTags.Name = "ctxAddTags"
        Me.ctxAddTags.Size = New System.Drawing.Size(444, 24)
        Me.ctxAddTags.Text = "Add Tags (All selected messages)"
        '
        'ctxSetTags
        '
        Me.ctxSetTags.Name = "ctxSetTags"
        Me.ctxSetTags.Size = New System.Drawing.Size(444, 24)
        Me.ctxSetTags.Text = "Set Tags (Clicked message only)"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(441, 6)
        '
        'ctxAddSuggestionTo
        '
        Me.ctxAddSuggestionTo.Name = "ctxAddSuggestionTo"
        Me.ctxAddSuggestionTo.Size = New System.Drawing.Size(444, 24)
        Me.ctxAddSuggestionTo.Text = "Add Suggestion to ..."
        '
        'ctxAddBugTo
        '
        Me.ctxAddBugTo.Name = "ctxAddBugTo"
        Me.ctxAddBugTo.Size = New System.Drawing.Size(444, 24)
        Me.ctxAddBugTo.Text = "Add Bug Report to ..."
        '
        'ctxSaveAllAttachments
        '
        Me.ctxSaveAllAttachments.Image = My.Resources.Resources.yMail_Attach_Menu
        Me.ctxSaveAllAttachments.Name = "ctxSaveAllAttachments"
        Me.ctxSaveAllAttachments.Size = New System.Drawing.Size(444, 24)
        Me.ctxSaveAllAttachments.Text = "Save all attachments"
        '
        'ctxOpenInCMS
        '
        Me.ctxOpenInCMS.Enabled = False
        Me.ctxOpenInCMS.Name = "ctxOpenInCMS"
        Me.ctxOpenInCMS.Size = New System.Drawing.Size(444, 24)
        Me.ctxOpenInCMS.Text = "Open in CMS"
        Me.ctxOpenInCMS.Visible = False
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(441, 6)
        '
        'ctxReply
        '
        Me.ctxReply.Image = My.Resources.Resources.yMail_Reply
        Me.ctxReply.Name = "ctxReply"
        Me.ctxReply.Size = New System.Drawing.Size(444, 24)
        Me.ctxReply.Text = "Reply (Ctrl-W)"
        '
        'ReplyWithToolStripMenuItem
        '
        Me.ReplyWithToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmAuto1, Me.tsmAuto2})
        Me.ReplyWithToolStripMenuItem.Name = "ReplyWithToolStripMenuItem"
        Me.ReplyWithToolStripMenuItem.Size = New System.Drawing.Size(444, 24)
        Me.ReplyWithToolStripMenuItem.Text = "Reply With ..."
        '
        'tsmAuto1
        '
        Me.tsmAuto1.Name = "tsmAuto1"
        Me.tsmAuto1.Size = New System.Drawing.Size(526, 24)
        Me.tsmAuto1.Text = "You're welcome!"
        '
        'tsmAuto2
        '
        Me.tsmAuto2.Name = "tsmAuto2"
        Me.tsmAuto2.Size = New System.Drawing.Size(526, 24)
        Me.tsmAuto2.Text = "Thanks for the donation, and I'm glad the software is proving useful."
        '
        'ctxReplyToSender
        '
        Me.ctxReplyToSender.Name = "ctxReplyToSender"
        Me.ctxReplyToSender.Size = New System.Drawing.Size(444, 24)
        Me.ctxReplyToSender.Text = "Reply to Sender"
        '
        'ctxReplyToAll
        '
        Me.ctxReplyToAll.Name = "ctxReplyToAll"
        Me.ctxReplyToAll.Size = New System.Drawing.Size(444, 24)
        Me.ctxReplyToAll.Text = "Reply to All"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(441, 6)
        '
        'ctxForwardAsAttachment
        '
        Me.ctxForwardAsAttachment.Name = "ctxForwardAsAttachment"
        Me.ctxForwardAsAttachment.Size = New System.Drawing.Size(444, 24)
        Me.ctxForwardAsAttachment.Text = "Forward as Attachment"
        '
        'ctxForwardInline
        '
        Me.ctxForwardInline.Image = My.Resources.Resources.yMail_Forward
        Me.ctxForwardInline.Name = "ctxForwardInline"
        Me.ctxForwardInline.Size = New System.Drawing.Size(444, 24)
        Me.ctxForwardInline.Text = "Forward Inline"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(441, 6)
        '
        'ctxViewSource
        '
        Me.ctxViewSource.AccessibleName = "View Source"
        Me.ctxViewSource.Name = "ctxViewSource"
        Me.ctxViewSource.Size = New System.Drawing.Size(444, 24)
        Me.ctxViewSource.Text = "View message source"
        '
        'ctxBounceToSender
        '
        Me.ctxBounceToSender.Name = "ctxBounceToSender"
        Me.ctxBounceToSender.Size = New System.Drawing.Size(444, 24)
        Me.ctxBounceToSender.Text = "Bounce message to 'Sender' address"
        '
        'ctxBounceToFrom
        '
        Me.ctxBounceToFrom.Name = "ctxBounceToFrom"
        Me.ctxBounceToFrom.Size = New System.Drawing.Size(444, 24)
        Me.ctxBounceToFrom.Text = "Bounce message to 'From' address"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(441, 6)
        '
        'ctxCreateServerFilter
        '
        Me.ctxCreateServerFilter.Name = "ctxCreateServerFilter"
        Me.ctxCreateServerFilter.Size = New System.Drawing.Size(444, 24)
        Me.ctxCreateServerFilter.Text = "Create Server filter"
        '
        'ctxCreateLocalFilter
        '
        Me.ctxCreateLocalFilter.Name = "ctxCreateLocalFilter"
        Me.ctxCreateLocalFilter.Size = New System.Drawing.Size(444, 24)
        Me.ctxCreateLocalFilter.Text = "Create Local filter"
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(441, 6)
        '
        'ctxShowBayes
        '
        Me.ctxShowBayes.Name = "ctxShowBayes"
        Me.ctxShowBayes.Size = New System.Drawing.Size(444, 24)
        Me.ctxShowBayes.Text = "Show Bayes Breakdown"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(441, 6)
        '
        'ctxAddSenderToContacts
        '
        Me.ctxAddSenderToContacts.Image = My.Resources.Resources.yMail_Contacts
        Me.ctxAddSenderToContacts.Name = "ctxAddSenderToContacts"
        Me.ctxAddSenderToContacts.Size = New System.Drawing.Size(444, 24)
        Me.ctxAddSenderToContacts.Text = "Add Sender to Contacts"
        '
        'ctxAddFromToContacts
        '
        Me.ctxAddFromToContacts.Image = My.Resources.Resources.yMail_Contacts
        Me.ctxAddFromToContacts.Name = "ctxAddFromToContacts"
        Me.ctxAddFromToContacts.Size = New System.Drawing.Size(444, 24)
        Me.ctxAddFromToContacts.Text = "Add 'From' to Contacts"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(441, 6)
        '
        'ctxCopySenderToClipboard
        '
        Me.ctxCopySenderToClipboard.Name = "ctxCopySenderToClipboard"
        Me.ctxCopySenderToClipboard.Size = New System.Drawing.Size(444, 24)
        Me.ctxCopySenderToClipboard.Text = "Copy Sender's address to clipboard"
        '
        'ctxCopyFromEmlToClipboard
        '
        Me.ctxCopyFromEmlToClipboard.Name = "ctxCopyFromEmlToClipboard"
        Me.ctxCopyFromEmlToClipboard.Size = New System.Drawing.Size(444, 24)
        Me.ctxCopyFromEmlToClipboard.Text = "Copy 'From' address to clipboard"
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(441, 6)
        '
        'ctxRescanFolder
        '
        Me.ctxRescanFolder.Name = "ctxRescanFolder"
        Me.ctxRescanFolder.Size = New System.Drawing.Size(444, 24)
        Me.ctxRescanFolder.Text = "Rescan Folder"
        '
        'ctxExportAllAddresses
        '
        Me.ctxExportAllAddresses.Name = "ctxExportAllAddresses"
        Me.ctxExportAllAddresses.Size = New System.Drawing.Size(444, 24)
        Me.ctxExportAllAddresses.Text = "Export all email addresses"
        '
        'ctxExportFirstEmailMentioned
        '
        Me.ctxExportFirstEmailMentioned.Name = "ctxExportFirstEmailMentioned"
        Me.ctxExportFirstEmailMentioned.Size = New System.Drawing.Size(444, 24)
        Me.ctxExportFirstEmailMentioned.Text = "Export first email address mentioned in selected emails"
        '
        'ImageList1
        '
        Me.ImageList1.Images.Add("fail", My.Resources.Resources.yMail_Junk16)
        Me.ImageList1.Images.Add("pass", My.Resources.Resources.yMail_OK_Menu)
        Me.ImageList1.Images.Add("block", My.Resources.Resources.yMail_Block16)
        Me.ImageList1.Images.Add("ignore", My.Resources.Resources.yMail_Ignore)
        Me.ImageList1.Images.Add("suspect", My.Resources.Resources.yMail_Suspect)
        Me.ImageList1.Images.Add("yMail_List_Unread.png", My.Resources.Resources.yMail_List_Unread)
        Me.ImageList1.Images.Add("yMail_List_Hi.png", My.Resources.Resources.yMail_List_Hi)
        Me.ImageList1.Images.Add("yMail_List_HiReplied.png", My.Resources.Resources.yMail_List_HiReplied)
        Me.ImageList1.Images.Add("yMail_List_HiRepliedUnread.png", My.Resources.Resources.yMail_List_HiRepliedUnread)
        Me.ImageList1.Images.Add("yMail_List_HiUnread.png", My.Resources.Resources.yMail_List_HiUnread)
        Me.ImageList1.Images.Add("yMail_List_Replied.png", My.Resources.Resources.yMail_List_Replied)
        Me.ImageList1.Images.Add("yMail_List_UnreadReplied.png", My.Resources.Resources.yMail_List_Unread)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "fail")
        Me.ImageList1.Images.SetKeyName(1, "pass")
        Me.ImageList1.Images.SetKeyName(2, "block")
        Me.ImageList1.Images.SetKeyName(3, "ignore")
        Me.ImageList1.Images.SetKeyName(4, "suspect")
        Me.ImageList1.Images.SetKeyName(5, "yMail_List_Unread.png")
        Me.ImageList1.Images.SetKeyName(6, "yMail_List_Hi.png")
        Me.ImageList1.Images.SetKeyName(7, "yMail_List_HiReplied.png")
        Me.ImageList1.Images.SetKeyName(8, "yMail_List_HiRepliedUnread.png")
        Me.ImageList1.Images.SetKeyName(9, "yMail_List_HiUnread.png")
        Me.ImageList1.Images.SetKeyName(10, "yMail_List_Replied.png")
        Me.ImageList1.Images.SetKeyName(11, "yMail_List_UnreadReplied.png")
        '
        'TreeView1
        '
        Me.TreeView1.AllowDrop = True
        Me.TreeView1.ContextMenuStrip = Me.ctxRightClickTree
        Me.TreeView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView1.HideSelection = False
        Me.TreeView1.HotTracking = True
        Me.TreeView1.Indent = 24
        Me.TreeView1.Location = New System.Drawing.Point(3, 3)
        Me.TreeView1.MinimumSize = New System.Drawing.Size(173, 205)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(223, 252)
        Me.TreeView1.Sorted = True
        Me.TreeView1.TabIndex = 1
        '
        'ctxRightClickTree
        '
        Me.ctxRightClickTree.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctxSearch, Me.ctxEditSig, Me.UseThisSendAccountToolStripMenuItem, Me.RescanToolStripMenuItem, Me.ToolStripSeparator10, Me.ctxNewFolder, Me.ctxExportMail, Me.ToolStripSeparator9, Me.ctxDeleteFolder})
        Me.ctxRightClickTree.Name = "ctxRightClickTree"
        Me.ctxRightClickTree.Size = New System.Drawing.Size(226, 184)
        '
        'ctxSearch
        '
        Me.ctxSearch.Name = "ctxSearch"
        Me.ctxSearch.Size = New System.Drawing.Size(225, 24)
        Me.ctxSearch.Text = "Search ..."
        '
        'ctxEditSig
        '
        Me.ctxEditSig.Name = "ctxEditSig"
        Me.ctxEditSig.Size = New System.Drawing.Size(225, 24)
        Me.ctxEditSig.Text = "Edit SIG for this folder"
        '
        'UseThisSendAccountToolStripMenuItem
        '
        Me.UseThisSendAccountToolStripMenuItem.Name = "UseThisSendAccountToolStripMenuItem"
        Me.UseThisSendAccountToolStripMenuItem.Size = New System.Drawing.Size(225, 24)
        Me.UseThisSendAccountToolStripMenuItem.Text = "Use this send account"
        '
        'RescanToolStripMenuItem
        '
        Me.RescanToolStripMenuItem.Name = "RescanToolStripMenuItem"
        Me.RescanToolStripMenuItem.Size = New System.Drawing.Size(225, 24)
        Me.RescanToolStripMenuItem.Text = "Rescan"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(222, 6)
        '
        'ctxNewFolder
        '
        Me.ctxNewFolder.Name = "ctxNewFolder"
        Me.ctxNewFolder.Size = New System.Drawing.Size(225, 24)
        Me.ctxNewFolder.Text = "New Folder"
        '
        'ctxExportMail
        '
        Me.ctxExportMail.Name = "ctxExportMail"
        Me.ctxExportMail.Size = New System.Drawing.Size(225, 24)
        Me.ctxExportMail.Text = "Export Mail"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(222, 6)
        '
        'ctxDeleteFolder
        '
        Me.ctxDeleteFolder.Name = "ctxDeleteFolder"
        Me.ctxDeleteFolder.Size = New System.Drawing.Size(225, 24)
        Me.ctxDeleteFolder.Text = "Delete selected folder"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tssLeft, Me.tssMiddle, Me.tssMiddle2, Me.ToolStripStatusLabel4, Me.tssRight})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 632)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(975, 25)
        Me.StatusStrip1.TabIndex = 25
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tssLeft
        '
        Me.tssLeft.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.tssLeft.Name = "tssLeft"
        Me.tssLeft.Size = New System.Drawing.Size(471, 20)
        Me.tssLeft.Spring = True
        Me.tssLeft.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tssMiddle
        '
        Me.tssMiddle.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.tssMiddle.Name = "tssMiddle"
        Me.tssMiddle.Size = New System.Drawing.Size(471, 20)
        Me.tssMiddle.Spring = True
        Me.tssMiddle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tssMiddle2
        '
        Me.tssMiddle2.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.tssMiddle2.Name = "tssMiddle2"
        Me.tssMiddle2.Size = New System.Drawing.Size(4, 20)
        Me.tssMiddle2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripStatusLabel4
        '
        Me.ToolStripStatusLabel4.Name = "ToolStripStatusLabel4"
        Me.ToolStripStatusLabel4.Size = New System.Drawing.Size(0, 20)
        '
        'tssRight
        '
        Me.tssRight.Name = "tssRight"
        Me.tssRight.Size = New System.Drawing.Size(13, 20)
        Me.tssRight.Text = " "
        Me.tssRight.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.cmbTags, Me.ToolStripLabel2, Me.tsmClearFilter, Me.txtSearchString, Me.tsbScanner, Me.tsbNewMail, Me.ToolStripSeparator2, Me.tsbSendRcv, Me.tsbSendRcvDel, Me.ToolStripSeparator3, Me.tsbReply, Me.tsbPrint, Me.ToolStripSeparator4, Me.tsbReadUnread, Me.tsbContacts, Me.tsbRMP, Me.ToolStripSeparator5, Me.tsbFilters, Me.tsbSettings, Me.ToolStripSeparator6, Me.tsbHelp, Me.ToolStripSeparator7, Me.tsbExit})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(975, 39)
        Me.ToolStrip1.TabIndex = 26
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(13, 36)
        Me.ToolStripLabel1.Text = " "
        '
        'cmbTags
        '
        Me.cmbTags.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.cmbTags.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.cmbTags.Name = "cmbTags"
        Me.cmbTags.Size = New System.Drawing.Size(75, 39)
        Me.cmbTags.ToolTipText = "Tags filter"
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(13, 36)
        Me.ToolStripLabel2.Text = " "
        '
        'tsmClearFilter
        '
        Me.tsmClearFilter.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsmClearFilter.Name = "tsmClearFilter"
        Me.tsmClearFilter.Size = New System.Drawing.Size(17, 36)
        Me.tsmClearFilter.Text = "X"
        Me.tsmClearFilter.ToolTipText = "Clear filter"
        '
        'txtSearchString
        '
        Me.txtSearchString.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.txtSearchString.TextBox.MinimumSize = New System.Drawing.Size(80, 0)
        Me.txtSearchString.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.txtSearchString.MaxLength = 0
        Me.txtSearchString.Name = "txtSearchString"
        Me.txtSearchString.Size = New System.Drawing.Size(80, 33)
        Me.txtSearchString.ToolTipText = "Content filter"
        '
        'tsbScanner
        '
        Me.tsbScanner.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbScanner.Image = My.Resources.Resources.yMail_Scanner
        Me.tsbScanner.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbScanner.Name = "tsbScanner"
        Me.tsbScanner.Size = New System.Drawing.Size(36, 36)
        Me.tsbScanner.Text = "Scanner"
        Me.tsbScanner.ToolTipText = "Switch to scanner"
        '
        'tsbNewMail
        '
        Me.tsbNewMail.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNewMail.Image = My.Resources.Resources.yMail_NewMsg
        Me.tsbNewMail.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNewMail.Name = "tsbNewMail"
        Me.tsbNewMail.Size = New System.Drawing.Size(36, 36)
        Me.tsbNewMail.Text = "New Mail"
        Me.tsbNewMail.ToolTipText = "Write new email"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.AutoSize = False
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(10, 39)
        '
        'tsbSendRcv
        '
        Me.tsbSendRcv.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSendRcv.DropDownButtonWidth = 15
        Me.tsbSendRcv.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmSendOutbound, Me.tsmDLFromAllActive, Me.ToolStripSeparator11})
        Me.tsbSendRcv.Image = My.Resources.Resources.yMail_SendRcv
        Me.tsbSendRcv.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSendRcv.Name = "tsbSendRcv"
        Me.tsbSendRcv.Size = New System.Drawing.Size(52, 36)
        Me.tsbSendRcv.Text = "Send Receive"
        Me.tsbSendRcv.ToolTipText = "Send/Receive"
        '
        'tsmSendOutbound
        '
        Me.tsmSendOutbound.Name = "tsmSendOutbound"
        Me.tsmSendOutbound.Size = New System.Drawing.Size(297, 22)
        Me.tsmSendOutbound.Text = "Send all outbound mail"
        '
        'tsmDLFromAllActive
        '
        Me.tsmDLFromAllActive.Name = "tsmDLFromAllActive"
        Me.tsmDLFromAllActive.Size = New System.Drawing.Size(297, 22)
        Me.tsmDLFromAllActive.Text = "Download from all active accounts"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(294, 6)
        '
        'tsbSendRcvDel
        '
        Me.tsbSendRcvDel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSendRcvDel.DropDownButtonWidth = 15
        Me.tsbSendRcvDel.Image = My.Resources.Resources.yMail_SendRcvDel
        Me.tsbSendRcvDel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSendRcvDel.Name = "tsbSendRcvDel"
        Me.tsbSendRcvDel.Size = New System.Drawing.Size(52, 36)
        Me.tsbSendRcvDel.Text = "Send Receive Delete"
        Me.tsbSendRcvDel.ToolTipText = "Send/Receive and delete spam"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.AutoSize = False
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(10, 39)
        '
        'tsbReply
        '
        Me.tsbReply.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbReply.Image = My.Resources.Resources.yMail_Reply
        Me.tsbReply.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbReply.Name = "tsbReply"
        Me.tsbReply.Size = New System.Drawing.Size(36, 36)
        Me.tsbReply.Text = "Reply"
        Me.tsbReply.ToolTipText = "Reply"
        '
        'tsbPrint
        '
        Me.tsbPrint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrint.Image = My.Resources.Resources.yMail_Print
        Me.tsbPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrint.Name = "tsbPrint"
        Me.tsbPrint.Size = New System.Drawing.Size(36, 36)
        Me.tsbPrint.Text = "Print"
        Me.tsbPrint.ToolTipText = "Print"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.AutoSize = False
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(10, 39)
        '
        'tsbReadUnread
        '
        Me.tsbReadUnread.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbReadUnread.Image = My.Resources.Resources.yMail_Unread
        Me.tsbReadUnread.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbReadUnread.Name = "tsbReadUnread"
        Me.tsbReadUnread.Size = New System.Drawing.Size(36, 36)
        Me.tsbReadUnread.Text = "Unread"
        Me.tsbReadUnread.ToolTipText = "View read/unread. Ctrl+click for high/low"
        '
        'tsbContacts
        '
        Me.tsbContacts.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbContacts.Image = My.Resources.Resources.yMail_Contacts
        Me.tsbContacts.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbContacts.Name = "tsbContacts"
        Me.tsbContacts.Size = New System.Drawing.Size(36, 36)
        Me.tsbContacts.Text = "Contacts"
        Me.tsbContacts.ToolTipText = "Contacts"
        '
        'tsbRMP
        '
        Me.tsbRMP.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbRMP.Image = My.Resources.Resources.yMail_RMP
        Me.tsbRMP.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbRMP.Name = "tsbRMP"
        Me.tsbRMP.Size = New System.Drawing.Size(36, 36)
        Me.tsbRMP.Text = "Reminders"
        Me.tsbRMP.ToolTipText = "Remind me please"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.AutoSize = False
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(10, 39)
        '
        'tsbFilters
        '
        Me.tsbFilters.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbFilters.DropDownButtonWidth = 15
        Me.tsbFilters.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmEditServerFilters, Me.tsmEditLocalFilters, Me.ToolStripSeparator8, Me.tsmApplyInboxFilters})
        Me.tsbFilters.Image = My.Resources.Resources.yMail_Filters
        Me.tsbFilters.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbFilters.Name = "tsbFilters"
        Me.tsbFilters.Size = New System.Drawing.Size(52, 36)
        Me.tsbFilters.Text = "Filters"
        Me.tsbFilters.ToolTipText = "Filters"
        '
        'tsmEditServerFilters
        '
        Me.tsmEditServerFilters.Name = "tsmEditServerFilters"
        Me.tsmEditServerFilters.Size = New System.Drawing.Size(205, 22)
        Me.tsmEditServerFilters.Text = "Edit Download filters"
        '
        'tsmEditLocalFilters
        '
        Me.tsmEditLocalFilters.Name = "tsmEditLocalFilters"
        Me.tsmEditLocalFilters.Size = New System.Drawing.Size(205, 22)
        Me.tsmEditLocalFilters.Text = "Edit Inbox filters"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(202, 6)
        '
        'tsmApplyInboxFilters
        '
        Me.tsmApplyInboxFilters.Name = "tsmApplyInboxFilters"
        Me.tsmApplyInboxFilters.Size = New System.Drawing.Size(205, 22)
        Me.tsmApplyInboxFilters.Text = "Apply Inbox filters"
        '
        'tsbSettings
        '
        Me.tsbSettings.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSettings.DropDownButtonWidth = 15
        Me.tsbSettings.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmArchiveMail, Me.tsmImportMail, Me.ToolStripSeparator29, Me.tsmCreateFolder, Me.tsmRescanAllFolders, Me.ToolStripSeparator30, Me.tsmMailMerge, Me.ToolStripSeparator1, Me.tsmSelectEarliestDupes, Me.tsmSelectEmailsListedOnClipboard, Me.ToolStripSeparator31, Me.CheckForUpdatToolStripMenuItem})
        Me.tsbSettings.Image = My.Resources.Resources.yMail_Settings
        Me.tsbSettings.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSettings.Name = "tsbSettings"
        Me.tsbSettings.Size = New System.Drawing.Size(52, 36)
        Me.tsbSettings.Text = "Settings"
        Me.tsbSettings.ToolTipText = "Settings"
        '
        'tsmArchiveMail
        '
        Me.tsmArchiveMail.Name = "tsmArchiveMail"
        Me.tsmArchiveMail.Size = New System.Drawing.Size(369, 22)
        Me.tsmArchiveMail.Text = "Archive old mail"
        '
        'tsmImportMail
        '
        Me.tsmImportMail.Name = "tsmImportMail"
        Me.tsmImportMail.Size = New System.Drawing.Size(369, 22)
        Me.tsmImportMail.Text = "Import mail"
        '
        'ToolStripSeparator29
        '
        Me.ToolStripSeparator29.Name = "ToolStripSeparator29"
        Me.ToolStripSeparator29.Size = New System.Drawing.Size(366, 6)
        '
        'tsmCreateFolder
        '
        Me.tsmCreateFolder.Name = "tsmCreateFolder"
        Me.tsmCreateFolder.Size = New System.Drawing.Size(369, 22)
        Me.tsmCreateFolder.Text = "Create new folder"
        '
        'tsmRescanAllFolders
        '
        Me.tsmRescanAllFolders.Name = "tsmRescanAllFolders"
        Me.tsmRescanAllFolders.Size = New System.Drawing.Size(369, 22)
        Me.tsmRescanAllFolders.Text = "Rescan all folders"
        '
        'ToolStripSeparator30
        '
        Me.ToolStripSeparator30.Name = "ToolStripSeparator30"
        Me.ToolStripSeparator30.Size = New System.Drawing.Size(366, 6)
        '
        'tsmMailMerge
        '
        Me.tsmMailMerge.Name = "tsmMailMerge"
        Me.tsmMailMerge.Size = New System.Drawing.Size(369, 22)
        Me.tsmMailMerge.Text = "Mail Merge"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(366, 6)
        '
        'tsmSelectEarliestDupes
        '
        Me.tsmSelectEarliestDupes.Name = "tsmSelectEarliestDupes"
        Me.tsmSelectEarliestDupes.Size = New System.Drawing.Size(369, 22)
        Me.tsmSelectEarliestDupes.Text = "Select earliest messages with identical sender"
        '
        'tsmSelectEmailsListedOnClipboard
        '
        Me.tsmSelectEmailsListedOnClipboard.Name = "tsmSelectEmailsListedOnClipboard"
        Me.tsmSelectEmailsListedOnClipboard.Size = New System.Drawing.Size(369, 22)
        Me.tsmSelectEmailsListedOnClipboard.Text = "Select emails listed on clipboard"
        '
        'ToolStripSeparator31
        '
        Me.ToolStripSeparator31.Name = "ToolStripSeparator31"
        Me.ToolStripSeparator31.Size = New System.Drawing.Size(366, 6)
        '
        'CheckForUpdatToolStripMenuItem
        '
        Me.CheckForUpdatToolStripMenuItem.Name = "CheckForUpdatToolStripMenuItem"
        Me.CheckForUpdatToolStripMenuItem.Size = New System.Drawing.Size(369, 22)
        Me.CheckForUpdatToolStripMenuItem.Text = "Check for update"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.AutoSize = False
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(10, 39)
        '
        'tsbHelp
        '
        Me.tsbHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbHelp.DropDownButtonWidth = 15
        Me.tsbHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmAbout})
        Me.tsbHelp.Image = My.Resources.Resources.yMail_Help
        Me.tsbHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHelp.Name = "tsbHelp"
        Me.tsbHelp.Size = New System.Drawing.Size(52, 36)
        Me.tsbHelp.Text = "Help"
        Me.tsbHelp.ToolTipText = "Help"
        '
        'tsmAbout
        '
        Me.tsmAbout.Name = "tsmAbout"
        Me.tsmAbout.Size = New System.Drawing.Size(114, 22)
        Me.tsmAbout.Text = "About"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.AutoSize = False
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(10, 39)
        '
        'tsbExit
        '
        Me.tsbExit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbExit.DropDownButtonWidth = 15
        Me.tsbExit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmQuitYMail})
        Me.tsbExit.Image = CType(resources.GetObject("tsbExit.Image"), System.Drawing.Image)
        Me.tsbExit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbExit.Name = "tsbExit"
        Me.tsbExit.Size = New System.Drawing.Size(52, 36)
        Me.tsbExit.Text = "Close"
        Me.tsbExit.ToolTipText = "Close to systray"
        '
        'tsmQuitYMail
        '
        Me.tsmQuitYMail.Name = "tsmQuitYMail"
        Me.tsmQuitYMail.Size = New System.Drawing.Size(139, 22)
        Me.tsmQuitYMail.Text = "Quit yMail"
        '
        'pnlServerList
        '
        Me.pnlServerList.Controls.Add(Me.TableLayoutPanel1)
        Me.pnlServerList.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlServerList.Location = New System.Drawing.Point(0, 513)
        Me.pnlServerList.Name = "pnlServerList"
        Me.pnlServerList.Padding = New System.Windows.Forms.Padding(3)
        Me.pnlServerList.Size = New System.Drawing.Size(975, 119)
        Me.pnlServerList.TabIndex = 9
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.ListServerMail, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdScan, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdScanDel, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(969, 113)
        Me.TableLayoutPanel1.TabIndex = 28
        '
        'ListServerMail
        '
        Me.ListServerMail.AllowColumnReorder = True
        Me.ListServerMail.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ListServerMail.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._ListServerMail_ColumnHeader_1, Me._ListServerMail_ColumnHeader_2, Me._ListServerMail_ColumnHeader_3, Me._ListServerMail_ColumnHeader_4, Me._ListServerMail_ColumnHeader_6, Me._ListServerMail_ColumnHeader_5, Me.ColumnHeader1, Me.ColumnHeader2, Me._ListServerMail_ColumnHeader_7, Me._ListServerMail_ColumnHeader_8, Me._ListServerMail_ColumnHeader_9})
        Me.ListServerMail.ContextMenuStrip = Me.ctxServer
        Me.ListServerMail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListServerMail.FullRowSelect = True
        Me.ListServerMail.Location = New System.Drawing.Point(53, 3)
        Me.ListServerMail.MinimumSize = New System.Drawing.Size(729, 92)
        Me.ListServerMail.Name = "ListServerMail"
        Me.TableLayoutPanel1.SetRowSpan(Me.ListServerMail, 2)
        Me.ListServerMail.Size = New System.Drawing.Size(913, 107)
        Me.ListServerMail.SmallImageList = Me.ImageList1
        Me.ListServerMail.TabIndex = 9
        Me.ListServerMail.UseCompatibleStateImageBehavior = False
        Me.ListServerMail.View = System.Windows.Forms.View.Details
        '
        '_ListServerMail_ColumnHeader_1
        '
        Me._ListServerMail_ColumnHeader_1.Text = "Status"
        Me._ListServerMail_ColumnHeader_1.Width = 59
        '
        '_ListServerMail_ColumnHeader_2
        '
        Me._ListServerMail_ColumnHeader_2.Text = "Size"
        Me._ListServerMail_ColumnHeader_2.Width = 59
        '
        '_ListServerMail_ColumnHeader_3
        '
        Me._ListServerMail_ColumnHeader_3.Text = "Sender"
        Me._ListServerMail_ColumnHeader_3.Width = 154
        '
        '_ListServerMail_ColumnHeader_4
        '
        Me._ListServerMail_ColumnHeader_4.Text = "Subject"
        Me._ListServerMail_ColumnHeader_4.Width = 173
        '
        '_ListServerMail_ColumnHeader_6
        '
        Me._ListServerMail_ColumnHeader_6.Text = "To"
        Me._ListServerMail_ColumnHeader_6.Width = 143
        '
        '_ListServerMail_ColumnHeader_5
        '
        Me._ListServerMail_ColumnHeader_5.Text = "Filtered By"
        Me._ListServerMail_ColumnHeader_5.Width = 119
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Sender"
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Email"
        '
        '_ListServerMail_ColumnHeader_7
        '
        Me._ListServerMail_ColumnHeader_7.Text = "Accnt"
        Me._ListServerMail_ColumnHeader_7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me._ListServerMail_ColumnHeader_7.Width = 38
        '
        '_ListServerMail_ColumnHeader_8
        '
        Me._ListServerMail_ColumnHeader_8.Text = "Msg"
        Me._ListServerMail_ColumnHeader_8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me._ListServerMail_ColumnHeader_8.Width = 24
        '
        '_ListServerMail_ColumnHeader_9
        '
        Me._ListServerMail_ColumnHeader_9.Text = "MsgNum"
        Me._ListServerMail_ColumnHeader_9.Width = 42
        '
        'ctxServer
        '
        Me.ctxServer.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctxServerMarkAsJunk, Me.ctxServerMarkAsNotJunk, Me.ToolStripSeparator34, Me.ctxServerReadMessage, Me.ViewSourceToolStripMenuItem, Me.ToolStripSeparator35, Me.DownloadCopyToInboxToolStripMenuItem, Me.ToolStripSeparator32, Me.ctxServerBlockRecipientEmail, Me.ctxServerUnblockRecipientEmail, Me.ctxScanAccount, Me.ToolStripSeparator33, Me.ctxDelFrom, Me.ctxRcv, Me.ctxRcvDel})
        Me.ctxServer.Name = "ctxServer"
        Me.ctxServer.Size = New System.Drawing.Size(280, 292)
        '
        'ctxServerMarkAsJunk
        '
        Me.ctxServerMarkAsJunk.Image = My.Resources.Resources.yMail_Junk16
        Me.ctxServerMarkAsJunk.Name = "ctxServerMarkAsJunk"
        Me.ctxServerMarkAsJunk.Size = New System.Drawing.Size(279, 24)
        Me.ctxServerMarkAsJunk.Text = "Mark as Junk"
        '
        'ctxServerMarkAsNotJunk
        '
        Me.ctxServerMarkAsNotJunk.Image = My.Resources.Resources.yMail_OK_Menu
        Me.ctxServerMarkAsNotJunk.Name = "ctxServerMarkAsNotJunk"
        Me.ctxServerMarkAsNotJunk.Size = New System.Drawing.Size(279, 24)
        Me.ctxServerMarkAsNotJunk.Text = "Mark as NOT Junk"
        '
        'ToolStripSeparator34
        '
        Me.ToolStripSeparator34.Name = "ToolStripSeparator34"
        Me.ToolStripSeparator34.Size = New System.Drawing.Size(276, 6)
        '
        'ctxServerReadMessage
        '
        Me.ctxServerReadMessage.Image = My.Resources.Resources.yMail_ReadMsg_Menu
        Me.ctxServerReadMessage.Name = "ctxServerReadMessage"
        Me.ctxServerReadMessage.Size = New System.Drawing.Size(279, 24)
        Me.ctxServerReadMessage.Text = "Read"
        '
        'ViewSourceToolStripMenuItem
        '
        Me.ViewSourceToolStripMenuItem.Image = My.Resources.Resources.yMail_Source_Menu
        Me.ViewSourceToolStripMenuItem.Name = "ViewSourceToolStripMenuItem"
        Me.ViewSourceToolStripMenuItem.Size = New System.Drawing.Size(279, 24)
        Me.ViewSourceToolStripMenuItem.Text = "View source"
        '
        'ToolStripSeparator35
        '
        Me.ToolStripSeparator35.Name = "ToolStripSeparator35"
        Me.ToolStripSeparator35.Size = New System.Drawing.Size(276, 6)
        '
        'DownloadCopyToInboxToolStripMenuItem
        '
        Me.DownloadCopyToInboxToolStripMenuItem.Name = "DownloadCopyToInboxToolStripMenuItem"
        Me.DownloadCopyToInboxToolStripMenuItem.Size = New System.Drawing.Size(279, 24)
        Me.DownloadCopyToInboxToolStripMenuItem.Text = "Download copy to Inbox"
        '
        'ToolStripSeparator32
        '
        Me.ToolStripSeparator32.Name = "ToolStripSeparator32"
        Me.ToolStripSeparator32.Size = New System.Drawing.Size(276, 6)
        '
        'ctxServerBlockRecipientEmail
        '
        Me.ctxServerBlockRecipientEmail.Image = My.Resources.Resources.yMail_Block
        Me.ctxServerBlockRecipientEmail.Name = "ctxServerBlockRecipientEmail"
        Me.ctxServerBlockRecipientEmail.Size = New System.Drawing.Size(279, 24)
        Me.ctxServerBlockRecipientEmail.Text = "Block Recipient Email"
        '
        'ctxServerUnblockRecipientEmail
        '
        Me.ctxServerUnblockRecipientEmail.Image = My.Resources.Resources.yMail_OK_Menu
        Me.ctxServerUnblockRecipientEmail.Name = "ctxServerUnblockRecipientEmail"
        Me.ctxServerUnblockRecipientEmail.Size = New System.Drawing.Size(279, 24)
        Me.ctxServerUnblockRecipientEmail.Text = "Unblock Recipient Email"
        '
        'ctxScanAccount
        '
        Me.ctxScanAccount.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctxScanActive, Me.ToolStripSeparator25, Me.ToolStripMenuItem9})
        Me.ctxScanAccount.Image = My.Resources.Resources.yMail_Scan_Menu
        Me.ctxScanAccount.Name = "ctxScanAccount"
        Me.ctxScanAccount.Size = New System.Drawing.Size(279, 24)
        Me.ctxScanAccount.Text = "Scan ..."
        '
        'ctxScanActive
        '
        Me.ctxScanActive.Name = "ctxScanActive"
        Me.ctxScanActive.Size = New System.Drawing.Size(181, 24)
        Me.ctxScanActive.Text = "Active accounts"
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(178, 6)
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(181, 24)
        Me.ToolStripMenuItem9.Text = "selected"
        '
        'ToolStripSeparator33
        '
        Me.ToolStripSeparator33.Name = "ToolStripSeparator33"
        Me.ToolStripSeparator33.Size = New System.Drawing.Size(276, 6)
        '
        'ctxDelFrom
        '
        Me.ctxDelFrom.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctxDelFromActive, Me.ToolStripSeparator26, Me.ToolStripMenuItem12})
        Me.ctxDelFrom.Image = My.Resources.Resources.yMail_ScanDel_Menu
        Me.ctxDelFrom.Name = "ctxDelFrom"
        Me.ctxDelFrom.Size = New System.Drawing.Size(279, 24)
        Me.ctxDelFrom.Text = "Clear junk from ..."
        '
        'ctxDelFromActive
        '
        Me.ctxDelFromActive.Name = "ctxDelFromActive"
        Me.ctxDelFromActive.Size = New System.Drawing.Size(181, 24)
        Me.ctxDelFromActive.Text = "Active accounts"
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(178, 6)
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(181, 24)
        Me.ToolStripMenuItem12.Text = "selected"
        '
        'ctxRcv
        '
        Me.ctxRcv.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctxRcvFromActive, Me.ToolStripSeparator27, Me.ToolStripMenuItem15})
        Me.ctxRcv.Image = My.Resources.Resources.yMail_SendRcv_Menu
        Me.ctxRcv.Name = "ctxRcv"
        Me.ctxRcv.Size = New System.Drawing.Size(279, 24)
        Me.ctxRcv.Text = "Get mail from ..."
        '
        'ctxRcvFromActive
        '
        Me.ctxRcvFromActive.Name = "ctxRcvFromActive"
        Me.ctxRcvFromActive.Size = New System.Drawing.Size(181, 24)
        Me.ctxRcvFromActive.Text = "Active accounts"
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(178, 6)
        '
        'ToolStripMenuItem15
        '
        Me.ToolStripMenuItem15.Name = "ToolStripMenuItem15"
        Me.ToolStripMenuItem15.Size = New System.Drawing.Size(181, 24)
        Me.ToolStripMenuItem15.Text = "selected"
        '
        'ctxRcvDel
        '
        Me.ctxRcvDel.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctxRcvDelFromActive, Me.ToolStripSeparator28, Me.ToolStripMenuItem18})
        Me.ctxRcvDel.Image = My.Resources.Resources.yMail_SendRcvDel_Menu
        Me.ctxRcvDel.Name = "ctxRcvDel"
        Me.ctxRcvDel.Size = New System.Drawing.Size(279, 24)
        Me.ctxRcvDel.Text = "Get mail and clear junk from ..."
        '
        'ctxRcvDelFromActive
        '
        Me.ctxRcvDelFromActive.Name = "ctxRcvDelFromActive"
        Me.ctxRcvDelFromActive.Size = New System.Drawing.Size(181, 24)
        Me.ctxRcvDelFromActive.Text = "Active accounts"
        '
        'ToolStripSeparator28
        '
        Me.ToolStripSeparator28.Name = "ToolStripSeparator28"
        Me.ToolStripSeparator28.Size = New System.Drawing.Size(178, 6)
        '
        'ToolStripMenuItem18
        '
        Me.ToolStripMenuItem18.Name = "ToolStripMenuItem18"
        Me.ToolStripMenuItem18.Size = New System.Drawing.Size(181, 24)
        Me.ToolStripMenuItem18.Text = "selected"
        '
        'Splitter1
        '
        Me.Splitter1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter1.Location = New System.Drawing.Point(0, 507)
        Me.Splitter1.MinExtra = 5
        Me.Splitter1.MinSize = 6
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(975, 6)
        Me.Splitter1.TabIndex = 28
        Me.Splitter1.TabStop = False
        '
        'splitpanelFoldersEvents
        '
        Me.splitpanelFoldersEvents.Dock = System.Windows.Forms.DockStyle.Left
        Me.splitpanelFoldersEvents.Location = New System.Drawing.Point(0, 39)
        Me.splitpanelFoldersEvents.Name = "splitpanelFoldersEvents"
        Me.splitpanelFoldersEvents.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splitpanelFoldersEvents.Panel1
        '
        Me.splitpanelFoldersEvents.Panel1.Controls.Add(Me.TreeView1)
        Me.splitpanelFoldersEvents.Panel1.Padding = New System.Windows.Forms.Padding(3)
        Me.splitpanelFoldersEvents.Panel1MinSize = 200
        '
        'splitpanelFoldersEvents.Panel2
        '
        Me.splitpanelFoldersEvents.Panel2.Controls.Add(Me.ListEvents)
        Me.splitpanelFoldersEvents.Panel2.Padding = New System.Windows.Forms.Padding(3)
        Me.splitpanelFoldersEvents.Panel2MinSize = 150
        Me.splitpanelFoldersEvents.Size = New System.Drawing.Size(229, 468)
        Me.splitpanelFoldersEvents.SplitterDistance = 258
        Me.splitpanelFoldersEvents.TabIndex = 29
        '
        'SplitPanelMsgsPreview
        '
        Me.SplitPanelMsgsPreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitPanelMsgsPreview.Location = New System.Drawing.Point(236, 39)
        Me.SplitPanelMsgsPreview.Margin = New System.Windows.Forms.Padding(5)
        Me.SplitPanelMsgsPreview.Name = "SplitPanelMsgsPreview"
        Me.SplitPanelMsgsPreview.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitPanelMsgsPreview.Panel1
        '
        Me.SplitPanelMsgsPreview.Panel1.Controls.Add(Me.ListView1)
        Me.SplitPanelMsgsPreview.Panel1.Padding = New System.Windows.Forms.Padding(3)
        '
        'SplitPanelMsgsPreview.Panel2
        '
        Me.SplitPanelMsgsPreview.Panel2.Controls.Add(Me.PanelPreview)
        Me.SplitPanelMsgsPreview.Panel2.Padding = New System.Windows.Forms.Padding(3)
        Me.SplitPanelMsgsPreview.Size = New System.Drawing.Size(739, 468)
        Me.SplitPanelMsgsPreview.SplitterDistance = 217
        Me.SplitPanelMsgsPreview.TabIndex = 30
        '
        'Splitter2
        '
        Me.Splitter2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Splitter2.Location = New System.Drawing.Point(229, 39)
        Me.Splitter2.MinExtra = 500
        Me.Splitter2.MinSize = 7
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(7, 468)
        Me.Splitter2.TabIndex = 31
        Me.Splitter2.TabStop = False
        '
        'frmMailer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(975, 657)
        Me.Controls.Add(Me.SplitPanelMsgsPreview)
        Me.Controls.Add(Me.Splitter2)
        Me.Controls.Add(Me.splitpanelFoldersEvents)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.pnlServerList)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(12, 16)
        Me.MinimumSize = New System.Drawing.Size(792, 593)
        Me.Name = "frmMailer"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "yMail by Bluefin Labs"
        Me.ToolTip1.SetToolTip(Me, " ")
        Me.ctxRightClickEdit.ResumeLayout(False)
        Me.PanelPreview.ResumeLayout(False)
        Me.PanelPreview.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        CType(Me.picMailHeader, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picMailFooter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ctxRightClick.ResumeLayout(False)
        Me.ctxRightClickTree.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.pnlServerList.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ctxServer.ResumeLayout(False)
        Me.splitpanelFoldersEvents.Panel1.ResumeLayout(False)
        Me.splitpanelFoldersEvents.Panel2.ResumeLayout(False)
        Me.splitpanelFoldersEvents.ResumeLayout(False)
        Me.SplitPanelMsgsPreview.Panel1.ResumeLayout(False)
        Me.SplitPanelMsgsPreview.Panel2.ResumeLayout(False)
        Me.SplitPanelMsgsPreview.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
