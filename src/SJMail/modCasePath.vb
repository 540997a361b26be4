Imports System.IO

Namespace Global.SJMail

    ''' <summary>
    ''' The code was written for a case-insensitive file system: it keeps paths lower-cased (the
    ''' cache) or upper-cased (unread messages), and writes them with "\". This resolves such a path
    ''' to the file or folder that exists under the same name in another case. Parts that do not
    ''' exist keep their own name, so a new file keeps its name inside the folder found.
    ''' </summary>
    Friend Module modCasePath

        Friend Function CaseTolerantPath(ByVal FilePath As String) As String
            If String.IsNullOrEmpty(FilePath) Then Return FilePath

            Dim Sep As Char = Path.DirectorySeparatorChar
            Dim Wanted As String = FilePath
            If Sep <> "\"c Then Wanted = Wanted.Replace("\"c, Sep)

            If File.Exists(Wanted) OrElse Directory.Exists(Wanted) Then Return Wanted

            Dim Root As String = Path.GetPathRoot(Wanted)
            Dim Parts() As String = Wanted.Substring(Root.Length).Split(New Char() {Sep}, StringSplitOptions.RemoveEmptyEntries)
            Dim Current As String = Root
            Dim Candidate As String
            Dim SearchIn As String
            Dim Found As String

            For Index As Integer = 0 To Parts.Length - 1
                If Current = "" Then
                    Candidate = Parts(Index)
                Else
                    Candidate = Path.Combine(Current, Parts(Index))
                End If

                If Not (Directory.Exists(Candidate) OrElse (Index = Parts.Length - 1 AndAlso File.Exists(Candidate))) Then
                    ' The exact name is missing: look for the same name in another case.
                    Found = Nothing
                    SearchIn = If(Current = "", ".", Current)
                    If Directory.Exists(SearchIn) Then
                        For Each Entry As String In Directory.EnumerateFileSystemEntries(SearchIn)
                            If String.Equals(Path.GetFileName(Entry), Parts(Index), StringComparison.OrdinalIgnoreCase) Then
                                Found = Path.GetFileName(Entry)
                                Exit For
                            End If
                        Next
                    End If
                    If Found IsNot Nothing Then
                        Candidate = If(Current = "", Found, Path.Combine(Current, Found))
                    End If
                End If
                Current = Candidate
            Next

            Return Current
        End Function

    End Module

End Namespace
