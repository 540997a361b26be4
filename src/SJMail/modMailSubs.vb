Imports System.Text.RegularExpressions

Namespace Global.SJMail

    ''' <summary>Address helpers. They accept Nothing and never throw.</summary>
    Public Module modMailSubs

        Private ReadOnly AddressPattern As New Regex("[^\s<>()""',;:\[\]]+@[^\s<>()""',;:\[\]]+", RegexOptions.Compiled)

        ''' <summary>
        ''' The bare address of "Name &lt;a@b&gt;", "&lt;a@b&gt;", "a@b" or "a@b (Name)" (the first one
        ''' in a list); "" when there is none.
        ''' </summary>
        Public Function ExtractEmail(ByVal Text As String) As String
            Try
                If String.IsNullOrEmpty(Text) Then Return ""
                Text = FirstAddressOfList(Text)
                Dim Open As Integer = Text.IndexOf("<"c)
                While Open >= 0
                    Dim Close As Integer = Text.IndexOf(">"c, Open + 1)
                    If Close < 0 Then Exit While
                    Dim Inside As String = Text.Substring(Open + 1, Close - Open - 1).Trim
                    If Inside.IndexOf("@"c) > 0 Then
                        If Inside.StartsWith("mailto:", StringComparison.OrdinalIgnoreCase) Then Inside = Inside.Substring(7)
                        Return Inside
                    End If
                    Open = Text.IndexOf("<"c, Close + 1)
                End While
                Dim M As Match = AddressPattern.Match(Text)
                If M.Success Then Return M.Value.Trim("."c)
                Return ""
            Catch ex As Exception
                Return ""
            End Try
        End Function

        ''' <summary>
        ''' The first entry of a list split at "," or ";" outside quotes and angle brackets (a quoted
        ''' name may hold a comma); the whole text when no entry holds an address.
        ''' </summary>
        Private Function FirstAddressOfList(ByVal Text As String) As String
            Dim InQuotes As Boolean = False
            Dim InAngle As Boolean = False
            Dim Start As Integer = 0
            For i As Integer = 0 To Text.Length
                Dim C As Char = If(i < Text.Length, Text(i), ","c)
                If C = """"c Then
                    InQuotes = Not InQuotes
                ElseIf C = "<"c AndAlso Not InQuotes Then
                    InAngle = True
                ElseIf C = ">"c AndAlso Not InQuotes Then
                    InAngle = False
                ElseIf (C = ","c OrElse C = ";"c) AndAlso Not InQuotes AndAlso Not InAngle Then
                    Dim Entry As String = Text.Substring(Start, i - Start)
                    If Entry.IndexOf("@"c) >= 0 Then Return Entry
                    Start = i + 1
                End If
            Next
            Return Text
        End Function

        ''' <summary>
        ''' The display name of an address, without quotes; "" when there is none. Only spaces are
        ''' trimmed, so a leading TAB stays (the filters look for it).
        ''' </summary>
        Public Function ExtractName(ByVal Text As String) As String
            Try
                If String.IsNullOrEmpty(Text) Then Return ""
                Text = FirstAddressOfList(Text)
                Dim Name As String
                Dim Open As Integer = Text.IndexOf("<"c)
                If Open >= 0 Then
                    Name = Text.Substring(0, Open)
                Else
                    ' "a@b (Name)": the comment is the name.
                    Dim P1 As Integer = Text.IndexOf("("c)
                    Dim P2 As Integer = Text.LastIndexOf(")"c)
                    If P1 >= 0 AndAlso P2 > P1 Then
                        Name = Text.Substring(P1 + 1, P2 - P1 - 1)
                    Else
                        Return ""
                    End If
                End If
                Name = Name.Trim(" "c)
                If Name.Length >= 2 AndAlso Name.StartsWith("""") AndAlso Name.EndsWith("""") Then
                    Name = Name.Substring(1, Name.Length - 2).Replace("\""", """")
                ElseIf Name.Length >= 2 AndAlso Name.StartsWith("'") AndAlso Name.EndsWith("'") Then
                    Name = Name.Substring(1, Name.Length - 2)
                End If
                Name = Name.Trim(" "c)
                ' A "name" that is the address itself is no name.
                If Name.IndexOf("@"c) > 0 AndAlso String.Equals(Name, ExtractEmail(Text), StringComparison.OrdinalIgnoreCase) Then Return ""
                Return Name
            Catch ex As Exception
                Return ""
            End Try
        End Function

        ''' <summary>The domain of an address, or of the first address in a header; "" when there is none.</summary>
        Public Function ExtractDomain(ByVal Text As String) As String
            Try
                Dim Address As String = ExtractEmail(Text)
                Dim At As Integer = Address.LastIndexOf("@"c)
                If At < 0 Then Return ""
                Return Address.Substring(At + 1).Trim
            Catch ex As Exception
                Return ""
            End Try
        End Function

    End Module

End Namespace
