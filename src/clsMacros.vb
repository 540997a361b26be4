Imports SJVars.clsShared

''' <summary>
''' Maps a shortcut word to its expansion text, read from macros.txt on first use.
''' </summary>
Friend Class clsMacros

    ''' <summary>
    ''' Both arrays are 1-based; element 0 is unused.
    ''' </summary>
    Private mvarMacros() As String 'String
    Private mvarWords() As String 'String
    Private Numberwords As Integer
    Private Initialised As Boolean

    Public Function SwapWord(ByVal Macro As String) As String

        ' Check if word is included, then return corresponding macro text, else return word.
        Dim Index As Short

        ' Returns an empty string when no macro matches, not the input word.
        Dim ReturnText As String = ""

        If Initialised = False Then
            Init()
        End If

        ' With duplicate macros, the first line in the file wins.
        For Index = 1 To Numberwords
            If cText.StringsEqual(Macro, mvarMacros(Index)) Then
                ReturnText = mvarWords(Index)
                Exit For
            End If
        Next
        Return ReturnText

    End Function

    Private Sub Init()
        ' Set before loading, so an empty or failed load is not retried on every call; use Reload
        ' to read the file again.
        Initialised = True
        Loadfile()
    End Sub

    Public Function MacroFile() As String
        Return IO.Path.Combine(DATAFOLDER, "macros.txt")
    End Function
    Private Sub Loadfile()
        Dim Fileread As String
        Dim Index As Short
        Dim Temp() As String
        Dim filemacros(), filewords() As String

        Fileread = ""
        Numberwords = cFile.LinesInFile(MacroFile)
        If Numberwords = 0 Then Exit Sub
        ReDim filemacros(Numberwords)
        ReDim filewords(Numberwords)

        'v2.1 changed to load entire file first	
        cFile.LoadTextFile(MacroFile, Fileread, False)

        Dim Lines() As String
        Lines = Split(Fileread, vbCrLf)

        For Index = 1 To Numberwords
            ' Splits at the first space only, so the expansion may contain spaces. A line
            ' without a space gets an empty expansion.
            Temp = Split(Lines(Index - 1), " ", 2)
            filemacros(Index) = Temp(0)
            If UBound(Temp) >= 1 Then filewords(Index) = Temp(1) Else filewords(Index) = ""
        Next

        ' The arrays are replaced only after every line has parsed.
        mvarMacros = filemacros
        mvarWords = filewords

    End Sub

    Public Sub Reload()
        Loadfile()
    End Sub

    Public Sub AddMacro(ByVal Macro As String, ByVal Words As String)

        ' Appended in the format Loadfile parses; SwapWord does not see it until Reload.
        cFile.AppendToTextFile(MacroFile, Macro & " " & Words, False)

    End Sub

End Class
