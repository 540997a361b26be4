Imports SJVars
Imports RMP3lib.RMPLibrary

''' <summary>
''' Lists reminder events (today's or upcoming ones) under lblHeading. ListContents gives the
''' same list as text for the scanner's header pane.
''' </summary>
Partial Friend Class frmReminder

    Private Sub frmReminder_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.yMail_BlueYIco
    End Sub

    Public Sub ClearList()
        ListEvents.Items.Clear()
    End Sub

    Public Sub AddToList(ByVal ReminderEvent As clsEvent)
        Dim Item As ListViewItem

        Item = ListEvents.Items.Add(ReminderEvent.IDCode, CStr(ReminderEvent.DaysLeft), "")
        Item.Tag = ReminderEvent.IDCode
        Item.SubItems.Add(ReminderEvent.DescSingleLine)
        Item.SubItems.Add(clsShared.cDateSubs.ShortFormatDate(ReminderEvent.DueDate))
        ' Coloured as in the mailer's event list: shared events blue, due today dark red, within
        ' three days green.
        If ReminderEvent.FromSharedDB Then
            Item.ForeColor = Color.Blue
        ElseIf ReminderEvent.DaysLeft = 0 Then
            Item.ForeColor = Color.DarkRed
        ElseIf ReminderEvent.DaysLeft <= 3 Then
            Item.ForeColor = Color.Green
        End If
    End Sub

    ''' <summary>
    ''' One line per event: due date, days left and description.
    ''' </summary>
    Public Function ListContents() As String
        Dim sb As New System.Text.StringBuilder
        Dim Item As ListViewItem

        For Each Item In ListEvents.Items
            sb.AppendLine(Item.SubItems(2).Text & " (" & Item.Text & " days)  " & Item.SubItems(1).Text)
        Next
        Return sb.ToString
    End Function

End Class
