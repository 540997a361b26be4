Imports System.Text
Imports System.Text.RegularExpressions

Namespace Global.SJMail

    ''' <summary>
    ''' MIME decoding for mail data (RFC 2045-2047). Raw message text is held one character per byte
    ''' (ISO-8859-1), so bytes survive a load and save unchanged; decoded text is real Unicode.
    ''' </summary>
    Public Module modMimeCoding

        Friend ReadOnly ByteChars As Encoding = Encoding.GetEncoding(28591)

        Private ReadOnly EncodedWord As New Regex("=\?([^?\s]+)\?([BbQq])\?([^?\s]*)\?=", RegexOptions.Compiled)
        Private ReadOnly Base64Body As New Regex("^[A-Za-z0-9+/]*={0,2}$", RegexOptions.Compiled)

        ''' <summary>
        ''' Decodes a base64 or quoted-printable body. It takes no encoding argument, so it looks at
        ''' the text: lines of base64 alphabet only are base64, anything else quoted-printable.
        ''' </summary>
        Public Function DecodeMime(ByVal Text As String) As String
            Try
                If Text Is Nothing Then Return ""
                If LooksLikeBase64(Text) Then
                    Return BytesToText(Base64ToBytes(Text), "")
                End If
                Return BytesToText(QuotedPrintableToBytes(Text), "")
            Catch ex As Exception
                SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
                Return Text
            End Try
        End Function

        Private Function LooksLikeBase64(ByVal Text As String) As Boolean
            Dim Compact As New StringBuilder
            For Each Line As String In Text.Split(New String() {vbCrLf, vbLf}, StringSplitOptions.None)
                Dim Trimmed As String = Line.Trim
                If Trimmed.IndexOf(" "c) >= 0 OrElse Trimmed.IndexOf(vbTab) >= 0 Then Return False
                Compact.Append(Trimmed)
            Next
            If Compact.Length = 0 OrElse Compact.Length Mod 4 <> 0 Then Return False
            Return Base64Body.IsMatch(Compact.ToString)
        End Function

        ''' <summary>Base64 to bytes, ignoring line breaks and anything outside the alphabet.</summary>
        Friend Function Base64ToBytes(ByVal Text As String) As Byte()
            Dim Compact As New StringBuilder(Text.Length)
            For Each C As Char In Text
                If Char.IsLetterOrDigit(C) AndAlso AscW(C) < 128 OrElse C = "+"c OrElse C = "/"c Then Compact.Append(C)
            Next
            ' Padding is put back from the length, so a missing or damaged tail still decodes.
            Select Case Compact.Length Mod 4
                Case 1 : Compact.Length -= 1
                Case 2 : Compact.Append("==")
                Case 3 : Compact.Append("=")
            End Select
            Return Convert.FromBase64String(Compact.ToString)
        End Function

        ''' <summary>Quoted-printable (RFC 2045 6.7) to bytes. With Underscores, "_" is a space (RFC 2047 Q).</summary>
        Friend Function QuotedPrintableToBytes(ByVal Text As String, Optional ByVal Underscores As Boolean = False) As Byte()
            Dim Output As New List(Of Byte)(Text.Length)
            Dim i As Integer = 0
            Dim C As Char
            While i < Text.Length
                C = Text(i)
                If C = "="c Then
                    If i + 2 < Text.Length AndAlso IsHex(Text(i + 1)) AndAlso IsHex(Text(i + 2)) Then
                        Output.Add(Convert.ToByte(Text.Substring(i + 1, 2), 16))
                        i += 3
                        Continue While
                    End If
                    ' Soft line break: "=" at the end of a line, maybe after trailing blanks.
                    Dim j As Integer = i + 1
                    While j < Text.Length AndAlso (Text(j) = " "c OrElse Text(j) = vbTab)
                        j += 1
                    End While
                    If j < Text.Length AndAlso Text(j) = vbCr Then j += 1
                    If j < Text.Length AndAlso Text(j) = vbLf Then
                        i = j + 1
                        Continue While
                    End If
                    If j >= Text.Length Then
                        i = j
                        Continue While
                    End If
                    Output.Add(AscW("="c))
                    i += 1
                ElseIf Underscores AndAlso C = "_"c Then
                    Output.Add(32)
                    i += 1
                Else
                    AddChar(Output, C)
                    i += 1
                End If
            End While
            Return Output.ToArray
        End Function

        Private Sub AddChar(ByVal Output As List(Of Byte), ByVal C As Char)
            If AscW(C) < 256 Then
                Output.Add(CByte(AscW(C)))
            Else
                Output.AddRange(Encoding.UTF8.GetBytes(C.ToString))
            End If
        End Sub

        Private Function IsHex(ByVal C As Char) As Boolean
            Return (C >= "0"c AndAlso C <= "9"c) OrElse (C >= "A"c AndAlso C <= "F"c) OrElse (C >= "a"c AndAlso C <= "f"c)
        End Function

        ''' <summary>
        ''' Bytes to text in the charset named. With no charset (or an unknown one) valid UTF-8 is
        ''' read as UTF-8, anything else one byte per character.
        ''' </summary>
        Friend Function BytesToText(ByVal Bytes() As Byte, ByVal Charset As String) As String
            Dim Enc As Encoding = Nothing
            If Not String.IsNullOrEmpty(Charset) Then
                Try
                    Enc = Encoding.GetEncoding(Charset.Trim.Trim(""""c))
                Catch ex As Exception
                    Enc = Nothing
                End Try
            End If
            If Enc IsNot Nothing Then Return Enc.GetString(Bytes)
            Dim Strict As New UTF8Encoding(False, True)
            Try
                Return Strict.GetString(Bytes)
            Catch ex As Exception
                Return ByteChars.GetString(Bytes)
            End Try
        End Function

        ''' <summary>Raw (one char per byte) text to bytes; characters above 255 go as UTF-8.</summary>
        Friend Function TextToBytes(ByVal Text As String) As Byte()
            Dim Output As New List(Of Byte)(Text.Length)
            For Each C As Char In Text
                AddChar(Output, C)
            Next
            Return Output.ToArray
        End Function

        ''' <summary>
        ''' Decodes a header value: raw 8-bit text that is valid UTF-8 is read as UTF-8, and RFC 2047
        ''' encoded words are decoded (blanks between two encoded words are dropped).
        ''' </summary>
        Friend Function DecodeHeaderText(ByVal Value As String) As String
            If String.IsNullOrEmpty(Value) Then Return If(Value, "")

            Dim HasHigh As Boolean = False
            Dim AllBytes As Boolean = True
            For Each C As Char In Value
                If AscW(C) > 127 Then HasHigh = True
                If AscW(C) > 255 Then AllBytes = False
            Next
            If HasHigh AndAlso AllBytes Then
                Try
                    Value = New UTF8Encoding(False, True).GetString(ByteChars.GetBytes(Value))
                Catch ex As Exception
                End Try
            End If

            If Value.IndexOf("=?", StringComparison.Ordinal) < 0 Then Return Value

            Dim Result As New StringBuilder
            Dim LastEnd As Integer = 0
            Dim LastWasWord As Boolean = False
            Dim Between As String
            For Each M As Match In EncodedWord.Matches(Value)
                Between = Value.Substring(LastEnd, M.Index - LastEnd)
                If Not (LastWasWord AndAlso Between.Trim = "") Then Result.Append(Between)
                Result.Append(DecodeWord(M))
                LastEnd = M.Index + M.Length
                LastWasWord = True
            Next
            Result.Append(Value.Substring(LastEnd))
            Return Result.ToString
        End Function

        Private Function DecodeWord(ByVal M As Match) As String
            Try
                Dim Charset As String = M.Groups(1).Value
                ' RFC 2231 allows a language after "*".
                If Charset.IndexOf("*"c) >= 0 Then Charset = Charset.Substring(0, Charset.IndexOf("*"c))
                Dim Bytes() As Byte
                If M.Groups(2).Value.ToUpperInvariant = "B" Then
                    Bytes = Base64ToBytes(M.Groups(3).Value)
                Else
                    Bytes = QuotedPrintableToBytes(M.Groups(3).Value, True)
                End If
                Return BytesToText(Bytes, Charset)
            Catch ex As Exception
                Return M.Value
            End Try
        End Function

        ''' <summary>
        ''' Makes a header value 7-bit: each run of words holding characters above 127 becomes one
        ''' UTF-8 "B" encoded word, so the blanks inside the run survive decoding.
        ''' </summary>
        Friend Function EncodeHeaderText(ByVal Value As String) As String
            If String.IsNullOrEmpty(Value) Then Return Value
            Dim NeedsIt As Boolean = False
            For Each C As Char In Value
                If AscW(C) > 127 Then NeedsIt = True : Exit For
            Next
            If Not NeedsIt Then Return Value

            ' Address brackets stay outside the encoded words.
            Dim Tokens As List(Of String) = SplitWords(Value)
            Dim Result As New StringBuilder
            Dim i As Integer = 0
            While i < Tokens.Count
                If IsHighWord(Tokens(i)) Then
                    Dim Run As New StringBuilder(Tokens(i))
                    Dim j As Integer = i + 1
                    ' Extend the run over "blank, word" pairs while the word is non-ASCII.
                    While j + 1 < Tokens.Count AndAlso Tokens(j).Trim = "" AndAlso IsHighWord(Tokens(j + 1))
                        Run.Append(Tokens(j)).Append(Tokens(j + 1))
                        j += 2
                    End While
                    Result.Append("=?utf-8?B?" & Convert.ToBase64String(Encoding.UTF8.GetBytes(Run.ToString)) & "?=")
                    i = j
                Else
                    Result.Append(Tokens(i))
                    i += 1
                End If
            End While
            Return Result.ToString
        End Function

        Private Function IsHighWord(ByVal Word As String) As Boolean
            For Each C As Char In Word
                If AscW(C) > 127 Then Return True
            Next
            Return False
        End Function

        ''' <summary>Splits into words and the blanks between them; "&lt;...&gt;" is its own word.</summary>
        Private Function SplitWords(ByVal Value As String) As List(Of String)
            Dim Tokens As New List(Of String)
            Dim Current As New StringBuilder
            Dim InBlank As Boolean = False
            For Each C As Char In Value
                Dim Blank As Boolean = (C = " "c OrElse C = vbTab)
                If C = "<"c Then
                    If Current.Length > 0 Then Tokens.Add(Current.ToString) : Current.Clear()
                    InBlank = False
                ElseIf Current.Length > 0 AndAlso Blank <> InBlank Then
                    Tokens.Add(Current.ToString) : Current.Clear()
                End If
                InBlank = Blank
                Current.Append(C)
                If C = ">"c Then Tokens.Add(Current.ToString) : Current.Clear()
            Next
            If Current.Length > 0 Then Tokens.Add(Current.ToString)
            Return Tokens
        End Function

        ''' <summary>
        ''' A parameter of a structured header, e.g. "boundary" of Content-Type or "filename" of
        ''' Content-Disposition; "" when absent. Handles quotes and the RFC 2231 "name*" forms.
        ''' </summary>
        Friend Function HeaderParameter(ByVal HeaderValue As String, ByVal Name As String) As String
            If String.IsNullOrEmpty(HeaderValue) Then Return ""
            Dim Plain As String = Nothing
            Dim Extended As New SortedDictionary(Of Integer, String)
            Dim ExtendedCharset As String = ""
            Dim ExtendedEncoded As Boolean = False

            For Each Param As String In SplitParameters(HeaderValue)
                Dim Eq As Integer = Param.IndexOf("="c)
                If Eq <= 0 Then Continue For
                Dim Key As String = Param.Substring(0, Eq).Trim.ToLowerInvariant
                Dim Value As String = Unquote(Param.Substring(Eq + 1).Trim)
                Dim Lower As String = Name.ToLowerInvariant
                If Key = Lower Then
                    If Plain Is Nothing Then Plain = Value
                ElseIf Key.StartsWith(Lower & "*") Then
                    ' name*=charset''value, or name*0=, name*1*= ... continuations.
                    Dim Rest As String = Key.Substring(Lower.Length + 1)
                    Dim Encoded As Boolean = Rest.EndsWith("*") OrElse Rest = ""
                    Rest = Rest.TrimEnd("*"c)
                    Dim Section As Integer = 0
                    If Rest <> "" AndAlso Not Integer.TryParse(Rest, Section) Then Continue For
                    If Section = 0 AndAlso Encoded Then
                        Dim Q1 As Integer = Value.IndexOf("'"c)
                        Dim Q2 As Integer = If(Q1 >= 0, Value.IndexOf("'"c, Q1 + 1), -1)
                        If Q2 > 0 Then
                            ExtendedCharset = Value.Substring(0, Q1)
                            Value = Value.Substring(Q2 + 1)
                        End If
                        ExtendedEncoded = True
                    End If
                    If Encoded Then Value = Value.Replace("%", "=")
                    Extended(Section) = Value
                End If
            Next

            If Extended.Count > 0 Then
                Dim Joined As String = String.Concat(Extended.Values)
                If ExtendedEncoded Then
                    Return BytesToText(QuotedPrintableToBytes(Joined), ExtendedCharset)
                End If
                Return Joined
            End If
            Return If(Plain, "")
        End Function

        ''' <summary>The "type/subtype" (or disposition) before the first ";", lower-case.</summary>
        Friend Function HeaderMainValue(ByVal HeaderValue As String) As String
            If String.IsNullOrEmpty(HeaderValue) Then Return ""
            Dim Semi As Integer = HeaderValue.IndexOf(";"c)
            If Semi >= 0 Then HeaderValue = HeaderValue.Substring(0, Semi)
            Return HeaderValue.Trim.ToLowerInvariant
        End Function

        Private Function SplitParameters(ByVal HeaderValue As String) As List(Of String)
            Dim Params As New List(Of String)
            Dim Current As New StringBuilder
            Dim InQuotes As Boolean = False
            For i As Integer = 0 To HeaderValue.Length - 1
                Dim C As Char = HeaderValue(i)
                If C = """"c Then
                    InQuotes = Not InQuotes
                ElseIf C = "\"c AndAlso InQuotes AndAlso i + 1 < HeaderValue.Length Then
                    Current.Append(C)
                    i += 1
                    C = HeaderValue(i)
                ElseIf C = ";"c AndAlso Not InQuotes Then
                    Params.Add(Current.ToString)
                    Current.Clear()
                    Continue For
                End If
                Current.Append(C)
            Next
            Params.Add(Current.ToString)
            ' The first item is the main value, not a parameter.
            Params.RemoveAt(0)
            Return Params
        End Function

        Private Function Unquote(ByVal Value As String) As String
            If Value.Length >= 2 AndAlso Value.StartsWith("""") AndAlso Value.EndsWith("""") Then
                Value = Value.Substring(1, Value.Length - 2).Replace("\""", """").Replace("\\", "\")
            End If
            Return Value
        End Function

        ''' <summary>Text with HTML tags, scripts and styles removed and entities decoded.</summary>
        Friend Function StripHtmlTags(ByVal Html As String) As String
            If String.IsNullOrEmpty(Html) Then Return ""
            Dim Text As String = Regex.Replace(Html, "<(script|style)\b[^>]*>.*?</\1\s*>", "", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            Text = Regex.Replace(Text, "<!--.*?-->", "", RegexOptions.Singleline)
            Text = Regex.Replace(Text, "<\s*(br|/p|/div|/tr|/li|/h[1-6])\b[^>]*>", vbCrLf, RegexOptions.IgnoreCase)
            Text = Regex.Replace(Text, "<[^>]*>", "")
            Return System.Net.WebUtility.HtmlDecode(Text)
        End Function

    End Module

End Namespace
