' Stand-in for the outside library SJSpeech (clsTalker): speaks through the espeak-ng program.
' The constructor throws when espeak-ng is not on the PATH (speech is then unavailable).
Namespace SJSpeech

    Public Class clsTalker

        Private Speaker As String
        Private Speaking As Process

        Public Sub New()
            For Each Folder As String In (If(Environment.GetEnvironmentVariable("PATH"), "")).Split(IO.Path.PathSeparator)
                If Folder <> "" AndAlso IO.File.Exists(IO.Path.Combine(Folder, "espeak-ng")) Then
                    Speaker = IO.Path.Combine(Folder, "espeak-ng")
                    Exit For
                End If
            Next
            If Speaker Is Nothing Then Throw New InvalidOperationException("Speech is not available: espeak-ng was not found on the PATH.")
        End Sub

        ''' <summary>Starts speaking the text and returns at once; any earlier speech is stopped.</summary>
        Public Sub Say(ByVal Text As String)
            StopSpeaking()
            Dim Info As New ProcessStartInfo(Speaker, "--stdin")
            Info.UseShellExecute = False
            Info.RedirectStandardInput = True
            Info.CreateNoWindow = True
            Speaking = Process.Start(Info)
            Speaking.StandardInput.Write(Text)
            Speaking.StandardInput.Close()
        End Sub

        Public Sub StopSpeaking()
            Try
                If Speaking IsNot Nothing AndAlso Not Speaking.HasExited Then Speaking.Kill()
            Catch ex As Exception
                SJVars.clsShared.cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
            End Try
            Speaking = Nothing
        End Sub

    End Class

End Namespace
