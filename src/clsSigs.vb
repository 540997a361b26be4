' Reads, edits and saves signature text kept as sig.txt inside a given folder, with the copy in
' SETTINGSFOLDER as the default. Reads return trimmed text, and ReadSigWithDefault falls back to
' the default when a folder's signature is empty. OldReadSig reads a numbered SigN.txt from
' SIGSFOLDER and does not trim it.
Imports SJVars

Public Class clsSigs

    Public Sub New()
    End Sub

    Public Function OldReadSig(ByVal SigIndex As Short) As String
        Dim TextStr As String = ""
        clsShared.cFile.LoadTextFile(IO.Path.Combine(SIGSFOLDER, "Sig" & SigIndex & ".txt"), TextStr, False)
        OldReadSig = TextStr
    End Function

    Public Sub EditSig(ByVal SigPath As String)
        With New frmSig
            .Filename = IO.Path.Combine(SigPath, "sig.txt")
            .ShowDialog()
            .Close()
            .Dispose()
        End With
    End Sub

    Public Function ReadSigWithDefault(ByVal SigPath As String) As String
        Dim TextStr As String = ""

        clsShared.cFile.LoadTextFile(IO.Path.Combine(SigPath, "sig.txt"), TextStr, False)

        ' Trimming first means a file holding only spaces or line breaks also falls back to the
        ' default.
        ReadSigWithDefault = Trim(TextStr)
        If ReadSigWithDefault = "" Then
            ReadSigWithDefault = DefaultSig()
        End If
    End Function

    Public Function ReadSig(ByVal SigPath As String) As String
        Dim TextStr As String = ""

        clsShared.cFile.LoadTextFile(IO.Path.Combine(SigPath, "sig.txt"), TextStr, False)

        ReadSig = Trim(TextStr)
    End Function

    Public Function DefaultSig() As String
        DefaultSig = ReadSig(SETTINGSFOLDER)
    End Function

    Public Sub SaveSigDefault(ByVal SigText As String)
        SaveSig(SETTINGSFOLDER, SigText)
    End Sub

    Public Sub SaveSig(ByVal SigPath As String, ByVal SigText As String)
        clsShared.cFile.WriteTextFile(IO.Path.Combine(SigPath, "sig.txt"), SigText, False)
    End Sub

End Class
