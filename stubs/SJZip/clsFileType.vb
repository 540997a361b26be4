' Stand-in for the outside library SJZip (clsFileType): the details of one file or archive entry.
Namespace SJZip

    Public Class clsFileType

        Public strFilename As String = ""
        Public strFilenameOnly As String = ""
        Public dFileCreateDate As Date
        Public dFileModDate As Date
        Public lFileSize As Long

        ''' <summary>Name may carry a folder part ("a/b.eml"); strFilenameOnly drops it.</summary>
        Public Sub SetFileDetails(ByVal Created As Date, ByVal Modified As Date, ByVal Name As String, ByVal Size As Long)
            dFileCreateDate = Created
            dFileModDate = Modified
            strFilename = Name
            strFilenameOnly = Name.Substring(Name.LastIndexOfAny(New Char() {"/"c, "\"c}) + 1)
            lFileSize = Size
        End Sub

    End Class

End Namespace
