' Declares part of the main mail window: its toolbar, menu, list and status controls, the public
' events it raises for mail and scanning actions, and the private fields that track what the
' window is showing. Controls declared WithEvents can be bound to handlers with Handles clauses
' anywhere in this partial class. Other objects act on the form's requests by subscribing to its
' events. The fields keep the current message, sender, tag filter and search text between calls,
' so handlers that run at different times can share them.
Imports System.Threading
Imports SJZip
Imports SJSpell
Imports SJMail
Imports SJVars
Imports RMP3.clsRMP3.efPlayState
Imports SJSpeech
Imports System.Drawing.Drawing2D

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class frmMailer
    Inherits System.Windows.Forms.Form

#Region " Vars "

    ''' <summary>
    ''' This field is declared without WithEvents, so no Handles clause can bind to it; any handlers
    ''' for it have to be attached with AddHandler.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' With WithEvents, reassigning any of these fields moves its Handles-bound handlers to the new
    ''' control instance automatically.
    ''' </summary>
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents tsbExit As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents tsmQuitYMail As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tssRight As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsmSendOutbound As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmDLFromAllActive As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator29 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator30 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator31 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CheckForUpdatToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxAddBugTo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RescanToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewSourceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator32 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator33 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator34 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator35 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DownloadCopyToInboxToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReadAloudToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UseThisSendAccountToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmClearFilter As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ReplyWithToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmAuto1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmAuto2 As System.Windows.Forms.ToolStripMenuItem
#End Region

#Region " Subs and Functions "
    ''' <summary>
    ''' Like every Boolean field here, this starts as False until it is set.
    ''' </summary>
    Private IsInitializing As Boolean
    ''' <summary>
    ''' A field declared with Dim at class level is Private; it stays Nothing until it is assigned.
    ''' </summary>
    Dim cMime As clsMime
    ''' <summary>
    ''' Each event has its own named delegate type, which fixes the handler signature; raising an
    ''' event that has no subscribers does nothing.
    ''' </summary>
    Public Event ShowRMP As ShowRMPEventHandler
    Public Event UploadAndDownloadMail As UploadAndDownloadMailEventHandler
    Public Event DownloadMailNoUpload As DownloadMailNoUploadEventHandler
    Public Event DLWithClear As DLWithClearEventHandler
    Public Event DLFrom As DLFromEventHandler
    Public Event UploadMail As UploadMailEventHandler
    Public Event ShowScanner As ShowScannerEventHandler
    Public Event ShowSettings As ShowSettingsEventHandler
    Public Event UpDownWithClear As UpDownWithClearEventHandler
    Public Event UpDownWithClearFrom As UpDownWithClearFromEventHandler
    Public Event CheckForUpdate As CheckForUpdateEventHandler
    Public Event EditEvent As EditEventEventHandler
    Public Event DownloadCopyToInbox As DownloadCopyToInboxEventHandler
    Public Event ReadServerMessage As ReadServerMessageEventHandler
    Public Event ViewMessageSource As ViewMessageSourceEventHandler
    Public Event SubmitToSpamcop As SubmitToSpamcopEventHandler
    Public Event QuitProg As QuitProgEventHandler
    Public Event BounceMessage As BounceMessageEventHandler
    Public Event SendRcvDel As SendRcvDelEventHandler
    Public Event SendRcvDelSpecific As SendRcvDelSpecificEventHandler
    Public Event Scan As ScanEventHandler
    Public Event ScanSpecific As ScanSpecificEventHandler
    Public Event ScanDel As ScanDelEventHandler
    Public Event ScanDelSpecific As ScanDelSpecificEventHandler
    Public Event MarkServerMail As MarkServerMailEventHandler
    Public Event BlockOrUnblockRecip As BlockOrUnblockRecipEventHandler
    Private SuppressTagCombo As Boolean
    Private SuppressSearch As Boolean
    ''' <summary>
    ''' As a Const, this value is fixed at compile time and cannot change at run time; it is typed
    ''' Short, so it widens when compared with Integer counters.
    ''' </summary>
    Private Const MaxFolders As Short = 100
    Private FinishedDownloading As Boolean
    ''' <summary>
    ''' This field is public and writable, so other classes can read or change this count directly;
    ''' it starts at 0.
    ''' </summary>
    Public UnreadInCurrentFolder As Integer
    Public Loaded As Boolean
    Private ClickingURL As Boolean
    Private CurrentMessage As clsMessage
    Private CurrentSender As String
    Private CurrentFrom As String
    Private ScanningFolders As Boolean
    Private CurrentIcon As Short
    ''' <summary>
    ''' A Visual Basic Collection indexes its items from 1, not 0; this field stays Nothing until a
    ''' collection is created.
    ''' </summary>
    Private Caches As Collection
    Private TagFilter As String
    Private SearchString As String
    ''' <summary>
    ''' Rectangle is a value type, so this field starts as an empty rectangle rather than Nothing.
    ''' </summary>
    Private HighlightedRect As Rectangle
    ''' <summary>
    ''' There is a separate sorter field for each list, so each list can keep its own sort state;
    ''' each field stays Nothing until it is assigned.
    ''' </summary>
    Private lvwColumnSorter As Spacejock.clsListViewSort
    Private lvwServerSorter As Spacejock.clsListViewSort
    Private lvwEventSorter As Spacejock.clsListViewSort
#End Region

End Class
