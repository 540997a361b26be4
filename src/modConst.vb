' Shared constants and defaults: custom message header names, the markers that end a header block
' and a message, the names of view-filter tag files, message-age thresholds with their colours,
' colours for filter results, and the keys for message info tooltip items. Most are constants. The
' font defaults, the age arrays and the colours are plain fields that other code can assign at run
' time.
Imports Spacejock.cColours

Module modConst

    Private Const Modulename As String = "modConst"

    ''' <summary>
    ''' Negative, so it cannot clash with a valid index of zero or more.
    ''' </summary>
    Public Const NOT_FOUND As Short = -1

    Public Const MAXACCOUNTS As Short = 20

    Public DEFAULT_FONT_NAME As String
    Public DEFAULT_FONT_SIZE As Single

    Public Const YMAILREPLIEDHEADER As String = "X-Message-Replied"
    Public Const YMAILREADHEADER As String = "X-Message-Read"
    Public Const YMAILTAGSHEADER As String = "X-Message-Tags"
    Public Const YMAILPRIORITYHEADER As String = "X-Message-HighPriority"
    Public Const YMAILRCVDATEHEADER As String = "X-Receive-Date"
    Public Const INREPLYTOHEADER As String = "In-Reply-To"

    ' Header has at least Filename attribute, so we can't use ": " as end
    Public Const EndHdrToken As String = vbCrLf & vbCrLf
    ''' <summary>
    ''' Matches the lone-dot line that ends a multi-line POP3 or SMTP reply, found through the line
    ''' feed before it.
    ''' </summary>
    Public Const EndMsgToken As String = vbLf & "." & vbCrLf

    Public Const UNREAD_ONLY_FILE As String = "ShowUnreadOnly.tag"
    Public Const UNREADHIGH_ONLY_FILE As String = "ShowUnreadHighOnly.tag"

    Public Const RevisionLetter As String = ""

    ''' <summary>
    ''' Default thresholds are paired by index with AgeColourDefaults. Ages, AgeColour and AgeCut
    ''' each have four slots, 0 to 3, to match.
    ''' </summary>
    Public AgeDefaults() As Integer = {0, 15, 30, 60}
    Public AgeColourDefaults() As Drawing.Color = {Drawing.Color.Green, Drawing.Color.SteelBlue, _
                                                    Drawing.Color.DarkGray, Drawing.Color.LightGray}
    Public Ages(3) As Integer
    Public AgeColour(3) As Color
    Public AgeCut(3) As Date

    Public PassedColour As Drawing.Color = Drawing.Color.Green
    ''' <summary>
    ''' Each filter outcome gets its own ink colour from Spacejock.cColours; passed messages use the
    ''' same green as the newest age.
    ''' </summary>
    Public SuspiciousColour As Color = PurpleInk
    Public SpamColour As Color = OrangeInk
    Public BlockedColour As Color = RedInk
    Public IgnoredColour As Color = GreyInk

    ' Keys for message info tooltip items
    Public Const SITSize As String = "size"
    Public Const SITFrom As String = "from"
    Public Const SITFromEmail As String = "email"
    Public Const SITFromName As String = "sender"
    Public Const SITSubject As String = "subject"
    Public Const SITRule As String = "filter"
    Public Const SITTo As String = "to"
    Public Const SITAcct As String = "acctnum"
    Public Const SITMsgOnAcct As String = "msgonacct"
    Public Const SITMsgNum As String = "msgnum"
    Public Const SITRcvd As String = "received"
    Public Const SITSent As String = "sent"

End Module
