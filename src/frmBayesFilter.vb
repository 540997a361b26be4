' Scores mail messages for spam with a token-score filter, trains its word tables, and lets the
' form edit the filter's four thresholds. Training goes through AddToJunk or RemoveFromJunk, which
' add one to the bad or good count of each token in a message. RecreateWordHash then saves those
' count tables and derives from them a per-token score table, written to HashTable.dat. Spamminess
' reads that score table and combines the most extreme token scores. It then adjusts the result
' for the sender's name, good-table sender keys and contacts before clamping it. The tables and
' the subject blacklist are each loaded on first use and tracked by a loaded flag, which
' ForceRefresh or the blacklist edit button clears to force a reload.
Imports SJVars

Public Class frmBayesFilter
	Inherits System.Windows.Forms.Form
	Dim IsInitializing As Boolean
	
	Const Modulename As String = "frmBayesFilter"
	
	''' <summary>
	''' Value that WordScore results are compared with to tell that a token is absent from a table.
	''' </summary>
	Const KEY_NOT_FOUND As Short = -1
	
	Dim WordHashLoaded As Boolean
	''' <summary>
	''' Per-token spam score table that Spamminess reads; GenerateWordHash rebuilds it, and it is
	''' reloaded from disk when WordHashLoaded is False.
	''' </summary>
	Dim WordHash As New clsHashTable2
	''' <summary>
	''' Count tables: for each token, how many trained good or bad mails contained it, plus
	''' NumberMails, the number of mails trained into each.
	''' </summary>
	Dim GoodHash As New clsHashTable2
	Dim GoodHashLoaded As Boolean
	Dim BadHash As New clsHashTable2
	Dim BadHashLoaded As Boolean
	''' <summary>
	''' Blacklist lines are kept from index 1; the count includes blank lines, whose slots stay
	''' empty and never match.
	''' </summary>
	Dim BlacklistLoaded As Boolean
	Dim BlacklistedWordCount As Integer
	Dim BlacklistedWords() As String

    Public Sub ForceRefresh()
        ' Clearing the flag makes the next Spamminess call reload the score table from disk.
        WordHashLoaded = False
    End Sub

    Public Sub LoadWordHash()
        On Error GoTo ErrHandler
        ' The flag is set before loading, so if LoadTable fails the handler logs it and later
        ' calls do not retry until ForceRefresh.
        WordHashLoaded = True
        WordHash.LoadTable(System.IO.Path.Combine(FILTERFOLDER, "HashTable.dat"), 0)

        Exit Sub
ErrHandler:
        ' Every handler in this form logs the error and resumes at the statement after the failing
        ' one, so a failing step is skipped rather than ending the routine.
        clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        On Error GoTo ErrHandler

        ' Settings are stored before the form hides, and ForceRefresh makes the next scored
        ' message reload the score table; the form is hidden, not closed.
        SaveLocalSettings()

        ForceRefresh()
        Me.Hide()

        Spacejock.cDelay.DoEvents()

        Exit Sub
ErrHandler:
        clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub

    Private Sub LoadBadHash(ByVal Filename As String)
        ' The loaded flag is set even when the file is missing (an empty table), so the first
        ' training is written by RecreateWordHash.
        BadHashLoaded = True
        If Not clsShared.cFile.FileExists(Filename) Then : Exit Sub : End If

        BadHash.LoadTable(Filename, 0)
    End Sub

    Private Sub LoadGoodHash(ByVal Filename As String)
        ' Same lazy-load rule as LoadBadHash: a missing file leaves an empty good table that still
        ' counts as loaded.
        GoodHashLoaded = True
        If Not clsShared.cFile.FileExists(Filename) Then : Exit Sub : End If

        GoodHash.LoadTable(Filename, 0)
    End Sub

    Private Sub cmdDefaults_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDefaults.Click
        On Error GoTo ErrHandler

        ' Defaults: a 0.99 cutoff, a minimum occurrence count of 2, 12 tokens checked per
        ' decision, and 0.7 as the spam-folder score, matching the combos that SaveLocalSettings
        ' reads back into these keys.
        clsShared.cSettings.sSet("Spamminess", 0.99)
        clsShared.cSettings.sSet("SpamWordCount", 2)
        clsShared.cSettings.sSet("HeaderWords", 12)
        clsShared.cSettings.sSet("SaveToSpamScore", 0.7)

        ReadCurrentBayesSettings()
        ' The combos show the defaults, so a following OK keeps them.
        FillCombos()

        Exit Sub
ErrHandler:
        clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub

    Private Sub cmdEditBlacklist_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdEditBlacklist.Click
        ' Opens the blacklist text file and clears the loaded flag, so the next scored message
        ' rereads whatever the file holds by then.
        clsShared.cFile.RunFile(System.IO.Path.Combine(FILTERFOLDER, "BlacklistedWords.txt"))
        BlacklistLoaded = False
    End Sub

    Private Sub frmBayesFilter_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error GoTo ErrHandler

        Me.Icon = My.Resources.yMail_BlueYIco

        FillCombos()

        clsShared.cLang.TranslateForm(Me)

        Exit Sub
ErrHandler:
        clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub

    ''' <summary>
    ''' Each combo lists whole numbers and selects the current global value by its offset from the
    ''' first item; e.g. SpamCutoff 0.99 gives index 99 - 75 = 24, the item 99, and CheckCount 12
    ''' gives index 12 - 3 = 9.
    ''' </summary>
    Private Sub FillCombos()
        On Error GoTo ErrHandler
        Dim idx As Short

        cmbSpamminess.Items.Clear()
        cmbHeaderWordCount.Items.Clear()
        cmbSaveToSpamScore.Items.Clear()
        cmbWordCount.Items.Clear()

        'Fill the spamminess combo
        For idx = 75 To 100
            cmbSpamminess.Items.Add(Format(idx, ""))
        Next idx
        ' A value outside the listed range makes this assignment fail; the handler logs it and
        ' filling continues with the next combo.
        cmbSpamminess.SelectedIndex = CInt(100 * SpamCutoff - 75)

        'Fill the word occurrence combo
        For idx = 1 To 10
            cmbWordCount.Items.Add(CStr(idx))
        Next idx
        cmbWordCount.SelectedIndex = MinCountAllowed - 1


        'Fill the header word count combo
        For idx = 3 To 15
            cmbHeaderWordCount.Items.Add(CStr(idx))
        Next idx
        cmbHeaderWordCount.SelectedIndex = CheckCount - 3


        For idx = 40 To 100
            cmbSaveToSpamScore.Items.Add(CStr(idx))
        Next idx

        ' E.g. 0.7 selects index 70 - 40 = 30, the item 70; SaveLocalSettings divides the text by
        ' 100 to store it back.
        cmbSaveToSpamScore.SelectedIndex = CInt(100 * SaveToSpamFolderScore - 40)


        Exit Sub
