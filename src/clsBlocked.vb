' Keeps five lists of addresses and domains: blocked senders, blocked sender domains, blocked
' recipients, blocked recipient domains and ignored recipients. Each list is mirrored in a text
' file under FILTERFOLDER, one entry per line. Query functions only test membership in the
' in-memory collections. Block and unblock methods reload the matching file, change the collection
' and then rewrite the whole file. Each loader remembers the file date it last loaded and skips
' rereading while that date is unchanged, so ReloadFilters can be called often at little cost.
Imports SJVars.clsShared
Imports SpaceJock.Collection
Imports VB = Microsoft.VisualBasic


Public Class clsBlocked


    Private BlockedSenders As New VB.Collection
    Private BlockedSenderDomains As New VB.Collection
    Private BlockedRecip As New VB.Collection
    Private BlockedRecipDomains As New VB.Collection
    Private IgnoreRec As New VB.Collection
    Private IgnoreFile As String
    Private BlockedSenderFile As String 'This Folder has to pre-set in Mail class
    Private BlockedDomainFile As String
    Private BlockedRecipDomainFile As String
    Private BlockedRecipFile As String

    ''' <summary>
    ''' Paths are rebuilt from FILTERFOLDER on every call, so a changed folder takes effect at the
    ''' next load or save.
    ''' </summary>
    Private Sub SetFilenames()

        BlockedSenderFile = IO.Path.Combine(FILTERFOLDER, "Blocked.txt")
        BlockedDomainFile = IO.Path.Combine(FILTERFOLDER, "BlockedDomains.txt")
        BlockedRecipDomainFile = IO.Path.Combine(FILTERFOLDER, "BlockedRecipDomains.txt")
        BlockedRecipFile = IO.Path.Combine(FILTERFOLDER, "BlockedRecip.txt")
        IgnoreFile = IO.Path.Combine(FILTERFOLDER, "Ignore.txt")
    End Sub

    ''' <summary>
    ''' Runs every loader; any loader whose file date matches its last successful load returns
    ''' without reading the file.
    ''' </summary>
    Public Sub ReloadFilters()
        Call SetFilenames()
        Call LoadBlockedList()
        Call LoadBlockedDomainList()
        Call LoadBlockedRecipDomainList()
        Call LoadBlockedRecipList()
        Call LoadIgnoreList()
    End Sub

    Public Function Ignore(ByVal To_Email As String) As Boolean

        ' Reads the cached collection only; the file is not checked here, so a changed Ignore.txt
        ' is seen only after ReloadFilters or a later ignore or unignore call.
        Ignore = IgnoreRec.Contains(To_Email)
    End Function

    Public Function BlockedSender(ByVal FromEmail As String) As Boolean

        Return BlockedSenders.Contains(FromEmail)
    End Function

    Public Function BlockedDomain(ByVal Email As String) As Boolean

        ' The extracted domain must equal a stored line exactly, apart from case; no parent-domain
        ' matching is done.
        Dim Domain As String = SJMail.ExtractDomain(Email)
        Return BlockedSenderDomains.Contains(Domain)
    End Function

    Public Function BlockedRecipDomain(ByVal Email As String) As Boolean

        Dim Domain As String = SJMail.ExtractDomain(Email)
        Return BlockedRecipDomains.Contains(Domain)
    End Function

    Public Function BlockedRecipient(ByVal To_Email As String) As Boolean

        BlockedRecipient = BlockedRecip.Contains(To_Email)
    End Function

    Public Sub IgnoreRecipient(ByVal ToEmail As String)
        Try
            Call LoadIgnoreList()
            ' There is no Contains check here, so adding an address already in the list raises a
            ' duplicate-key error, which is logged, and the file is not rewritten.
            IgnoreRec.Add(ToEmail, ToEmail)
            Call SaveIgnoreList()
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub

    Private Function LoadList(Filename As String, ByRef mCol As VB.Collection, WithKeys As Boolean) As Boolean

        Call SetFilenames()
        LoadList = False
        Dim Lines() As String
        Dim inum As Integer

        Try
            ' ByRef lets a Nothing collection be replaced with a new one that the caller's field
            ' then holds.
            If mCol Is Nothing Then mCol = New VB.Collection Else mCol.Clear()

            If cFile.FileExists(Filename) Then

                Dim sVal As String
                Lines = cFile.TextFileIntoArray(Filename)

                For inum = 0 To Lines.Length - 1
                    sVal = Lines(inum)
                    If Not (sVal.Trim = "") Then
                        If WithKeys Then
                            ' With keys, a repeated line in the file keeps only its first
                            ' occurrence, which also avoids the duplicate-key error from Add.
                            If Not mCol.Contains(sVal) Then mCol.Add(sVal, sVal)
                        Else
                            mCol.Add(sVal)
                        End If
                    End If
                Next
            End If

            LoadList = True
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Function

    Private IgnorefDate As Date
    Private Sub LoadIgnoreList()

        Try
            ' The date is recorded only after a successful load, so a failed load is retried on
            ' the next call.
            If IgnorefDate = cFile.FileDate(IgnoreFile) Then Exit Sub
            Dim fDate As Date = cFile.FileDate(IgnoreFile)
            If LoadList(IgnoreFile, IgnoreRec, True) Then IgnorefDate = fDate

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub

    Private Sub SaveIgnoreList()
        SaveList(IgnoreFile, IgnoreRec)
    End Sub

    Private BlockfDate As Date
    Private Sub LoadBlockedList()

        Try
            If BlockfDate = cFile.FileDate(BlockedSenderFile) Then Exit Sub
            Dim fDate As Date = cFile.FileDate(BlockedSenderFile)
            If LoadList(BlockedSenderFile, BlockedSenders, True) Then BlockfDate = fDate
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub

    Private Sub SaveBlockedList()
        SaveList(BlockedSenderFile, BlockedSenders)
    End Sub

    Private BlockSenderDomainfDate As Date
    Private Sub LoadBlockedDomainList()
        Try
            If BlockSenderDomainfDate = cFile.FileDate(BlockedDomainFile) Then Exit Sub
                Dim fDate As Date = cFile.FileDate(BlockedDomainFile)
                If LoadList(BlockedDomainFile, BlockedSenderDomains, True) Then BlockSenderDomainfDate = fDate
        Catch ex As Exception

            cLog.AddAction(ex, Reflection.MethodInfo.GetCurrentMethod)
        End Try

    End Sub

    Private Sub SaveBlockedDomainList()

        SaveList(BlockedDomainFile, BlockedSenderDomains)
    End Sub

    Private BlockRecipfDate As Date
    Private Sub LoadBlockedRecipList()
        ' This date check sits outside the Try, so an exception from FileDate reaches the caller
        ' instead of being logged here.
        If BlockRecipfDate = cFile.FileDate(BlockedRecipFile) Then Exit Sub
        Try
            Dim fDate As Date = cFile.FileDate(BlockedRecipFile)
            If LoadList(BlockedRecipFile, BlockedRecip, True) Then BlockRecipfDate = fDate
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub

    Private Sub SaveBlockedRecipList()

        SaveList(BlockedRecipFile, BlockedRecip)
    End Sub

    ''' <summary>
    ''' Entries are written in collection order through the 1-based Item index. An empty collection
    ''' deletes the file instead of writing an empty one. If OpenOutputStream returns Nothing,
    ''' nothing is written, yet the function still returns True.
    ''' </summary>
    Private Function SaveList(ByVal Filename As String, ByVal mCol As VB.Collection) As Boolean

        Dim inum As Integer
        Dim sfile As IO.StreamWriter = Nothing
        SaveList = False
        Call SetFilenames()
        If mCol Is Nothing Then Exit Function

        Try
            If mCol.Count = 0 Then
                Call cFile.EraseFile(Filename)
            Else
                sfile = cFile.OpenOutputStream(Filename)
                If Not sfile Is Nothing Then
                    For inum = 1 To mCol.Count
                        sfile.WriteLine(mCol.Item(inum))
                    Next
                    sfile.Close()
                End If
            End If
            SaveList = True


        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodInfo.GetCurrentMethod)
            ' Releases the file handle when writing fails part way, before the stream has been
            ' closed.
            If sfile IsNot Nothing Then
                Try
                    sfile.Dispose()
                Catch
                End Try
            End If
        End Try
    End Function


    Public Sub UnIgnoreRecipient(ByVal ToEmail As String)
        Call LoadIgnoreList()

        Try
            If IgnoreRec.Contains(ToEmail) Then
                IgnoreRec.Remove(ToEmail)
                Call SaveIgnoreList()
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub

    Public Sub BlockSender(ByVal SenderEmail As String)
        Try
            If Trim(SenderEmail) = "" Then Exit Sub
            Call LoadBlockedList()
            ' The Contains check avoids a duplicate-key error, so the file is rewritten only when
            ' the list actually changes.
            If Not BlockedSenders.Contains(SenderEmail) Then
                BlockedSenders.Add(SenderEmail, SenderEmail)
                Call SaveBlockedList()
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub
    Public Sub UnBlockSender(ByVal SenderEmail As String)
        Try
            If Trim(SenderEmail) = "" Then Exit Sub
            Call LoadBlockedList()
            If BlockedSenders.Contains(SenderEmail) Then
                BlockedSenders.Remove(SenderEmail)
                Call SaveBlockedList()
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub

    Public Sub BlockSenderDomain(ByVal SenderEmail As String)
        ' After an error is logged, Resume Next carries on at the following statement. For
        ' example, if Add raises a duplicate-key error, SaveBlockedDomainList still runs and
        ' rewrites the unchanged list.
        On Error GoTo L0
        Dim Domain As String = SJMail.ExtractDomain(SenderEmail)
        If Not Trim(Domain) = "" Then
            Call LoadBlockedDomainList()
            BlockedSenderDomains.Add(Domain, Domain)
            Call SaveBlockedDomainList()
        End If
        Exit Sub
L0:
        cLog.AddAction(Err, Reflection.MethodInfo.GetCurrentMethod)
        Resume Next
    End Sub

    Public Sub UnBlockSenderDomain(ByVal SenderEmail As String)

        On Error GoTo L0
        Dim domain As String = SJMail.ExtractDomain(SenderEmail)
        If Not Trim(domain) = "" Then
            Call LoadBlockedDomainList()
            ' Removing a domain that is not listed raises an error, which is logged; the save then
            ' still runs.
            BlockedSenderDomains.Remove(domain)
            Call SaveBlockedDomainList()
        End If
        Exit Sub
L0:
        cLog.AddAction(Err, Reflection.MethodInfo.GetCurrentMethod)
        Resume Next
    End Sub
    Public Sub BlockRecipDomain(ByVal RecipEmail As String)
        On Error GoTo L0
        Dim Domain As String = SJMail.ExtractDomain(RecipEmail)
        If Not Trim(Domain) = "" Then
            Call LoadBlockedRecipDomainList()
            ' As in BlockSenderDomain, a duplicate domain is logged and the list is saved
            ' unchanged.
            BlockedRecipDomains.Add(Domain, Domain)
            Call SaveBlockedRecipDomainList()
        End If
        Exit Sub
L0:
        cLog.AddAction(Err, Reflection.MethodInfo.GetCurrentMethod)
        Resume Next
    End Sub
    Public Sub UnBlockRecipDomain(ByVal RecipEmail As String)

        On Error GoTo L0
        Dim domain As String = SJMail.ExtractDomain(RecipEmail)
        If Not Trim(domain) = "" Then
            Call LoadBlockedRecipDomainList()
            BlockedRecipDomains.Remove(domain)
            Call SaveBlockedRecipDomainList()
        End If
        Exit Sub
L0:
        cLog.AddAction(Err, Reflection.MethodInfo.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Unlike the domain methods, a blank address is rejected before loading, and an address that
    ''' is already present is skipped without saving.
    ''' </summary>
    Public Sub BlockRecip(ByVal ToEmail As String)
        On Error GoTo L0
        If Not Trim(ToEmail) = "" Then
            Call LoadBlockedRecipList()
            If Not BlockedRecip.Contains(ToEmail) Then
                BlockedRecip.Add(ToEmail, ToEmail)
                Call SaveBlockedRecipList()
            Else
                'Already in the list
            End If
        End If
        Exit Sub
L0:
        ' Error 457 is the Collection duplicate-key error. Because this branch has no Resume, the
        ' Sub simply ends. Other errors are logged and execution resumes at the next statement.
        If Err.Number = 457 Then
            ' dup key - ignore
        Else
            cLog.AddAction(Err, Reflection.MethodInfo.GetCurrentMethod)
            Resume Next
        End If
    End Sub

    Public Sub UnBlockRecip(ByVal ToEmail As String)
        On Error GoTo L0
        If Not Trim(ToEmail) = "" Then
            Call LoadBlockedRecipList()
            ' The Contains check keeps Remove from raising an error for an address that is not in
            ' the list.
            If BlockedRecip.Contains(ToEmail) Then
                BlockedRecip.Remove(ToEmail)
                Call SaveBlockedRecipList()
            End If

        End If
        Exit Sub
L0:
        cLog.AddAction(Err, Reflection.MethodInfo.GetCurrentMethod)
        Resume Next
    End Sub
    Private BlockedRecipDomainsfDate As Date
    ''' <summary>
    ''' The file date is stored before loading, so a failed LoadList is not retried until the file
    ''' date changes. The function returns False both when the load is skipped and when it fails.
    ''' </summary>
    Private Function LoadBlockedRecipDomainList() As Boolean

        Dim fDate As Date = cFile.FileDate(BlockedRecipDomainFile)
        If BlockedRecipDomainsfDate = fDate Then Exit Function
        BlockedRecipDomainsfDate = fDate
        LoadBlockedRecipDomainList = True
        LoadBlockedRecipDomainList = LoadList(BlockedRecipDomainFile, BlockedRecipDomains, True)
    End Function

    Private Sub SaveBlockedRecipDomainList()
        SaveList(BlockedRecipDomainFile, BlockedRecipDomains)
    End Sub
End Class
