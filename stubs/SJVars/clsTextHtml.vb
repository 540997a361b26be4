' Stand-in for the outside library SJVars (the string helpers behind clsShared.cText and
' clsShared.cHtml).
Imports System.Globalization
Imports System.Text.RegularExpressions

Namespace SJVars

    Public Class clsText

        Public Function StringsEqual(ByVal a As String, ByVal b As String) As Boolean
            Return String.Equals(If(a, ""), If(b, ""), StringComparison.OrdinalIgnoreCase)
        End Function

        Public Function StringContains(ByVal s As String, ByVal Find As String) As Boolean
            Return InStr(s, Find, CompareMethod.Text) > 0
        End Function

        Public Function MyInstr(ByVal s As String, ByVal Find As String) As Integer
            Return InStr(s, Find, CompareMethod.Text)
        End Function

        Public Function AddQuotes(ByVal s As String) As String
            Return """" & s & """"
        End Function

        Public Function RemoveQuotes(ByVal s As String) As String
            s = Trim(s)
            If s.StartsWith("""") Then s = s.Substring(1)
            If s.EndsWith("""") Then s = s.Substring(0, s.Length - 1)
            Return s
        End Function

        ' Trailing spaces, tabs, line breaks and null characters.
        Public Sub EatCrapFromEnd(ByRef s As String)
            s = If(s, "").TrimEnd(" "c, vbTab(0), vbCr(0), vbLf(0), vbNullChar(0))
        End Sub

        Public Sub EatCrapFromStart(ByRef s As String)
            s = If(s, "").TrimStart(" "c, vbTab(0), vbCr(0), vbLf(0), vbNullChar(0))
        End Sub

        Public Function RemoveDblSpaces(ByVal s As String) As String
            RemoveDoubleChar(s, "  ", " ")
            Return s
        End Function

        Public Sub RemoveDoubleChar(ByRef s As String, ByVal Find As String, ByVal Replacement As String)
            Do While InStr(s, Find) > 0
                s = Replace(s, Find, Replacement)
            Loop
        End Sub

        ' Keeps letters and digits (and spaces when AllowSpaces).
        Public Sub RemoveNonAlphaNumeric(ByRef s As String, ByVal AllowSpaces As Boolean)
            Dim sb As New Text.StringBuilder
            For Each c As Char In If(s, "")
                If Char.IsLetterOrDigit(c) OrElse (AllowSpaces AndAlso c = " "c) Then sb.Append(c)
            Next
            s = sb.ToString
        End Sub

        Public Function JoinStrings(ByVal a As String, ByVal b As String) As String
            Return a & b
        End Function

        Public Function CRLF2CR(ByVal s As String) As String
            Return Replace(s, vbCrLf, vbCr)
        End Function

        ' Trailing null characters and white space.
        Public Function TrimcTrim(ByVal s As String) As String
            Return If(s, "").TrimEnd(vbNullChar(0), " "c, vbTab(0), vbCr(0), vbLf(0))
        End Function

    End Class

    Public Class clsHtml

        Private Shared ReadOnly Latin1 As Text.Encoding = Text.Encoding.GetEncoding(28591)

        Public Function Enclose(ByVal s As String, ByVal OpenTag As String, ByVal CloseTag As String) As String
            Return OpenTag & s & CloseTag
        End Function

        Public Function EncloseBool(ByVal Value As Boolean, ByVal OpenTag As String, ByVal CloseTag As String) As String
            Return OpenTag & Value.ToString & CloseTag
        End Function

        Public Function EncloseFloat(ByVal Value As Double, ByVal OpenTag As String, ByVal CloseTag As String) As String
            Return OpenTag & Value.ToString("R", CultureInfo.InvariantCulture) & CloseTag
        End Function

        Public Function EncloseInt(ByVal Value As Integer, ByVal OpenTag As String, ByVal CloseTag As String) As String
            Return OpenTag & Value.ToString(CultureInfo.InvariantCulture) & CloseTag
        End Function

        ' The text between the first OpenTag and the next CloseTag (tags in any case), "" if absent.
        Public Function ExtractBetweenTags(ByVal s As String, ByVal OpenTag As String, ByVal CloseTag As String) As String
            If s Is Nothing Then Return ""
            Dim a As Integer = s.IndexOf(OpenTag, StringComparison.OrdinalIgnoreCase)
            If a < 0 Then Return ""
            a += OpenTag.Length
            Dim b As Integer = s.IndexOf(CloseTag, a, StringComparison.OrdinalIgnoreCase)
            If b < 0 Then Return ""
            Return s.Substring(a, b - a)
        End Function

        Public Function ExtractBool(ByVal s As String, ByVal OpenTag As String, ByVal CloseTag As String) As Boolean
            Dim v As String = ExtractBetweenTags(s, OpenTag, CloseTag).Trim
            Return String.Equals(v, "True", StringComparison.OrdinalIgnoreCase) OrElse v = "1" OrElse v = "-1"
        End Function

        Public Function ExtractInt(ByVal s As String, ByVal OpenTag As String, ByVal CloseTag As String) As Integer
            Dim n As Integer
            Integer.TryParse(ExtractBetweenTags(s, OpenTag, CloseTag).Trim, NumberStyles.Integer, CultureInfo.InvariantCulture, n)
            Return n
        End Function

        Public Function ExtractFloat(ByVal s As String, ByVal OpenTag As String, ByVal CloseTag As String) As Double
            Dim d As Double
            Double.TryParse(ExtractBetweenTags(s, OpenTag, CloseTag).Trim, NumberStyles.Float, CultureInfo.InvariantCulture, d)
            Return d
        End Function

        Public Function ExtractDate(ByVal s As String, ByVal OpenTag As String, ByVal CloseTag As String) As Date
            Dim d As Date
            Dim v As String = ExtractBetweenTags(s, OpenTag, CloseTag).Trim
            If Not Date.TryParseExact(v, "yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Date.TryParse(v, d)
            Return d
        End Function

        Public Sub RemoveChar(ByRef s As String, ByVal Ch As String)
            s = Replace(s, Ch, "")
        End Sub

        ' Numeric character references: &#65; and &#x41;.
        Public Sub HTMLToChar(ByRef s As String)
            s = Regex.Replace(If(s, ""), "&#(x[0-9a-f]+|[0-9]+);", AddressOf NumericEntity, RegexOptions.IgnoreCase)
        End Sub

        Private Shared Function NumericEntity(ByVal m As Match) As String
            Dim v As String = m.Groups(1).Value
            Dim n As Integer
            If v.StartsWith("x", StringComparison.OrdinalIgnoreCase) Then
                If Not Integer.TryParse(v.Substring(1), NumberStyles.HexNumber, CultureInfo.InvariantCulture, n) Then Return m.Value
            ElseIf Not Integer.TryParse(v, n) Then
                Return m.Value
            End If
            If n < 0 OrElse n > &H10FFFF OrElse (n >= &HD800 AndAlso n <= &HDFFF) Then Return m.Value
            Return Char.ConvertFromUtf32(n)
        End Function

        ' Named entities (&amp; &nbsp; ...).
        Public Sub HTMLConstToChar(ByRef s As String)
            s = Net.WebUtility.HtmlDecode(s)
        End Sub

        ' Removes tags, and the contents of head, style and script elements.
        Public Sub StripHTML(ByRef s As String)
            s = Regex.Replace(If(s, ""), "<(head|style|script)\b.*?</\1\s*>", "", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            s = Regex.Replace(s, "<!--.*?-->", "", RegexOptions.Singleline)
            s = Regex.Replace(s, "<[^>]*>", "")
        End Sub

        Public Function ConvertCharToHTML(ByVal s As String) As String
            Return Replace(Net.WebUtility.HtmlEncode(If(s, "")).Replace(vbCrLf, vbLf).Replace(vbCr, vbLf), vbLf, "<br>" & vbCrLf)
        End Function

        ' Letters, digits and spaces only, so "f.r-e*e" reads as "free".
        Public Function CleanWord(ByVal s As String) As String
            Dim sb As New Text.StringBuilder
            For Each c As Char In If(s, "")
                If Char.IsLetterOrDigit(c) OrElse c = " "c Then sb.Append(c)
            Next
            Return sb.ToString
        End Function

        ' Base64 in 76-character lines, as ASCII bytes.
        Public Function EncodeMime64Array(ByVal Bytes() As Byte) As Byte()
            Return Text.Encoding.ASCII.GetBytes(Convert.ToBase64String(Bytes, Base64FormattingOptions.InsertLineBreaks))
        End Function

        Public Function ByteArrayToString(ByVal Bytes() As Byte) As String
            Return Latin1.GetString(Bytes)
        End Function

        ' Base64 to one character per byte.
        Public Function DecodeMime64String(ByVal s As String) As String
            Try
                Return Latin1.GetString(Convert.FromBase64String(Regex.Replace(If(s, ""), "[^A-Za-z0-9+/=]", "")))
            Catch ex As FormatException
                clsShared.cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
                Return ""
            End Try
        End Function

    End Class

End Namespace