ErrHandler:
        clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub

    ''' <summary>
    ''' The result is capped at 0.99. A subject blacklist hit returns 0.99 at once and records the
    ''' matched entry in FilterReason, while the token path stores the sorted token list in
    ''' SpamSplit.
    ''' </summary>
    Public Function Spamminess(ByRef cMessage As SJMail.clsMessage, ByVal HeaderOnly As Boolean) As Single
        On Error GoTo ErrHandler
        Dim MessageScore As String
        Dim CheckWordIdx As Short
        Dim TopWordIdx, BottomWordIdx, TmpWordCount As Integer
        Dim ThisWord As clsHashTable2
        Dim vKey As Object
        Dim WordCount As Integer
        ' MessageHash holds the message's tokens and ThisWord maps each one to its score, so a
        ' token seen twice is scored once.
        Dim MessageHash As New clsHashTable2
        ThisWord = New clsHashTable2

        Dim AvgScore As Single
        Dim TmpScore As Single
        Dim WordIdx As Integer
        Dim CheckCountLoop As Integer
        Dim Words() As Single
        Dim Tokens() As String
        Dim BubbleComplete As Boolean
        Dim ADouble As Single
        Dim WordList As String

        'Run through the subject blacklist
        MessageScore = SubjectBlacklist(cMessage)
        If MessageScore <> "" Then
            Spamminess = 0.99
            cMessage.FilterReason = "Subject contains " & MessageScore
            Exit Function
        End If

        'HashMessage returns a count of the words hashed, but we don't care
        Call HashMessage(MessageHash, cMessage, HeaderOnly)

        If Not WordHashLoaded Then : LoadWordHash() : End If

        ' An empty score table scores every message 0.01 and exits before any of the sender and
        ' contact adjustments below.
        If WordHash.MaxRecords = 0 Then
            Spamminess = 0.01
            Exit Function
        End If

        ''check for empty messages
        If MessageHash.HighWater = 0 Then
            Spamminess = 0.01
        Else
            ''copy the hash into an array
            For	Each vKey In MessageHash
                MessageScore = vKey.Key
                If MessageScore <> "" Then
                    TmpScore = WordHash.WordScore(MessageScore)

                    'Give unknown words a value of 0.4
                    If TmpScore = KEY_NOT_FOUND Then
                        TmpScore = 0.4
                    End If

                    ThisWord.InsertRecord(MessageScore, TmpScore)
                    WordCount = WordCount + 1
                End If
            Next vKey
            MessageHash.HashClear()

            ' With fewer tokens than CheckCount, the plain mean of all token scores is used; e.g.
            ' scores 0.4, 0.4 and 0.99 give 1.79 / 3, rounded below to 0.6.
            If WordCount < CheckCount And CheckCount > 0 Then
                ''Don't have enough words
                For	Each vKey In ThisWord
                    AvgScore = AvgScore + vKey.Value
                Next vKey
                If (AvgScore = 0) Or (CheckCount = 0) Then
                    Spamminess = 0.01
                Else
                    Spamminess = AvgScore / WordCount
                End If
            Else
                ''Bubble sort from top and bottom
                ReDim Words(WordCount + 1)
                ReDim Tokens(WordCount + 1)
                WordIdx = 1
                For	Each vKey In ThisWord
                    Words(WordIdx) = vKey.Value
                    Tokens(WordIdx) = vKey.Key
                    WordIdx = WordIdx + 1
                Next vKey
                TopWordIdx = 1
                BottomWordIdx = WordCount
                Do Until BubbleComplete
                    BubbleComplete = True
                    ''from top
                    For	WordIdx = TopWordIdx To BottomWordIdx - 1
                        If Words(WordIdx) > Words(WordIdx + 1) Then
                            ADouble = Words(WordIdx)
                            Words(WordIdx) = Words(WordIdx + 1)
                            Words(WordIdx + 1) = ADouble
                            WordList = Tokens(WordIdx)
                            Tokens(WordIdx) = Tokens(WordIdx + 1)
                            Tokens(WordIdx + 1) = WordList
                            BubbleComplete = False
                        End If
                    Next WordIdx
                    BottomWordIdx = BottomWordIdx - 1

                    ''from bottom
                    If Not BubbleComplete Then
                        For	WordIdx = BottomWordIdx To TopWordIdx + 1 Step -1
                            If Words(WordIdx) < Words(WordIdx - 1) Then
                                ADouble = Words(WordIdx)
                                Words(WordIdx) = Words(WordIdx - 1)
                                Words(WordIdx - 1) = ADouble
                                WordList = Tokens(WordIdx)
                                Tokens(WordIdx) = Tokens(WordIdx - 1)
                                Tokens(WordIdx - 1) = WordList
                                BubbleComplete = False
                            End If
                        Next WordIdx
                    End If
                    TopWordIdx = TopWordIdx + 1

                    If TopWordIdx = BottomWordIdx Then
                        BubbleComplete = True
                    End If
                Loop
                WordList = ""
                For WordIdx = 1 To WordCount
                    WordList = SJVars.clsShared.cText.JoinStrings(WordList, "(" & CStr(Words(WordIdx)) & ") " & vbTab & Tokens(WordIdx) & vbNewLine)
                Next WordIdx
                ' SpamSplit gets one line per token, the score in brackets, a tab and the token,
                ' lowest score first.
                cMessage.SpamSplit = WordList

                ' Two cursors walk in from both ends of the sorted scores, each step taking the
                ' score farther from 0.5, with the high end winning a tie. E.g. 0.01, 0.4, 0.9 and
                ' 0.99 with CheckCount 2 take 0.99 (0.49 against 0.49), then 0.01 (0.49 against
                ' 0.4), for 1.0 / 2 = 0.5.
                CheckCountLoop = 1
                TmpWordCount = WordCount
                AvgScore = 0
                For	CheckWordIdx = 1 To CheckCount
                    ''check CheckCount most interesting words (top & bottom)
                    If 0.5 - Words(CheckCountLoop) > Words(TmpWordCount) - 0.5 Then
                        AvgScore = AvgScore + Words(CheckCountLoop)
                        CheckCountLoop = CheckCountLoop + 1
                    Else
                        AvgScore = AvgScore + Words(TmpWordCount)
                        TmpWordCount = TmpWordCount - 1
                    End If
                Next CheckWordIdx
                ' With CheckCount zero nothing is summed and the result falls back to 0.01.
                If (AvgScore = 0) Or (CheckCount = 0) Then
                    Spamminess = 0.01
                Else
                    Spamminess = AvgScore / CheckCount
                End If
            End If
        End If

        ' Rounded to two places before the adjustments below, which add or subtract fixed amounts.
        Spamminess = Math.Round(Spamminess, 2)

        ''Playing with scores on the low-end is bad, since you can train yourself
        ''to adjust certain words to block something

        If Spamminess < 0.99 Then
            ''do the extra work of checking their name if their email isn't already 100%
            Dim FromString As String = cMessage.From
            Dim FromEmail As String = SJMail.modMailSubs.ExtractEmail(FromString)
            Dim FromName As String = SJMail.modMailSubs.ExtractName(FromString)
            ' SuspectName is true when no part of the display name appears in the address, which
            ' adds 0.25; scores already at 0.99 skip this check.
            If SuspectName(FromName, FromEmail) Then
                'Add a quarter
                Spamminess = Spamminess + 0.25
            End If
        End If


        'May help with flux in the filters... hopefully...

        ' The good table holds the trained counts, keyed as HashMessage stores them.
        If Not GoodHashLoaded Then : LoadGoodHash(GoodFileName) : End If
        ' Keys are the Sender or From address behind the SNDR* or FRM* prefix. Finding either key
        ' in the good counts lowers the score by 0.15 once, with the Sender key checked first.
        If (GoodHash.WordScore("SNDR*" & SJMail.modMailSubs.ExtractEmail(cMessage.Sender))) <> KEY_NOT_FOUND Then
            Spamminess = Spamminess - 0.15
        ElseIf (GoodHash.WordScore("FRM*" & SJMail.modMailSubs.ExtractEmail(cMessage.From))) <> KEY_NOT_FOUND Then
            Spamminess = Spamminess - 0.15
        End If

        'See if we're going to save this to the spam folder. If so, we can allow some leeway for contacts,
        ' but still consider getting rid of auto-responders

        If Spamminess >= SaveToSpamFolderScore Then
            If Contacts.ContactExists((SJMail.modMailSubs.ExtractName(cMessage.From)), SJMail.modMailSubs.ExtractEmail(cMessage.From)) Then
                Spamminess = Spamminess - 0.5
            ElseIf Contacts.ContactExists((SJMail.modMailSubs.ExtractName(cMessage.Sender)), SJMail.modMailSubs.ExtractEmail(cMessage.Sender)) Then
                Spamminess = Spamminess - 0.5
            End If
        End If


        ' Deductions can push the score below zero, which is reset to 0.01; anything above 0.99,
        ' such as 0.9 + 0.25, is capped at 0.99.
        If Spamminess < 0 Then
            Spamminess = 0.01
        End If
        If Spamminess > 0.99 Then
            Spamminess = 0.99
        End If

        Exit Function
ErrHandler:
        clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Function

    ''' <summary>
    ''' Splits the display name on spaces and returns False as soon as any non-empty part occurs in
    ''' the address, ignoring case. E.g. the name Ann Lee with the address ann@x is not suspect,
    ''' while an empty name has no part to match and is suspect.
    ''' </summary>
    Private Function SuspectName(ByVal SenderName As String, ByVal SenderEmail As String) As Boolean
        'See if the sender's email contains her name
        Dim WordIdx As Short
        Dim NameBits() As String = Split(SenderName, " ")
        Dim IsUnknown As Boolean = True

        For	WordIdx = 0 To UBound(NameBits)
            If NameBits(WordIdx) <> "" Then
                If InStr(1, SenderEmail, NameBits(WordIdx), CompareMethod.Text) > 0 Then
                    IsUnknown = False
                    Exit For
                End If
            End If
        Next WordIdx


        SuspectName = IsUnknown
    End Function


    ''' <summary>
    ''' The parameters shadow the form's tables and MinCountAllowed, but the results always go into
    ''' the form's WordHash and HashTable.dat.
    ''' </summary>
    Private Sub GenerateWordHash(ByRef GoodHash As clsHashTable2, ByRef BadHash As clsHashTable2, ByVal MinCountAllowed As Short)
        On Error GoTo ErrHandler
        'Run through the good table, comparing each word to the
        'same word in the bad table to determine its goodness

        'Note: opposite terminology here (spamminess -> goodness) because we're generating
        ' good mail really.

        Dim AString As String
        Dim NumGoodMails, NumBadMails As Integer
        Dim vKey As Object
        Dim Score1, Score2, Score3 As Single

        WordHash.HashClear()


        NumGoodMails = GoodHash.NumberMails
        NumBadMails = BadHash.NumberMails
        ' Mail counts of zero become one, so the rates below never divide by zero.
        If NumBadMails = 0 Then : NumBadMails = 1 : End If
        If NumGoodMails = 0 Then : NumGoodMails = 1 : End If

        For	Each vKey In GoodHash
            If vKey.key <> "" Then
                ' Only tokens seen in at least MinCountAllowed good mails get a score from this
                ' loop.
                If vKey.value >= MinCountAllowed Then
                    AString = vKey.key
                    Score1 = vKey.Value
                    Score2 = BadHash.WordScore(AString)

                    If Score2 > 0 Then
                        ' The score is the bad rate over the sum of the good and bad rates. E.g. a
                        ' token in 3 of 10 good mails and 6 of 20 bad ones gives 0.3 / (0.3 + 0.3)
                        ' = 0.5. Results round to two places with a floor of 0.01.
                        Score3 = (Score2 / (NumBadMails)) / ((Score1 / (NumGoodMails)) + (Score2 / (NumBadMails)))
                        Score3 = Math.Round(Score3, 2)
                        If Score3 < 0.01 Then : Score3 = 0.01 : End If
                    Else
                        ' A token that is absent from the bad table, or has a zero bad count,
                        ' scores 0.01.
                        Score3 = 0.01
                    End If

                    WordHash.InsertRecord(AString, Score3)
                End If
            End If
        Next vKey


        '' add the words from the bad mail file that AREN'T in the good mail file

        For	Each vKey In BadHash
            If vKey.key <> "" Then
                AString = vKey.key
                ' Tokens that reach the threshold in bad mail but are absent from the good table
                ' score 0.99; any token present in the good table was handled or left out by the
                ' first loop.
                If vKey.Value >= MinCountAllowed Then
                    ''this hash's score for this word
                    Score1 = GoodHash.WordScore(AString)
                    If Score1 = KEY_NOT_FOUND Then
                        Score3 = 0.99
                        WordHash.InsertRecord(AString, Score3)
                    End If
                End If
            End If
        Next vKey
        ''write out the wordhash file
        WordHash.WriteHashTable(System.IO.Path.Combine(FILTERFOLDER, "HashTable.dat"))

        Exit Sub
