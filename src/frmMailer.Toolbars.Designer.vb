Partial Class frmMailer
    Inherits System.Windows.Forms.Form

    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tssLeft As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tssMiddle As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tssMiddle2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents txtSearchString As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents cmbTags As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents picMailHeader As System.Windows.Forms.PictureBox
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tsbScanner As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbNewMail As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbReply As System.Windows.Forms.ToolStripButton

    Friend WithEvents tsbPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbReadUnread As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbContacts As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbRMP As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbFilters As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents tsbSettings As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbSendRcv As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents tsbSendRcvDel As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents tsbHelp As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents tsmAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmEditServerFilters As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmEditLocalFilters As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmApplyInboxFilters As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmArchiveMail As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmImportMail As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmCreateFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmRescanAllFolders As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmMailMerge As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmSelectEarliestDupes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmSelectEmailsListedOnClipboard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlServerList As System.Windows.Forms.Panel
    Friend WithEvents cmdScan As System.Windows.Forms.Button
    Friend WithEvents cmdScanDel As System.Windows.Forms.Button

    Public WithEvents ListServerMail As System.Windows.Forms.ListView
    Public WithEvents _ListServerMail_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
    Public WithEvents _ListServerMail_ColumnHeader_2 As System.Windows.Forms.ColumnHeader
    Public WithEvents _ListServerMail_ColumnHeader_3 As System.Windows.Forms.ColumnHeader
    Public WithEvents _ListServerMail_ColumnHeader_4 As System.Windows.Forms.ColumnHeader
    Public WithEvents _ListServerMail_ColumnHeader_5 As System.Windows.Forms.ColumnHeader
    Public WithEvents _ListServerMail_ColumnHeader_6 As System.Windows.Forms.ColumnHeader
    Public WithEvents _ListServerMail_ColumnHeader_7 As System.Windows.Forms.ColumnHeader
    Public WithEvents _ListServerMail_ColumnHeader_8 As System.Windows.Forms.ColumnHeader
    Public WithEvents _ListServerMail_ColumnHeader_9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents splitpanelFoldersEvents As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitPanelMsgsPreview As System.Windows.Forms.SplitContainer
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents ctxRightClickTree As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ctxSearch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxEditSig As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ctxNewFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxExportMail As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator

End Class
