' Stand-in for the outside library SJSpell (clsSpell): marks the words of a RichTextBox that are
' not in a word list (words.txt beside the program, else the system's /usr/share/dict/words).
Imports System.Text.RegularExpressions

Namespace SJSpell

    Public Class clsSpell

        Private Words As HashSet(Of String)

        ' The constructor does nothing that can fail: the list is read on first use.
        Public Sub New()
        End Sub

        Private Function LoadWords() As Boolean
            If Words IsNot Nothing Then Return Words.Count > 0
            Words = New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            Dim Candidates() As String = {IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "words.txt"), "/usr/share/dict/words"}
            For Each ListFile As String In Candidates
                Try
                    If IO.File.Exists(ListFile) Then
                        For Each Line As String In IO.File.ReadAllLines(ListFile)
                            If Line.Trim <> "" Then Words.Add(Line.Trim)
                        Next
                        Exit For
                    End If
                Catch ex As Exception
                    SJVars.clsShared.cLog.AddAction("SJSpell: cannot read " & ListFile & ": " & ex.Message, Reflection.MethodBase.GetCurrentMethod())
                End Try
            Next
            Return Words.Count > 0
        End Function

        ''' <summary>Colours every word not found in the list with ErrorColour, the rest with NormalColour.</summary>
        Public Sub SpellCheckRichText(ByVal rtb As RichTextBox, ByVal NormalColour As Color, ByVal ErrorColour As Color)
            Try
                If Not LoadWords() Then
                    MsgBox("No word list was found, so the spelling cannot be checked.", MsgBoxStyle.Information)
                    Exit Sub
                End If
                Dim SelStart As Integer = rtb.SelectionStart
                Dim SelLength As Integer = rtb.SelectionLength
                rtb.SuspendLayout()
                rtb.SelectAll()
                rtb.SelectionColor = NormalColour
                For Each Word As Match In Regex.Matches(rtb.Text, "[A-Za-z]+('[A-Za-z]+)?")
                    If Not Known(Word.Value) Then
                        rtb.Select(Word.Index, Word.Length)
                        rtb.SelectionColor = ErrorColour
                    End If
                Next
                rtb.Select(SelStart, SelLength)
                rtb.SelectionColor = NormalColour
                rtb.ResumeLayout()
            Catch ex As Exception
                SJVars.clsShared.cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
            End Try
        End Sub

        Private Function Known(ByVal Word As String) As Boolean
            If Words.Contains(Word) Then Return True
            ' Possessives such as "Anne's" count when the bare word is known.
            If Word.EndsWith("'s", StringComparison.OrdinalIgnoreCase) Then Return Words.Contains(Word.Substring(0, Word.Length - 2))
            Return False
        End Function

    End Class

End Namespace
