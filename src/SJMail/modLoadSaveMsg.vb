Imports System.IO
Imports ICSharpCode.SharpZipLib.Zip

Namespace Global.SJMail

    ''' <summary>
    ''' Reads message files (.eml, or an entry of a .zip archive) into clsMessage and writes them
    ''' back. Files are read and written byte for byte (one character per byte), and paths are
    ''' found whatever their case.
    ''' </summary>
    Public Module modLoadSaveMsg

        ''' <summary>
        ''' The whole message, or Nothing when it cannot be read. With ZipContainer the message is the
        ''' entry named like the file part of Filename inside that zip, in Filename's folder.
        ''' </summary>
        Public Function ReadFullMessage(ByVal Filename As String, Optional ByVal ZipContainer As String = "") As clsMessage
            Try
                Dim Message As New clsMessage
                If ZipContainer <> "" Then
                    Dim EntryDate As Date
                    Dim Bytes() As Byte = ReadZipEntry(Filename, ZipContainer, EntryDate)
                    If Bytes Is Nothing Then Return Nothing
                    Message.CreateFromText(BytesToRawText(Bytes), False)
                    Message.Zipped = True
                    Message.ZipContainer = ZipContainer
                    Message.FileDate = EntryDate
                    Message.Size = CSng(Math.Round(Bytes.Length / 1024, 0))
                Else
                    Dim Actual As String = CaseTolerantPath(Filename)
                    If Not File.Exists(Actual) Then Return Nothing
                    Dim Bytes() As Byte = File.ReadAllBytes(Actual)
                    Message.CreateFromText(BytesToRawText(Bytes), False)
                    Message.FileDate = File.GetLastWriteTime(Actual)
                    Message.Size = CSng(Math.Round(Bytes.Length / 1024, 0))
                End If
                Message.Filename = Filename
                Return Message
            Catch ex As Exception
                SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
                Return Nothing
            End Try
        End Function

        ''' <summary>The header part of a message file (plus whether it has attachments), or Nothing.</summary>
        Public Function ReadMessageHeader(ByVal Filename As String) As clsMessage
            Try
                Dim Actual As String = CaseTolerantPath(Filename)
                If Not File.Exists(Actual) Then Return Nothing
                Dim Bytes() As Byte = File.ReadAllBytes(Actual)
                Dim Message As New clsMessage
                Message.CreateFromText(BytesToRawText(Bytes), True)
                Message.Filename = Filename
                Message.FileDate = File.GetLastWriteTime(Actual)
                Message.Size = CSng(Math.Round(Bytes.Length / 1024, 0))
                Return Message
            Catch ex As Exception
                SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Writes the message with its current headers (and so its flags) to its Filename, creating
        ''' or overwriting the file. A message read as header only keeps the body already on disk.
        ''' </summary>
        Public Sub SaveMessage(ByVal cMessage As clsMessage)
            Try
                Dim Actual As String = CaseTolerantPath(cMessage.Filename)
                Dim Text As String
                If cMessage.HeaderOnly AndAlso File.Exists(Actual) Then
                    Dim OldHeader As String = Nothing
                    Dim OldBody As String = Nothing
                    Dim OldText As String = BytesToRawText(File.ReadAllBytes(Actual))
                    clsMessage.SplitHeaderAndBody(OldText.Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf), OldHeader, OldBody)
                    Text = cMessage.Headers & vbCrLf & vbCrLf & OldBody
                Else
                    Text = cMessage.RawMessage
                End If

                File.WriteAllBytes(Actual, RawTextToBytes(Text))
                cMessage.FileDate = File.GetLastWriteTime(Actual)
            Catch ex As Exception
                SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try
        End Sub

        Private Function ReadZipEntry(ByVal Filename As String, ByVal ZipContainer As String, ByRef EntryDate As Date) As Byte()
            Dim Folder As String = Path.GetDirectoryName(Filename.Replace("\"c, Path.DirectorySeparatorChar))
            Dim ZipPath As String = CaseTolerantPath(Path.Combine(Folder, ZipContainer))
            Dim EntryName As String = Path.GetFileName(Filename.Replace("\"c, Path.DirectorySeparatorChar))
            If Not File.Exists(ZipPath) Then Return Nothing

            Using Zip As New ZipFile(ZipPath)
                Dim Found As ZipEntry = Nothing
                For Each Entry As ZipEntry In Zip
                    If Entry.IsFile Then
                        Dim Name As String = Entry.Name.Replace("\"c, "/"c)
                        Name = Name.Substring(Name.LastIndexOf("/"c) + 1)
                        If String.Equals(Name, EntryName, StringComparison.Ordinal) Then
                            Found = Entry
                            Exit For
                        End If
                        If Found Is Nothing AndAlso String.Equals(Name, EntryName, StringComparison.OrdinalIgnoreCase) Then Found = Entry
                    End If
                Next
                If Found Is Nothing Then Return Nothing

                EntryDate = Found.DateTime
                Using Input As Stream = Zip.GetInputStream(Found)
                    Using Buffer As New MemoryStream
                        Input.CopyTo(Buffer)
                        Return Buffer.ToArray
                    End Using
                End Using
            End Using
        End Function

        ''' <summary>File bytes to raw text, one character per byte (a UTF-16 file is read as such).</summary>
        Private Function BytesToRawText(ByVal Bytes() As Byte) As String
            If Bytes.Length >= 2 AndAlso Bytes(0) = &HFF AndAlso Bytes(1) = &HFE Then
                Return System.Text.Encoding.Unicode.GetString(Bytes, 2, Bytes.Length - 2)
            End If
            If Bytes.Length >= 3 AndAlso Bytes(0) = &HEF AndAlso Bytes(1) = &HBB AndAlso Bytes(2) = &HBF Then
                Return ByteChars.GetString(Bytes, 3, Bytes.Length - 3)
            End If
            Return ByteChars.GetString(Bytes)
        End Function

        ''' <summary>
        ''' Raw text back to bytes: one byte per character, or UTF-8 for the whole text when it holds
        ''' characters that do not fit in a byte.
        ''' </summary>
        Private Function RawTextToBytes(ByVal Text As String) As Byte()
            For Each C As Char In Text
                If AscW(C) > 255 Then Return New System.Text.UTF8Encoding(False).GetBytes(Text)
            Next
            Return ByteChars.GetBytes(Text)
        End Function

    End Module

End Namespace
