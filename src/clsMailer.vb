' Fills the folder list and message list of a mail view by raising events for a listener to
' handle, rather than touching controls itself. PopulateFolders reports the root folder and each
' subfolder, then signals completion. PopulateFromCache walks a message cache and passes each
' message through AddMessage_Renamed for the read, priority, tag and search filters. It also
' collects tags into TagsSeen and reports progress and unread totals. StopPopulating sets a flag
' that the cache loop checks around each message, so a listener can stop a long fill between
' messages.
Imports SJMail.Constants
Imports Spacejock
Imports SJVars
Imports SJVars.clsShared

Friend Class clsMailer

    Private Const Modulename As String = "clsMailer"
    Public Event ClearFolders()
    Public Event AddFolder(ByVal DisplayText As String, ByVal DiskPath As String)
    Public Event FinishedAddingFolders()
    Public Event Progress(ByVal Counter As Integer, ByVal Total As Integer)

    Public Event ClearMessages()
    Public Event AddMessage(ByVal cMessage As SJMail.clsMessage, ByVal CurrentNumber As Integer, ByVal TotalCount As Integer)
    Public Event SomeUnreadMessages()
    Public Event NoUnreadMessages()
    Public Event FinishedAddingMessages(ByVal UnreadCount As Integer, ByVal MostRecentUnread As Integer)
    Public Event FolderMessageCount(ByVal MessageCount As Integer)

    ''' <summary>
    ''' Set True at the start of PopulateFromCache and False at ExitNow, on both normal finish and
    ''' cancel.
    ''' </summary>
    Public AddingMessages As Boolean

    Private CancelPopulate As Boolean
    Public TagsSeen As New Collection

    Public Sub StopPopulating()

        CancelPopulate = True

    End Sub

    Public Sub PopulateFolders(ForceReload As Boolean)
        RaiseEvent ClearFolders()
        ' Delete the cached list if force populate.
        If ForceReload Then
            cFile.EraseFile(FOLDER_LIST)
        End If

        Dim SubFolder As New Collection

        Try
            ' The root entry is raised before the subfolder lookup, so it appears even if that
            ' lookup fails.
            RaiseEvent AddFolder("Folders", ROOTMESSAGEFOLDER)

            cFolderSubs.FillMailFolders(SubFolder)
            Dim DiskPath As String
            Dim DisplayText As String
            Dim FolderName As String
            For Each FolderName In SubFolder
                ' Blank names are skipped; the display text is the last folder of the name, and
                ' the path is built under ROOTMESSAGEFOLDER.
                If FolderName.Trim <> "" Then
                    DisplayText = cFile.LastFolder(FolderName)
                    DiskPath = IO.Path.Combine(ROOTMESSAGEFOLDER, FolderName)
                    RaiseEvent AddFolder(DisplayText, DiskPath)
                End If
            Next


            RaiseEvent FinishedAddingFolders()

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            ' Also raised after an error, so the listener is told the list is finished either way.
            RaiseEvent FinishedAddingFolders()
        End Try

    End Sub

    Public Sub PopulateFromCache(Cache As clsCache, ByVal UnreadOnly As Boolean, ByVal HighOnly As Boolean, ByVal TagFilter As String, ByVal SearchString As String)
        On Error GoTo ErrorHandler

        Dim cMessage As SJMail.clsMessage

        cSubs.BusyBGmouse()

        Dim Msgcount As Integer
        Dim TotalCount As Integer
        Dim Zipped As Boolean
        ' Reset here so a stop requested during an earlier fill does not cancel this one.
        CancelPopulate = False

        AddingMessages = True

        RaiseEvent ClearMessages()
        RaiseEvent FolderMessageCount(Cache.Count)

        ' TagsSeen is rebuilt for each fill from every message in the cache, whether or not it
        ' passes the filters.
        EmptyTags()
        TotalCount = Cache.Count

        RaiseEvent Progress(0, TotalCount)

        Dim UnreadCount As Integer
        Dim MostRecentUnread As Integer

        Dim NotifiedUnread As Boolean

        For Each cMessage In Cache.MailCol

            Msgcount = Msgcount + 1

            ' Cancelling jumps to ExitNow, which skips NoUnreadMessages and FinishedAddingMessages
            ' but still clears AddingMessages and restores the mouse.
            If CancelPopulate Then
                Spacejock.cDelay.RegularDoEvents()
                GoTo ExitNow
            End If

            If cMessage.Zipped Then Zipped = True Else Zipped = False

            If SearchString <> "" Then
                ' With a search, the cached entry is replaced by the header read from its file,
                ' because the search in AddMessage_Renamed looks in Headers.
                cMessage = SJMail.modLoadSaveMsg.ReadMessageHeader(IO.Path.Combine(Cache.CachePath, cMessage.Filename))
            End If

            AddToSeenTags(cMessage.Tags)
            AddMessage_Renamed(cMessage, Msgcount, TotalCount, UnreadOnly, HighOnly, TagFilter, SearchString, MostRecentUnread, UnreadCount, NotifiedUnread)

            If CancelPopulate Then
                Spacejock.cDelay.RegularDoEvents()
                GoTo ExitNow
            End If

            ' Progress is reported every 50 messages: with 120 messages the listener sees 0, 50
            ' and 100 of 120, but not 120.
            If Msgcount Mod 50 = 0 Then
                RaiseEvent Progress(Msgcount, TotalCount)
            End If
        Next

        If NotifiedUnread = False Then
            RaiseEvent NoUnreadMessages()
        End If

        RaiseEvent FinishedAddingMessages(UnreadCount, MostRecentUnread)

