' Keeps an in-memory index of the messages in one mail folder and saves it as an XML cache file
' inside that folder. FillCache is the entry point. It lists the folder's .eml and .zip files and
' loads the saved cache once per session. It then drops entries whose file is gone or whose date
' moved, reads headers for new files and finally scans each archive through CacheZippedFiles. The
' mark and remove methods edit entries in place and set the shared Dirty flag, which WriteCache
' checks so the file is rewritten only after a change unless forced.
Imports System.IO
Imports ICSharpCode.SharpZipLib.Zip
Imports Spacejock
Imports SJVars.clsShared
Imports SJZip
Imports SJMail
Imports SJMail.modLoadSaveMsg

Class clsCache

    ''' <summary>
    ''' CacheVer is written into every saved file, and ReadCache discards any file whose stored
    ''' version is lower, forcing a rebuild from the folder's files.
    ''' </summary>
    Private Const CacheVer As Int16 = 10
    Private Const CacheVerMin As Int16 = 10

    Public Event Status(ByVal StatusMessage As String)
    ''' <summary>
    ''' Set by changes to MailCol that should reach disk; WriteCache skips writing while it is False
    ''' unless forced.
    ''' </summary>
    Private mvarDirty As Boolean
    ''' <summary>
    ''' Loose messages are keyed by their bare file name, while CacheZippedFiles keys messages
    ''' inside an archive by "*" followed by the entry's file name, so the two kinds can't collide.
    ''' </summary>
    Public MailCol As New Collection
    Private mvarCacheDiskPath As String
    Private mvarCacheMailFolder As String
    Private mvarCacheFilename As String
    ''' <summary>
    ''' Filling is True only while FillCache runs; Filled becomes True only when a fill finishes
    ''' without an exception and goes back to False in Clear.
    ''' </summary>
    Private Filling As Boolean
    Private Filled As Boolean

    Private Property Dirty() As Boolean
        Get
            Dirty = mvarDirty
        End Get
        Set(ByVal va As Boolean)
            mvarDirty = va
        End Set
    End Property

    Private ReadOnly Property CacheFileWithPath() As String
        Get
            CacheFileWithPath = Path.Combine(mvarCacheDiskPath, mvarCacheFilename)
        End Get
    End Property

    Public ReadOnly Property CacheFilling() As Boolean
        Get
            CacheFilling = Filling
        End Get
    End Property

    Public ReadOnly Property CacheFilled() As Boolean
        Get
            CacheFilled = Filled
        End Get
    End Property

    Public ReadOnly Property CachePath() As String
        Get
            CachePath = mvarCacheDiskPath
        End Get
    End Property

    Public ReadOnly Property MailFolderName() As String
        Get
            MailFolderName = mvarCacheMailFolder
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Count = MailCol.Count
        End Get
    End Property

    ''' <summary>
    ''' An index past the end returns an empty clsMessage instead of raising, so a caller holding a
    ''' stale position gets a blank message; Collection indexes start at 1.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal Index As Integer) As clsMessage
        Get
            If Index > MailCol.Count Then
                Return New clsMessage
            Else
                Return DirectCast(MailCol.Item(Index), clsMessage)
            End If
        End Get
    End Property

    ''' <summary>
    ''' An unknown key also yields an empty message rather than an error.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal Key As String) As clsMessage
        Get
            If MailCol.Contains(Key) Then
                Return DirectCast(MailCol.Item(Key), clsMessage)
            Else
                Return New clsMessage
            End If
        End Get
    End Property

    Public Function Contains(ByVal Key As String) As Boolean
        Return MailCol.Contains(Key)
    End Function

    ''' <summary>
    ''' Only the cache file is erased; the message files themselves stay in the folder.
    ''' </summary>
    Private Sub DeleteDiskCache()
        'ready to delete cache, but just in case, return if nothing set
        If mvarCacheDiskPath = "" Then Exit Sub
        cFile.EraseFile(CacheFileWithPath)
    End Sub

    ''' <summary>
    ''' With bDeleteDiskCache False, pending changes are written first, and this must happen before
    ''' the path fields are blanked below, because WriteCache refuses to write without a disk path.
    ''' </summary>
    Public Sub Clear(ByVal bDeleteDiskCache As Boolean)
        ' Any failure is logged and execution resumes at the next statement, so the reset below
        ' still runs.
        On Error GoTo ProcError

        If bDeleteDiskCache = True Then
            DeleteDiskCache()
        Else
            'write current cache if dirty to store...
            WriteCache(False)
        End If

        'continue with cache resets. - we aren't checking the other folders,
        'and want to d/c this one anyway so stuff can update....

        MailCol.Clear()
        mvarCacheDiskPath = ""
        mvarCacheMailFolder = ""
        mvarCacheFilename = ""
        Filled = False
        Dirty = False


        Exit Sub
