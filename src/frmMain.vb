' Declares the designer-managed half of the main mail form: its constructor, its Dispose override,
' the controls the designer creates, and the private state fields the rest of the class uses. The
' constructor builds every control through InitializeComponent. Dispose releases the designer's
' component container before the base form tears down. The controls are declared WithEvents so
' that handler methods elsewhere in the class can bind to their events with Handles clauses. The
' fields after the region hold the flags, counters and collections shared by those handlers.
Imports SpaceUtilities.HeaderAnalysis
Imports SpaceUtilities.PathFunctions
Imports System.Globalization.CultureInfo
Imports System.Runtime.InteropServices
Imports SJMail
Imports System.Threading

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form


#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' Every control field below stays Nothing until InitializeComponent runs, so no code may touch
    ''' the controls before this constructor body has executed.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Managed members are released only on an explicit Dispose (Disposing is True), not from
        ' the finalizer. The Nothing check covers a form whose designer never created the
        ' container.
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs whatever Disposing is, so the form's own window resources are
        ' released on both paths.
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' WithEvents timers let Tick handlers be attached with Handles; the designer creates the
    ''' instances, and these fields stay Nothing until then.
    ''' </summary>
    Public WithEvents TimerMidnight As System.Windows.Forms.Timer
	Public WithEvents TimerDelayedStart As System.Windows.Forms.Timer
	Public WithEvents TimerUpdateCheck As System.Windows.Forms.Timer
	Public WithEvents TimerAutoScan As System.Windows.Forms.Timer
	Public WithEvents TimerIconFlash As System.Windows.Forms.Timer
	Public WithEvents colIcon As System.Windows.Forms.ColumnHeader
	Public WithEvents colMailSize As System.Windows.Forms.ColumnHeader
	Public WithEvents colSenderName As System.Windows.Forms.ColumnHeader
	Public WithEvents colSubject As System.Windows.Forms.ColumnHeader
	Public WithEvents colFilter As System.Windows.Forms.ColumnHeader
	Public WithEvents colTo As System.Windows.Forms.ColumnHeader
	Public WithEvents colAccnt As System.Windows.Forms.ColumnHeader
    Public WithEvents colMsg As System.Windows.Forms.ColumnHeader
    Public WithEvents colMsgN As System.Windows.Forms.ColumnHeader
    ''' <summary>
    ''' Column header fields above are attached to this list view by the designer, and their order
    ''' there sets the column order shown.
    ''' </summary>
    Public WithEvents ListServerMail As System.Windows.Forms.ListView
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents UnblockRecipientEmailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UnblockRecipientDomainToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents IgnoreRecipientToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DontIgnoreRecipientToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowBayesAnalysisToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreateFilterFromMessageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxEditThisFilter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxEditFilters As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxRightClick As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmReminders As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents colSenderEmail As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSender As System.Windows.Forms.ColumnHeader
    ''' <summary>
    ''' The worker's DoWork runs off the UI thread, so its handler must not touch controls such as
    ''' the list view or the status labels directly.
    ''' </summary>
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tssUpload As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tssDownload As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tssAutoScan As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tssUpdate As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents DebugToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewLogFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckForBetaVersionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UnsortedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TimerRunnerHandler As System.Windows.Forms.Timer
    Friend WithEvents RegisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Dim MainFormText As String = ""
#End Region

    Const Modulename As String = "frmMain"
    Private CurrentDay As Short
    ''' <summary>
    ''' This object is built during field initialization, which runs inside the constructor before
    ''' InitializeComponent, so it exists before any control does; being WithEvents, it can raise
    ''' events into this form.
    ''' </summary>
    Private WithEvents cGetMail As New clsGetMailNew()

    Private EventPopupShown As Boolean
    Private UpcomingPopupShown As Boolean
    Private RMPStarted As Boolean
    ''' <summary>
    ''' Unlike the collections below, this one is not created here and is Nothing until some code
    ''' assigns it.
    ''' </summary>
    Private AllEvents As Collection
    Dim Runnerfile As String = ""

    Private Const ProgName As String = "yMail2"
    Private RunOnExit As String
    Private Const RegShortCode As String = "YML2"

    ''' <summary>
    ''' Collections created at declaration always start empty, never Nothing, for each new form
    ''' instance.
    ''' </summary>
    Private colCountPerAccount As New Collection
    Private CurrentAccID As Integer
    Private StartOnID As Integer
    Private StopOnID As Integer

    Private ViewSource As Boolean
    Private ViewMessage As Boolean
    Private DownloadMessage As Boolean
    Private ForwardToSpamcop As Boolean

    Private RefreshInterval As Short
    Private Autodelete As Boolean, AutoRetrieve As Boolean
    Private TimerCount As Short

    Private mvarChecking As Boolean
    Private Sending As Boolean
    Private Download As Boolean
    Private DeleteMail As Boolean
    ''' <summary>
    ''' These Short counters are checked on every addition in VB, so incrementing one past 32767
    ''' raises an OverflowException instead of wrapping.
    ''' </summary>
    Private MailCount As Short
    Private GoodMailCount As Short
    ''' <summary>
    ''' Doubles carry no integer overflow check, so these running totals keep counting where a Short
    ''' would fail.
    ''' </summary>
    Private SpamsDeleted As Double, TotalSpamsDeleted As Double

    Private ShowingBusyIcon As Boolean
    Private colHeaders As New Collection
    Private DeleteSpam As Boolean
    Private AllAccountsBlank As Boolean
    Private ClickedMessageID As String
    Private MakeNoise As Boolean

    Private NewMail As Boolean

    Private Const MinWidth As Short = 7668
    Private Const Minheight As Short = 7300

    ''' <summary>
    ''' One sorter instance lives as long as the form, so the sort state it holds persists between
    ''' sorts.
    ''' </summary>
    Private lvwColumnSorter As New Spacejock.clsListViewSort
    ''' <summary>
    ''' Starts empty for each form instance and is only filled by code that adds to it.
    ''' </summary>
    Private MsgsToDownload As New Collection

End Class
