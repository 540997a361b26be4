' Writes a message's MIME parts to disk as decoded files, either one chosen part or all named
' parts, and can open the result. SaveOrRunAttachment, SaveAllAttachments,
' SaveAllAttachmentsNoUserInput and the filter hook WriteAttachmentsAndRunIfFilterSaysSo pass each
' chosen part's content and transfer encoding to WriteFile. WriteFile decodes base64 through cHtml
' and quoted-printable through QuotedPrintableDecode, writes other encodings unchanged, and
' replaces any existing file. Parts are indexed from 1 to MimePartCount, and a part counts as an
' attachment only when its Filename is not empty. Most routines log errors through cLog; some then
' resume at the next statement, while others end.
Option Strict Off
Option Explicit On

Imports SJVars.clsShared
Imports System.IO
Imports SJMail.modLoadSaveMsg
Imports System.Reflection
Imports yMail2.modGlobals
Imports SJMail

Module modAttachments

    ''' <summary>
    ''' Handles one chosen part. An attached message (.EML, in any case) is written into
    ''' ATTACHMENTSFOLDER, read back as a full message and shown in a new frmEmail. Any other file
    ''' goes through frmAttachWarning. Save wins over Run when both are set, and when neither is set
    ''' nothing is written.
    ''' </summary>
    Public Sub SaveOrRunAttachment(ByVal cMessage As clsMessage, ByVal MimeIndex As Short)

        ' On any error, Filename is cleared and execution resumes at the next statement, so a
        ' failed step neither stops the routine nor gets logged.
        On Error GoTo L0

        Dim Filename As String
        Dim fAttachWarning As frmAttachWarning
        Dim i As Short
        Dim cAttMessage As clsMessage
        Dim Save, Run As Boolean
        Dim FullPath As String
        Dim AttachFilename As String

        Filename = cMessage.MimePart(MimeIndex).Filename

        If Filename.ToUpper.EndsWith(".EML") Then
            Dim ff As New frmEmail
            ' Only the file name part is kept, so a part named with a folder path still lands
            ' directly in ATTACHMENTSFOLDER, replacing any file of the same name.
            AttachFilename = Path.Combine(ATTACHMENTSFOLDER, Path.GetFileName(Filename))
            WriteFile(AttachFilename, cMessage.MimePart(MimeIndex).Content, cMessage.MimePart(MimeIndex).Encoding)
            ' ReadFullMessage takes a path, so the decoded part has to be on disk before it can be
            ' parsed and shown.
            cAttMessage = ReadFullMessage(AttachFilename)
            ff.ReadMessage(cAttMessage)
        Else
            fAttachWarning = New frmAttachWarning
            Call fAttachWarning.GetConfirmation(Filename)
            Save = fAttachWarning.SaveAttachment
            Run = fAttachWarning.OpenAttachment

            If Save Then
                ' The user picks the target file, starting in ATTACHMENTSFOLDER; an empty result
                ' skips the write.
                Filename = cFileSel.GetOutputFilename("Save attachment", ATTACHMENTSFOLDER, Path.GetFileName(Filename), "*.*")
                If Filename <> vbNullString Then WriteFile(Filename, cMessage.MimePart(MimeIndex).Content, cMessage.MimePart(MimeIndex).Encoding)
            ElseIf Run Then
                Dim originalFolder As String
                originalFolder = ATTACHMENTSFOLDER
                FullPath = System.IO.Path.Combine(originalFolder, Path.GetFileName(Filename))
                ' For HTML attachments every named part of the message is written beside it, so a
                ' page that refers to other parts by file name finds them in the same folder. The
                ' test ignores case and matches .htm anywhere in the name, so .html qualifies too.
                If InStr(1, Filename, ".htm", CompareMethod.Text) > 0 Then
                    ' Filename is reused inside this loop, but FullPath was built beforehand, so
                    ' the file opened afterwards is still the chosen part.
                    For i = 1 To cMessage.MimePartCount
                        Filename = cMessage.MimePart(i).Filename
                        If Filename <> vbNullString Then
                            WriteFile(Path.Combine(originalFolder, Path.GetFileName(Filename)), cMessage.MimePart(i).Content, cMessage.MimePart(i).Encoding)
                        End If
                    Next i
                Else
                    WriteFile(FullPath, cMessage.MimePart(MimeIndex).Content, cMessage.MimePart(MimeIndex).Encoding)
                End If

                ' FullPath holds the chosen part's decoded content by this point in both branches.
                cFile.RunFile((FullPath))
            End If
        End If
        Exit Sub

