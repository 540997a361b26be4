' Downloads mail from an account's POP3 server on a BackgroundWorker and reports every outcome
' through events. A public entry method stores the mode and options in fields, then BeginTransfer
' loads the account, creates a new connection and starts the worker. BGW_DoWork opens the inbox
' and branches on the mode. Each message goes through the filters before HeaderReceived,
' MessageReceived or SpecificMessage is raised. RetrieveMessage and UpdateMsgFields read the same
' connection and account fields, so a new call overwrites the settings that a running transfer is
' still reading.
Imports System.ComponentModel
Imports SJMail
Imports SJVars

Public Class clsGetMailNew
    Public Event HeaderReceived(ByVal Message As SJMail.clsMessage)
    Public Event MessageReceived(ByVal Message As SJMail.clsMessage)
    Public Event SpecificMessage(ByVal Message As SJMail.clsMessage)
    Public Event FinishedGettingSpecificMessage()
    Public Event Progress(ByVal strDetails As String, ByVal Counter As Integer)
    Public Event NumberMessagesFound(ByVal Servername As String, ByVal NumMessages As Integer)
    Public Event POPError(ByVal Servername As String, ByVal ProgressString As String)
    ''' <summary>
    ''' cPop3 is replaced on each transfer and BGW is recreated each time, so their WithEvents
    ''' handlers follow the current instance.
    ''' </summary>
    Private WithEvents cPop3 As SJMail.Pop3SSL.clsPOP3WithSSL
    Private WithEvents BGW As BackgroundWorker

    Public Event DoingServer(ByVal ServerString As String)
    Public Event TimedOut(ByVal Servername As String, ByVal TimeoutSeconds As Short)
    Public Event Finished(ByVal Servername As String, ByVal NumMsg As Integer)
    Public Event Cancelled(ByVal Servername As String)
    Public Event Busy()
    Public Event NoMailServer()
    Public Event DeletedSpam(ByVal SpamCount As Integer)
    Public Event NoMail(ByVal Servername As String)
    Public Event NoConnection()

    ''' <summary>
    ''' Filled by ReadAccountDetails before the worker starts; the worker, RetrieveMessage and
    ''' UpdateMsgFields all read these fields instead of taking parameters.
    ''' </summary>
    Dim cAccount As SJMail.clsAccount, cPop3Account As SJMail.clsServer, POP3Password As String = ""
    ''' <summary>
    ''' MsgNumToFetch matters only in DownloadSpecific mode; TotalMsgCount is reset to 0 by
    ''' BeginTransfer, so Finished reports 0 when the inbox never opens.
    ''' </summary>
    Dim MsgNumToFetch As Integer, DeleteSpam As Boolean, TotalMsgCount As Integer
    Private Enum eDoWhat
        DownloadHeaders = 1
        DownloadMessages = 2
        DownloadSpecific = 3
        DeleteAll = 4
    End Enum


    Dim Retrievemode As eDoWhat
    Dim MailTimeout As Short, SSL As Boolean
    Dim DeleteOnRetrieve As Boolean

    ''' <summary>
    ''' Closes the current connection under the running worker. The worker's Finally block still
    ''' raises Finished. Any exception is logged, not thrown, for example when no transfer has run
    ''' and cPop3Account is Nothing.
    ''' </summary>
    Public Sub Cancel()
        RaiseEvent Progress("Mail retrieval cancelled", 0)
        Try
            RaiseEvent Cancelled(cPop3Account.TitleAndUser)
            cPop3.CloseConnection()
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Passes True as AllAccounts so the account's CheckAcc flag cannot stop the deletion.
    ''' </summary>
    Public Sub DeleteAllMail(ByVal cAccount As SJMail.clsAccount)
        Retrievemode = clsGetMailNew.eDoWhat.DeleteAll
        BeginTransfer(cAccount.ID, True)
    End Sub
    Public Sub DeleteAllMail(ByVal AccountID As Integer)
        Retrievemode = clsGetMailNew.eDoWhat.DeleteAll
        BeginTransfer(AccountID, True)
    End Sub

    Public Sub GetSpecificMessage(ByVal cAccount As SJMail.clsAccount, ByVal MessageNum As Long)
        GetSpecificMessage(cAccount.ID, MessageNum)
    End Sub
    Public Sub GetSpecificMessage(ByVal AccountID As Integer, ByVal MessageNum As Long)
        clsShared.cSubs.BusyMouse()
        Retrievemode = clsGetMailNew.eDoWhat.DownloadSpecific
        ' The number is a POP3 message number, which starts at 1; the worker hands it straight to
        ' RetrieveMessage.
        MsgNumToFetch = MessageNum
        BeginTransfer(AccountID, True)
    End Sub

    ''' <summary>
    ''' AllAccounts becomes ForceCheck in ReadAccountDetails. Calling with False skips any account
    ''' whose CheckAcc is off.
    ''' </summary>
    Public Sub GetHeaders(ByVal AccountID As Integer, ByVal vDeleteSpam As Boolean, ByVal AllAccounts As Boolean)
        Retrievemode = clsGetMailNew.eDoWhat.DownloadHeaders
        DeleteSpam = vDeleteSpam
        BeginTransfer(AccountID, AllAccounts)
    End Sub
    Public Sub GetHeaders(ByVal cAccount As SJMail.clsAccount, ByVal vDeleteSpam As Boolean, ByVal AllAccounts As Boolean)
        Retrievemode = clsGetMailNew.eDoWhat.DownloadHeaders
        DeleteSpam = vDeleteSpam
        BeginTransfer(cAccount.ID, AllAccounts)
    End Sub

    Public Sub GetMessages(ByVal AccountID As Integer, ByVal vDeleteSpam As Boolean, ByVal AllAccounts As Boolean)
        Retrievemode = clsGetMailNew.eDoWhat.DownloadMessages
        DeleteSpam = vDeleteSpam
        BeginTransfer(AccountID, AllAccounts)
    End Sub
    Public Sub GetMessages(ByVal cAccount As SJMail.clsAccount, ByVal vDeleteSpam As Boolean, ByVal AllAccounts As Boolean)
        Retrievemode = clsGetMailNew.eDoWhat.DownloadMessages
        DeleteSpam = vDeleteSpam
        BeginTransfer(cAccount.ID, AllAccounts)
    End Sub


    Private Sub BeginTransfer(ByVal AccountID As Integer, ByVal AllAccounts As Boolean)

        TotalMsgCount = 0

        ' Returns without starting the worker when the account is missing, has no POP3 server or
        ' is skipped. ReadAccountDetails raises NoMailServer itself in each of those cases.
        If Not ReadAccountDetails(AccountID, AllAccounts) Then Exit Sub

        ' Captured once here, so changing the account setting during a transfer does not affect
        ' it.
        DeleteOnRetrieve = cPop3Account.DeleteOnRetrieve
        MailTimeout = clsShared.cSettings.sGet("MailTimeout", 30)

        ' A single-message fetch is not announced as a server pass, only as connection progress.
        If Retrievemode <> clsGetMailNew.eDoWhat.DownloadSpecific Then
            RaiseEvent DoingServer(cPop3Account.TitleAndUser)
        End If
        RaiseEvent Progress("Connecting to " & cPop3Account.TitleAndUser, 0)

        cPop3 = New SJMail.Pop3SSL.clsPOP3WithSSL(cPop3Account.Username, POP3Password, cPop3Account.Address, cPop3Account.Port, cPop3Account.SSLRqd)
        BGW = New BackgroundWorker
        BGW.WorkerReportsProgress = True
        BGW.WorkerSupportsCancellation = True
        ' Every event raised inside DoWork fires on the worker thread. Only text sent through
        ' ReportProgress arrives by way of BackgroundWorker's ProgressChanged.
        BGW.RunWorkerAsync()
        Exit Sub

    End Sub


    ''' <summary>
    ''' Falls out with the default False on every early Exit Function. Example: an account with
    ''' CheckAcc off and ForceCheck False raises NoMailServer, and no connection is made.
    ''' </summary>
    Private Function ReadAccountDetails(ByVal AccountID As Integer, ByVal ForceCheck As Boolean) As Boolean

        Dim HasFound As Boolean = False, Cancelled As Boolean, CalledPassword As String
        If cAccounts.Account(AccountID).ID <= 0 Then
            RaiseEvent NoMailServer()
            Exit Function
        Else
            cAccount = cAccounts.Account(AccountID)
            cPop3Account = cAccounts.Account(AccountID).POP3Server
            If cPop3Account Is Nothing Then
                clsShared.cLog.AddAction("POP3 account not defined", System.Reflection.MethodBase.GetCurrentMethod)
                RaiseEvent NoMailServer()
                Exit Function
            End If
            If Not cAccount.CheckAcc And Not ForceCheck Then
                RaiseEvent NoMailServer()
                Exit Function
            End If
            POP3Password = cPop3Account.Password
            ' An empty stored password prompts the user; unless HasFound is set, the typed text
            ' becomes the password for this transfer.
            If POP3Password = "" Then
                CalledPassword = clsShared.cGetPassword.GetPassword("", "Enter password for '" & cPop3Account.Username & "' on account '" & cPop3Account.TitleAndUser & "'", Cancelled, HasFound)
                If Not HasFound Then
                    POP3Password = CalledPassword
                    If Cancelled Then cPop3Account.Password = CalledPassword
                End If
            End If
        End If
        If cPop3Account.SSLRqd Then SSL = True
        ReadAccountDetails = True
    End Function

    Private Sub BGW_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles BGW.DoWork
        Dim Message As SJMail.clsMessage, i As Integer
        ' A handler of FinishedGettingSpecificMessage may start the next transfer, which replaces
        ' cPop3, so this worker closes its own connection.
        Dim ThisPop3 As SJMail.Pop3SSL.clsPOP3WithSSL = cPop3

        Try
            ' If the inbox does not open, no branch runs and only Finished fires, with a count of
            ' 0.
            If cPop3.OpenInbox Then
                TotalMsgCount = cPop3.MessageCount
                ' Raised before the mode branch, so a DeleteAll also reports how many messages it
                ' is about to remove.
                RaiseEvent NumberMessagesFound(cPop3Account.TitleAndUser, TotalMsgCount)

                If Retrievemode = clsGetMailNew.eDoWhat.DeleteAll Then
                    cPop3.DeleteAllEmail()
                ElseIf Retrievemode = clsGetMailNew.eDoWhat.DownloadSpecific Then
                    RetrieveMessage(MsgNumToFetch)
                ElseIf Retrievemode = clsGetMailNew.eDoWhat.DownloadHeaders Or Retrievemode = clsGetMailNew.eDoWhat.DownloadMessages Then
                    If TotalMsgCount = 0 Then
                        BGW.ReportProgress(0, New Object() {"No mail on this account"})
                        RaiseEvent NoMail(cPop3Account.TitleAndUser)
                    Else
                        ' POP3 numbers messages from 1, so i is passed directly as the server
                        ' message number.
                        For i = 1 To TotalMsgCount
                            BGW.ReportProgress(0, New Object() {"Getting header " & i & " of " & TotalMsgCount})

                            ' True asks for the header only, the same flag CreateFromText gets;
                            ' RetrieveMessage passes False for the whole message.
                            If cPop3.NextEmail(True, i) Then
                                Message = New SJMail.clsMessage
                                Message.CreateFromText(cPop3.MessageData, True)
                                UpdateMsgFields(Message, i)

                                fFilters.CheckMessage(Message, True)
                                ' Deleted or blocked messages are removed from the server only
                                ' when DeleteSpam is set; otherwise they still reach the caller as
                                ' headers. Ignored messages are never fully downloaded.
                                If Message.Deleted Or Message.BlockedSender Or Message.BlockedRecip Then
                                    'remove on server (DeleteEmail)
                                    If DeleteSpam Then
                                        cPop3.DeleteEmail()
                                        RaiseEvent DeletedSpam(1)
                                    Else
                                        RaiseEvent HeaderReceived(Message)
                                    End If
                                ElseIf Message.Ignored Then
                                    RaiseEvent HeaderReceived(Message)
                                ElseIf Retrievemode = clsGetMailNew.eDoWhat.DownloadMessages Then
                                    'Actually get message, instead of just retrieving the header
                                    RetrieveMessage(i)
                                Else
                                    BGW.ReportProgress(0, New Object() {"Passed message " & i & " of " & TotalMsgCount})
                                    RaiseEvent HeaderReceived(Message)
                                End If

                            End If
                        Next
                    End If
                End If
            End If
        Catch ex As Exception
            ' The error text goes to the caller instead of propagating, and Finally still closes
            ' the connection and raises Finished.
            RaiseEvent POPError(cPop3Account.TitleAndUser, ex.Message)
        Finally
            ThisPop3.CloseConnection()
            RaiseEvent Finished(cPop3Account.TitleAndUser, TotalMsgCount)
        End Try
    End Sub

    Private Sub RetrieveMessage(ByVal MsgIndex As Integer)
        ' When NextEmail returns False, the message is skipped and no event is raised for it.
        If cPop3.NextEmail(False, MsgIndex) Then
            Dim Message As New SJMail.clsMessage

            Message.CreateFromText(cPop3.MessageData, False)
            fFilters.CheckMessage(Message, False)
            ' Local filters run only when the server-side filters left no destination folder.
            If Message.DestFolder = "" Then
                fLocalFilters.CheckMessage(Message, False)
            End If

            UpdateMsgFields(Message, MsgIndex)
            If Retrievemode = clsGetMailNew.eDoWhat.DownloadSpecific Then
                'we need to handle the display with a Specific Message Event, rather than
                'a normal message event, because in this mode we are also showing the message
                'when it is done
                RaiseEvent SpecificMessage(Message)
                ' The caller gets SpecificMessage and then FinishedGettingSpecificMessage. The
                ' existing note in BGW_DoWork explains why a handler may start another transfer at
                ' this point.
                RaiseEvent FinishedGettingSpecificMessage()
            Else
                RaiseEvent MessageReceived(Message)
                If Not Message.Ignored AndAlso DeleteOnRetrieve Then
                    'only delete email from server if we've allowed it through
                    'i.e. user pause command might stop the download of emails,
                    'but we don't want to delete them from the server if paused
                    cPop3.DeleteEmail()
                End If
            End If
        End If
    End Sub
    Private Sub cPop3_Progress(ByVal strDetails As String, ByVal Counter As Integer) Handles cPop3.Progress
        RaiseEvent Progress(strDetails, Counter)
    End Sub

    Private Sub BGW_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BGW.ProgressChanged
        ' UserState is the one-element Object array built in BGW_DoWork; element 0 holds the text
        ' and the counter is always 0.
        RaiseEvent Progress(e.UserState(0), 0)
    End Sub

    Private Sub BGW_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BGW.RunWorkerCompleted

    End Sub

    Private Sub UpdateMsgFields(ByRef cMessage As SJMail.clsMessage, ByVal MsgIndex As Integer)
        Try
            cMessage.RemoveReceiveDate()
            ' Year-month-day with a 24-hour clock, so these strings sort in time order when
            ' compared as text.
            cMessage.ReceiveDate = Format(Now, "yyyy-MM-dd HH:mm:ss")

            cMessage.FromAccountID = cAccount.ID
            cMessage.Read = False
            ' Converts bytes to whole kilobytes, for example 5,000 bytes gives 4.88, which rounds
            ' to 5.
            cMessage.Size = Math.Round(cPop3.MessageSize / 1024, 0)
            cMessage.MessageNumThisAcc = MsgIndex
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub


End Class
