' Stand-in for the outside library SJZip (clsUpdate): adds or replaces files inside an existing
' zip archive, through SharpZipLib.
Imports ICSharpCode.SharpZipLib.Zip

Namespace SJZip

    Public Class clsUpdate

        Public Event UpdateProgress(ByVal Total As Integer, ByVal Current As Integer)

        ''' <summary>Files holds bare names inside SourceFolder. Returns True on success.</summary>
        Public Function AddOrUpdateMultipleFiles(ByVal ZipFilename As String, ByVal SourceFolder As String, ByVal Files As Collection) As Boolean
            Dim Zip As ZipFile = Nothing
            Try
                Zip = New ZipFile(SJVars.clsFile.Resolve(ZipFilename))
                Zip.BeginUpdate()
                Dim Done As Integer = 0
                For Each Name As String In Files
                    If Zip.FindEntry(Name, True) >= 0 Then Zip.Delete(Name)
                    Zip.Add(SJVars.clsFile.Resolve(IO.Path.Combine(SourceFolder, Name)), Name)
                    Done += 1
                    RaiseEvent UpdateProgress(Files.Count, Done)
                Next
                Zip.CommitUpdate()
                Return True
            Catch ex As Exception
                SJVars.clsShared.cLog.AddAction("SJZip.clsUpdate: cannot update " & ZipFilename & ": " & ex.Message, Reflection.MethodBase.GetCurrentMethod())
                If Zip IsNot Nothing AndAlso Zip.IsUpdating Then Zip.AbortUpdate()
                Return False
            Finally
                If Zip IsNot Nothing Then Zip.Close()
            End Try
        End Function

    End Class

End Namespace
