' Turns a mail message into prefixed tokens and inserts them into a clsHashTable2. HashMessage
' passes the subject and its variants, each address and header field, to BreakAndHash, each field
' with its own prefix such as "SUB*" or "FRM*". Unless HeaderOnly is set, it also passes the body
' to HashUrls. BreakAndHash splits text into words, cleans them with CleanThisWord, ExtractIfUrl
' and AllNumerics, and inserts them under rules chosen by prefix; HashUrls inserts only "URL*"
' host names. Both scanners use GetLowest to find the nearest delimiter, and each routine but
' CleanNumbers logs errors through cLog and resumes at the next statement.
Option Strict Off
Option Explicit On

Imports System.Reflection.MethodBase
Imports SJVars.clsShared
Imports SJMail.modMailSubs

Module modHash
    Private Const Modulename As String = "modHash"

    Public Sub HashMessage(ByRef cHash As clsHashTable2, ByRef cMessage As SJMail.clsMessage, ByVal HeaderOnly As Boolean)
        On Error GoTo L0

        Dim UnderLined As String = ""
        Dim NoNumbers As String = ""

        ' The subject is hashed up to three ways: raw under SUB*, with spaces turned to
        ' underscores under SB-LN* (so BreakAndHash sees one word), and that form stripped of
        ' digits under SB-ND*.
        If cMessage.Subject <> "" Then
            UnderLined = Replace(cMessage.Subject, " ", "_")
            NoNumbers = CleanNumbers(UnderLined)
        End If

        BreakAndHash(cHash, cMessage.Subject, "SUB*")
        BreakAndHash(cHash, UnderLined, "SB-LN*")

        ' The digit-free form is hashed only when removing digits changed something, e.g. "Save 50
        ' now" gives "Save_50_now" and "Save__now", while a subject without digits is not inserted
        ' a second time.
        If Not cText.StringsEqual(UnderLined, NoNumbers) Then
            BreakAndHash(cHash, NoNumbers, "SB-ND*")
        End If

        ' Name and address parts of each address field go under the same prefix, so TO* receives
        ' both the display-name words and the address tokens.
        BreakAndHash(cHash, ExtractName(cMessage.To_Email), "TO*")
        BreakAndHash(cHash, ExtractEmail(cMessage.To_Email), "TO*")
        BreakAndHash(cHash, ExtractName(cMessage.Sender), "SNDR*")
        BreakAndHash(cHash, ExtractEmail(cMessage.Sender), "SNDR*")
        BreakAndHash(cHash, ExtractName(cMessage.From), "FRM*")
        BreakAndHash(cHash, ExtractEmail(cMessage.From), "FRM*")
        BreakAndHash(cHash, ExtractName(cMessage.ReplyTo), "RPLYTO*")
        BreakAndHash(cHash, ExtractEmail(cMessage.ReplyTo), "RPLYTO*")

        BreakAndHash(cHash, cMessage.XEnvelopeTo, "XTO*")
        BreakAndHash(cHash, cMessage.ContentTypeMain, "CT*")
        BreakAndHash(cHash, cMessage.BCC, "BCC*")
        BreakAndHash(cHash, cMessage.CC, "CC*")
        BreakAndHash(cHash, cMessage.Received, "RCT*")
        BreakAndHash(cHash, cMessage.UserAgent, "UA*")
        BreakAndHash(cHash, cMessage.OrigIP, "IP*")
        BreakAndHash(cHash, cMessage.XMailer, "XMLR*")
        BreakAndHash(cHash, cMessage.Headers, "HDR*")

        ' Body text is only scanned for URLs; the HTML-stripped body is used unless it is empty,
        ' in which case the plain stripped body is scanned.
        If Not HeaderOnly Then
            If cMessage.HtmlStrippedBody = "" Then
                HashUrls(cHash, cMessage.StrippedBody)
            Else
                HashUrls(cHash, cMessage.HtmlStrippedBody)
            End If
        End If

        Exit Sub
