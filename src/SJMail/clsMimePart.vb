Namespace Global.SJMail

    ''' <summary>
    ''' One leaf part of a MIME message (clsMessage.MimePart). Content is the part body still in its
    ''' transfer encoding; the callers decode it by Encoding (modAttachments.WriteFile, clsMime).
    ''' </summary>
    Public Class clsMimePart

        Friend mContentType As String = "text/plain"
        Friend mFilename As String = ""
        Friend mContent As String = ""
        Friend mEncoding As String = "7bit"
        Friend mFormat As String = ""
        Friend mCharset As String = ""
        Friend mIsAttachment As Boolean

        ''' <summary>Lower-case "type/subtype" without parameters.</summary>
        Public ReadOnly Property ContentType() As String
            Get
                Return mContentType
            End Get
        End Property

        ''' <summary>The file name given by Content-Disposition or Content-Type; "" when none.</summary>
        Public ReadOnly Property Filename() As String
            Get
                Return mFilename
            End Get
        End Property

        Public ReadOnly Property Content() As String
            Get
                Return mContent
            End Get
        End Property

        ''' <summary>Lower-case Content-Transfer-Encoding: "7bit", "8bit", "quoted-printable", "base64".</summary>
        Public ReadOnly Property Encoding() As String
            Get
                Return mEncoding
            End Get
        End Property

        ''' <summary>The "format=" parameter of Content-Type, e.g. "flowed".</summary>
        Public ReadOnly Property Format() As String
            Get
                Return mFormat
            End Get
        End Property

        ''' <summary>Size of the decoded content in bytes.</summary>
        Public ReadOnly Property Size() As Long
            Get
                If mEncoding = "base64" Then
                    Dim Chars As Long = 0
                    Dim Pad As Integer = 0
                    For Each C As Char In mContent
                        If Char.IsLetterOrDigit(C) OrElse C = "+"c OrElse C = "/"c Then Chars += 1
                        If C = "="c Then Pad += 1
                    Next
                    Return Math.Max(0, ((Chars + Pad) \ 4) * 3 - Pad)
                End If
                Return mContent.Length
            End Get
        End Property

        ''' <summary>The content decoded from its transfer encoding and charset, as text.</summary>
        Friend Function DecodedText() As String
            Dim Bytes() As Byte
            Select Case mEncoding
                Case "base64"
                    Bytes = Base64ToBytes(mContent)
                Case "quoted-printable"
                    Bytes = QuotedPrintableToBytes(mContent)
                Case Else
                    Bytes = TextToBytes(mContent)
            End Select
            Return BytesToText(Bytes, mCharset)
        End Function

    End Class

End Namespace
