' Declares the controls of a Windows Forms settings dialog (tab pages, list views, text boxes,
' check boxes, buttons and menus) and the disposal of its component container, plus a few
' form-level state fields. Dispose releases the designer's component container before handing off
' to the base Form cleanup. The fields after the designer region are the form's own state, and all
' of them start at their type defaults (Nothing, False or 0). With Option Strict Off, late binding
' and implicit narrowing conversions compile here, so a type mismatch surfaces at run time rather
' than at build time.
Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmSettings
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	''' <summary>
	''' Disposing is True only on an explicit Dispose call, so managed components are released only
	''' then and never during finalization.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			' components stays Nothing when no designer component needed a container, so the check
			' avoids a NullReferenceException on dispose.
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		' Runs whether Disposing is True or False, so the base Form always gets to release its
		' window handle and its own resources.
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	''' <summary>
	''' ToolTip1 is declared without WithEvents, so no Handles clause can bind to its events.
	''' </summary>
	Public ToolTip1 As System.Windows.Forms.ToolTip
	''' <summary>
	''' WithEvents lets Handles clauses wire event handlers to these fields, and assigning a new
	''' control to such a field moves those handlers to the new control.
	''' </summary>
	Public WithEvents lstLanguages As System.Windows.Forms.ListBox
	Public WithEvents _FraContainer_4 As System.Windows.Forms.GroupBox
	Public WithEvents cmdEditSignature As System.Windows.Forms.Button
	Public WithEvents txtSig As System.Windows.Forms.TextBox
	Public WithEvents _FraContainer_5 As System.Windows.Forms.GroupBox
	Public WithEvents cmdHelp As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents txtAccTitle As System.Windows.Forms.TextBox
	Public WithEvents txtAccDisplayName As System.Windows.Forms.TextBox
	Public WithEvents txtAccReplyAddress As System.Windows.Forms.TextBox
	Public WithEvents chkUseServer As System.Windows.Forms.CheckBox
	Public WithEvents Label28 As System.Windows.Forms.Label
	Public WithEvents Label14 As System.Windows.Forms.Label
	Public WithEvents Label12 As System.Windows.Forms.Label
	Public WithEvents PanelAccounts As System.Windows.Forms.GroupBox
	Public WithEvents optMailerFirst As System.Windows.Forms.RadioButton
	Public WithEvents optScannerFirst As System.Windows.Forms.RadioButton
	Public WithEvents txtSeconds As System.Windows.Forms.TextBox
	Public WithEvents chkAutoDelete As System.Windows.Forms.CheckBox
	Public WithEvents chkAudio As System.Windows.Forms.CheckBox
	Public WithEvents chkStartMinimised As System.Windows.Forms.CheckBox
	Public WithEvents txtBouncePrefix As System.Windows.Forms.TextBox
	Public WithEvents txtBounceSubject As System.Windows.Forms.TextBox
	Public WithEvents chkScanOnStartup As System.Windows.Forms.CheckBox
	Public WithEvents chkDisableReadFromServer As System.Windows.Forms.CheckBox
	Public WithEvents txtTimeout As System.Windows.Forms.TextBox
	Public WithEvents chkRetrieveOnStartup As System.Windows.Forms.CheckBox
	Public WithEvents txtMaxSize As System.Windows.Forms.TextBox
	Public WithEvents Label9 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents Label22 As System.Windows.Forms.Label
	Public WithEvents Label23 As System.Windows.Forms.Label
	Public WithEvents Label24 As System.Windows.Forms.Label
	Public WithEvents Label25 As System.Windows.Forms.Label
	Public WithEvents txtAge3 As System.Windows.Forms.TextBox
	Public WithEvents txtAge2 As System.Windows.Forms.TextBox
	''' <summary>
	''' These Friend fields are visible across the whole assembly, while the Public fields above are
	''' visible to any code that holds the form.
	''' </summary>
	Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
	Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
	Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
	Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
	Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
	Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
	Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
	Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
	Friend WithEvents Panel3 As System.Windows.Forms.Panel
	Friend WithEvents Panel0 As System.Windows.Forms.Panel
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Friend WithEvents Panel2 As System.Windows.Forms.Panel
	Friend WithEvents TabPage8 As System.Windows.Forms.TabPage
	Friend WithEvents cmdSaveAcct As System.Windows.Forms.Button
	Friend WithEvents cmbSMTP As System.Windows.Forms.ComboBox
	Friend WithEvents cmbPOP3 As System.Windows.Forms.ComboBox
	Friend WithEvents TabPage9 As System.Windows.Forms.TabPage
	Friend WithEvents ListPOP3 As System.Windows.Forms.ListView
	Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
	Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
	Friend WithEvents ListSMTP As System.Windows.Forms.ListView
	Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
	Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
	Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
	Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
	Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
	Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
	Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
	Friend WithEvents cmdAddPOP3 As System.Windows.Forms.Button
	Friend WithEvents cmdAddSMTP As System.Windows.Forms.Button
	Friend WithEvents cmdDelSMTP As System.Windows.Forms.Button
	Friend WithEvents cmdDeletePOP3 As System.Windows.Forms.Button
	Friend WithEvents Panel5 As System.Windows.Forms.Panel
	Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
	Friend WithEvents AccountsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents AddToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
	Friend WithEvents MoveToTopToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents MoveToBottomToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents PanelAccount As System.Windows.Forms.Panel
	Friend WithEvents ClickToAddNewAccounToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
#End Region 
	
	''' <summary>
	''' Constant holding the class's own name as a string.
	''' </summary>
	Const Modulename As String = "frmSettings"
	Dim IsInitializing As Boolean 'used when the form loads in order to show what is set
	
	''' <summary>
	''' Stays Nothing until an array is assigned, so indexing it earlier throws a
	''' NullReferenceException.
	''' </summary>
	Private txtAge() As System.Windows.Forms.TextBox
	''' <summary>
	''' Same rule as txtAge: this array must be created and filled before any element is read.
	''' </summary>
	Private ColourPanels() As System.Windows.Forms.Panel
	''' <summary>
	''' A 16-bit value that defaults to 0, so it ranges from -32768 to 32767 and overflows if a
	''' larger number is assigned.
	''' </summary>
	Dim CurrentAccount As Short
	''' <summary>
	''' Public and False by default, so code that holds the form can read it after the dialog
	''' closes.
	''' </summary>
	Public ChangesMade As Boolean
	''' <summary>
	''' Class-level Dim is Private, and this flag starts as False.
	''' </summary>
	Dim SuppressChange As Boolean
End Class