L0:
        ' Resume Next logs the failure and carries on with the following statement, so one bad
        ' field does not stop the remaining fields from being hashed.
        cLog.AddAction(Err, GetCurrentMethod)
        Resume Next
    End Sub

    Private Sub BreakAndHash(ByRef cHash As clsHashTable2, ByVal StringtoHash As String, ByVal Prefix As String)
        On Error GoTo L2

        Dim i As Integer
        Dim Lastloc As Integer

        Dim TheWord As String = ""
        Dim Prev As String = ""
        Dim AfterAt As String = ""
        Dim CharLoc As Integer
        Dim Temp As String = ""
        Dim TempArray() As String
        Dim x As Short

        ' Empty input and any text containing "boundary=" (case-insensitive) are skipped entirely.
        If Len(StringtoHash) = 0 Then Exit Sub
        If InStr(1, StringtoHash, "boundary=", CompareMethod.Text) > 0 Then Exit Sub

        StringtoHash = Replace(StringtoHash, vbCrLf, " ")
        StringtoHash = Replace(StringtoHash, vbCr, " ")
        StringtoHash = Replace(StringtoHash, vbLf, " ")
        StringtoHash = Replace(StringtoHash, vbTab, " ")

        ' Besides single words, a whole value of at most 50 characters that contains a space is
        ' inserted once as a phrase, after line breaks and tabs have become spaces.
        If InStr(StringtoHash, " ") > 0 Then
            If Len(StringtoHash) <= 50 Then
                cHash.Insert((Prefix & StringtoHash))
            End If
        End If

        ' Header and subject-variant text keeps its punctuation; every other prefix, SUB*
        ' included, gets = , * - ( ) turned into spaces so they split words.
        Select Case Prefix
            Case "HDR*"
                'leave header alone for now.
            Case "SB-LN*"
                'leave header alone 
            Case "SB-ND*"
                'leave the header alone
            Case Else
                StringtoHash = Replace(StringtoHash, "=", " ")
                StringtoHash = Replace(StringtoHash, ",", " ")
                StringtoHash = Replace(StringtoHash, "*", " ")
                StringtoHash = Replace(StringtoHash, "-", " ")
                StringtoHash = Replace(StringtoHash, "(", " ")
                StringtoHash = Replace(StringtoHash, ")", " ")
        End Select

        ' Each word runs from the previous delimiter to the next space or ">" inclusive and is
        ' then trimmed. For "Buy cheap pills": i=1, Lastloc=4 gives "Buy"; i=4, Lastloc=10 gives
        ' "cheap"; i=10, Lastloc=0 takes the rest, "pills", and ends the loop.
        Lastloc = 1
L0:
        i = Lastloc
        Lastloc = InStr(i + 1, StringtoHash, " ")
        ' GetLowest moves Lastloc back to an earlier ">" if there is one, so "a>b" splits at the
        ' bracket; the ">" stays in the word until CleanThisWord removes it.
        GetLowest(i + 1, StringtoHash, ">", Lastloc)

        If Lastloc > 0 Then
            TheWord = Trim(Mid(StringtoHash, i, (Lastloc - i + 1)))
        ElseIf Lastloc = 0 Then
            TheWord = Trim(Mid(StringtoHash, i))
        Else
            TheWord = ""
        End If

        ' Only words of 3 to 35 characters are hashed; anything opening with "<!" is collapsed to
        ' the single token HTMLCOMMENT.
        If Len(TheWord) >= 3 Then
            If Len(TheWord) <= 35 Then
                If Left(TheWord, 2) = "<!" Then
                    TheWord = "HTMLCOMMENT"
                Else
                    TheWord = CleanThisWord(TheWord)
                End If

                'Cut out full stops for the main words, but not for email or url
                If Prefix = "" And InStr(TheWord, "@") = 0 And InStr(LCase(TheWord), "http") = 0 Then
                    cHtml.RemoveChar(TheWord, ".")
                End If

                'If it is a URL, make sure it is just the domain or the server ip
                If InStr(TheWord, ".") > 0 Then
                    TheWord = ExtractIfUrl(TheWord)
                End If

                'Insert the Whole word
                Select Case Prefix
                    ' For Received text only words after HELO or FROM are kept, and without the
                    ' RCT* prefix: the word after HELO alone, the word after FROM as "from word"
                    ' in the earlier word's own case; "network;" after FROM is dropped.
                    Case "RCT*" 'received
                        Select Case UCase(Prev)
                            Case "HELO"
                                cHash.Insert(TheWord)
                            Case "FROM"
                                If TheWord = "network;" Then GoTo Lastbit
                                cHash.Insert((Prev & " " & TheWord))
                        End Select
                    Case "CT*" 'content type
                        ' Content type keeps only tokens containing a slash, minus semicolons,
                        ' e.g. "text/html;" becomes "CT*text/html".
                        If InStr(TheWord, "/") Then
                            TheWord = Replace(TheWord, ";", "")
                            cHash.Insert((Prefix & TheWord))
                        End If
                    Case "HDR*" 'header
                        ' Header tokens are skipped when they hold a colon, as field names like
                        ' "Subject:" do, contain "boundary", or consist only of digits, "+" and
                        ' "-".
                        If InStr(TheWord, ":") = 0 Then
                            If cText.StringContains(TheWord, "boundary") = False Then
                                If AllNumerics(TheWord) = False Then
                                    cHash.Insert((Prefix & TheWord))
                                End If
                            End If
                        End If
                    ' Subject words are inserted even when purely numeric.
                    Case "SUB*"
                        cHash.Insert((Prefix & TheWord))
                    Case Else
                        If AllNumerics(TheWord) = False Then
                            cHash.Insert((Prefix & TheWord))

                            'Insert whatever is after an @ symbol as another word
                            If InStr(TheWord, "@") > 0 Then
                                TheWord = CleanThisWord(TheWord)
                                CharLoc = InStr(TheWord, "@")
                                If (CharLoc > 0) And (CharLoc < Len(TheWord)) Then
                                    AfterAt = Mid(TheWord, CharLoc + 1)
                                    'get the domain only.
                                    cHash.Insert((Prefix & AfterAt))
                                    TempArray = Split(AfterAt, ".")
                                    For x = 0 To UBound(TempArray)
                                        If x = 0 Then
                                            cHash.Insert((Prefix & TempArray(x)))
                                        Else
                                            cHash.Insert((Prefix & "." & TempArray(x)))
                                        End If
                                    Next x
                                End If
                            End If
                        End If
                End Select
               
            End If
