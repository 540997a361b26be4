' Stand-in for the outside library SJZip (clsStream): reads a zip archive entry by entry,
' through SharpZipLib.
Imports ICSharpCode.SharpZipLib.Zip

Namespace SJZip

    Public Class clsStream

        Private ZipIn As ZipInputStream
        Private Current As ZipEntry

        Public Function OpenZipForRead(ByVal ZipFile As String) As Boolean
            Try
                CloseZip()
                ZipIn = New ZipInputStream(IO.File.OpenRead(SJVars.clsFile.Resolve(ZipFile)))
                Return True
            Catch ex As Exception
                SJVars.clsShared.cLog.AddAction("SJZip.clsStream: cannot open " & ZipFile & ": " & ex.Message, Reflection.MethodBase.GetCurrentMethod())
                ZipIn = Nothing
                Return False
            End Try
        End Function

        ''' <summary>Moves to the next entry and returns it; Nothing after the last one.</summary>
        Public ReadOnly Property NextEntry() As ZipEntry
            Get
                If ZipIn Is Nothing Then Return Nothing
                Current = ZipIn.GetNextEntry()
                Return Current
            End Get
        End Property

        ''' <summary>Reads the current entry's data as text, one character per byte. The flag has no
        ''' use here.</summary>
        Public Function ReadNextEntryToString(ByRef Buffer As String, ByVal Flag As Boolean) As Boolean
            Try
                If ZipIn Is Nothing OrElse Current Is Nothing Then Return False
                Using Mem As New IO.MemoryStream
                    ZipIn.CopyTo(Mem)
                    Buffer = Text.Encoding.GetEncoding(28591).GetString(Mem.ToArray())
                End Using
                Return True
            Catch ex As Exception
                SJVars.clsShared.cLog.AddAction("SJZip.clsStream: cannot read " & Current.Name & ": " & ex.Message, Reflection.MethodBase.GetCurrentMethod())
                Buffer = ""
                Return False
            End Try
        End Function

        Public Sub CloseZip()
            If ZipIn IsNot Nothing Then ZipIn.Close()
            ZipIn = Nothing
            Current = Nothing
        End Sub

    End Class

End Namespace
