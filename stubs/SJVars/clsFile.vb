' Stand-in for the outside library SJVars (the file helpers behind clsShared.cFile).
' Paths may use "\" or "/" as separators, and a path whose exact case does not exist is resolved to
' the existing folder/file of the same name in another case (a new file keeps its own name inside
' the folder found that way). Name patterns ("*.eml") match case-insensitively.
' Text is read as UTF-8 (or the encoding its byte-order mark names), falling back to Latin-1 when
' the bytes are not UTF-8; it is written one byte per character (Latin-1) when every character fits,
' otherwise as UTF-8.
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

Namespace SJVars

    Public Class clsFile

        Private Shared ReadOnly Latin1 As Encoding = Encoding.GetEncoding(28591)
        Private Shared ReadOnly Utf8 As New UTF8Encoding(False)
        Private Const SEP As String = "\"    ' the separator the program's SEPCHAR uses

        ''' <summary>The path in this system's separators, with each part that does not exist in
        ''' its exact case replaced by the existing entry of the same name in another case.</summary>
        Friend Shared Function Resolve(ByVal PathName As String) As String
            If String.IsNullOrEmpty(PathName) Then Return PathName
            Dim s As Char = Path.DirectorySeparatorChar
            Dim p As String = PathName.Replace("\"c, s).Replace("/"c, s)
            If File.Exists(p) OrElse Directory.Exists(p) Then Return p
            Dim Cur As String = If(p.StartsWith(s), s.ToString, "")
            For Each Part As String In p.Split(s)
                If Part = "" Then Continue For
                Dim Name As String = Part
                Dim ListDir As String = If(Cur = "", ".", Cur)
                Dim Exact As String = If(Cur = "", Part, Path.Combine(Cur, Part))
                If Not (File.Exists(Exact) OrElse Directory.Exists(Exact)) AndAlso Part.IndexOfAny({"*"c, "?"c}) < 0 AndAlso Directory.Exists(ListDir) Then
                    For Each Entry As String In Directory.GetFileSystemEntries(ListDir)
                        If String.Equals(Path.GetFileName(Entry), Part, StringComparison.OrdinalIgnoreCase) Then
                            Name = Path.GetFileName(Entry)
                            Exit For
                        End If
                    Next
                End If
                Cur = If(Cur = "", Name, Path.Combine(Cur, Name))
            Next
            Return Cur
        End Function

        ' Case-insensitive "*" / "?" match; "*.*" matches every name.
        Private Shared Function Matches(ByVal Name As String, ByVal Pattern As String) As Boolean
            If Pattern = "*.*" OrElse Pattern = "" Then Pattern = "*"
            Dim rx As String = "^" & Regex.Escape(Pattern).Replace("\*", ".*").Replace("\?", ".") & "$"
            Return Regex.IsMatch(Name, rx, RegexOptions.IgnoreCase)
        End Function

        Private Shared Function NamesIn(ByVal Folder As String, ByVal Pattern As String, ByVal Folders As Boolean) As List(Of String)
            Dim Result As New List(Of String)
            Dim d As String = Resolve(Folder)
            If Not Directory.Exists(d) Then Return Result
            For Each Entry As String In If(Folders, Directory.GetDirectories(d), Directory.GetFiles(d))
                If Matches(Path.GetFileName(Entry), Pattern) Then Result.Add(Path.GetFileName(Entry))
            Next
            Result.Sort(StringComparer.OrdinalIgnoreCase)
            Return Result
        End Function

        ' 1-based position of the last "\" or "/", 0 if none.
        Private Shared Function LastSep(ByVal PathName As String) As Integer
            Return Math.Max(InStrRev(PathName, "\"), InStrRev(PathName, "/"))
        End Function

        Private Shared Sub LogError(ByVal ex As Exception, ByVal Method As Reflection.MethodBase)
            clsShared.cLog.AddAction(ex, Method)
        End Sub

        '---- existence, folders

        ' A wildcard in the name asks whether any file in the folder matches it.
        Public Function FileExists(ByVal Filename As String) As Boolean
            If String.IsNullOrEmpty(Filename) Then Return False
            Dim Name As String = FileOnly(Filename)
            If Name.IndexOfAny({"*"c, "?"c}) >= 0 Then Return NamesIn(PathOnly(Filename), Name, False).Count > 0
            Return File.Exists(Resolve(Filename))
        End Function

        Public Function FolderExists(ByVal Folder As String) As Boolean
            If String.IsNullOrEmpty(Folder) Then Return False
            Return Directory.Exists(Resolve(Folder))
        End Function

        Public Function MkMissingDir(ByVal Folder As String) As Boolean
            Try
                Directory.CreateDirectory(Resolve(Folder))
                Return True
            Catch ex As Exception
                LogError(ex, Reflection.MethodBase.GetCurrentMethod)
                Return False
            End Try
        End Function

        Public Function EraseFile(ByVal Filename As String) As Boolean
            Try
                Dim p As String = Resolve(Filename)
                If Not File.Exists(p) Then Return False
                File.Delete(p)
                Return True
            Catch ex As Exception
                LogError(ex, Reflection.MethodBase.GetCurrentMethod)
                Return False
            End Try
        End Function

        Public Function EraseFolder(ByVal Folder As String, ByVal Recursive As Boolean) As Boolean
            Try
                Directory.Delete(Resolve(Folder), Recursive)
                Return True
            Catch ex As Exception
                LogError(ex, Reflection.MethodBase.GetCurrentMethod)
                Return False
            End Try
        End Function

        Public Function MoveFile(ByVal Source As String, ByVal Destination As String) As Boolean
            Try
                File.Move(Resolve(Source), Resolve(Destination))
                Return True
            Catch ex As Exception
                LogError(ex, Reflection.MethodBase.GetCurrentMethod)
                Return False
            End Try
        End Function

        Public Function CopyFile(ByVal Source As String, ByVal Destination As String) As Boolean
            Try
                File.Copy(Resolve(Source), Resolve(Destination), True)
                Return True
            Catch ex As Exception
                LogError(ex, Reflection.MethodBase.GetCurrentMethod)
                Return False
            End Try
        End Function

        ' Hands a file or folder to the desktop's opener.
        Public Sub RunFile(ByVal Filename As String)
            clsWWW.OpenWithDesktop(Resolve(Filename))
        End Sub

        Public Function FileDate(ByVal Filename As String) As Date
            Dim p As String = Resolve(Filename)
            If Not File.Exists(p) Then Return Nothing
            Return File.GetLastWriteTime(p)
        End Function

        Public Function FileSize(ByVal Filename As String) As Long
            Dim p As String = Resolve(Filename)
            If Not File.Exists(p) Then Return 0
            Return New FileInfo(p).Length
        End Function

        ' Lines in the file, not counting an empty end after the last line break; 0 if missing.
        Public Function LinesInFile(ByVal Filename As String) As Integer
            Return TextFileIntoArray(Filename).Length
        End Function

        '---- path strings (either separator)

        Public Function FileOnly(ByVal PathName As String) As String
            Return Mid(PathName, LastSep(PathName) + 1)
        End Function

        ' The folder part with its trailing separator ("" when there is none).
        Public Function PathOnly(ByVal PathName As String) As String
            Return Left(PathName, LastSep(PathName))
        End Function

        ' The path without the file's extension.
        Public Function Fileroot(ByVal PathName As String) As String
            Dim Dot As Integer = InStrRev(PathName, ".")
            If Dot <= LastSep(PathName) Then Return PathName
            Return Left(PathName, Dot - 1)
        End Function

        Public Function FileWithoutExt(ByVal PathName As String) As String
            Return Fileroot(FileOnly(PathName))
        End Function

        ' The extension without its dot.
        Public Function ExtOnly(ByVal PathName As String) As String
            Dim Name As String = FileOnly(PathName)
            Dim Dot As Integer = InStrRev(Name, ".")
            If Dot = 0 Then Return ""
            Return Mid(Name, Dot + 1)
        End Function

        ' Adds the separator the path already uses ("\" if it has none).
        Public Function AddSlashIfMissing(ByVal PathName As String) As String
            Dim i As Integer = LastSep(PathName)
            If i > 0 AndAlso i = Len(PathName) Then Return PathName
            Return PathName & If(i > 0, Mid(PathName, i, 1), SEP)
        End Function

        Public Function RemoveSlashFromEnd(ByVal PathName As String) As String
            If Len(PathName) > 1 AndAlso LastSep(PathName) = Len(PathName) Then Return Left(PathName, Len(PathName) - 1)
            Return PathName
        End Function

        ' Joins the two parts: a separator at the start of Path2 does not make it replace Path1
        ' (frmArchive joins the message folder and "\Archive\Y2014").
        Public Function PathCombine(ByVal Path1 As String, ByVal Path2 As String) As String
            If String.IsNullOrEmpty(Path1) Then Return Path2
            Return Path.Combine(Path1, If(Path2, "").TrimStart("\"c, "/"c))
        End Function

        Public Function LastFolder(ByVal PathName As String) As String
            Return FileOnly(RemoveSlashFromEnd(PathName))
        End Function

        Public Function RemoveLastFolder(ByVal PathName As String) As String
            Return PathOnly(RemoveSlashFromEnd(PathName))
        End Function

        '---- listings (names added to the collection, which is kept)

        Public Sub FillFiles(ByVal Folder As String, ByVal Pattern As String, ByRef Col As Collection)
            If Col Is Nothing Then Col = New Collection
            ' Keyed by name, so callers can look a file up (clsCache: Contains/Remove by name).
            For Each Name As String In NamesIn(Folder, Pattern, False)
                If Col.Contains(Name) Then Col.Add(Name) Else Col.Add(Name, Name)
            Next
        End Sub

        ' Paths relative to Root.
        Public Sub FillFilesRecursed(ByVal Root As String, ByVal Pattern As String, ByRef Col As Collection)
            If Col Is Nothing Then Col = New Collection
            FillFilesUnder(Root, "", Pattern, Col)
        End Sub

        Private Sub FillFilesUnder(ByVal Folder As String, ByVal Prefix As String, ByVal Pattern As String, ByVal Col As Collection)
            For Each Name As String In NamesIn(Folder, Pattern, False)
                Col.Add(Prefix & Name)
            Next
            For Each Name As String In NamesIn(Folder, "*", True)
                FillFilesUnder(Path.Combine(Folder, Name), Prefix & Name & Path.DirectorySeparatorChar, Pattern, Col)
            Next
        End Sub

        ' Subfolder names, each ending in the separator.
        Public Sub FillFolders(ByVal Folder As String, ByRef Col As Collection)
            If Col Is Nothing Then Col = New Collection
            For Each Name As String In NamesIn(Folder, "*", True)
                Col.Add(Name & SEP)
            Next
        End Sub

        ' Every folder below Root as a relative path ending in the separator; Prefix is the
        ' relative path of Root itself.
        Public Sub FillFoldersRecursed(ByVal Root As String, ByVal Prefix As String, ByRef Col As Collection)
            If Col Is Nothing Then Col = New Collection
            For Each Name As String In NamesIn(Root, "*", True)
                Col.Add(Prefix & Name & SEP)
                FillFoldersRecursed(Path.Combine(Root, Name), Prefix & Name & SEP, Col)
            Next
        End Sub

        '---- text files

        Private Shared Function ReadText(ByVal Filename As String) As String
            Dim p As String = Resolve(Filename)
            If Not File.Exists(p) Then Return Nothing
            Dim Bytes() As Byte = File.ReadAllBytes(p)
            Try
                Using r As New StreamReader(New MemoryStream(Bytes), New UTF8Encoding(False, True), True)
                    Return r.ReadToEnd
                End Using
            Catch ex As DecoderFallbackException
                Return Latin1.GetString(Bytes)
            End Try
        End Function

        Private Shared Function WriteText(ByVal Filename As String, ByVal Text As String, ByVal Enc As Encoding, ByVal Append As Boolean) As Boolean
            Try
                If Append Then
                    File.AppendAllText(Resolve(Filename), Text, Enc)
                Else
                    File.WriteAllText(Resolve(Filename), Text, Enc)
                End If
                Return True
            Catch ex As Exception
                LogError(ex, Reflection.MethodBase.GetCurrentMethod)
                Return False
            End Try
        End Function

        Private Shared Function BestEncoding(ByVal Text As String) As Encoding
            For Each c As Char In If(Text, "")
                If AscW(c) > 255 Then Return Utf8
            Next
            Return Latin1
        End Function

        Public Function ReadTextFile(ByVal Filename As String, ByRef Text As String) As Boolean
            Try
                Dim s As String = ReadText(Filename)
                Text = If(s, "")
                Return s IsNot Nothing
            Catch ex As Exception
                LogError(ex, Reflection.MethodBase.GetCurrentMethod)
                Return False
            End Try
        End Function

        Public Function LoadTextFile(ByVal Filename As String, ByRef Text As String, ByVal Flag As Boolean) As Boolean
            Return ReadTextFile(Filename, Text)
        End Function

        Public Function TextFileIntoArray(ByVal Filename As String) As String()
            Dim s As String = ""
            ReadTextFile(Filename, s)
            If s = "" Then Return New String() {}
            s = s.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf)
            If s.EndsWith(vbLf) Then s = s.Substring(0, s.Length - 1)
            Return s.Split(CChar(vbLf))
        End Function

        ' Overwrites; Unicode True writes UTF-8.
        Public Function WriteTextFile(ByVal Filename As String, ByVal Text As String, ByVal Unicode As Boolean) As Boolean
            Return WriteText(Filename, Text, If(Unicode, Utf8, BestEncoding(Text)), False)
        End Function

        Public Function SaveTextFile(ByVal Filename As String, ByVal Text As String, ByVal Unicode As Boolean) As Boolean
            Return WriteTextFile(Filename, Text, Unicode)
        End Function

        ' Adds the text as a line at the end of the file.
        Public Function AppendToTextFile(ByVal Filename As String, ByVal Text As String, Optional ByVal Unicode As Boolean = False) As Boolean
            Return WriteText(Filename, Text & vbCrLf, If(Unicode, Utf8, BestEncoding(Text)), True)
        End Function

        ' "Unicode" as Windows names it: UTF-16 with its byte-order mark, so a reader tells it from
        ' one-byte text (the spool writes 8-bit mail this way and ReadFullMessage reads it back).
        Public Function WriteUnicodeForced(ByVal Filename As String, ByVal Text As String) As Boolean
            Return WriteText(Filename, Text, Encoding.Unicode, False)
        End Function

        ' One byte per character.
        Public Function WriteAsciiForced(ByVal Filename As String, ByVal Text As String) As Boolean
            Return WriteText(Filename, Text, Latin1, False)
        End Function

        ' A UTF-8 writer that replaces the file, ending lines with CRLF as on Windows (the program's
        ' readers split lines on CR); Nothing if it cannot be opened.
        Public Function OpenOutputStream(ByVal Filename As String) As StreamWriter
            Try
                Return New StreamWriter(Resolve(Filename), False, Utf8) With {.NewLine = vbCrLf}
            Catch ex As Exception
                LogError(ex, Reflection.MethodBase.GetCurrentMethod)
                Return Nothing
            End Try
        End Function

    End Class

End Namespace
