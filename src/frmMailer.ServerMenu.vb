' Declares, for the mailer form, a set of context-menu items plus a private mailer object, all as
' WithEvents fields, so the form's own methods can respond to their events through Handles
' clauses.
#Region "Imports"
Imports System.ComponentModel
Imports System.Drawing
Imports Lorbeto
Imports SJVars
Imports SJZip
#End Region

Partial Friend Class frmMailer
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' These menu fields are Public, so any code holding the form can reach them; if one is
    ''' assigned a new item, its Handles-bound handlers follow to that new item.
    ''' </summary>
    Public WithEvents ctxServerBlockRecipientEmail As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ctxServerUnblockRecipientEmail As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ctxScanAccount As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ctxScanActive As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Separator fields raise no menu actions; they only split the menu into groups.
    ''' </summary>
    Public WithEvents ToolStripSeparator25 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ctxDelFrom As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ctxDelFromActive As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripSeparator26 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents ToolStripMenuItem12 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ctxRcv As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ctxRcvFromActive As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripSeparator27 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents ToolStripMenuItem15 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ctxRcvDel As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ctxRcvDelFromActive As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripSeparator28 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents ToolStripMenuItem18 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ctxBounceToSender As System.Windows.Forms.ToolStripMenuItem
#End Region

#Region "Declarations"

    ''' <summary>
    ''' Dim at class level makes this field Private; its Handles-bound handlers follow whatever
    ''' object it holds, so none run while it is Nothing.
    ''' </summary>
    Dim WithEvents cMailer As clsMailer

#End Region

End Class
