Imports Microsoft.VisualBasic
Imports System
Imports System.Drawing
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Lorbeto.Windows.Forms.Controls
Imports System.Threading

Partial Class frmMailer
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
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
    Public WithEvents TimerSpecialCounts As System.Windows.Forms.Timer
    Public WithEvents TimerSearchString As System.Windows.Forms.Timer
    Public WithEvents TimerTags As System.Windows.Forms.Timer
    Public WithEvents _ListEvents_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
    Public WithEvents _ListEvents_ColumnHeader_2 As System.Windows.Forms.ColumnHeader
    Public WithEvents _ListEvents_ColumnHeader_3 As System.Windows.Forms.ColumnHeader
    Public WithEvents ListEvents As System.Windows.Forms.ListView


#End Region
#Region "finished"
    Public WithEvents TimerIconFlasher As System.Windows.Forms.Timer
#End Region
#Region "main"
    Public WithEvents picMailFooter As System.Windows.Forms.PictureBox
    Public WithEvents txtMessage As System.Windows.Forms.RichTextBox
    Public WithEvents PanelPreview As System.Windows.Forms.Panel
    Public WithEvents colIcon As System.Windows.Forms.ColumnHeader
    Public WithEvents colSize As System.Windows.Forms.ColumnHeader
    Public WithEvents colFrom As System.Windows.Forms.ColumnHeader
    Public WithEvents colSubject As System.Windows.Forms.ColumnHeader
    Public WithEvents colRcvd As System.Windows.Forms.ColumnHeader
    Public WithEvents colSent As System.Windows.Forms.ColumnHeader
    Public WithEvents colBayes As System.Windows.Forms.ColumnHeader
    Public WithEvents ListView1 As System.Windows.Forms.ListView
    Public WithEvents TreeView1 As System.Windows.Forms.TreeView
#End Region
End Class