L0:
        Filename = ""
        Resume Next

    End Sub

    ''' <summary>
    ''' Saves the message's named parts. With PromptForFolder, the user chooses a file for one
    ''' attachment or a folder for several, starting in ATTACHMENTSFOLDER, and then gets a
    ''' confirmation; otherwise FolderIfNoPrompt is used directly and no dialog appears.
    ''' </summary>
    Public Sub SaveAllAttachments(ByVal cMessage As clsMessage, ByVal PromptForFolder As Boolean, ByVal FolderIfNoPrompt As String)
        On Error GoTo L0

        Dim i As Short
        Dim Filename As String
        Dim FoldName As String
        Dim FilesToSave, iLastNonBlankPart As Short
        Dim strFolder As String

        If PromptForFolder Then
            strFolder = ATTACHMENTSFOLDER
        Else
            strFolder = FolderIfNoPrompt
        End If

        ' Counts named parts only until a second one is found, because the code only needs to tell
        ' one from many; iLastNonBlankPart keeps the index of the first. Example: four parts with
        ' names on 2 and 4 give FilesToSave = 2 and iLastNonBlankPart = 2, and the loop exits at i
        ' = 4.
        For i = 1 To cMessage.MimePartCount
            If cMessage.MimePart(i).Filename <> vbNullString Then
                FilesToSave = FilesToSave + 1
                If FilesToSave = 1 Then
                    iLastNonBlankPart = i
                End If
            End If
            If FilesToSave > 1 Then Exit For
        Next i

        ' With no named part, FilesToSave is 0 and the many-files branch runs; it writes nothing,
        ' though with prompting the folder dialog and the confirmation still appear.
        If FilesToSave = 1 Then
            ' just the one attachment
            Filename = cMessage.MimePart(iLastNonBlankPart).Filename
            If PromptForFolder Then
                Filename = cFileSel.GetOutputFilename("Save attachment", strFolder, Path.GetFileName(Filename), "*.*")
            Else
                Filename = Path.Combine(strFolder, Path.GetFileName(Filename))
            End If
            If Filename <> vbNullString Then WriteFile(Filename, cMessage.MimePart(iLastNonBlankPart).Content, cMessage.MimePart(iLastNonBlankPart).Encoding)
        Else
            If PromptForFolder Then
                FoldName = cFileSel.GetPath(strFolder, True)
            Else
                FoldName = strFolder
            End If
            If FoldName <> vbNullString Then
                For i = 1 To cMessage.MimePartCount
                    Filename = Path.Combine(FoldName, Path.GetFileName(cMessage.MimePart(i).Filename))
                    ' Names made only of spaces are skipped here because of the Trim check.
                    If cMessage.MimePart(i).Filename.Trim <> vbNullString Then WriteFile(Filename, cMessage.MimePart(i).Content, cMessage.MimePart(i).Encoding)
                Next i
                If PromptForFolder Then MsgBox("All attachments saved to:" & vbCrLf & FoldName)
            End If
        End If
        Exit Sub

' Errors are logged. Any failure drops the remaining parts.
L0:
        cLog.AddAction(Err, MethodBase.GetCurrentMethod)

    End Sub

    ''' <summary>
    ''' Uses the same one-or-many selection as SaveAllAttachments, but always writes into
    ''' ATTACHMENTSFOLDER without prompts or confirmation, and names made only of spaces are not
    ''' skipped.
    ''' </summary>
    Public Sub SaveAllAttachmentsNoUserInput(ByVal cMessage As clsMessage)
        On Error GoTo L0

        Dim i As Short
        Dim Filename As String
        Dim FilesToSave, iLastNonBlankPart As Short
        Dim strFolder As String

        strFolder = ATTACHMENTSFOLDER

        For i = 1 To cMessage.MimePartCount
            If cMessage.MimePart(i).Filename <> vbNullString Then
                FilesToSave = FilesToSave + 1
                If FilesToSave = 1 Then
                    iLastNonBlankPart = i
                End If
            End If
            If FilesToSave > 1 Then Exit For
        Next i

        If FilesToSave = 1 Then
            ' just the one attachment
            Filename = Path.Combine(strFolder, Path.GetFileName(cMessage.MimePart(iLastNonBlankPart).Filename))
            If Filename <> vbNullString Then WriteFile(Filename, cMessage.MimePart(iLastNonBlankPart).Content, cMessage.MimePart(iLastNonBlankPart).Encoding)
        Else
            For i = 1 To cMessage.MimePartCount
                Filename = Path.Combine(strFolder, Path.GetFileName(cMessage.MimePart(i).Filename))
                If cMessage.MimePart(i).Filename <> vbNullString Then WriteFile(Filename, cMessage.MimePart(i).Content, cMessage.MimePart(i).Encoding)
            Next i
        End If
        Exit Sub

