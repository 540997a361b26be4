''' <summary>
''' Asks the user to confirm, then adds each given message to or removes it from the junk data
''' through fBayes, and has fBayes recreate and reload its word hash. An empty collection, or any
''' answer other than yes, leaves everything untouched.
''' </summary>
Public Class clsMarkJunk

    Public Sub MarkAsJunk(cMessages As Collection)
        MarkMessagesJunkOrNot(cMessages, True)
    End Sub
    Public Sub MarkAsNotJunk(cMessages As Collection)
        MarkMessagesJunkOrNot(cMessages, False)
    End Sub

    Private Sub MarkMessagesJunkOrNot(ByRef cMessages As Collection, ByVal AsJunk As Boolean)

        If cMessages.Count = 0 Then Exit Sub

        'Initialise and show a confirmation prompt
        Dim fConfirmMarkAs As New frmConfirmMarkAs
        fConfirmMarkAs.MessageCount = cMessages.Count

        If AsJunk Then
            fConfirmMarkAs.DisplayMarkAsJunkQuestion()
        Else
            fConfirmMarkAs.DisplayMarkAsNOTJunkQuestion()
        End If

        fConfirmMarkAs.ShowDialog()

        ' Read before Dispose, because the form is released on the next line.
        Dim ClickedYes As Boolean = fConfirmMarkAs.ClickedYes
        fConfirmMarkAs.Dispose()

        'Check that user clicked yes
        If Not ClickedYes Then Exit Sub

        'Loop each message and mark
        Dim NewJunk As Boolean
        Dim cMessage As SJMail.clsMessage

        SJVars.clsShared.cSubs.BusyMouse()

        For Each cMessage In cMessages
            If AsJunk Then
                fBayes.AddToJunk(cMessage)
            Else
                fBayes.RemoveFromJunk(cMessage)
            End If
            NewJunk = True
        Next

        'Recreate wordhash
        If NewJunk Then
            SJVars.clsShared.cSubs.BusyMouse()

            ' Recreated once for the whole batch rather than once per message, then reloaded so
            ' the new hash is the one in use.
            fBayes.RecreateWordHash()

            fBayes.LoadWordHash()

            SJVars.clsShared.cSubs.NormalMouse()
        End If

    End Sub


End Class
