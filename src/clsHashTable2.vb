' Keeps a word-to-score table in memory, together with a mail count, and saves it to or loads it
' from a text file. Every method that changes an entry sets the dirty flag, and WriteHashTable and
' LoadTable clear it once the table matches the file, so callers can check Dirty to decide whether
' a save is needed. Scores are written with the invariant culture and read back with Val, which
' also expects a period as the decimal point, so files round-trip regardless of regional settings.
Imports System.Collections
Imports Spacejock
Imports SJVars.clsShared


Public Class clsHashTable2
    Implements IEnumerable
    'Hash table of metrics stored for each word
    Private mvarHash As Hashtable = New Hashtable(10, 1)
    Private Initialised As Boolean
    Private mvarDirty As Boolean 'Need to re-write the table to disk

    ''' <summary>
    ''' Written as the second line of the file; LoadTable turns a zero read from the file into 1.
    ''' </summary>
    Public NumberMails As Integer

    Public ReadOnly Property Dirty() As Boolean
        Get
            Return mvarDirty
        End Get
    End Property

    Public Sub Delete(ByVal Word As String)

        If mvarHash.Contains(Word) Then
            mvarHash.Remove(Word)
            mvarDirty = True
        End If
    End Sub

    ''' <summary>
    ''' MaxRecords and HighWater both return the current number of entries.
    ''' </summary>
    Public ReadOnly Property MaxRecords() As Integer
        Get
            Return mvarHash.Values.Count
        End Get
    End Property

    Public ReadOnly Property HighWater() As Integer
        Get
            Return mvarHash.Values.Count
        End Get
    End Property

    'If Word is present in hash table, look up and return current score
    Friend Function WordScore(ByVal Word As String) As Single

        ' -1 marks a word that is not in the table.
        If mvarHash.Contains(Word) Then
            Return CSng(mvarHash.Item(Word))
        Else
            Return -1
        End If
    End Function

    Public Sub AddToScore(ByVal Word As String, ByVal AmountToAdd As Single)
        ' An absent word is created with AmountToAdd as its starting score, e.g. adding 0.5 to a
        ' missing word stores 0.5.
        If mvarHash.Contains(Word) Then
            Try
                ' The addition is late-bound on the stored Object; if it throws, the entry and the
                ' dirty flag stay as they were.
                mvarHash.Item(Word) = mvarHash.Item(Word) + AmountToAdd
                mvarDirty = True
            Catch ex As Exception

            End Try
        Else
            InsertRecord(Word, AmountToAdd)
        End If
    End Sub

    Public Sub SetScore(ByVal Word As String, ByVal NewScore As Single)
        If mvarHash.Contains(Word) Then
            Try
                mvarHash.Item(Word) = NewScore
                mvarDirty = True
            Catch ex As Exception
            End Try
        Else
            InsertRecord(Word, NewScore)
        End If
    End Sub

    Public Sub Insert(ByVal Word As String)
        InsertRecord(Word, 1)
    End Sub

    Public Sub InsertRecord(ByVal Word As String, ByVal NewScore As Single)
        ' Overwrites an existing score or adds a new key, and both paths mark the table dirty.
        If mvarHash.Contains(Word) Then
            Try
                mvarHash.Item(Word) = NewScore
                mvarDirty = True
            Catch ex As Exception
            End Try
        Else
            Try
                mvarHash.Add(Word, NewScore)
                mvarDirty = True
            Catch ex As Exception
            End Try
        End If
    End Sub

    Public Sub HashClear()
        ' Clearing also resets Dirty, so an emptied table does not count as needing a save.
        mvarDirty = False
        mvarHash.Clear()
    End Sub

    Public Sub WriteHashTable(ByVal Filename As String)

        On Error GoTo ErrorHandler

        Dim oEntry, X As Object
        Dim Writer As System.IO.StreamWriter
        Dim Failed As Boolean

        ' File layout: a header line, then NumberMails, then one "score,word" line per entry in
        ' Hashtable enumeration order.
        Writer = cFile.OpenOutputStream(Filename)
        Writer.WriteLine("Count, String")
        Writer.WriteLine(NumberMails)

        For Each X In mvarHash
            oEntry = X
            Writer.WriteLine(CSng(oEntry.value).ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & oEntry.key)
        Next
        Writer.Close()

        cDelay.DoEvents()
        ' Any error jumps to ErrorHandler, which sets Failed and resumes, so Dirty stays True and
        ' the table still reads as unsaved.
        If Not Failed Then mvarDirty = False

        Exit Sub


ErrorHandler:
        Failed = True
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next

    End Sub


    Public Sub LoadTable(ByVal Filename As String, Optional ByVal MinValue As Single = 0)

        On Error GoTo ErrorHandler

        Dim Pos1, LinePos, Pos2 As Integer
        Dim Nextstring, word As String
        Dim Wordarray() As String
        Dim Fileread As String

        If Initialised Then
            mvarHash.Clear()
        End If

        If cFile.FileExists(Filename) = False Then
            Exit Sub
        End If

        Dim Score As String

        Fileread = ""

        cFile.LoadTextFile(Filename, Fileread, False)
        HashClear()

        ' The whole file is in memory at this point and is walked by the positions of its CR
        ' characters.
        Pos1 = InStr(Fileread, vbCr)

        If Pos1 = 0 Then
            Exit Sub
        End If

        LinePos = Pos1

        Pos2 = InStr(Pos1 + 1, Fileread, vbCr)
        If Pos2 = 0 Then
            Exit Sub
        End If

        ' The number line is read from just after the first CR, so in a CRLF file it starts with
        ' the LF, which Val skips. E.g. "Count, String" CR LF "5" CR gives Pos1 = 14 and Pos2 =
        ' 17, so Mid(…, 15, 2) is LF + "5" and NumberMails = 5.
        Me.NumberMails = CInt(Val(Mid(Fileread, LinePos + 1, Pos2 - LinePos - 1)))
        If Me.NumberMails = 0 Then
            Me.NumberMails = 1
        End If

        'Unnecessary read of first line, but Mac file format has LF on left over from Mac file data format

        While Pos2 > 0

            LinePos = Pos2 'Skip first char to avoid extra CR+ Mac CR
            Pos2 = InStr(Pos2 + 1, Fileread, vbCr)

            If Pos2 > 0 Then

                ' Each record starts two characters past the previous CR, skipping the CR and LF.
                ' Continuing the example, a next line "0.9,cash" gives LinePos = 17 and Pos2 = 27,
                ' so Mid(…, 19, 8) = "0.9,cash". A last line with no CR after it is not read.
                Nextstring = Mid(Fileread, LinePos + 2, Pos2 - LinePos - 2)


                If InStr(Nextstring, ",") > 0 Then
                    ' Splits at the first comma only, so a word containing commas stays whole;
                    ' entries scoring below MinValue are dropped.
                    Wordarray = Split(Nextstring, ",", 2)

                    Score = Wordarray(0)

                    word = Trim(Wordarray(1))
                    If CSng(Val(Score)) >= MinValue Then
                        InsertRecord(word, CSng(Val(Score)))
                    End If
                End If
            End If

        End While

        Fileread = ""
        cLog.AddAction("Hashtable " & Filename & " loaded with " & mvarHash.Count & " records.", "", "")

        ' The freshly loaded table matches the file, so it is not dirty.
        mvarDirty = False
        Exit Sub


ErrorHandler:
        ' Each error is logged and execution resumes at the next statement, so the load carries
        ' on.
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next

    End Sub

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return mvarHash.GetEnumerator
    End Function
End Class
