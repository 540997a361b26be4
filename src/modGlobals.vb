' Holds state shared across the whole client: folder paths, spam thresholds, registration details,
' and single shared instances of helpers and forms such as signatures, counters, the spell
' checker, the blocked list and the filter windows. The folder path strings have no value until
' they are assigned, so they must be set before code that reads them, such as attachment saving,
' runs. Objects declared As New are created with the module, while cAccounts and cSpeech stay
' Nothing until assigned.
Option Strict On
Option Explicit On

Imports SJVars.clsShared
Imports SJMail

Imports SJMail.modLoadSaveMsg
Imports System.Reflection

Public Module modGlobals

    Public cSpeech As Object
    Public ROOTMESSAGEFOLDER As String
    Public SPAMFOLDER As String
    Public TEMPFOLDER As String
    Public FILTERFOLDER As String
    Public DATAFOLDER As String
    Public FOLDER_LIST As String
    Public SNIPPETSFOLDER As String
    Public SNIPPETSFILE As String
    Public SIGSFOLDER As String
    Public AUTOREPLYFOLDER As String
    Public SpamCutoff As Single
    Public SaveToSpamFolderScore As Single
    Public CheckCount As Short
    Public MinCountAllowed As Short
    Public AppPath As String
    Public NoRMP As Boolean

    Public cSigs As New clsSigs
    Public cFolderSubs As New clsFolderSubs
    Public cCounters As New clsCounters

    Public RegName As String = ""
    Public RegSerial As String = ""
    Public Registered As Boolean = False

    Public WinsockSend As Boolean = True
    Public WinsockGet As Boolean = True

    ''' <summary>
    ''' Path settings store; modCMS reads its FilterFolder entry to place the CMS folder.
    ''' </summary>
    Public cPathSettings As New Spacejock.clsSettings(cLog)

    Public cSpell As New SJSpell.clsSpell

    Public cAccounts As clsAccounts

    Public SETTINGSFOLDER As String
    Public ATTACHMENTSFOLDER As String
    Public OUTBOXFOLDER As String
    Public SENTITEMSFOLDER As String
    Public INBOXFOLDER As String
    Public TRASHFOLDER As String
    Public ARCHIVEFOLDER As String

    Public fFilters As New frmFilters
    ''' <summary>
    ''' A second, separate frmFilters instance, so the two filter windows keep their own state.
    ''' </summary>
    Public fLocalFilters As New frmFilters
    Public fBayes As New frmBayesFilter
    Public cBlocked As New clsBlocked

End Module
