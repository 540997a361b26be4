Imports System.Text
Imports System.Text.RegularExpressions

Namespace Global.SJMail

    ''' <summary>
    ''' An RFC 822/MIME message. It is read from raw text (CreateFromText, modLoadSaveMsg) or built
    ''' property by property for outgoing mail. Header properties read and write the header block
    ''' itself, and the program's own flags (Read, Replied, HighPriority, Tags, ReceiveDate) live
    ''' there as the X- headers named in modConst, so RawMessage and SaveMessage always carry them.
    ''' Raw text is held one character per byte with CRLF line ends.
    ''' </summary>
    Public Class clsMessage

        ' Each entry is one header field as written, folding included, without its final CRLF.
        Private mHeaderFields As New List(Of String)
        ' The body as parsed; Nothing for a message built property by property.
        Private mRawBody As String = Nothing
        Private mMessageBody As String = ""
        Private mParts As New List(Of clsMimePart)
        Private mHeaderOnly As Boolean
        Private mHasAttachment As Boolean
        Private mAttachmentFilenames As String = ""
        Private mAttachmentNames As New Collection
        Private mFilename As String = ""

        ' Where the message lives and where it came from.
        Public FileDate As Date
        Public Size As Single
        Public Zipped As Boolean
        Public ZipContainer As String = ""
        Public FromAccountID As Integer
        Public MessageNumThisAcc As Integer

        ' Results of filtering and the Bayes check; not stored in the message.
        Public Colour As System.Drawing.Color = System.Drawing.Color.Empty
        Public Bayes As Single
        Public FilterReason As String = ""
        Public Deleted As Boolean
        Public BlockedSender As Boolean
        Public BlockedRecip As Boolean
        Public Ignored As Boolean
        Public Suspicious As Boolean
        Public DestFolder As String = ""
        Public AttachmentsFolder As String = ""
        Public RunThisFile As String = ""
        Public SpamSplit As String = ""

        Private Const SPAMTAG As String = "Spam"

#Region "Parsing"

        ''' <summary>
        ''' Parses raw RFC 822 text, replacing the headers, body and parts. With HeaderOnly only the
        ''' header block is kept (attachments are still noted from the body when it is there).
        ''' </summary>
        Public Sub CreateFromText(ByVal Text As String, ByVal HeaderOnly As Boolean)
            Try
                Parse(Text, HeaderOnly)
                Size = CSng(Math.Round(Len(Text) / 1024, 0))
            Catch ex As Exception
                SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try
        End Sub

        ''' <summary>Replaces the raw text (e.g. after a header was inserted) and parses it again.</summary>
        Public Sub ReplaceRawMessage(ByVal Text As String)
            Try
                Parse(Text, False)
            Catch ex As Exception
                SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try
        End Sub

        Private Sub Parse(ByVal Text As String, ByVal HeaderOnly As Boolean)
            If Text Is Nothing Then Text = ""
            ' Mail is CRLF text; files written on other systems may use bare LF.
            Text = Text.Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf)

            Dim HeaderText As String
            Dim BodyText As String
            SplitHeaderAndBody(Text, HeaderText, BodyText)

            mHeaderFields = SplitHeaderFields(HeaderText)
            mParts = New List(Of clsMimePart)
            ParseEntity(mHeaderFields, BodyText, mParts)

            mHasAttachment = False
            Dim Names As New List(Of String)
            For Each Part As clsMimePart In mParts
                If Part.mFilename <> "" OrElse Part.mIsAttachment Then mHasAttachment = True
                If Part.mFilename <> "" Then Names.Add(Part.mFilename)
            Next
            mAttachmentFilenames = String.Join("; ", Names)

            mHeaderOnly = HeaderOnly
            If HeaderOnly Then
                mParts = New List(Of clsMimePart)
                mRawBody = ""
                mMessageBody = ""
                ' A header fetched alone (POP3 TOP) can still say it is mixed with attachments.
                If BodyText = "" AndAlso ContentTypeMain.StartsWith("multipart/mixed") Then mHasAttachment = True
            Else
                mRawBody = BodyText
                mMessageBody = BodyText
            End If
        End Sub

        Friend Shared Sub SplitHeaderAndBody(ByVal Text As String, ByRef HeaderText As String, ByRef BodyText As String)
            If Text.StartsWith(vbCrLf) Then
                HeaderText = ""
                BodyText = Text.Substring(2)
                Return
            End If
            Dim Pos As Integer = Text.IndexOf(vbCrLf & vbCrLf, StringComparison.Ordinal)
            If Pos >= 0 Then
                HeaderText = Text.Substring(0, Pos)
                BodyText = Text.Substring(Pos + 4)
            Else
                HeaderText = Text
                BodyText = ""
            End If
        End Sub

        Private Shared Function SplitHeaderFields(ByVal HeaderText As String) As List(Of String)
            Dim Fields As New List(Of String)
            For Each Line As String In HeaderText.Split(New String() {vbCrLf}, StringSplitOptions.None)
                If Line = "" Then Continue For
                If (Line.StartsWith(" ") OrElse Line.StartsWith(vbTab)) AndAlso Fields.Count > 0 Then
                    Fields(Fields.Count - 1) &= vbCrLf & Line
                Else
                    Fields.Add(Line)
                End If
            Next
            Return Fields
        End Function

        ''' <summary>Collects the leaf parts of an entity, going into nested multiparts.</summary>
        Private Shared Sub ParseEntity(ByVal Fields As List(Of String), ByVal Body As String, ByVal Parts As List(Of clsMimePart))
            Dim ContentType As String = FieldValue(Fields, "Content-Type")
            Dim MediaType As String = HeaderMainValue(ContentType)
            If MediaType = "" Then MediaType = "text/plain"

            If MediaType.StartsWith("multipart/") Then
                Dim Boundary As String = HeaderParameter(ContentType, "boundary")
                If Boundary <> "" Then
                    Dim SubHeader As String = Nothing
                    Dim SubBody As String = Nothing
                    For Each Section As String In SplitMultipart(Body, Boundary)
                        SplitHeaderAndBody(Section, SubHeader, SubBody)
                        ParseEntity(SplitHeaderFields(SubHeader), SubBody, Parts)
                    Next
                    Return
                End If
            End If

            Dim Part As New clsMimePart
            Part.mContentType = MediaType
            Part.mContent = Body
            Dim Encoding As String = HeaderMainValue(FieldValue(Fields, "Content-Transfer-Encoding"))
            If Encoding <> "" Then Part.mEncoding = Encoding
            Part.mFormat = HeaderParameter(ContentType, "format").ToLowerInvariant
            Part.mCharset = HeaderParameter(ContentType, "charset")
            Dim Disposition As String = FieldValue(Fields, "Content-Disposition")
            Part.mIsAttachment = (HeaderMainValue(Disposition) = "attachment")
            Dim Name As String = HeaderParameter(Disposition, "filename")
            If Name = "" Then Name = HeaderParameter(ContentType, "name")
            Part.mFilename = DecodeHeaderText(Name).Trim
            Parts.Add(Part)
        End Sub

        ''' <summary>The sections between "--boundary" lines, up to "--boundary--".</summary>
        Private Shared Function SplitMultipart(ByVal Body As String, ByVal Boundary As String) As List(Of String)
            Dim Sections As New List(Of String)
            Dim Text As String = vbCrLf & Body
            Dim Delimiter As String = vbCrLf & "--" & Boundary
            Dim Pos As Integer = Text.IndexOf(Delimiter, StringComparison.Ordinal)
            Dim LineEnd As Integer
            Dim NextPos As Integer

            While Pos >= 0
                Pos += Delimiter.Length
                If String.CompareOrdinal(Text, Pos, "--", 0, 2) = 0 Then Exit While
                LineEnd = Text.IndexOf(vbCrLf, Pos, StringComparison.Ordinal)
                If LineEnd < 0 Then Exit While
                NextPos = Text.IndexOf(Delimiter, LineEnd, StringComparison.Ordinal)
                If NextPos < 0 Then
                    ' No closing line: the rest is the last section.
                    Sections.Add(Text.Substring(LineEnd + 2))
                    Exit While
                End If
                If NextPos = LineEnd Then
                    Sections.Add("")
                Else
                    Sections.Add(Text.Substring(LineEnd + 2, NextPos - LineEnd - 2))
                End If
                Pos = NextPos
            End While
            Return Sections
        End Function