' Prev is updated for every word of at least 3 characters, including over-long ones and the
' skipped "network;", so shorter words between HELO or FROM and the next word do not break the
' pairing.
Lastbit:
            Prev = TheWord
        End If
        If Not Lastloc = 0 Then GoTo L0

        Exit Sub
L2:
        cLog.AddAction(Err, GetCurrentMethod)
        Resume Next
    End Sub

    Private Sub HashUrls(ByRef cHash As clsHashTable2, ByVal StringtoHash As String)
        On Error GoTo L0

        Dim TheWord As String = ""
        Dim Lastloc As Integer
        Dim CharLoc As Integer
        Dim i As Integer

        If Len(StringtoHash) = 0 Then Exit Sub
        StringtoHash = LCase(StringtoHash)

        If InStr(StringtoHash, "www.") = 0 And InStr(StringtoHash, "http://") = 0 And InStr(StringtoHash, "https://") = 0 Then Exit Sub

        Lastloc = 1
L1:
        TheWord = ""
        i = Lastloc
        Lastloc = InStr(i + 1, StringtoHash, "http://")
        CharLoc = InStr(i + 1, StringtoHash, "https://")
        If CharLoc > 0 And (CharLoc < Lastloc Or Lastloc = 0) Then Lastloc = CharLoc
        CharLoc = InStr(i + 1, StringtoHash, "www.")
        If CharLoc > 0 And (CharLoc < Lastloc Or Lastloc = 0) Then Lastloc = CharLoc

        If Lastloc > 0 Then
            CharLoc = InStr(Lastloc + 8, StringtoHash, "/")

            'things that delimit a url - or a link (starting with www.) 
            '-> "    javascript:    " (space)  onto a new line
            GetLowest(Lastloc + 8, StringtoHash, """", CharLoc)
            GetLowest(Lastloc + 8, StringtoHash, " ", CharLoc)
            GetLowest(Lastloc + 8, StringtoHash, ".com", CharLoc)
            GetLowest(Lastloc + 8, StringtoHash, ".biz", CharLoc)
            GetLowest(Lastloc + 8, StringtoHash, ".info", CharLoc)

            ' With no delimiter after the match nothing is hashed for it, though the loop still
            ' moves on to the next match.
            If CharLoc = 0 Then
                TheWord = ""
            Else
                TheWord = Trim(Mid(StringtoHash, Lastloc, (CharLoc - Lastloc + 1)))
            End If
        End If

        'remove all url bits
        If Len(TheWord) >= 3 Then
            If Len(TheWord) <= 50 Then

                TheWord = Replace(TheWord, "http://", "")
                TheWord = Replace(TheWord, "https://", "")
                TheWord = Replace(TheWord, "/", "")

                If InStr(TheWord, "@") > 0 Then
                    TheWord = Mid(TheWord, InStr(TheWord, "@") + 1)
                End If

                If InStr(TheWord, """") > 0 Then
                    TheWord = Left(TheWord, InStr(TheWord, """") - 1)
                End If
                If InStr(TheWord, ">") > 0 Then
                    TheWord = Left(TheWord, InStr(TheWord, ">") - 1)
                End If

                If Right(TheWord, 1) = "." Then TheWord = Left(TheWord, Len(TheWord) - 1)

                cHash.Insert(("URL*" & TheWord))
            End If
        End If

        If Not Lastloc = 0 Then GoTo L1
        Exit Sub
L0:
        cLog.AddAction(Err, GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Lowers CharLoc to where LookFor ends if LookFor occurs at or after StartAt and starts before
    ''' the current CharLoc, or if CharLoc is 0; otherwise CharLoc is left alone. Returning the end
    ''' position lets Mid include a multi-character delimiter such as ".com".
    ''' </summary>
    Private Sub GetLowest(ByVal StartAt As Integer, ByRef StringOfText As String, ByVal LookFor As String, ByRef CharLoc As Integer)
        On Error GoTo L0

        Dim Temp As Integer

        Temp = InStr(StartAt, StringOfText, LookFor)

        If Temp > 0 And (Temp < CharLoc And CharLoc > 0 Or CharLoc = 0 And Temp > 0) Then
            CharLoc = Temp + Len(LookFor) - 1
        End If

        Exit Sub
L0:
        cLog.AddAction(Err, GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Strips brackets, quotes, commas and similar marks through cHtml.RemoveChar, then removes
    ''' control characters Chr(1) to Chr(30), and trims.
    ''' </summary>
    Private Function CleanThisWord(ByVal Word As String) As String
        On Error GoTo L0

        cHtml.RemoveChar(Word, "<")
        cHtml.RemoveChar(Word, ">")
        cHtml.RemoveChar(Word, "`")
        cHtml.RemoveChar(Word, "~")
        cHtml.RemoveChar(Word, "^")
        cHtml.RemoveChar(Word, "'")
        cHtml.RemoveChar(Word, """")
        cHtml.RemoveChar(Word, ",")
        cHtml.RemoveChar(Word, "(")
        cHtml.RemoveChar(Word, ")")
        cHtml.RemoveChar(Word, "{")
        cHtml.RemoveChar(Word, "}")
        cHtml.RemoveChar(Word, "[")
        cHtml.RemoveChar(Word, "]")

        Dim x As Short

        For x = 1 To 30
            Word = Replace(Word, Chr(x), "")
        Next x
        CleanThisWord = Trim(Word)

        Exit Function
L0:
        cLog.AddAction(Err, GetCurrentMethod)
        Resume Next
    End Function

    ''' <summary>
    ''' True when every character is a digit, "+" or "-", so "555-1234" counts as numeric; an empty
    ''' word also returns True because the loop never runs.
    ''' </summary>
    Private Function AllNumerics(ByVal Word As String) As Boolean
        On Error GoTo L0

        Dim sAsc As Short
        Dim x As Short

        AllNumerics = True

        For x = 1 To (Len(Word))
            sAsc = Asc(Mid(Word, x, 1))
            If (sAsc < 48 Or sAsc > 57) And sAsc <> 45 And sAsc <> 43 Then
                AllNumerics = False
                Exit Function
            End If
        Next x

        Exit Function
L0:
        cLog.AddAction(Err, GetCurrentMethod)
        Resume Next
    End Function

    ''' <summary>
    ''' Deletes every digit, e.g. "Win_50_now" becomes "Win__now".
    ''' </summary>
    Private Function CleanNumbers(ByVal Word As String) As String
        Dim i As Integer
        For i = 0 To 9
            Word = Replace(Word, Format(i), "")
        Next

        CleanNumbers = Word
    End Function

    Private Function ExtractIfUrl(ByVal Word As String) As String
        On Error GoTo L0

        Dim CharLoc As Short

        CharLoc = InStr(LCase(Word), "http://")

        If CharLoc > 0 Then
            Word = Mid(Word, CharLoc)
            CharLoc = InStr(8, Word, "/")
            If CharLoc > 0 Then
                Word = Left(Word, CharLoc - 1)
                CharLoc = InStr(Word, "@")
                If CharLoc > 0 Then Word = Mid(Word, CharLoc + 1)
            End If
        End If

        CharLoc = InStr(LCase(Word), "www.")

        If CharLoc > 0 Then
            Word = Mid(Word, CharLoc)
            CharLoc = InStr(5, Word, "/")
            If CharLoc > 0 Then
                Word = Left(Word, CharLoc - 1)
                CharLoc = InStr(Word, "@")
                If CharLoc > 0 Then Word = Mid(Word, CharLoc + 1)
            End If
        End If
        ExtractIfUrl = Word
        Exit Function
L0:
        cLog.AddAction(Err, GetCurrentMethod)
        Resume Next
    End Function
End Module
