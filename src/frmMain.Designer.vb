Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TimerMidnight = New System.Windows.Forms.Timer(Me.components)
        Me.TimerDelayedStart = New System.Windows.Forms.Timer(Me.components)
        Me.TimerUpdateCheck = New System.Windows.Forms.Timer(Me.components)
        Me.TimerAutoScan = New System.Windows.Forms.Timer(Me.components)
        Me.TimerIconFlash = New System.Windows.Forms.Timer(Me.components)
        Me.ListServerMail = New System.Windows.Forms.ListView
        Me.colIcon = New System.Windows.Forms.ColumnHeader("fail")
        Me.colMailSize = New System.Windows.Forms.ColumnHeader
        Me.colSender = New System.Windows.Forms.ColumnHeader
        Me.colSubject = New System.Windows.Forms.ColumnHeader
        Me.colTo = New System.Windows.Forms.ColumnHeader
        Me.colFilter = New System.Windows.Forms.ColumnHeader
        Me.colSenderEmail = New System.Windows.Forms.ColumnHeader
        Me.colSenderName = New System.Windows.Forms.ColumnHeader
        Me.colAccnt = New System.Windows.Forms.ColumnHeader
        Me.colMsg = New System.Windows.Forms.ColumnHeader
        Me.colMsgN = New System.Windows.Forms.ColumnHeader
        Me.ctxRightClick = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MarkAsJunkToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MarkAsNotJunkToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator
        Me.ctxReadMessage = New System.Windows.Forms.ToolStripMenuItem
        Me.ctxViewSource = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.ctxDownloadToInbox = New System.Windows.Forms.ToolStripMenuItem
        Me.ctxBounceSelected = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.BlockUnblockToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BlockSendersAddressToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UnblockSendersEmailToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.BlockSendersDomainToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UnblockSendersDomainToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.BlockRecipientEmailToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UnblockRecipientEmailToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator
        Me.BlockRecipientDomainToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UnblockRecipientDomainToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator
        Me.IgnoreRecipientToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DontIgnoreRecipientToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator
        Me.UnsortedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowBayesAnalysisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CreateFilterFromMessageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ctxEditThisFilter = New System.Windows.Forms.ToolStripMenuItem
        Me.ctxEditFilters = New System.Windows.Forms.ToolStripMenuItem
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.tsMain = New System.Windows.Forms.ToolStrip
        Me.tsbMailer = New System.Windows.Forms.ToolStripButton
        Me.tsbNewMail = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbSendRcv = New System.Windows.Forms.ToolStripSplitButton
        Me.tsmSendOutbound = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmDLFromAllActive = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmSendRcvSelectedAccnt = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbSendRcvDel = New System.Windows.Forms.ToolStripSplitButton
        Me.tsmSendRcvDelSpecific = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbScan = New System.Windows.Forms.ToolStripSplitButton
        Me.tsbScanDel = New System.Windows.Forms.ToolStripSplitButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbFilters = New System.Windows.Forms.ToolStripSplitButton
        Me.tsmEditServerRules = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmEditLocalRules = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmReinforceFromVisible = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbSettings = New System.Windows.Forms.ToolStripSplitButton
        Me.tsmCheckUpdate = New System.Windows.Forms.ToolStripMenuItem
        Me.DebugToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewLogFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CheckForBetaVersionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbContacts = New System.Windows.Forms.ToolStripButton
        Me.tsbRMP = New System.Windows.Forms.ToolStripButton
        Me.tsbCMS = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton5 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbHelp = New System.Windows.Forms.ToolStripSplitButton
        Me.tsmAbout = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmYMailWebPage = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbClose = New System.Windows.Forms.ToolStripSplitButton
        Me.tsmQuit = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbStop = New System.Windows.Forms.ToolStripButton
        Me.ctxTray = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ShowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ScanToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ctxScanSpecific = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmReminders = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator
        Me.ctxSilent = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.QuitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.txtHeaders = New System.Windows.Forms.TextBox
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.tssDownload = New System.Windows.Forms.ToolStripStatusLabel
        Me.tssUpload = New System.Windows.Forms.ToolStripStatusLabel
        Me.tssUpdate = New System.Windows.Forms.ToolStripStatusLabel
        Me.tssAutoScan = New System.Windows.Forms.ToolStripStatusLabel
        Me.TimerRunnerHandler = New System.Windows.Forms.Timer(Me.components)
        Me.RegisterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ctxRightClick.SuspendLayout()
        Me.tsMain.SuspendLayout()
        Me.ctxTray.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TimerMidnight
        '
        Me.TimerMidnight.Interval = 10000
        '
        'TimerDelayedStart
        '
        Me.TimerDelayedStart.Interval = 1500
        '
        'TimerUpdateCheck
        '
        Me.TimerUpdateCheck.Interval = 5000
        '
        'TimerAutoScan
        '
        Me.TimerAutoScan.Interval = 1
        '
        'TimerIconFlash
        '
        Me.TimerIconFlash.Interval = 250
        '
        'ListServerMail
        '
        Me.ListServerMail.AllowColumnReorder = True
        Me.ListServerMail.BackColor = System.Drawing.SystemColors.Window
        Me.ListServerMail.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colIcon, Me.colMailSize, Me.colSender, Me.colSubject, Me.colTo, Me.colFilter, Me.colSenderEmail, Me.colSenderName, Me.colAccnt, Me.colMsg, Me.colMsgN})
        Me.ListServerMail.ContextMenuStrip = Me.ctxRightClick
        Me.ListServerMail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListServerMail.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListServerMail.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ListServerMail.FullRowSelect = True
        Me.ListServerMail.Location = New System.Drawing.Point(6, 6)
        Me.ListServerMail.Name = "ListServerMail"
        Me.ListServerMail.Size = New System.Drawing.Size(822, 337)
        Me.ListServerMail.SmallImageList = Me.ImageList1
        Me.ListServerMail.TabIndex = 10
        Me.ListServerMail.UseCompatibleStateImageBehavior = False
        Me.ListServerMail.View = System.Windows.Forms.View.Details
        '
        'colIcon
        '
        Me.colIcon.Text = ""
        Me.colIcon.Width = 37
        '
        'colMailSize
        '
        Me.colMailSize.Text = "Size"
        Me.colMailSize.Width = 56
        '
        'colSender
        '
        Me.colSender.Text = "Sender"
        Me.colSender.Width = 91
        '
        'colSubject
        '
        Me.colSubject.Text = "Subject"
        Me.colSubject.Width = 220
        '
        'colTo
        '
        Me.colTo.Text = "To"
        Me.colTo.Width = 53
        '
        'colFilter
        '
        Me.colFilter.Text = "Filtered By"
        Me.colFilter.Width = 117
        '
        'colSenderEmail
        '
        Me.colSenderEmail.Text = "Email"
        Me.colSenderEmail.Width = 119
        '
        'colSenderName
        '
        Me.colSenderName.Text = "From"
        Me.colSenderName.Width = 170
        '
        'colAccnt
        '
        Me.colAccnt.Text = "A"
        Me.colAccnt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colAccnt.Width = 42
        '
        'colMsg
        '
        Me.colMsg.Text = "Msg"
        Me.colMsg.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colMsg.Width = 24
        '
        'colMsgN
        '
        Me.colMsgN.Text = "MsgNum"
        Me.colMsgN.Width = 42
        '
        'ctxRightClick
        '
        Me.ctxRightClick.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MarkAsJunkToolStripMenuItem, Me.MarkAsNotJunkToolStripMenuItem, Me.ToolStripSeparator14, Me.ctxReadMessage, Me.ctxViewSource, Me.ToolStripSeparator6, Me.ctxDownloadToInbox, Me.ctxBounceSelected, Me.ToolStripSeparator7, Me.BlockUnblockToolStripMenuItem, Me.ToolStripSeparator13, Me.UnsortedToolStripMenuItem, Me.ShowBayesAnalysisToolStripMenuItem, Me.CreateFilterFromMessageToolStripMenuItem, Me.ctxEditThisFilter, Me.ctxEditFilters})
        Me.ctxRightClick.Name = "ctxRightClick"
        Me.ctxRightClick.Size = New System.Drawing.Size(255, 316)
        '
        'MarkAsJunkToolStripMenuItem
        '
        Me.MarkAsJunkToolStripMenuItem.Image = My.Resources.Resources.yMail_Junk16
        Me.MarkAsJunkToolStripMenuItem.Name = "MarkAsJunkToolStripMenuItem"
        Me.MarkAsJunkToolStripMenuItem.Size = New System.Drawing.Size(254, 24)
        Me.MarkAsJunkToolStripMenuItem.Text = "Mark as Junk"
        '
        'MarkAsNotJunkToolStripMenuItem
        '
        Me.MarkAsNotJunkToolStripMenuItem.Image = My.Resources.Resources.yMail_OK_Menu
        Me.MarkAsNotJunkToolStripMenuItem.Name = "MarkAsNotJunkToolStripMenuItem"
        Me.MarkAsNotJunkToolStripMenuItem.Size = New System.Drawing.Size(254, 24)
        Me.MarkAsNotJunkToolStripMenuItem.Text = "Mark as Not Junk"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(251, 6)
        '
        'ctxReadMessage
        '
        Me.ctxReadMessage.Image = My.Resources.Resources.yMail_ReadMsg_Menu
        Me.ctxReadMessage.Name = "ctxReadMessage"
        Me.ctxReadMessage.Size = New System.Drawing.Size(254, 24)
        Me.ctxReadMessage.Text = "Read Message"
        '
        'ctxViewSource
        '
        Me.ctxViewSource.Image = My.Resources.Resources.yMail_Source_Menu
        Me.ctxViewSource.Name = "ctxViewSource"
        Me.ctxViewSource.Size = New System.Drawing.Size(254, 24)
        Me.ctxViewSource.Text = "View source"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(251, 6)
        '
        'ctxDownloadToInbox
        '
        Me.ctxDownloadToInbox.Name = "ctxDownloadToInbox"
        Me.ctxDownloadToInbox.Size = New System.Drawing.Size(254, 24)
        Me.ctxDownloadToInbox.Text = "Download copy to inbox"
        '
        'ctxBounceSelected
        '
        Me.ctxBounceSelected.Name = "ctxBounceSelected"
        Me.ctxBounceSelected.Size = New System.Drawing.Size(254, 24)
        Me.ctxBounceSelected.Text = "Bounce selected"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(251, 6)
        '
        'BlockUnblockToolStripMenuItem
        '
        Me.BlockUnblockToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BlockSendersAddressToolStripMenuItem, Me.UnblockSendersEmailToolStripMenuItem, Me.ToolStripSeparator8, Me.BlockSendersDomainToolStripMenuItem, Me.UnblockSendersDomainToolStripMenuItem, Me.ToolStripSeparator9, Me.BlockRecipientEmailToolStripMenuItem, Me.UnblockRecipientEmailToolStripMenuItem, Me.ToolStripSeparator10, Me.BlockRecipientDomainToolStripMenuItem, Me.UnblockRecipientDomainToolStripMenuItem, Me.ToolStripSeparator12, Me.IgnoreRecipientToolStripMenuItem, Me.DontIgnoreRecipientToolStripMenuItem})
        Me.BlockUnblockToolStripMenuItem.Name = "BlockUnblockToolStripMenuItem"
        Me.BlockUnblockToolStripMenuItem.Size = New System.Drawing.Size(254, 24)
        Me.BlockUnblockToolStripMenuItem.Text = "Block/Unblock"
        '
        'BlockSendersAddressToolStripMenuItem
        '
        Me.BlockSendersAddressToolStripMenuItem.Image = My.Resources.Resources.yMail_Block
        Me.BlockSendersAddressToolStripMenuItem.Name = "BlockSendersAddressToolStripMenuItem"
        Me.BlockSendersAddressToolStripMenuItem.Size = New System.Drawing.Size(258, 24)
        Me.BlockSendersAddressToolStripMenuItem.Text = "Block sender's email"
        '
        'UnblockSendersEmailToolStripMenuItem
        '
        Me.UnblockSendersEmailToolStripMenuItem.Image = My.Resources.Resources.yMail_OK_Menu
        Me.UnblockSendersEmailToolStripMenuItem.Name = "UnblockSendersEmailToolStripMenuItem"
        Me.UnblockSendersEmailToolStripMenuItem.Size = New System.Drawing.Size(258, 24)
        Me.UnblockSendersEmailToolStripMenuItem.Text = "Unblock sender's email"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(255, 6)
        '
        'BlockSendersDomainToolStripMenuItem
        '
        Me.BlockSendersDomainToolStripMenuItem.Image = My.Resources.Resources.yMail_Block
        Me.BlockSendersDomainToolStripMenuItem.Name = "BlockSendersDomainToolStripMenuItem"
        Me.BlockSendersDomainToolStripMenuItem.Size = New System.Drawing.Size(258, 24)
        Me.BlockSendersDomainToolStripMenuItem.Text = "Block sender's domain"
        '
        'UnblockSendersDomainToolStripMenuItem
        '
        Me.UnblockSendersDomainToolStripMenuItem.Image = My.Resources.Resources.yMail_OK_Menu
        Me.UnblockSendersDomainToolStripMenuItem.Name = "UnblockSendersDomainToolStripMenuItem"
        Me.UnblockSendersDomainToolStripMenuItem.Size = New System.Drawing.Size(258, 24)
        Me.UnblockSendersDomainToolStripMenuItem.Text = "Unblock sender's domain"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(255, 6)
        '
        'BlockRecipientEmailToolStripMenuItem
        '
        Me.BlockRecipientEmailToolStripMenuItem.Image = My.Resources.Resources.yMail_Block
        Me.BlockRecipientEmailToolStripMenuItem.Name = "BlockRecipientEmailToolStripMenuItem"
        Me.BlockRecipientEmailToolStripMenuItem.Size = New System.Drawing.Size(258, 24)
        Me.BlockRecipientEmailToolStripMenuItem.Text = "Block recipient's email"
        '
        'UnblockRecipientEmailToolStripMenuItem
        '
        Me.UnblockRecipientEmailToolStripMenuItem.Image = CType(resources.GetObject("UnblockRecipientEmailToolStripMenuItem.Image"), System.Drawing.Image)
        Me.UnblockRecipientEmailToolStripMenuItem.Name = "UnblockRecipientEmailToolStripMenuItem"
        Me.UnblockRecipientEmailToolStripMenuItem.Size = New System.Drawing.Size(258, 24)
        Me.UnblockRecipientEmailToolStripMenuItem.Text = "Unblock recipient's email"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(255, 6)
        '
        'BlockRecipientDomainToolStripMenuItem
        '
        Me.BlockRecipientDomainToolStripMenuItem.Image = My.Resources.Resources.yMail_Block
        Me.BlockRecipientDomainToolStripMenuItem.Name = "BlockRecipientDomainToolStripMenuItem"
        Me.BlockRecipientDomainToolStripMenuItem.Size = New System.Drawing.Size(258, 24)
        Me.BlockRecipientDomainToolStripMenuItem.Text = "Block recipient's domain"
        '
        'UnblockRecipientDomainToolStripMenuItem
        '
        Me.UnblockRecipientDomainToolStripMenuItem.Image = CType(resources.GetObject("UnblockRecipientDomainToolStripMenuItem.Image"), System.Drawing.Image)
        Me.UnblockRecipientDomainToolStripMenuItem.Name = "UnblockRecipientDomainToolStripMenuItem"
        Me.UnblockRecipientDomainToolStripMenuItem.Size = New System.Drawing.Size(258, 24)
        Me.UnblockRecipientDomainToolStripMenuItem.Text = "Unblock recipient's domain"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(255, 6)
        '
        'IgnoreRecipientToolStripMenuItem
        '
        Me.IgnoreRecipientToolStripMenuItem.Name = "IgnoreRecipientToolStripMenuItem"
        Me.IgnoreRecipientToolStripMenuItem.Size = New System.Drawing.Size(258, 24)
        Me.IgnoreRecipientToolStripMenuItem.Text = "Ignore Recipient"
        Me.IgnoreRecipientToolStripMenuItem.ToolTipText = "Leaves all messages to this address on the server"
        '
        'DontIgnoreRecipientToolStripMenuItem
        '
        Me.DontIgnoreRecipientToolStripMenuItem.Name = "DontIgnoreRecipientToolStripMenuItem"
        Me.DontIgnoreRecipientToolStripMenuItem.Size = New System.Drawing.Size(258, 24)
        Me.DontIgnoreRecipientToolStripMenuItem.Text = "Don't ignore recipient"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(251, 6)
        '
        'UnsortedToolStripMenuItem
        '
        Me.UnsortedToolStripMenuItem.Name = "UnsortedToolStripMenuItem"
        Me.UnsortedToolStripMenuItem.Size = New System.Drawing.Size(254, 24)
        Me.UnsortedToolStripMenuItem.Text = "Show Unsorted List"
        '
        'ShowBayesAnalysisToolStripMenuItem
        '
        Me.ShowBayesAnalysisToolStripMenuItem.Name = "ShowBayesAnalysisToolStripMenuItem"
        Me.ShowBayesAnalysisToolStripMenuItem.Size = New System.Drawing.Size(254, 24)
        Me.ShowBayesAnalysisToolStripMenuItem.Text = "Show Bayes analysis"
        '
        'CreateFilterFromMessageToolStripMenuItem
        '
        Me.CreateFilterFromMessageToolStripMenuItem.Name = "CreateFilterFromMessageToolStripMenuItem"
        Me.CreateFilterFromMessageToolStripMenuItem.Size = New System.Drawing.Size(254, 24)
        Me.CreateFilterFromMessageToolStripMenuItem.Text = "Create filter from message"
        '
        'ctxEditThisFilter
        '
        Me.ctxEditThisFilter.Image = My.Resources.Resources.yMail_Filter_Menu
        Me.ctxEditThisFilter.Name = "ctxEditThisFilter"
        Me.ctxEditThisFilter.Size = New System.Drawing.Size(254, 24)
        Me.ctxEditThisFilter.Text = "Edit this filter"
        '
        'ctxEditFilters
        '
        Me.ctxEditFilters.Image = My.Resources.Resources.yMail_Filters_Menu
        Me.ctxEditFilters.Name = "ctxEditFilters"
        Me.ctxEditFilters.Size = New System.Drawing.Size(254, 24)
        Me.ctxEditFilters.Text = "Edit filters"
        '
        'ImageList1
        '
        Me.ImageList1.Images.Add("fail", My.Resources.Resources.yMail_Junk16)
        Me.ImageList1.Images.Add("pass", My.Resources.Resources.yMail_OK_Menu)
        Me.ImageList1.Images.Add("block", My.Resources.Resources.yMail_Block16)
        Me.ImageList1.Images.Add("ignore", My.Resources.Resources.yMail_Ignore)
        Me.ImageList1.Images.Add("suspect", My.Resources.Resources.yMail_Suspect)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "fail")
        Me.ImageList1.Images.SetKeyName(1, "pass")
        Me.ImageList1.Images.SetKeyName(2, "block")
        Me.ImageList1.Images.SetKeyName(3, "ignore")
        Me.ImageList1.Images.SetKeyName(4, "suspect")
        '
        'tsMain
        '
        Me.tsMain.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.tsMain.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsMain.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbMailer, Me.tsbNewMail, Me.ToolStripSeparator1, Me.tsbSendRcv, Me.tsbSendRcvDel, Me.ToolStripSeparator4, Me.tsbScan, Me.tsbScanDel, Me.ToolStripSeparator3, Me.tsbFilters, Me.tsbSettings, Me.tsbContacts, Me.tsbRMP, Me.tsbCMS, Me.ToolStripButton5, Me.tsbHelp, Me.ToolStripSeparator15, Me.tsbClose, Me.tsbStop})
        Me.tsMain.Location = New System.Drawing.Point(0, 0)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.Size = New System.Drawing.Size(834, 39)
        Me.tsMain.TabIndex = 14
        Me.tsMain.Text = "ToolStrip1"
        '
        'tsbMailer
        '
        Me.tsbMailer.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMailer.Image = CType(resources.GetObject("tsbMailer.Image"), System.Drawing.Image)
        Me.tsbMailer.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMailer.Name = "tsbMailer"
        Me.tsbMailer.Size = New System.Drawing.Size(36, 36)
        Me.tsbMailer.Text = "Mailer"
        Me.tsbMailer.ToolTipText = "Switch to the mailer window"
        '
        'tsbNewMail
        '
        Me.tsbNewMail.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNewMail.Image = CType(resources.GetObject("tsbNewMail.Image"), System.Drawing.Image)
        Me.tsbNewMail.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNewMail.Name = "tsbNewMail"
        Me.tsbNewMail.Size = New System.Drawing.Size(36, 36)
        Me.tsbNewMail.Text = "New Mail"
        Me.tsbNewMail.ToolTipText = "Write a new email"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.AutoSize = False
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(16, 39)
        '
        'tsbSendRcv
        '
        Me.tsbSendRcv.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSendRcv.DropDownButtonWidth = 15
        Me.tsbSendRcv.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmSendOutbound, Me.tsmDLFromAllActive, Me.ToolStripSeparator2, Me.tsmSendRcvSelectedAccnt})
        Me.tsbSendRcv.Image = CType(resources.GetObject("tsbSendRcv.Image"), System.Drawing.Image)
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
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(294, 6)
        '
        'tsmSendRcvSelectedAccnt
        '
        Me.tsmSendRcvSelectedAccnt.Name = "tsmSendRcvSelectedAccnt"
        Me.tsmSendRcvSelectedAccnt.Size = New System.Drawing.Size(297, 22)
        Me.tsmSendRcvSelectedAccnt.Text = "Send/Receive from ..."
        '
        'tsbSendRcvDel
        '
        Me.tsbSendRcvDel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSendRcvDel.DropDownButtonWidth = 15
        Me.tsbSendRcvDel.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmSendRcvDelSpecific})
        Me.tsbSendRcvDel.Image = CType(resources.GetObject("tsbSendRcvDel.Image"), System.Drawing.Image)
        Me.tsbSendRcvDel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSendRcvDel.Name = "tsbSendRcvDel"
        Me.tsbSendRcvDel.Size = New System.Drawing.Size(52, 36)
        Me.tsbSendRcvDel.Text = "Send Receive Delete"
        Me.tsbSendRcvDel.ToolTipText = "Send/Receive and clear spam"
        '
        'tsmSendRcvDelSpecific
        '
        Me.tsmSendRcvDelSpecific.Name = "tsmSendRcvDelSpecific"
        Me.tsmSendRcvDelSpecific.Size = New System.Drawing.Size(248, 22)
        Me.tsmSendRcvDelSpecific.Text = "Send, receive and clear ..."
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.AutoSize = False
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(15, 39)
        '
        'tsbScan
        '
        Me.tsbScan.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbScan.DropDownButtonWidth = 15
        Me.tsbScan.Image = CType(resources.GetObject("tsbScan.Image"), System.Drawing.Image)
        Me.tsbScan.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbScan.Name = "tsbScan"
        Me.tsbScan.Size = New System.Drawing.Size(52, 36)
        Me.tsbScan.Text = "Scan"
        Me.tsbScan.ToolTipText = "Scan active accounts"
        '
        'tsbScanDel
        '
        Me.tsbScanDel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbScanDel.DropDownButtonWidth = 15
        Me.tsbScanDel.Image = CType(resources.GetObject("tsbScanDel.Image"), System.Drawing.Image)
        Me.tsbScanDel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbScanDel.Name = "tsbScanDel"
        Me.tsbScanDel.Size = New System.Drawing.Size(52, 36)
        Me.tsbScanDel.Text = "Scan Delete"
        Me.tsbScanDel.ToolTipText = "Delete spam from active accounts"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.AutoSize = False
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(15, 39)
        '
        'tsbFilters
        '
        Me.tsbFilters.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbFilters.DropDownButtonWidth = 15
        Me.tsbFilters.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmEditServerRules, Me.tsmEditLocalRules, Me.tsmReinforceFromVisible})
        Me.tsbFilters.Image = CType(resources.GetObject("tsbFilters.Image"), System.Drawing.Image)
        Me.tsbFilters.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbFilters.Name = "tsbFilters"
        Me.tsbFilters.Size = New System.Drawing.Size(52, 36)
        Me.tsbFilters.Text = "Filters"
        Me.tsbFilters.ToolTipText = "Filters"
        '
        'tsmEditServerRules
        '
        Me.tsmEditServerRules.Name = "tsmEditServerRules"
        Me.tsmEditServerRules.Size = New System.Drawing.Size(285, 22)
        Me.tsmEditServerRules.Text = "Edit Server Rules"
        '
        'tsmEditLocalRules
        '
        Me.tsmEditLocalRules.Name = "tsmEditLocalRules"
        Me.tsmEditLocalRules.Size = New System.Drawing.Size(285, 22)
        Me.tsmEditLocalRules.Text = "Edit Local Rules"
        '
        'tsmReinforceFromVisible
        '
        Me.tsmReinforceFromVisible.Name = "tsmReinforceFromVisible"
        Me.tsmReinforceFromVisible.Size = New System.Drawing.Size(285, 22)
        Me.tsmReinforceFromVisible.Text = "Reinforce from visible messages"
        '
        'tsbSettings
        '
        Me.tsbSettings.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSettings.DropDownButtonWidth = 15
        Me.tsbSettings.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmCheckUpdate, Me.DebugToolStripMenuItem})
        Me.tsbSettings.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbSettings.Image = CType(resources.GetObject("tsbSettings.Image"), System.Drawing.Image)
        Me.tsbSettings.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSettings.Name = "tsbSettings"
        Me.tsbSettings.Size = New System.Drawing.Size(52, 36)
        Me.tsbSettings.Text = "Settings"
        Me.tsbSettings.ToolTipText = "Settings"
        '
        'tsmCheckUpdate
        '
        Me.tsmCheckUpdate.Name = "tsmCheckUpdate"
        Me.tsmCheckUpdate.Size = New System.Drawing.Size(190, 22)
        Me.tsmCheckUpdate.Text = "Check for Update"
        '
        'DebugToolStripMenuItem
        '
        Me.DebugToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ViewLogFileToolStripMenuItem, Me.CheckForBetaVersionToolStripMenuItem})
        Me.DebugToolStripMenuItem.Name = "DebugToolStripMenuItem"
        Me.DebugToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.DebugToolStripMenuItem.Text = "Debug"
        '
        'ViewLogFileToolStripMenuItem
        '
        Me.ViewLogFileToolStripMenuItem.Name = "ViewLogFileToolStripMenuItem"
        Me.ViewLogFileToolStripMenuItem.Size = New System.Drawing.Size(225, 22)
        Me.ViewLogFileToolStripMenuItem.Text = "View Log File"
        '
        'CheckForBetaVersionToolStripMenuItem
        '
        Me.CheckForBetaVersionToolStripMenuItem.Name = "CheckForBetaVersionToolStripMenuItem"
        Me.CheckForBetaVersionToolStripMenuItem.Size = New System.Drawing.Size(225, 22)
        Me.CheckForBetaVersionToolStripMenuItem.Text = "Check for Beta Version"
        '
        'tsbContacts
        '
        Me.tsbContacts.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbContacts.Image = CType(resources.GetObject("tsbContacts.Image"), System.Drawing.Image)
        Me.tsbContacts.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbContacts.Name = "tsbContacts"
        Me.tsbContacts.Size = New System.Drawing.Size(36, 36)
        Me.tsbContacts.Text = "Contacts"
        Me.tsbContacts.ToolTipText = "Contacts"
        '
        'tsbRMP
        '
        Me.tsbRMP.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbRMP.Image = CType(resources.GetObject("tsbRMP.Image"), System.Drawing.Image)
        Me.tsbRMP.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbRMP.Name = "tsbRMP"
        Me.tsbRMP.Size = New System.Drawing.Size(36, 36)
        Me.tsbRMP.Text = "Reminders"
        Me.tsbRMP.ToolTipText = "Remind me please"
        '
        'tsbCMS
        '
        Me.tsbCMS.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbCMS.Image = CType(resources.GetObject("tsbCMS.Image"), System.Drawing.Image)
        Me.tsbCMS.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCMS.Name = "tsbCMS"
        Me.tsbCMS.Size = New System.Drawing.Size(36, 36)
        Me.tsbCMS.Text = "CMS"
        Me.tsbCMS.ToolTipText = "CMS"
        Me.tsbCMS.Visible = False
        '
        'ToolStripButton5
        '
        Me.ToolStripButton5.Name = "ToolStripButton5"
        Me.ToolStripButton5.Size = New System.Drawing.Size(6, 39)
        '
        'tsbHelp
        '
        Me.tsbHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbHelp.DropDownButtonWidth = 15
        Me.tsbHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmAbout, Me.RegisterToolStripMenuItem, Me.tsmYMailWebPage})
        Me.tsbHelp.Image = CType(resources.GetObject("tsbHelp.Image"), System.Drawing.Image)
        Me.tsbHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHelp.Name = "tsbHelp"
        Me.tsbHelp.Size = New System.Drawing.Size(52, 36)
        Me.tsbHelp.Text = "Help"
        Me.tsbHelp.ToolTipText = "Help"
        '
        'tsmAbout
        '
        Me.tsmAbout.Name = "tsmAbout"
        Me.tsmAbout.Size = New System.Drawing.Size(176, 22)
        Me.tsmAbout.Text = "About yMail2"
        '
        'tsmYMailWebPage
        '
        Me.tsmYMailWebPage.Name = "tsmYMailWebPage"
        Me.tsmYMailWebPage.Size = New System.Drawing.Size(176, 22)
        Me.tsmYMailWebPage.Text = "yMail web page"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.AutoSize = False
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(16, 39)
        '
        'tsbClose
        '
        Me.tsbClose.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbClose.DropDownButtonWidth = 16
        Me.tsbClose.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmQuit})
        Me.tsbClose.Image = CType(resources.GetObject("tsbClose.Image"), System.Drawing.Image)
        Me.tsbClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbClose.Name = "tsbClose"
        Me.tsbClose.Size = New System.Drawing.Size(53, 36)
        Me.tsbClose.Text = "Close"
        Me.tsbClose.ToolTipText = "Minimise to system tray"
        '
        'tsmQuit
        '
        Me.tsmQuit.Name = "tsmQuit"
        Me.tsmQuit.Size = New System.Drawing.Size(139, 22)
        Me.tsmQuit.Text = "Quit yMail"
        '
        'tsbStop
        '
        Me.tsbStop.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbStop.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbStop.Image = CType(resources.GetObject("tsbStop.Image"), System.Drawing.Image)
        Me.tsbStop.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbStop.Name = "tsbStop"
        Me.tsbStop.Size = New System.Drawing.Size(36, 36)
        Me.tsbStop.Text = "Stop"
        Me.tsbStop.ToolTipText = "Stop"
        Me.tsbStop.Visible = False
        '
        'ctxTray
        '
        Me.ctxTray.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowToolStripMenuItem, Me.ScanToolStripMenuItem, Me.ctxScanSpecific, Me.tsmReminders, Me.ToolStripSeparator16, Me.ctxSilent, Me.ToolStripSeparator5, Me.QuitToolStripMenuItem})
        Me.ctxTray.Name = "ctxTray"
        Me.ctxTray.Size = New System.Drawing.Size(168, 160)
        '
        'ShowToolStripMenuItem
        '
        Me.ShowToolStripMenuItem.Image = My.Resources.Resources.yMail_Scanner
        Me.ShowToolStripMenuItem.Name = "ShowToolStripMenuItem"
        Me.ShowToolStripMenuItem.Size = New System.Drawing.Size(167, 24)
        Me.ShowToolStripMenuItem.Text = "Show"
        '
        'ScanToolStripMenuItem
        '
        Me.ScanToolStripMenuItem.Image = My.Resources.Resources.yMail_Scan
        Me.ScanToolStripMenuItem.Name = "ScanToolStripMenuItem"
        Me.ScanToolStripMenuItem.Size = New System.Drawing.Size(167, 24)
        Me.ScanToolStripMenuItem.Text = "Scan"
        '
        'ctxScanSpecific
        '
        Me.ctxScanSpecific.Name = "ctxScanSpecific"
        Me.ctxScanSpecific.Size = New System.Drawing.Size(167, 24)
        Me.ctxScanSpecific.Text = "Scan Account"
        '
        'tsmReminders
        '
        Me.tsmReminders.Image = My.Resources.Resources.yMail_RMP
        Me.tsmReminders.Name = "tsmReminders"
        Me.tsmReminders.Size = New System.Drawing.Size(167, 24)
        Me.tsmReminders.Text = "Reminders"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(164, 6)
        '
        'ctxSilent
        '
        Me.ctxSilent.Name = "ctxSilent"
        Me.ctxSilent.Size = New System.Drawing.Size(167, 24)
        Me.ctxSilent.Text = "Silent"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(164, 6)
        '
        'QuitToolStripMenuItem
        '
        Me.QuitToolStripMenuItem.Image = CType(resources.GetObject("QuitToolStripMenuItem.Image"), System.Drawing.Image)
        Me.QuitToolStripMenuItem.Name = "QuitToolStripMenuItem"
        Me.QuitToolStripMenuItem.Size = New System.Drawing.Size(167, 24)
        Me.QuitToolStripMenuItem.Text = "Quit"
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.ContextMenuStrip = Me.ctxTray
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Visible = True
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(210, 6)
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 39)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.ListServerMail)
        Me.SplitContainer1.Panel1.Padding = New System.Windows.Forms.Padding(6, 6, 6, 2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtHeaders)
        Me.SplitContainer1.Panel2.Padding = New System.Windows.Forms.Padding(6, 2, 6, 6)
        Me.SplitContainer1.Size = New System.Drawing.Size(834, 486)
        Me.SplitContainer1.SplitterDistance = 345
        Me.SplitContainer1.TabIndex = 15
        '
        'txtHeaders
        '
        Me.txtHeaders.AcceptsReturn = True
        Me.txtHeaders.BackColor = System.Drawing.SystemColors.Window
        Me.txtHeaders.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtHeaders.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtHeaders.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.txtHeaders.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtHeaders.Location = New System.Drawing.Point(6, 2)
        Me.txtHeaders.MaxLength = 0
        Me.txtHeaders.Multiline = True
        Me.txtHeaders.Name = "txtHeaders"
        Me.txtHeaders.ReadOnly = True
        Me.txtHeaders.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtHeaders.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtHeaders.Size = New System.Drawing.Size(822, 129)
        Me.txtHeaders.TabIndex = 4
        Me.txtHeaders.Text = "Click an email in the list above to view the headers in this box." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'BackgroundWorker1
        '
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tssDownload, Me.tssUpload, Me.tssUpdate, Me.tssAutoScan})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 525)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(834, 29)
        Me.StatusStrip1.TabIndex = 16
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tssDownload
        '
        Me.tssDownload.AutoSize = False
        Me.tssDownload.Name = "tssDownload"
        Me.tssDownload.Size = New System.Drawing.Size(386, 24)
        Me.tssDownload.Spring = True
        Me.tssDownload.Text = "   "
        Me.tssDownload.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tssDownload.ToolTipText = "Download status"
        '
        'tssUpload
        '
        Me.tssUpload.AutoSize = False
        Me.tssUpload.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.tssUpload.Name = "tssUpload"
        Me.tssUpload.Size = New System.Drawing.Size(386, 24)
        Me.tssUpload.Spring = True
        Me.tssUpload.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tssUpload.ToolTipText = "Upload status"
        '
        'tssUpdate
        '
        Me.tssUpdate.Name = "tssUpdate"
        Me.tssUpdate.Size = New System.Drawing.Size(21, 24)
        Me.tssUpdate.Text = "   "
        '
        'tssAutoScan
        '
        Me.tssAutoScan.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.tssAutoScan.Name = "tssAutoScan"
        Me.tssAutoScan.Size = New System.Drawing.Size(25, 24)
        Me.tssAutoScan.Text = "   "
        Me.tssAutoScan.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TimerRunnerHandler
        '
        Me.TimerRunnerHandler.Interval = 1000
        '
        'RegisterToolStripMenuItem
        '
        Me.RegisterToolStripMenuItem.Name = "RegisterToolStripMenuItem"
        Me.RegisterToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.RegisterToolStripMenuItem.Text = "Register yMail2"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(834, 554)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.tsMain)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(4, 4)
        Me.MinimumSize = New System.Drawing.Size(686, 450)
        Me.Name = Modulename
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "yMail by Bluegate Labs"
        Me.ctxRightClick.ResumeLayout(False)
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        Me.ctxTray.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        Me.SplitContainer1.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
