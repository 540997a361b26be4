' Picks one part of a mail message and turns it into plain display text. ExtractPlainMessage
' chooses the source: an HTML part followed by a plain part, else the first plain part with no
' Filename, else the first HTML part, else the body or the first part. ExtractTextMessage decodes
' a part. ExtractHTMLMessage decodes a part, then ConvertHtml rebuilds line breaks from tags and
' strips markup. FinalPolish is the last step on every path, and no state is kept between calls.
Imports SJVars.clsShared
Imports SJMail


Public Class clsMime
    'internal class handles html and plain message formats

    Function ExtractPlainMessage(ByRef cMessage As clsMessage) As String
        'purpose: return "best" part for display

        On Error GoTo ErrHandler

        Dim ReturnText As String = ""

        ' With the HTML part first and a plain part second, the HTML part converted to text is
        ' joined to part 2 decoded, so both versions are kept.
        If cMessage.MimePartCount >= 2 Then ' this is to deal with a special case where the html and text are in a multipart/alternative & the html appears first

            If cMessage.MimePart(1).ContentType = "text/html" Then
                If cMessage.MimePart(2).ContentType = "text/plain" Then
                    ReturnText = ExtractHTMLMessage(cMessage, 1) & vbCrLf & ExtractTextMessage(cMessage, 2)
                    Return FinalPolish(ReturnText)
                End If
            End If
        End If

        ' Parts that have a Filename are skipped. If the first match decodes to empty, the loop
        ' exits and the HTML search below runs instead.
        For Inner As Short = 1 To cMessage.MimePartCount
            If cMessage.MimePart(Inner).ContentType = "text/plain" And cMessage.MimePart(Inner).Filename = "" Then
                ReturnText = ExtractTextMessage(cMessage, Inner)
                If ReturnText = "" Then Exit For
                ReturnText = FinalPolish(ReturnText)
                ' For format=flowed, a space before a line end marks a soft break, so those lines
                ' are joined: "word " & vbCrLf & "next" becomes "word next". Line ends before a
                ' ">" quote marker, and lines ending in "- ", are first swapped for placeholder
                ' strings so they survive the join, then restored. This runs after FinalPolish.
                If cMessage.MimePart(Inner).Format = "flowed" Then
                    ReturnText = Replace(ReturnText, vbCrLf & ">", ">@>@>@", , , CompareMethod.Binary)
                    ReturnText = Replace(ReturnText, "- " & vbCrLf, ">-@->-@->@", , , CompareMethod.Binary)
                    ReturnText = Replace(ReturnText, " " & vbCrLf, " ")
                    ReturnText = Replace(ReturnText, " " & vbCr, " ")
                    ReturnText = Replace(ReturnText, " " & vbLf, " ")
                    ReturnText = Replace(ReturnText, ">-@->-@->@", "- " & vbCrLf, , , CompareMethod.Binary)
                    ReturnText = Replace(ReturnText, ">@>@>@", vbCrLf & ">", , , CompareMethod.Binary)
                    ReturnText = cText.RemoveDblSpaces(ReturnText)
                End If
                Return ReturnText
            End If
        Next Inner

        ' Reached only when no plain part returned text; the first text/html part wins.
        For Inner As Short = 1 To cMessage.MimePartCount
            If cMessage.MimePart(Inner).ContentType = "text/html" Then
                ReturnText = ExtractHTMLMessage(cMessage, Inner)
                Return FinalPolish(ReturnText)
            End If
        Next Inner

        ' With no parts, the whole body goes through ConvertHtml, which also drops raw line breaks
        ' from plain text.
        If cMessage.MimePartCount = 0 Then
            ReturnText = ConvertHtml(cMessage.MessageBody)
            GoTo Return_Text
        End If

        ' With one part, a body containing <html> is converted from part 1. An application/ part
        ' gives no text, and anything else is the raw body passed through EatCrapFromEnd.
        If cMessage.MimePartCount = 1 Then
            If cText.StringContains(cMessage.MessageBody, "<html>") Then
                ReturnText = ExtractHTMLMessage(cMessage, 1)
            ElseIf cMessage.MimePart(1).ContentType.StartsWith("application/") Then
                ReturnText = ""
            Else
                ReturnText = cMessage.MessageBody
                cText.EatCrapFromEnd(ReturnText)
            End If
            GoTo Return_Text
        End If

        ' With two or more parts and no plain or HTML match, part 1's content is used as stored,
        ' without decoding.
        ReturnText = cMessage.MimePart(1).Content

Return_Text:
        ' The fallback paths meet here so FinalPolish runs once; a Nothing result is returned as
        ' an empty string.
        Dim ReturnStr As String = FinalPolish(ReturnText)
        If ReturnStr = Nothing Then
            Return ""
        Else
            Return ReturnStr
        End If