ExitNow:
        AddingMessages = False

        Spacejock.cDelay.DoEvents()

        cSubs.NormalMouse()

        Exit Sub

ErrorHandler:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next

    End Sub


    Private Sub AddMessage_Renamed(ByRef cMessage As SJMail.clsMessage, ByVal MsgNum As Integer, ByVal MsgCount As Integer, ByVal UnreadOnly As Boolean, ByVal HighOnly As Boolean, ByVal TagFilter As String, ByVal SearchString As String,
                           ByRef MostRecentUnread As Integer, ByRef UnreadCount As Integer, ByRef NotifiedUnread As Boolean)

        On Error GoTo ErrorHandler

        ' Passes when both flags are off, when UnreadOnly is set and the message is unread, or
        ' when HighOnly is set and it is unread and high priority. E.g. HighOnly alone hides read
        ' messages and unread normal-priority ones.
        If (HighOnly And cMessage.HighPriority And Not cMessage.Read) Or (UnreadOnly And Not cMessage.Read) Or ((Not UnreadOnly) And (Not HighOnly)) Then

            Dim ReadState As Boolean = cMessage.Read

            If cMessage.Read = False Then
                ' Counted before the tag and search checks, so UnreadCount can include messages
                ' that are not added to the list.
                UnreadCount += 1
                ' A missing receive date is filled from the file date, or from the current time if
                ' there is no filename, in a form DateValue can parse; this changes the message
                ' object itself.
                If cMessage.ReceiveDate = "" Then
                    If cMessage.Filename = "" Then
                        cMessage.ReceiveDate = Format(Now, "yyyy-MM-dd HH:mm:ss")
                    Else
                        cMessage.ReceiveDate = Format(cFile.FileDate(cMessage.Filename), "yyyy-MM-dd HH:mm:ss")
                    End If
                End If

                ' DateValue drops the time, so MostRecentUnread holds the whole OLE Automation day
                ' number of the newest unread message's date.
                If CLng(DateValue(cMessage.ReceiveDate).ToOADate) > MostRecentUnread Then
                    MostRecentUnread = CLng(DateValue(cMessage.ReceiveDate).ToOADate)
                End If

            End If

            cMessage.Colour = SetAgeColour(cMessage)

            If cMessage.TagsPresent(TagFilter) Then
                If SearchString = "" Or InStr(1, cMessage.Headers, SearchString, CompareMethod.Text) > 0 Then
                    RaiseEvent AddMessage(cMessage, MsgNum, MsgCount)
                End If
            End If

            If Not cMessage.Read Then

                ' NotifiedUnread is passed by reference across the whole fill, so
                ' SomeUnreadMessages fires at most once per fill.
                If NotifiedUnread = False Then
                    RaiseEvent SomeUnreadMessages()
                    NotifiedUnread = True
                End If
            End If

        End If
        Exit Sub


ErrorHandler:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next

    End Sub

    Private Sub EmptyTags()

        TagsSeen.Clear()

    End Sub

    Public Sub AddToSeenTags(ByVal Tags As String)


        On Error GoTo ErrorHandler

        ' Tags are comma-separated, and empty pieces such as those from ",," are skipped.
        Dim TagList() As String = Split(Tags, ",")
        Dim Index As Short

        For Index = 0 To UBound(TagList)
            If TagList(Index) <> "" Then
                ' Each tag is also its own Collection key, and checking Contains first avoids the
                ' duplicate-key error from Add. Collection keys ignore case, so "Work" and "work"
                ' are kept once.
                If Not TagsSeen.Contains(TagList(Index)) Then
                    TagsSeen.Add(TagList(Index), TagList(Index))
                End If
            End If
        Next
        Exit Sub


ErrorHandler:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next

    End Sub

    Public Function SetAgeColour(cMessage As SJMail.clsMessage) As Color
        Try

            ' Cutoffs are checked oldest first: a date before AgeCut(3) gets AgeColour(3), then
            ' dates on or before AgeCut(2), then AgeCut(1), and anything newer gets AgeColour(0).
            ' If the date cannot be parsed, the error is logged and the default Color is returned.
            If DateValue(cMessage.ReceiveDate) < AgeCut(3) Then
                Return AgeColour(3)
            ElseIf DateValue(cMessage.ReceiveDate) <= AgeCut(2) Then
                Return AgeColour(2)
            ElseIf DateValue(cMessage.ReceiveDate) <= AgeCut(1) Then
                Return AgeColour(1)
            Else
                Return AgeColour(0)
            End If

        Catch ex As Exception
            SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)

        End Try
    End Function

End Class