#End Region

#Region "Header access"

        Private Shared Function FieldName(ByVal Field As String) As String
            Dim Colon As Integer = Field.IndexOf(":"c)
            If Colon <= 0 Then Return ""
            Return Field.Substring(0, Colon).Trim
        End Function

        ''' <summary>The unfolded, trimmed value of the first field with this name; "" when absent.</summary>
        Private Shared Function FieldValue(ByVal Fields As List(Of String), ByVal Name As String) As String
            For Each Field As String In Fields
                If String.Equals(FieldName(Field), Name, StringComparison.OrdinalIgnoreCase) Then
                    Return Unfold(Field.Substring(Field.IndexOf(":"c) + 1))
                End If
            Next
            Return ""
        End Function

        Private Shared Function Unfold(ByVal Value As String) As String
            Return Value.Replace(vbCrLf, "").Trim
        End Function

        Private Function RawHeader(ByVal Name As String) As String
            Return FieldValue(mHeaderFields, Name)
        End Function

        Private Function AllRawHeaders(ByVal Name As String) As List(Of String)
            Dim Values As New List(Of String)
            For Each Field As String In mHeaderFields
                If String.Equals(FieldName(Field), Name, StringComparison.OrdinalIgnoreCase) Then
                    Values.Add(Unfold(Field.Substring(Field.IndexOf(":"c) + 1)))
                End If
            Next
            Return Values
        End Function

        ''' <summary>
        ''' Sets a header in place (the first field of that name; later ones go) or adds it at the end
        ''' of the header block. An empty value removes the header.
        ''' </summary>
        Private Sub SetHeader(ByVal Name As String, ByVal Value As String)
            If Value Is Nothing OrElse Value.Trim = "" Then
                RemoveHeader(Name)
                Exit Sub
            End If
            Value = Value.Replace(vbCrLf, " ").Replace(vbCr, " ").Replace(vbLf, " ")
            Dim NewField As String = Name & ": " & Value
            Dim First As Integer = FirstFieldIndex(Name)
            If First < 0 Then
                mHeaderFields.Add(NewField)
                Exit Sub
            End If
            mHeaderFields(First) = NewField
            For Index As Integer = mHeaderFields.Count - 1 To First + 1 Step -1
                If String.Equals(FieldName(mHeaderFields(Index)), Name, StringComparison.OrdinalIgnoreCase) Then mHeaderFields.RemoveAt(Index)
            Next
        End Sub

        Private Function FirstFieldIndex(ByVal Name As String) As Integer
            For Index As Integer = 0 To mHeaderFields.Count - 1
                If String.Equals(FieldName(mHeaderFields(Index)), Name, StringComparison.OrdinalIgnoreCase) Then Return Index
            Next
            Return -1
        End Function

        Private Sub RemoveHeader(ByVal Name As String)
            mHeaderFields.RemoveAll(Function(Field) String.Equals(FieldName(Field), Name, StringComparison.OrdinalIgnoreCase))
        End Sub

        Private Function TextHeader(ByVal Name As String) As String
            Return DecodeHeaderText(RawHeader(Name))
        End Function

        Private Sub SetTextHeader(ByVal Name As String, ByVal Value As String)
            SetHeader(Name, EncodeHeaderText(Value))
        End Sub

        Private Function FlagHeader(ByVal Name As String) As Boolean
            Dim Value As String = RawHeader(Name).ToLowerInvariant
            Return Value = "1" OrElse Value = "true" OrElse Value = "yes"
        End Function

        Private Sub SetFlagHeader(ByVal Name As String, ByVal Value As Boolean)
            If Value Then
                SetHeader(Name, "1")
            Else
                RemoveHeader(Name)
            End If
        End Sub

#End Region

#Region "Header properties"

        ''' <summary>"From:" as "Name &lt;address&gt;", decoded.</summary>
        Public Property From() As String
            Get
                Return TextHeader("From")
            End Get
            Set(ByVal Value As String)
                SetTextHeader("From", Value)
            End Set
        End Property

        Public Property To_Email() As String
            Get
                Return TextHeader("To")
            End Get
            Set(ByVal Value As String)
                SetTextHeader("To", Value)
            End Set
        End Property

        Public Property CC() As String
            Get
                Return TextHeader("Cc")
            End Get
            Set(ByVal Value As String)
                SetTextHeader("Cc", Value)
            End Set
        End Property

        Public Property BCC() As String
            Get
                Return TextHeader("Bcc")
            End Get
            Set(ByVal Value As String)
                SetTextHeader("Bcc", Value)
            End Set
        End Property

        Public Property Sender() As String
            Get
                Return TextHeader("Sender")
            End Get
            Set(ByVal Value As String)
                SetTextHeader("Sender", Value)
            End Set
        End Property

        Public Property ReplyTo() As String
            Get
                Return TextHeader("Reply-To")
            End Get
            Set(ByVal Value As String)
                SetTextHeader("Reply-To", Value)
            End Set
        End Property

        Public Property ReturnPath() As String
            Get
                Return TextHeader("Return-Path")
            End Get
            Set(ByVal Value As String)
                SetTextHeader("Return-Path", Value)
            End Set
        End Property

        Public Property Subject() As String
            Get
                Return TextHeader("Subject")
            End Get
            Set(ByVal Value As String)
                SetTextHeader("Subject", Value)
            End Set
        End Property

        Public Property MessageID() As String
            Get
                Return RawHeader("Message-ID")
            End Get
            Set(ByVal Value As String)
                SetHeader("Message-ID", Value)
            End Set
        End Property

        Public Property InReplyTo() As String
            Get
                Return RawHeader(yMail2.modConst.INREPLYTOHEADER)
            End Get
            Set(ByVal Value As String)
                SetHeader(yMail2.modConst.INREPLYTOHEADER, Value)
            End Set
        End Property

        ''' <summary>The "Date:" header as written.</summary>
        Public Property SendDate() As String
            Get
                Return RawHeader("Date")
            End Get
            Set(ByVal Value As String)
                SetHeader("Date", Value)
            End Set
        End Property

        ''' <summary>When the program received the message, "yyyy-MM-dd HH:mm:ss"; without that header,
        ''' the moment of the date the message carries (SendDate, comments aside) in that form; "" when
        ''' it has neither that can be read.</summary>
        Public Property ReceiveDate() As String
            Get
                Dim Received As String = RawHeader(yMail2.modConst.YMAILRCVDATEHEADER)
                If Received <> "" Then Return Received
                Dim Sent As DateTimeOffset
                If DateTimeOffset.TryParse(Regex.Replace(SendDate, "\([^)]*\)", ""), Globalization.CultureInfo.InvariantCulture,
                                           Globalization.DateTimeStyles.AllowWhiteSpaces, Sent) Then Return Sent.LocalDateTime.ToString("yyyy-MM-dd HH:mm:ss")
                Return ""
            End Get
            Set(ByVal Value As String)
                SetHeader(yMail2.modConst.YMAILRCVDATEHEADER, Value)
            End Set
        End Property

        Public Sub RemoveReceiveDate()
            RemoveHeader(yMail2.modConst.YMAILRCVDATEHEADER)
        End Sub

        Public ReadOnly Property XEnvelopeTo() As String
            Get
                Return TextHeader("X-Envelope-To")
            End Get
        End Property

        Public ReadOnly Property SpamTestsFailed() As String
            Get
                Return TextHeader("X-Spam-Tests-Failed")
            End Get
        End Property

        ''' <summary>The top-level Content-Type, lower-case, without parameters.</summary>
        Public ReadOnly Property ContentTypeMain() As String
            Get
                Return HeaderMainValue(RawHeader("Content-Type"))
            End Get
        End Property

        ''' <summary>All "Received:" headers, one per line.</summary>
        Public ReadOnly Property Received() As String
            Get
                Return String.Join(vbCrLf, AllRawHeaders("Received"))
            End Get
        End Property

        Public ReadOnly Property UserAgent() As String
            Get
                Return TextHeader("User-Agent")
            End Get
        End Property

        Public ReadOnly Property XMailer() As String
            Get
                Return TextHeader("X-Mailer")
            End Get
        End Property

        ''' <summary>
        ''' The originating IP: X-Originating-IP when given, else the first bracketed address of the
        ''' earliest (last written) Received header.
        ''' </summary>
        Public ReadOnly Property OrigIP() As String
            Get
                Dim Value As String = RawHeader("X-Originating-IP").Trim("["c, "]"c, " "c)
                If Value <> "" Then Return Value
                Dim All As List(Of String) = AllRawHeaders("Received")
                For Index As Integer = All.Count - 1 To 0 Step -1
                    Dim M As Match = Regex.Match(All(Index), "\[(\d{1,3}(\.\d{1,3}){3}|[0-9a-fA-F:]*:[0-9a-fA-F:.]+)\]")
                    If M.Success Then Return M.Groups(1).Value
                Next
                Return ""
            End Get
        End Property

        ''' <summary>The From header as stored (encoded words left in); From accepts it back.</summary>
        Public ReadOnly Property EncodedFrom() As String
            Get
                Return RawHeader("From")
            End Get
        End Property

        Public ReadOnly Property EncodedTo_Email() As String
            Get
                Return RawHeader("To")
            End Get
        End Property

        Public ReadOnly Property EncodedSubject() As String
            Get
                Return RawHeader("Subject")
            End Get
        End Property

#End Region

#Region "Flags"

        Public Property Read() As Boolean
            Get
                Return FlagHeader(yMail2.modConst.YMAILREADHEADER)
            End Get
            Set(ByVal Value As Boolean)
                SetFlagHeader(yMail2.modConst.YMAILREADHEADER, Value)
            End Set
        End Property

        Public Property Replied() As Boolean
            Get
                Return FlagHeader(yMail2.modConst.YMAILREPLIEDHEADER)
            End Get
            Set(ByVal Value As Boolean)
                SetFlagHeader(yMail2.modConst.YMAILREPLIEDHEADER, Value)
            End Set
        End Property

        Public Property HighPriority() As Boolean
            Get
                Return FlagHeader(yMail2.modConst.YMAILPRIORITYHEADER)
            End Get
            Set(ByVal Value As Boolean)
                SetFlagHeader(yMail2.modConst.YMAILPRIORITYHEADER, Value)
            End Set
        End Property

        ''' <summary>Comma-separated tags.</summary>
        Public Property Tags() As String
            Get
                Return TextHeader(yMail2.modConst.YMAILTAGSHEADER)
            End Get
            Set(ByVal Value As String)
                SetTextHeader(yMail2.modConst.YMAILTAGSHEADER, Value)
            End Set
        End Property

        ''' <summary>True when every comma-separated tag given is on the message; True for "".</summary>
        Public Function TagsPresent(ByVal WantedTags As String) As Boolean
            Dim Have As New List(Of String)
            For Each Tag As String In Split(Tags, ",")
                If Tag.Trim <> "" Then Have.Add(Tag.Trim.ToLowerInvariant)
            Next
            For Each Tag As String In Split(If(WantedTags, ""), ",")
                If Tag.Trim <> "" AndAlso Not Have.Contains(Tag.Trim.ToLowerInvariant) Then Return False
            Next
            Return True
        End Function

        ''' <summary>Tags the message as spam (the caller marks the subject itself).</summary>
        Public Sub TagAsSpam()
            If Not TagsPresent(SPAMTAG) Then
                If Tags.Trim = "" Then
                    Tags = SPAMTAG
                Else
                    Tags = Tags & "," & SPAMTAG
                End If
            End If
        End Sub