' Both branches above return, so this is reached only through On Error. The error is logged with
' the method name and execution resumes at the next statement.
ErrHandler:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next

    End Function


    ''' <summary>
    ''' Unlike the other steps, this runs on every path out of ExtractPlainMessage, so anything
    ''' added here affects all outputs.
    ''' </summary>
    Private Function FinalPolish(ByVal MessageText As String) As String
        'general things to do at the end
        If cSettings.sGet("Tweaks") Then
            ' With the Tweaks setting on, the text is cut at the first of two list-footer markers,
            ' each found case-insensitively.
            Dim EndPos As Integer = InStr(1, MessageText, "------------------------ Yahoo! Groups Sponsor --------------------~-->", CompareMethod.Text)
            If EndPos > 0 Then MessageText = Left(MessageText, EndPos - 1)
            EndPos = InStr(1, MessageText, "Yahoo! Groups Links", CompareMethod.Text)
            If EndPos > 0 Then MessageText = Left(MessageText, EndPos - 1)
        End If

        ' Three single characters are replaced with ASCII sequences and NUL characters are
        ' removed.
        MessageText = Replace(MessageText, Chr(133), "...")
        MessageText = Replace(MessageText, Chr(139), "<")
        MessageText = Replace(MessageText, Chr(151), "--")
        MessageText = Replace(MessageText, Chr(0), "")
        ' Skipped when the trimmed text has one character or fewer.
        If Len(Trim(MessageText)) > 1 Then cHtml.HTMLToChar(MessageText)
        Return MessageText
    End Function

    Private Function ExtractHTMLMessage(ByRef cMessage As clsMessage, ByVal MimeIndex As Short) As String
        Dim ReturnText As String = cMessage.MimePart(MimeIndex).Content
        ' Decoding happens only for an exact, case-sensitive "quoted-printable" or "base64".
        If cMessage.MimePart(MimeIndex).Encoding = "quoted-printable" Or cMessage.MimePart(MimeIndex).Encoding = "base64" Then ReturnText = DecodeMime(ReturnText)
        ReturnText = ConvertHtml(ReturnText)
        If ReturnText = Nothing Then
            Return ""
        Else
            Return ReturnText
        End If
    End Function

    Private Function ConvertHtml(ByVal MessageText As String) As String

        ' When an <html> tag is present, only the text between <html> and </html> is kept.
        If InStr(MessageText, "<html>", CompareMethod.Text) > 0 Then MessageText = cHtml.ExtractBetweenTags(MessageText, "<html>", "</html>")

        'find blockquotes within text and replace (no tag) and stick html breaks in between

        Dim BlockLength As Integer

        Dim BlockStart As Integer = 1
        Dim EndPos As Integer = 1

        Dim BlockText As String


        ' "<br />" in any case becomes "<BR>" before the blockquote pass.
        MessageText = Replace(MessageText, "<br />", "<BR>", , , CompareMethod.Text)
        MessageText = Replace(MessageText, "<br>", "<BR>")

        ' Each "<blockquote" up to its "</blockquote" gets two <BR> before and after it, and its
        ' carriage returns become <BR>. This keeps quoted line breaks once raw line ends are
        ' removed below. A 20-character block with 2 CRs grows to 8+20+6+8 = 42 characters. EndPos
        ' = BlockStart + 42 then points at the closing tag, so the search resumes after the block.
        ' A start with no closing tag ends the loop.
        Do
            BlockStart = InStr(EndPos, MessageText, "<blockquote", CompareMethod.Text)
            If BlockStart > 0 Then
                EndPos = InStr(BlockStart, MessageText, "</blockquote", CompareMethod.Text)
                If EndPos > 0 Then

                    BlockLength = EndPos - BlockStart

                    BlockText = "<BR><BR>" & Mid$(MessageText, BlockStart, BlockLength)
                    BlockText = Replace(BlockText, vbCr, "<BR>")
                    BlockText = BlockText & "<BR><BR>"
                    MessageText = Left(MessageText, BlockStart - 1) & BlockText & Mid$(MessageText, EndPos)
                    EndPos = BlockStart + Len(BlockText)

                Else
                    BlockStart = 0
                End If
            End If
        Loop Until BlockStart = 0

        ' Raw line ends carry no meaning in HTML; the only breaks kept are those rebuilt from <br>
        ' and </p> next.
        MessageText = Replace(MessageText, vbCrLf, "")
        MessageText = Replace(MessageText, vbCr, "")
        MessageText = Replace(MessageText, vbLf, "")

        MessageText = Replace(MessageText, "<br>", vbCrLf, , , CompareMethod.Text)
        MessageText = Replace(MessageText, "</p>", vbCrLf, , , CompareMethod.Text)
        ' Anchor openings and closings become spaces before StripHTML runs. The quoted forms are
        ' replaced first so their quote character goes with them.
        MessageText = Replace(MessageText, "<a href=" & Chr(34), " ", , , CompareMethod.Text)
        MessageText = Replace(MessageText, "<a href='", " ", , , CompareMethod.Text)
        MessageText = Replace(MessageText, "<a href=", " ", , , CompareMethod.Text)
        MessageText = Replace(MessageText, "</a>", " ", , , CompareMethod.Text)

        ' Double tabs are reduced through RemoveDoubleChar, then each tab becomes a space.
        cText.RemoveDoubleChar(MessageText, vbTab & vbTab, vbTab)
        MessageText = Replace(MessageText, vbTab, " ")

        ' Tags are stripped and entities converted only after all the tag-based replacements
        ' above.
        cHtml.StripHTML(MessageText)
        cHtml.HTMLToChar(MessageText)
        cHtml.HTMLConstToChar(MessageText)
        Return MessageText
    End Function


    Private Function ExtractTextMessage(ByRef cMessage As clsMessage, ByVal Inner As Short) As String
        Dim ReturnText As String = cMessage.MimePart(Inner).Content
        ' Only base64 or quoted-printable, matched exactly, is decoded; any other encoding is
        ' returned as stored.
        If cMessage.MimePart(Inner).Encoding = "base64" Or cMessage.MimePart(Inner).Encoding = "quoted-printable" Then ReturnText = DecodeMime(ReturnText)
        Return ReturnText
    End Function

End Class
