Imports SJVars.clsShared
Imports System.Reflection
Imports System.Text.RegularExpressions

''' <summary>
''' Per-folder counters kept as tag files inside each mail folder: UNREAD_TAG_FILE holds the
''' number of unread messages (no file means none), LASTMSG_TAG_FILE describes the newest
''' message added. The tree shows the count as "Inbox (3)".
''' </summary>
Public Class clsCounters

    Public Const UNREAD_TAG_FILE As String = "Unread.tag"
    Public Const LASTMSG_TAG_FILE As String = "LastMessage.tag"

    Private Function UnreadTagFile(ByVal FolderPath As String) As String
        Return IO.Path.Combine(FolderPath, UNREAD_TAG_FILE)
    End Function

    ''' <summary>
    ''' The folder's unread count from its tag file; 0 when there is none.
    ''' </summary>
    Public Function GetUnreadCount(ByVal FolderPath As String) As Integer
        Dim Text As String = ""
        Try
            If cFile.FileExists(UnreadTagFile(FolderPath)) Then
                cFile.ReadTextFile(UnreadTagFile(FolderPath), Text)
                Return CInt(Val(Text))
            End If
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Writes the unread count, replacing any earlier one.
    ''' </summary>
    Public Sub CreateUnreadTag(ByVal FolderPath As String, ByVal Count As Integer)
        Try
            cFile.WriteTextFile(UnreadTagFile(FolderPath), CStr(Count), False)
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Public Sub RemoveUnreadTag(ByVal FolderPath As String)
        Try
            cFile.EraseFile(UnreadTagFile(FolderPath))
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' One unread message more. Count is how many; callers record one message and pass 0, which
    ''' counts as one.
    ''' </summary>
    Public Sub AddToUnreadTag(ByVal FolderPath As String, ByVal Count As Integer)
        If Count < 1 Then Count = 1
        CreateUnreadTag(FolderPath, GetUnreadCount(FolderPath) + Count)
    End Sub

    ''' <summary>
    ''' One unread message fewer (0 counts as one, as in AddToUnreadTag). At zero the tag goes.
    ''' </summary>
    Public Sub RemoveFromUnreadTag(ByVal FolderPath As String, ByVal Count As Integer)
        Dim Unread As Integer
        If Count < 1 Then Count = 1
        Unread = GetUnreadCount(FolderPath) - Count
        If Unread > 0 Then
            CreateUnreadTag(FolderPath, Unread)
        Else
            RemoveUnreadTag(FolderPath)
        End If
    End Sub

    ''' <summary>
    ''' Notes the newest message added to the folder: its receive date, sender and subject, one
    ''' per line.
    ''' </summary>
    Public Sub AddToLastMessageTag(ByVal FolderPath As String, ByVal cMessage As SJMail.clsMessage)
        Try
            cFile.WriteTextFile(IO.Path.Combine(FolderPath, LASTMSG_TAG_FILE),
                cMessage.ReceiveDate & vbCrLf & cMessage.From & vbCrLf & cMessage.Subject & vbCrLf, False)
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Takes the " (n)" unread suffix off every part of a tree node path:
    ''' "Folders\Inbox (3)\Work (1)" gives "Folders\Inbox\Work".
    ''' </summary>
    Public Function RemoveCount(ByVal NodeFullPath As String) As String
        Return Regex.Replace(NodeFullPath, " \(\d+\)(?=\\|/|$)", "")
    End Function

End Class