#End Region

#Region "Whole text and body"

        ''' <summary>The header block, CRLF between fields, no final CRLF.</summary>
        Public ReadOnly Property Headers() As String
            Get
                Return String.Join(vbCrLf, mHeaderFields)
            End Get
        End Property

        ''' <summary>
        ''' The whole message: the current header block, a blank line and the body as read (or, for
        ''' a message built by properties, MessageBody).
        ''' </summary>
        Public ReadOnly Property RawMessage() As String
            Get
                Return Headers & vbCrLf & vbCrLf & If(mRawBody, mMessageBody)
            End Get
        End Property

        Public ReadOnly Property Messagetext() As String
            Get
                Return RawMessage
            End Get
        End Property

        ''' <summary>The body after the header block (for outgoing mail, the text to send).</summary>
        Public Property MessageBody() As String
            Get
                Return mMessageBody
            End Get
            Set(ByVal Value As String)
                mMessageBody = If(Value, "")
            End Set
        End Property

        Public ReadOnly Property HeaderOnly() As Boolean
            Get
                Return mHeaderOnly
            End Get
        End Property

        ''' <summary>The plain text of the body: the text part, else the HTML part without tags.</summary>
        Public ReadOnly Property StrippedBody() As String
            Get
                Try
                    If mParts.Count = 0 Then Return mMessageBody
                    For Each Part As clsMimePart In mParts
                        If Part.mContentType = "text/plain" AndAlso Part.mFilename = "" Then Return Part.DecodedText
                    Next
                    Return HtmlStrippedBody
                Catch ex As Exception
                    SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
                    Return ""
                End Try
            End Get
        End Property

        ''' <summary>The HTML part with its tags removed; "" when the message has no HTML.</summary>
        Public ReadOnly Property HtmlStrippedBody() As String
            Get
                Try
                    For Each Part As clsMimePart In mParts
                        If Part.mContentType = "text/html" AndAlso Part.mFilename = "" Then Return StripHtmlTags(Part.DecodedText)
                    Next
                Catch ex As Exception
                    SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
                End Try
                Return ""
            End Get
        End Property

