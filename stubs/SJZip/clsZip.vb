' Stand-in for the outside library SJZip (clsZip): makes a new zip archive from a list of files,
' through SharpZipLib.
Imports ICSharpCode.SharpZipLib.Zip

Namespace SJZip

    Public Class clsZip

        Public Property ZipFilename As String = ""
        Private Files As New List(Of String)

        Public Sub AddSingleFile(ByVal Filename As String)
            Files.Add(Filename)
        End Sub

        ''' <summary>Writes every added file (by its bare name) into ZipFilename. Returns 0 on success.</summary>
        Public Function MakeZipFile() As Integer
            Try
                ' Paths may differ in case from the disk (as the other file helpers allow).
                Using ZipOut As New ZipOutputStream(IO.File.Create(SJVars.clsFile.Resolve(ZipFilename)))
                    For Each Name As String In Files
                        Dim Filename As String = SJVars.clsFile.Resolve(Name)
                        Dim Entry As New ZipEntry(IO.Path.GetFileName(Filename))
                        Entry.DateTime = IO.File.GetLastWriteTime(Filename)
                        ZipOut.PutNextEntry(Entry)
                        Using Source As IO.FileStream = IO.File.OpenRead(Filename)
                            Source.CopyTo(ZipOut)
                        End Using
                        ZipOut.CloseEntry()
                    Next
                End Using
                Return 0
            Catch ex As Exception
                SJVars.clsShared.cLog.AddAction("SJZip.clsZip: cannot make " & ZipFilename & ": " & ex.Message, Reflection.MethodBase.GetCurrentMethod())
                Return 1
            End Try
        End Function

    End Class

End Namespace
