Imports SJMail
Imports System
Imports System.Threading
Imports System.Windows.Forms
Imports System.Net.Mail

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    Public WithEvents txtHeaders As System.Windows.Forms.TextBox

    Private WithEvents fSendmail As clsSendmailWrapperNew
    ''' <summary>
    ''' Its EditEvent and DownloadCopyToInbox events are handled in the form's other part, and
    ''' callers check fMailerLoaded before using it.
    ''' </summary>
    Private WithEvents fMailer As frmMailer

    ''' <summary>
    ''' It may be Nothing, so callers check RMPStarted, or NoRMP and Nothing, before calling it.
    ''' </summary>
    Private WithEvents RMP As RMP3lib.RMPLibrary.clsComponent

End Class