#End Region

#Region "MIME parts and attachments"

        ''' <summary>Number of leaf parts, from 1; a single-part message has 1, a built one 0.</summary>
        Public ReadOnly Property MimePartCount() As Integer
            Get
                Return mParts.Count
            End Get
        End Property

        Public ReadOnly Property MimePart(ByVal Index As Integer) As clsMimePart
            Get
                Return mParts(Index - 1)
            End Get
        End Property

        Public Property HasAttachment() As Boolean
            Get
                Return mHasAttachment
            End Get
            Set(ByVal Value As Boolean)
                mHasAttachment = Value
            End Set
        End Property

        ''' <summary>The names of the attached files, "; " between them.</summary>
        Public ReadOnly Property AttachmentFilenames() As String
            Get
                Return mAttachmentFilenames
            End Get
        End Property

        ''' <summary>Full paths of the files to attach to outgoing mail (1-based).</summary>
        Public ReadOnly Property AttachmentNames() As Collection
            Get
                Return mAttachmentNames
            End Get
        End Property

        Public Sub AddAttachment(ByVal Filename As String)
            mAttachmentNames.Add(Filename)
        End Sub

        Public Sub ClearAttachments()
            mAttachmentNames = New Collection
            mParts.RemoveAll(Function(Part) Part.mFilename <> "" OrElse Part.mIsAttachment)
            mHasAttachment = False
            mAttachmentFilenames = ""
        End Sub

#End Region

        ''' <summary>Full path of the message file (for a zipped one, the zip's folder and entry name).</summary>
        Public Property Filename() As String
            Get
                Return mFilename
            End Get
            Set(ByVal Value As String)
                mFilename = If(Value, "")
            End Set
        End Property

    End Class

End Namespace