ErrHandler:
        clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub

    Private Sub SaveLocalSettings()
        On Error GoTo ErrHandler

        ' Combo texts are whole percentages divided by 100, e.g. 70 is stored as 0.7, while counts
        ' are stored as their text; ReadCurrentBayesSettings is then called so the stored values
        ' take effect.
        clsShared.cSettings.sSet("Spamminess", Val(cmbSpamminess.Text) / 100)
        clsShared.cSettings.sSet("SpamWordCount", cmbWordCount.Text)
        clsShared.cSettings.sSet("SaveToSpamScore", Val(cmbSaveToSpamScore.Text) / 100)
        clsShared.cSettings.sSet("HeaderWords", cmbHeaderWordCount.Text)
        ReadCurrentBayesSettings()

        Exit Sub
ErrHandler:
        clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub

    Private ReadOnly Property GoodFileName() As String
        Get
            Dim filter As String = System.IO.Path.Combine(FILTERFOLDER, "HashGood.dat")
            Return filter
        End Get
    End Property

    Private ReadOnly Property BadFileName() As String
        Get
            Dim filter As String = System.IO.Path.Combine(FILTERFOLDER, "HashBad.dat")
            Return filter
        End Get
    End Property

    Public Sub AddToJunk(ByRef Message As SJMail.clsMessage)
        SwapStatus(Message, True)
    End Sub

    Public Sub RemoveFromJunk(ByRef Message As SJMail.clsMessage)
        SwapStatus(Message, False)
    End Sub

    ''' <summary>
    ''' Trains one message: each of its header tokens (HashMessage with HeaderOnly True) adds one to
    ''' the chosen count table, and that table's mail count grows by one. A token adds one per
    ''' message however often it occurs, because TmpHash keys are distinct. RemoveFromJunk adds to
    ''' the good counts and leaves the bad counts as they are. Scoring sees the new counts only
    ''' after RecreateWordHash rebuilds the score table.
    ''' </summary>
    Private Sub SwapStatus(ByRef Message As SJMail.clsMessage, ByVal MakeBad As Boolean)
        On Error GoTo ErrHandler

        Dim vKey As Object

        If MakeBad And (Not BadHashLoaded) Then : LoadBadHash(BadFileName) : End If
        If (Not MakeBad) And (Not GoodHashLoaded) Then : LoadGoodHash(GoodFileName) : End If

        Dim TmpHash As New clsHashTable2
        Call HashMessage(TmpHash, Message, True)

        If MakeBad Then
            BadHash.NumberMails = BadHash.NumberMails + 1
        Else
            GoodHash.NumberMails = GoodHash.NumberMails + 1
        End If

        For	Each vKey In TmpHash
            If MakeBad Then
                BadHash.AddToScore(vKey.key, 1)
            Else
                GoodHash.AddToScore(vKey.key, 1)
            End If
        Next vKey

        Exit Sub
ErrHandler:
        clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub

    ''' <summary>
    ''' Each count table is either written out if changed or loaded if not yet loaded, so the score
    ''' table is built from all training, including updates still held only in memory.
    ''' </summary>
    Public Sub RecreateWordHash()
        On Error GoTo ErrHandler

        'Run through the good table, comparing each word to the
        'same word in the bad table to determine its goodness

        clsShared.cSubs.BusyMouse()
        If GoodHashLoaded Then
            If GoodHash.Dirty Then
                GoodHash.WriteHashTable(GoodFileName)
            End If
        Else
            LoadGoodHash(GoodFileName)
            GoodHashLoaded = True
        End If

        clsShared.cSubs.BusyMouse()
        If BadHashLoaded Then
            If BadHash.Dirty Then
                BadHash.WriteHashTable(BadFileName)
            End If
        Else
            LoadBadHash(BadFileName)
            BadHashLoaded = True
        End If

        clsShared.cSubs.BusyMouse()
        GenerateWordHash(GoodHash, BadHash, MinCountAllowed)

        Exit Sub
ErrHandler:
        clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub

    ''' <summary>
    ''' Returns the last blacklist entry whose characters all occur in the subject in the same
    ''' order, case-sensitive but not necessarily adjacent, or an empty string if none does. E.g.
    ''' the entry cash matches the subject Get ca$ sh now at positions 5, 6, 9 and 10.
    ''' </summary>
    Private Function SubjectBlacklist(ByRef cMessage As SJMail.clsMessage) As String
        'Make sure the characters appear in the order specified
        Dim StartIdx, CharIdx As Short
        Dim FromPos, ToPos As Short
        Dim BlacklistedWord As String
        Dim ThisChar As Char
        Dim HitAll As Boolean
        Dim SubjectString As String
        Dim result As String = ""

        If Not BlacklistLoaded Then : LoadBlackList() : End If

        ''See if they've supplied blacklisted words
        If BlacklistedWordCount = 0 Then
            Return result
        End If

        SubjectString = cMessage.Subject
        For StartIdx = 1 To BlacklistedWordCount
            BlacklistedWord = BlacklistedWords(StartIdx)

            ''check for each word in the subject...
            HitAll = True
            FromPos = 0
            ToPos = 0
            For	CharIdx = 1 To Len(BlacklistedWord)
                ''loop though the characters in the blacklisted word...
                ThisChar = Mid(BlacklistedWord, CharIdx, 1)
                ' Each search starts one past the previous hit, so every later character must lie
                ' to its right.
                FromPos = InStr(FromPos + 1, SubjectString, ThisChar, CompareMethod.Binary)
                If FromPos = 0 Then
                    'end of subject string, no match - this word won't function as a blacklist item
                    HitAll = False
                    Exit For
                ElseIf FromPos < ToPos Then

                    'the items don't appear in the correct order
                    HitAll = False
                    Exit For
                Else
                    ToPos = FromPos
                End If
            Next CharIdx
            ' Blank slots have length zero and never count as a hit; a later match overwrites an
            ' earlier one.
            If HitAll And Len(BlacklistedWord) > 0 Then
                result = BlacklistedWord
            End If
        Next StartIdx
        Return result
    End Function

    Private Sub LoadBlackList()
        Dim AnArray() As String
        Dim TmpStr As String = ""
        On Error GoTo ErrHandler

        Call clsShared.cFile.ReadTextFile(System.IO.Path.Combine(FILTERFOLDER, "BlacklistedWords.txt"), TmpStr)
        ' Empty or whitespace-only text leaves a count of zero, which turns the subject check off.
        If Trim(TmpStr) = "" Then
            ReDim BlacklistedWords(1)
            BlacklistedWordCount = 0
        Else
            ' Lines keep their own positions from index 1, so blank lines leave empty slots, and
            ' the count ends as the number of lines; e.g. three lines with one blank give a count
            ' of 3.
            AnArray = Split(TmpStr, vbNewLine)
            ReDim BlacklistedWords(UBound(AnArray) + 1)

            Dim WordIdx As Short
            For WordIdx = 0 To UBound(AnArray)
                If AnArray(WordIdx) <> "" Then
                    BlacklistedWords(WordIdx + 1) = AnArray(WordIdx)
                End If
            Next WordIdx
            BlacklistedWordCount = WordIdx
        End If

        BlacklistLoaded = True


        Exit Sub
ErrHandler:
        clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next

    End Sub

    Private Sub cmbSaveToSpamScore_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSaveToSpamScore.SelectedIndexChanged

    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Hides the form without storing the combo values.
        Me.Hide()
        Spacejock.cDelay.DoEvents()
    End Sub
End Class