L0:
        cLog.AddAction(Err, MethodBase.GetCurrentMethod)

    End Sub

    ''' <summary>
    ''' Decodes Content according to its MIME transfer encoding and writes the bytes to Filename.
    ''' The file is erased first because binary mode writes over an existing file without truncating
    ''' it, so shorter content would otherwise leave old trailing bytes. 7bit and any unrecognised
    ''' encoding, including 8bit or an empty value, are written as they are. Encoding names are
    ''' compared case-sensitively, so BASE64 in capitals falls to Case Else.
    ''' </summary>
    Public Sub WriteFile(ByRef Filename As String, ByVal Content As String, ByVal Encoding As String)
        On Error GoTo L0
        Dim NoAtt As Short

        cFile.EraseFile(Filename)
        ' FreeFile gives a file number not currently in use, which FilePut and FileClose then
        ' refer to.
        NoAtt = FreeFile()
        FileOpen(NoAtt, Filename, OpenMode.Binary) ' open binary mode to prevent any translations
        ' The decoded text holds one byte per character. FilePut of a String passes it through the
        ' ANSI code page, which turns bytes &H80-&H9F into "?" under Mono, so the bytes are put.
        Select Case Encoding
            Case "7bit"
                FilePut(NoAtt, ByteChars.GetBytes(Content))

            Case "quoted-printable"
                FilePut(NoAtt, ByteChars.GetBytes(QuotedPrintableDecode(Content)))

            Case "base64"
                FilePut(NoAtt, ByteChars.GetBytes(cHtml.DecodeMime64String(Content)))

            Case Else
                FilePut(NoAtt, ByteChars.GetBytes(Content))
        End Select
        FileClose(NoAtt)
        Exit Sub
L0:
        cLog.AddAction(Err, MethodBase.GetCurrentMethod)
        ' Resuming after the log means a failed decode or write still reaches FileClose.
        Resume Next
    End Sub

    ''' <summary>
    ''' Tests for emptiness by reading the element at the lower bound and checking whether that
    ''' raised an error; the handler logs the error and resumes at the Err.Number test.
    ''' </summary>
    Private Function IsArrayEmpty(ByRef va As Object) As Boolean
        On Error GoTo L0
        Dim vtmp As Object

        vtmp = va(LBound(va))
        IsArrayEmpty = (Err.Number <> 0)
        Exit Function
L0:
        cLog.AddAction(Err, MethodBase.GetCurrentMethod)
        Resume Next
    End Function

    Public Sub SplitOffAttachments(ByVal MessageFile As String)

    End Sub

    ''' <summary>
    ''' Filter hook: saves all named parts without prompts into the message's AttachmentsFolder when
    ''' it is set and exists, and logs instead when the folder is missing; then opens RunThisFile if
    ''' set. The two actions are independent, so the file can still be run when the save was
    ''' skipped.
    ''' </summary>
    Public Sub WriteAttachmentsAndRunIfFilterSaysSo(ByVal Message As clsMessage)
        ' if filter says so we run the file
        If Message.AttachmentsFolder <> vbNullString Then
            If cFile.FolderExists(Message.AttachmentsFolder) Then
                SaveAllAttachments(Message, False, Message.AttachmentsFolder)
            Else
                cLog.AddAction("Filter calls for save all attachments, but folder " & Message.AttachmentsFolder & " does not exist.", "", "")
            End If
        End If

        If Message.RunThisFile <> vbNullString Then
            cFile.RunFile(Message.RunThisFile)
        End If

    End Sub

    ''' <summary>
    ''' Turns quoted-printable text into a string holding one character per decoded byte. Several
    ''' string replacements first normalise different layouts of soft and hard breaks, then a
    ''' character scan turns each '=' followed by two hex digits into the byte they name and copies
    ''' everything else through. Example: caf=E9 becomes the four bytes c, a, f and &amp;HE9.
    ''' </summary>
    Private Function QuotedPrintableDecode(ByVal BodyText As String) As String

        On Error GoTo L1

        Dim blnValid As Boolean
        Dim intSourceLoop As Integer
        Dim strEncodedValue As String
        Dim strLeadingChar As String
        Dim intLen As Integer
        Dim strDecodedChar As String
        Dim bytByte() As Byte
        Dim intByteCnt As Integer
        Dim intLastSourcePos As Integer
        Dim intSourcePos As Integer

        ' Flag an ebay message
        Dim blnEbayFix, blnFourSevenFix As Boolean

        ' The input is the default result, so the early exits return it unchanged.
        QuotedPrintableDecode = BodyText
        ' If no Quoted-Printable codes then return
        If InStr(BodyText, "=", CompareMethod.Binary) = 0 Then
            QuotedPrintableDecode = BodyText
            Exit Function
        End If

        ' fix up soft breaks at 76 chars
        If InStr(BodyText, "=" & vbCrLf, CompareMethod.Binary) = 76 Then
            ' check for second break
            If InStr(77, BodyText, "=" & vbCrLf, CompareMethod.Binary) = 76 + 78 Then
                ' soft break at 78, remove soft breaks
                BodyText = Replace(BodyText, "=" & vbCrLf, vbNullString)
                ' This layout is marked by a soft break ending at position 76 and another at 154,
                ' 78 characters later; the flag makes =0A below become a line break instead of
                ' being dropped.
                blnFourSevenFix = True
            End If
        End If

        ' fix up soft <lf>
        If InStr(BodyText, "=0D", CompareMethod.Binary) > 0 Then
            ' When encoded carriage returns are present, the real line breaks are treated as
            ' wrapping and removed, and each =0D becomes the line break instead.
            BodyText = Replace(BodyText, vbCrLf, vbNullString)
            BodyText = Replace(BodyText, "=0D", vbCrLf)
        End If

        ' fix up <crlf>
        If InStr(BodyText, "=0A", CompareMethod.Binary) > 0 Then
            ' With the 76/154 layout =0A stands for a line break; otherwise it is removed, leaving
            ' any CrLf made from =0D as the only break.
            If blnFourSevenFix Then
                BodyText = Replace(BodyText, "=0A", vbCrLf)
            Else
                BodyText = Replace(BodyText, "=0A", vbNullString)
            End If
        End If

        ' fix up dos
        If InStr(BodyText, "=2E", CompareMethod.Binary) Then
            ' An encoded period becomes a literal dot; the line breaks are kept.
            BodyText = Replace(BodyText, "=2E", ".")
        End If

        If InStr(BodyText, "=" & vbCrLf, CompareMethod.Binary) > 0 Then
            ' For text that mentions ebay in any case, soft breaks and =09 are removed, =20 at a
            ' line end becomes a space, and =3D is held as Chr(1) through the scan, then turned
            ' back into '=' at the end instead of getting the '='-before-CR cleanup.
            If InStr(1, BodyText, "ebay", CompareMethod.Text) > 0 Then
                blnEbayFix = True
                BodyText = Replace(BodyText, "=" & vbCrLf, vbNullString)
                BodyText = Replace(BodyText, "=3D", Chr(1))
                BodyText = Replace(BodyText, "=20" & vbCrLf, " ")
                BodyText = Replace(BodyText, "=2E" & vbCrLf, " ")
                BodyText = Replace(BodyText, "=09", vbNullString)
            ElseIf InStr(1, BodyText, "Peter Sample", CompareMethod.Text) > 0 Then
                BodyText = Replace(BodyText, "=" & vbCrLf, vbNullString)
            Else
                ' Soft breaks are removed so the split lines are joined again.
                BodyText = Replace(BodyText, "=" & vbCrLf, vbNullString)
            End If
        End If

        intLen = Len(BodyText)

        ' Avoid issues when a zero-length string is passed into the routine
        If intLen = 0 Then
            Exit Function
        End If

        ' The scan never makes more bytes than there are source characters, since each =XX shrinks
        ' to one byte; ReDim to intLen gives intLen + 1 slots.
        ReDim bytByte(intLen)

        intLastSourcePos = Len(BodyText)

        intSourcePos = 1
        intByteCnt = 0

        ' Loop through source string, decoding encoded characters
        Do
            strLeadingChar = Mid$(BodyText, intSourcePos, 1)

            If strLeadingChar = "=" Then
                blnValid = False
                strEncodedValue = UCase(Mid$(BodyText, intSourcePos + 1, 1))

                Select Case strEncodedValue
                    Case "0" To "9", "A" To "F"
                        ' Character is valid ok
                    Case Else
                        ' Character is invalid. Insert soft line break
                        GoTo InvalidCode
                End Select

                strEncodedValue = UCase(Mid$(BodyText, intSourcePos + 2, 1))

                Select Case strEncodedValue
                    Case "0" To "9", "A" To "F"
                        ' Character is valid ok
                    Case Else
                        ' Character is invalid. Insert soft line break
                        GoTo InvalidCode
                End Select

                strEncodedValue = "&H" & UCase(Mid$(BodyText, intSourcePos + 1, 1)) & UCase(Mid$(BodyText, intSourcePos + 2, 1))
                ' The two hex digits are built into a &H literal that CInt parses, so =4A gives
                ' &H4A, which is 74, within 0 to 255.
                bytByte(intByteCnt) = Asc(Chr(CInt(strEncodedValue)))
                intByteCnt = intByteCnt + 1
                ' Skips the two hex digits; the increment at the foot of the loop steps past the
                ' '='.
                intSourcePos = intSourcePos + 2
                blnValid = True
' Reached by a jump when either character after '=' is not a hex digit, including past the end of
' the text, where Mid returns an empty string. The '=' is copied as a plain character and the scan
' goes on from the next character, so a trailing A= stays A=.
InvalidCode:
                If Not blnValid Then
                    bytByte(intByteCnt) = Asc(strLeadingChar)
                    intByteCnt = intByteCnt + 1
                End If
            Else
                bytByte(intByteCnt) = Asc(strLeadingChar)
                intByteCnt = intByteCnt + 1
            End If

            intSourcePos = intSourcePos + 1
        Loop While intSourcePos <= intLastSourcePos

        ' Convert byte array to string. As we had to make the byte array big enough to hold each
        ' character encoded as =XX then we almost certainly have trailing vbNullChars
        QuotedPrintableDecode = cText.TrimcTrim(cHtml.ByteArrayToString(bytByte))
        ' In the ebay case the held Chr(1) marks go back to '='; otherwise any '=' directly before
        ' a carriage return is dropped.
        If blnEbayFix Then
            QuotedPrintableDecode = Replace(QuotedPrintableDecode, Chr(1), "=")
        Else
            QuotedPrintableDecode = Replace(QuotedPrintableDecode, "=" & vbCr, vbCr)
        End If
        Exit Function

L1:
        ' Errors are logged and the routine continues at the next statement.
        cLog.AddAction(Err, MethodBase.GetCurrentMethod)
        Resume Next

    End Function

End Module