ProcError:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Unlike Clear, the folder path and file name are kept, so a later FillCache or WriteCache
    ''' still targets the same folder.
    ''' </summary>
    Public Sub Reset()
        DeleteDiskCache()
        MailCol.Clear()
        Dirty = False
    End Sub

    ''' <summary>
    ''' Any exception is logged and leaves Filled unchanged, while Filling is cleared on both the
    ''' normal and the error path.
    ''' </summary>
    Public Sub FillCache(ByVal MailFolderName As String, ByVal DiskPath As String)
        Dim cMessage As clsMessage
        Dim ts As TimeSpan
        Dim MaildirFiles As Collection
        Dim MaildirFile As String
        Dim MaildirFileDate As DateTime
        Dim EmlFilename As String
        Dim ZipFiles As Collection
        Dim ObsoleteEmlFiles As Collection
        Dim FileCount As Integer
        Dim FileNum As Integer

        Try
            Filling = True
            ' Path and file name must be set before CacheFileWithPath and CachePath are used
            ' below.
            mvarCacheDiskPath = cFile.AddSlashIfMissing(DiskPath)
            mvarCacheFilename = "cache2.xml"
            mvarCacheMailFolder = MailFolderName

            ' Tolerance for comparing a file's modification time with the cached one; differences
            ' of up to two seconds count as unchanged.
            ts = New TimeSpan(0, 0, 0, 2)
            MaildirFiles = New Collection

            'find all the filenames in the inbox + read/replied subfolders
            ZipFiles = New Collection
            ObsoleteEmlFiles = New Collection

            RaiseEvent Status("Scanning mail folder")
            cDelay.DoEvents()

            ' Starts clean, and each later branch that changes MailCol sets it again.
            Dirty = False

            ' Both lists hold bare file names, which is what the cache keys and the Contains
            ' checks below compare against.
            cFile.FillFiles(CachePath, "*.EML", MaildirFiles)
            cFile.FillFiles(CachePath, "*.ZIP", ZipFiles)

            cDelay.DoEvents()

            FileCount = MaildirFiles.Count
            If FileCount > 100 Then
                RaiseEvent Status("Found " & FileCount & " messages")
                cDelay.DoEvents()
            End If

            ' A non-empty collection means a refresh of a folder already loaded this session, so
            ' the saved file isn't reread.
            If MailCol.Count = 0 Then   '...eg new session, not refresh
                'fill the cache collection with the msgs in the index file (if available)
                If cFile.FileExists(CacheFileWithPath) Then
                    ReadCache()
                End If
            End If

            'check directory listing vs the cached listing
            ' add messages shown in the cache, but not in the inbox to the obsolete emails collection
            '     we may need to remove these msgs from the cache
            ' remove the files which are in the inbox AND in the cache from the inbox collection
            '     these shares are already cached properly
            ' then process whatever is left in the inbox collection, on the basis they aren't in the cache
            '     eg they are new emails
            If MailCol.Count > 0 Then
                ' Zipped entries are only checked for a missing archive here. CacheZippedFiles checks
                ' them against the archive's date and size instead.
                For Each cMessage In MailCol
                    ' FileNum counts only loose messages, matching FileCount, which also counts
                    ' only .eml files.
                    If Not cMessage.Zipped Then
                        EmlFilename = cFile.FileOnly(cMessage.Filename)
                        FileNum += 1
                        If MaildirFiles.Contains(EmlFilename) Then
                            MaildirFileDate = cFile.FileDate(cMessage.Filename)

                            ' Example: cached 10:00:00 against 10:00:03 on disk is three seconds
                            ' apart, so the entry is dropped and the name stays in MaildirFiles to
                            ' be reread as new below; at 10:00:01 the entry is kept and the name
                            ' is taken off the list of files to read.
                            If cMessage.FileDate.Subtract(MaildirFileDate) > ts Then
                                ObsoleteEmlFiles.Add(EmlFilename)
                            ElseIf MaildirFileDate.Subtract(cMessage.FileDate) > ts Then
                                ObsoleteEmlFiles.Add(EmlFilename)
                            Else
                                MaildirFiles.Remove(EmlFilename)
                            End If

                        Else
                            'cached msg isn't in inbox -> add to obsolete emails collection
                            If EmlFilename <> "" Then
                                ObsoleteEmlFiles.Add(EmlFilename)
                            End If
                        End If

                        If FileNum Mod 50 = 0 Then
                            RaiseEvent Status("Scanned " & FileNum & "/" & FileCount & " messages")
                            cDelay.RegularDoEvents()
                        End If

                    ElseIf Not ZipFiles.Contains(cFile.FileOnly(cMessage.ZipContainer)) Then
                        ' An archived message whose archive is no longer in the folder is dropped
                        ' under its "*" key.
                        ObsoleteEmlFiles.Add("*" & cFile.FileOnly(cMessage.Filename))
                    End If
                Next

                If ObsoleteEmlFiles.Count > 0 Then
                    Dirty = True
                End If

                ' Removal waits until the loop over MailCol has finished; each pass removes the
                ' first name (index 1) until the list is empty.
                While ObsoleteEmlFiles.Count > 0
                    MailCol.Remove(ObsoleteEmlFiles(1))
                    ObsoleteEmlFiles.Remove(1)
                End While

                'fill the cache with any new mails not in the cache
                FileCount = MaildirFiles.Count
                ' After the removals, MaildirFiles holds only files that are new or whose date
                ' changed.
                FileNum = 0
                If MaildirFiles.Count > 0 Then
                    RaiseEvent Status("Caching " & FileCount & " new messages")
                    cDelay.DoEvents()
                    Dirty = True

                    For Each MaildirFile In MaildirFiles
                        FileNum += 1

                        If MaildirFile <> "" Then
                            'newload message header, no combine
                            EmlFilename = Path.Combine(CachePath, MaildirFile)
                            ' The header is read from disk into a new clsMessage, and AddNewMsg
                            ' replaces any entry already under the same key.
                            cMessage = ReadMessageHeader(EmlFilename)

                            'add this instance to cache collection (changed to not unread only)
                            AddNewMsg(cMessage, True)

                            If FileNum Mod 50 = 0 Then
                                RaiseEvent Status("Caching " & FileNum & "/" & FileCount & " new messages")
                                cDelay.RegularDoEvents()
                            End If

                        End If
                    Next
                End If

            Else
                'untested wt no cache file.
                Dirty = True

                ' No saved entries exist, so every .eml file found is read from disk.
                MailCol.Clear()

                FileNum = 0
                FileCount = MaildirFiles.Count
                For Each MaildirFile In MaildirFiles
                    FileNum += 1

                    If MaildirFile <> "" Then
                        'newload message header, no combine
                        cMessage = ReadMessageHeader(Path.Combine(CachePath, MaildirFile))

                        'add this instance to cache collection (changed to not unread only)
                        AddNewMsg(cMessage)

                        If FileNum Mod 50 = 0 Then
                            RaiseEvent Status("Caching " & FileNum & "/" & FileCount & " new messages")
                            cDelay.DoEvents()
                        End If
                    End If
                Next
            End If

            MaildirFiles.Clear()

            ' Archives are scanned after loose files on both paths, so zipped entries are
            ' reconciled even without a saved cache.
            For Each MaildirFile In ZipFiles
                CacheZippedFiles(Path.Combine(CachePath, MaildirFile))
            Next

            RaiseEvent Status("")

            cDelay.DoEvents()

            ' These two lines are skipped if anything above throws. The error is logged and
            ' Filling is cleared.
            Filling = False
            Filled = True


        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            Filling = False
        End Try
    End Sub

    Private Sub AddCachedMsg(ByVal cMessage As clsMessage)
        AddCachedMsg(cMessage, False)
    End Sub

    ''' <summary>
    ''' An existing entry with the same key is removed first, so the new message replaces it instead
    ''' of raising a duplicate-key error.
    ''' </summary>
    Private Sub AddCachedMsg(ByVal cMessage As clsMessage, ByVal SuppressDuplicates As Boolean)
        Dim EmlName As String

        EmlName = cFile.FileOnly(cMessage.Filename)

        ' A blank name can't serve as a key, so the message is logged and left out.
        If EmlName = "" Then
            cLog.AddAction("Mail file blank for mail " & cMessage.Filename)
        Else
            If MailCol.Contains(EmlName) Then
                MailCol.Remove(EmlName)
            End If

            MailCol.Add(cMessage, EmlName)
        End If

    End Sub

    ''' <summary>
    ''' Dirty isn't set here; FillCache sets it itself before adding new messages.
    ''' </summary>
    Public Sub AddNewMsg(ByVal cMessage As clsMessage, Optional ByVal SuppressDuplicates As Boolean = False)
        AddCachedMsg(cMessage)
    End Sub

    Public Sub RemoveMsg(ByVal cMessage As clsMessage)
        Dim MsgKey As String = cFile.FileOnly(cMessage.Filename)
        ' Builds the same "*" key CacheZippedFiles uses for messages inside an archive.
        If cMessage.Zipped Then MsgKey = "*" & MsgKey
        If MailCol.Contains(MsgKey) Then
            MailCol.Remove(MsgKey)
            Dirty = True
        End If
    End Sub

    ''' <summary>
    ''' Looks up only the loose-message key, with no "*" prefix.
    ''' </summary>
    Public Sub RemoveByFilename(ByVal MsgFilename As String)
        If MailCol.Contains(cFile.FileOnly(MsgFilename)) Then
            MailCol.Remove(cFile.FileOnly(MsgFilename))
            Dirty = True
        End If
    End Sub

    ''' <summary>
    ''' The key is the bare file name, so a full path and a plain name reach the same entry; errors
    ''' are swallowed so a call for a message that has vanished does nothing.
    ''' </summary>
    Public Sub MarkMsgReadUnread(ByVal MsgFilename As String, ByVal AsRead As Boolean)
        Dim EmlFilename As String

        Try
            EmlFilename = SJVars.clsShared.cFile.FileOnly(MsgFilename)
            If MailCol.Contains(EmlFilename) Then
                MailCol.Item(EmlFilename).Read = AsRead
                Dirty = True
            End If
        Catch ex As Exception
            'can sometimes apply to a deleted msg
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern as MarkMsgReadUnread: look up by bare file name, change one field, mark the
    ''' cache dirty.
    ''' </summary>
    Public Sub MarkMsgPriority(ByVal MsgFilename As String, ByVal AsHigh As Boolean)
        Try
            If MailCol.Contains(SJVars.clsShared.cFile.FileOnly(MsgFilename)) Then
                MailCol.Item(SJVars.clsShared.cFile.FileOnly(MsgFilename)).HighPriority = AsHigh
                Dirty = True
            End If
        Catch ex As Exception
            'can sometimes apply to a deleted msg
        End Try
    End Sub

    ''' <summary>
    ''' Same lookup as above; only the Replied flag changes.
    ''' </summary>
    Public Sub MarkMsgRepliedOrNot(ByVal MsgFilename As String, ByVal Replied As Boolean)
        Try
            If MailCol.Contains(SJVars.clsShared.cFile.FileOnly(MsgFilename)) Then
                MailCol.Item(SJVars.clsShared.cFile.FileOnly(MsgFilename)).Replied = Replied
                Dirty = True
            End If
        Catch ex As Exception
            'can sometimes apply to a deleted msg
        End Try
    End Sub

    ''' <summary>
    ''' Same lookup as above; the whole tag string is replaced.
    ''' </summary>
    Public Sub ChangeTags(ByVal MsgFilename As String, ByVal NewTags As String)
        Try
            If MailCol.Contains(SJVars.clsShared.cFile.FileOnly(MsgFilename)) Then
                MailCol.Item(SJVars.clsShared.cFile.FileOnly(MsgFilename)).Tags = NewTags
                Dirty = True
            End If
        Catch ex As Exception
            'can sometimes apply to a deleted msg
        End Try
    End Sub

    ''' <summary>
    ''' EvenIfUnchanged True writes the file even when Dirty is False.
    ''' </summary>
    Public Sub WriteCache(ByVal EvenIfUnchanged As Boolean)
        'dont write it if its not been modified OR if theres no filename bought in for it.
        If (EvenIfUnchanged = False And Dirty = False) Then
            cLog.AddAction("Cache for '" & mvarCacheMailFolder & "' is unchanged and force write is off.")
            Exit Sub
        End If

        Dim sbBuilder As System.Text.StringBuilder
        Dim msg As clsMessage
        Dim cacheIDX As Int16
        Dim ex As Exception


        Try
            If mvarCacheDiskPath = "" Then
                cLog.AddAction("Cache for '" & mvarCacheMailFolder & "' is ready to write, but there's no filename.")
                Exit Sub
            End If

            ' Cleared before the file is written; an exception below is only logged and does not
            ' set it back.
            Dirty = False

            'squish any existing cache file...
            cFile.EraseFile(CacheFileWithPath)

            'return if nothing to write
            If MailCol.Count = 0 Then Exit Sub
            ' Reached only with entries; an empty collection returns earlier and leaves no cache
            ' file, because the old one was already erased.
            sbBuilder = New Text.StringBuilder

            sbBuilder.Append("<?xml version=""1.0"" encoding=""utf8""?>" & vbCrLf)
            sbBuilder.Append("<YMAILCACHE>" & vbCrLf)
            ' The version and folder path head the file; ReadCache uses the version to reject
            ' older files and the folder to rebuild each full file name.
            sbBuilder.Append("	" & cHtml.EncloseInt(CacheVer, "<CACHEVER>", "</CACHEVER>") & vbCrLf)
            sbBuilder.Append("	" & cHtml.Enclose(mvarCacheDiskPath, "<MSGFOLDER>", "</MSGFOLDER>") & vbCrLf)
            sbBuilder.Append("	<MESSAGES>" & vbCrLf)

            For Each msg In MailCol
                cacheIDX = cacheIDX + 1
                sbBuilder.Append("	<MESSAGE>" & vbCrLf)

                ' Only the bare file name is stored; ReadCache puts the saved folder in front of
                ' it.
                sbBuilder.AppendLine("		" & cHtml.Enclose(cFile.FileOnly(msg.Filename), "<Filename>", "</Filename>"))
                sbBuilder.AppendLine("		" & cHtml.EncloseFloat(msg.Size, "<SIZE>", "</SIZE>"))
                ' Optional elements (Bayes, Read, Replied, HighPriority, HasAttachment, Tags and
                ' the zip details) are written only when set, keeping each record short.
                If msg.Bayes <> 0 Then
                    sbBuilder.Append("		" & cHtml.EncloseFloat(msg.Bayes, "<Bayes>", "</Bayes>") & vbCrLf)
                End If
                ' Stored to whole seconds, and the dropped fraction stays within the two-second
                ' tolerance FillCache applies.
                sbBuilder.AppendLine("		" & cHtml.Enclose(Format(msg.FileDate, "yyyy-MM-dd HH:mm:ss"), "<Filedate>", "</Filedate>"))
                sbBuilder.AppendLine("		" & cHtml.Enclose(msg.SendDate, "<SendDate>", "</SendDate>"))
                sbBuilder.AppendLine("		" & cHtml.Enclose(msg.ReceiveDate, "<ReceiveDate>", "</ReceiveDate>"))
                If msg.Read = True Then
                    sbBuilder.AppendLine("		" & cHtml.EncloseBool(msg.Read, "<Read>", "</Read>"))
                End If
                If msg.Replied = True Then
                    sbBuilder.Append("		" & cHtml.EncloseBool(msg.Replied, "<Replied>", "</Replied>") & vbCrLf)
                End If
                If msg.HighPriority = True Then
                    sbBuilder.Append("		" & cHtml.EncloseBool(msg.HighPriority, "<HighPriority>", "</HighPriority>") & vbCrLf)
                End If
                If msg.HasAttachment = True Then
                    sbBuilder.Append("		" & cHtml.EncloseBool(msg.HasAttachment, "<HasAttachment>", "</HasAttachment>") & vbCrLf)
                End If
                sbBuilder.Append("		" & cHtml.Enclose(msg.EncodedFrom, "<From>", "</From>") & vbCrLf)
                sbBuilder.Append("		" & cHtml.Enclose(msg.EncodedTo_Email, "<To>", "</To>") & vbCrLf)
                sbBuilder.Append("		" & cHtml.Enclose(msg.MessageID, "<MessageID>", "</MessageID>") & vbCrLf)
                If msg.Tags <> "" Then
                    sbBuilder.Append("		" & cHtml.Enclose(msg.Tags, "<Tags>", "</Tags>") & vbCrLf)
                End If
                sbBuilder.Append("		" & cHtml.Enclose(msg.EncodedSubject, "<Subject>", "</Subject>") & vbCrLf)
                If msg.Zipped Then
                    sbBuilder.Append("		" & cHtml.Enclose(cFile.FileOnly(msg.ZipContainer), "<ZipFile>", "</ZipFile>") & vbCrLf)
                    sbBuilder.Append("		" & cHtml.EncloseBool(msg.Zipped, "<Zipped>", "</Zipped>") & vbCrLf)
                End If

                sbBuilder.Append("	</MESSAGE>" & vbCrLf)

            Next

            sbBuilder.Append("	</MESSAGES>" & vbCrLf)
            sbBuilder.Append("</YMAILCACHE>" & vbCrLf)

            ' The whole document is built in memory and written in one call to the file erased
            ' above.
            cFile.WriteTextFile(CacheFileWithPath, sbBuilder.ToString(), True)

        Catch ex
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Loads MailCol from the saved file; because of On Error with Resume Next, a failing statement
    ''' is logged and the rest still runs.
    ''' </summary>
    Private Sub ReadCache()
        On Error GoTo ProcError

        Dim buf As String = ""
        Dim BasePathLoc As Int16
        Dim lrec() As String
        Dim rec As String
        Dim msg As clsMessage
        Dim FN As String
        Dim IDX As Integer
        Dim Mailfolder As String

        ' Mid counts from 1, so starting at the root's length plus 2 skips the root and one
        ' separator; for example, a root of "C:\Mail" (7 characters) gives 9, and
        ' "C:\Mail\Inbox\a.eml" becomes "Inbox\a.eml".
        BasePathLoc = Len(ROOTMESSAGEFOLDER) + 2
        MailCol.Clear()

        cFile.ReadTextFile(CacheFileWithPath, buf)

        ' A lower version erases the file and returns with MailCol empty, so FillCache then reads
        ' every message from disk.
        If cHtml.ExtractInt(buf, "<CACHEVER>", "</CACHEVER>") < CacheVer Then
            cFile.EraseFile(CacheFileWithPath)
            Exit Sub
        End If

        Mailfolder = cHtml.ExtractBetweenTags(buf, "<MSGFOLDER>", "</MSGFOLDER>")
        Mailfolder = cFile.AddSlashIfMissing(Mailfolder)

        ' Narrowing to the MESSAGES block keeps header elements out of the record split below.
        buf = cHtml.ExtractBetweenTags(buf, "<MESSAGES>", "</MESSAGES>")

        ' Each piece ends where a record closed; the text after the last closing tag has no
        ' opening tag and is skipped by the check below.
        lrec = Split(buf, "</MESSAGE>", , CompareMethod.Text)

        For IDX = 0 To UBound(lrec)
            rec = lrec(IDX)

            If InStr(1, rec, "<MESSAGE>", CompareMethod.Text) > 0 Then
                FN = cHtml.ExtractBetweenTags(rec, "<FILENAME>", "</FILENAME>")
                FN = Mailfolder & FN
                FN = ConvertFilename(FN, BasePathLoc)
                ' Records whose file no longer exists are not loaded, so they never reach the
                ' reconciliation in FillCache.
                If cFile.FileExists(Path.Combine(ROOTMESSAGEFOLDER, FN)) Then
                    msg = New clsMessage
                    msg.Filename = LCase(Path.Combine(ROOTMESSAGEFOLDER, FN))
                    msg.Bayes = cHtml.ExtractFloat(rec, "<BAYES>", "</BAYES>")
                    msg.ReceiveDate = cHtml.ExtractBetweenTags(rec, "<ReceiveDate>", "</ReceiveDate>")
                    msg.SendDate = cHtml.ExtractBetweenTags(rec, "<SendDate>", "</SendDate>")
                    msg.Size = cHtml.ExtractFloat(rec, "<Size>", "</Size>")
                    ' FileDate is set only when the element is present in the record.
                    If InStr(1, rec, "<FILEDATE>", CompareMethod.Text) > 0 Then
                        msg.FileDate = cHtml.ExtractDate(rec, "<FILEDATE>", "</FILEDATE>")
                    End If
                    msg.Read = cHtml.ExtractBool(rec, "<Read>", "</Read>")
                    msg.Replied = cHtml.ExtractBool(rec, "<Replied>", "</Replied>")
                    msg.HighPriority = cHtml.ExtractBool(rec, "<HighPriority>", "</HighPriority>")
                    msg.HasAttachment = cHtml.ExtractBool(rec, "<HasAttachment>", "</HasAttachment>")
                    msg.From = cHtml.ExtractBetweenTags(rec, "<From>", "</From>")
                    msg.Subject = cHtml.ExtractBetweenTags(rec, "<Subject>", "</Subject>")
                    msg.To_Email = cHtml.ExtractBetweenTags(rec, "<To>", "</To>")
                    msg.MessageID = cHtml.ExtractBetweenTags(rec, "<MessageID>", "</MessageID>")
                    msg.Tags = cHtml.ExtractBetweenTags(rec, "<Tags>", "</Tags>")
                    msg.ZipContainer = cHtml.ExtractBetweenTags(rec, "<ZipFile>", "</ZipFile>")
                    msg.Zipped = cHtml.ExtractBool(rec, "<Zipped>", "</Zipped>")

                    AddCachedMsg(msg, True)
                End If
            End If

        Next

        buf = ""
        lrec = Nothing


        Exit Sub
ProcError:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Seeds the runtime's random generator with the current time when an instance is created.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        Randomize(Now.ToOADate)
    End Sub

    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' Turns a stored path into one relative to ROOTMESSAGEFOLDER, either by cutting the root off
    ''' or by keeping what follows a "messages" folder.
    ''' </summary>
    Private Function ConvertFilename(ByVal Filename As String, ByVal BasePathLoc As Int16) As String
        'filename looks like 'Inbox\Messages\filename.eml;
        '   find the 'messages' folder, return from there to the end of the string

        If cText.StringContains(Filename, ROOTMESSAGEFOLDER) Then
            Filename = Mid(Filename, BasePathLoc)
        Else
            Dim loc As Int16
            loc = InStr(1, Filename, SEPCHAR & "messages" & SEPCHAR, CompareMethod.Text)

            If loc > 0 Then
                ' Example with a one-character separator: in "X\messages\a.eml" the match starts
                ' at 2, adding 10 gives 12, and Mid returns "a.eml".
                loc = loc + 10
                Filename = Mid(Filename, loc)   '10 = sepchar * 2, messages length
            End If
        End If

        ConvertFilename = Filename
    End Function

    ''' <summary>
    ''' Reconciles the cached entries for one archive with its contents: changed entries are reread,
    ''' new ones added and vanished ones dropped; nothing happens if the archive can't be opened.
    ''' </summary>
    Private Sub CacheZippedFiles(ByVal ZipFileWithPath As String)
        Dim ftInfo As clsFileType
        Dim zStream As clsStream
        Dim msg As clsMessage
        Dim ZippedFileName As String
        Dim entry As ZipEntry
        Dim SeenEntries As New Collection
        Dim GoneEntries As New Collection
        zStream = New clsStream

        Dim Buffer As String = ""

        If zStream.OpenZipForRead(ZipFileWithPath) Then
            RaiseEvent Status("Scanning mail in " & cFile.FileOnly(ZipFileWithPath))

            entry = zStream.NextEntry
            While Not IsNothing(entry)
                ' Only file entries ending in .eml are considered, matched regardless of case.
                If entry.IsFile AndAlso entry.Name.EndsWith(".eml", StringComparison.OrdinalIgnoreCase) Then
                    ftInfo = New clsFileType
                    ftInfo.SetFileDetails(entry.DateTime, entry.DateTime, entry.Name, entry.Size)


                    ' The "*" prefix keeps archived messages apart from loose files of the same
                    ' name.
                    ZippedFileName = "*" & ftInfo.strFilenameOnly
                    If Not SeenEntries.Contains(ZippedFileName) Then
                        SeenEntries.Add(ZippedFileName, ZippedFileName)
                    End If

                    ' A cached entry whose date or size differs from the archive entry is dropped
                    ' here and then reread by the block below.
                    If MailCol.Contains(ZippedFileName) Then
                        msg = DirectCast(MailCol(ZippedFileName), clsMessage)
                        'if filedate has changed, then delete the message
                        If msg.FileDate <> ftInfo.dFileModDate Then
                            MailCol.Remove(ZippedFileName)
                        Else
                            'check filesize has not changed, again remove if it has
                            If msg.Size <> ftInfo.lFileSize Then
                                MailCol.Remove(ZippedFileName)
                            End If
                        End If
                    End If

                    If Not MailCol.Contains(ZippedFileName) Then

                        ' An entry that can't be read, or reads as empty, is not cached.
                        If zStream.ReadNextEntryToString(Buffer, False) Then
                            If Buffer <> "" Then
                                msg = New clsMessage
                                msg.CreateFromText(Buffer, True)

                                ' Falls back to the archive entry's timestamp when the message
                                ' text gives no receive date.
                                If msg.ReceiveDate = "" Then
                                    msg.ReceiveDate = CStr(entry.DateTime)
                                End If

                                ' Messages taken from an archive are always marked as read.
                                msg.Read = True
                                msg.ZipContainer = cFile.FileOnly(ZipFileWithPath)
                                ' The message is given a path in the archive's folder under the
                                ' entry's bare name, although no such loose file exists.
                                msg.Filename = Path.Combine(cFile.PathOnly(ZipFileWithPath), ftInfo.strFilenameOnly)
                                msg.Zipped = True

                                MailCol.Add(msg, ZippedFileName)
                                mvarDirty = True
                            End If
                        End If
                    End If
                End If

                entry = zStream.NextEntry
            End While

            ' Entries of this archive that are no longer in it are dropped.
            For Each msg In MailCol
                ' Matching on the archive's file name, ignoring case, limits the sweep to entries
                ' from this archive; names are collected first and removed after the loop over
                ' MailCol.
                If msg.Zipped AndAlso String.Equals(cFile.FileOnly(msg.ZipContainer), cFile.FileOnly(ZipFileWithPath), StringComparison.OrdinalIgnoreCase) Then
                    If Not SeenEntries.Contains("*" & cFile.FileOnly(msg.Filename)) Then
                        GoneEntries.Add("*" & cFile.FileOnly(msg.Filename))
                    End If
                End If
            Next
            For Each ZippedFileName In GoneEntries
                MailCol.Remove(ZippedFileName)
                mvarDirty = True
            Next

            zStream.CloseZip()

        End If

    End Sub

End Class
