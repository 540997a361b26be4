' Stand-in for the maker's separate reminders program (its main window): the events file in an
' editable text box.
Namespace RMP3lib.RMPLibrary

    Friend Class frmEvents

        Friend Component As clsComponent

        Friend Sub LoadText()
            Try
                txtEvents.Text = IO.File.ReadAllText(Component.EventsFile).Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf)
                txtEvents.Modified = False
            Catch ex As Exception
                MsgBox("Cannot read " & Component.EventsFile & ": " & ex.Message)
            End Try
        End Sub

        ''' <summary>Selects a line (0-based) of the list.</summary>
        Friend Sub SelectLine(ByVal Index As Integer)
            If Index < 0 OrElse Index >= txtEvents.Lines.Length Then Exit Sub
            txtEvents.Focus()
            txtEvents.Select(txtEvents.GetFirstCharIndexFromLine(Index), txtEvents.Lines(Index).Length)
            txtEvents.ScrollToCaret()
        End Sub

        Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSave.Click
            Try
                Component.SaveEventsText(txtEvents.Text.Replace(vbCrLf, vbLf))
                txtEvents.Modified = False
            Catch ex As Exception
                MsgBox("Cannot save " & Component.EventsFile & ": " & ex.Message)
            End Try
        End Sub

        Private Sub cmdUpdate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdUpdate.Click
            Component.RequestUpdateCheck()
        End Sub

        Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClose.Click
            Me.Close()
        End Sub

        ''' <summary>Closing by the user only asks the host to hide the window, so it can be shown again.</summary>
        Private Sub frmEvents_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
            If e.CloseReason <> CloseReason.UserClosing Then Exit Sub
            If txtEvents.Modified AndAlso MsgBox("Save the changes to the reminders?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                cmdSave_Click(Me, EventArgs.Empty)
            End If
            e.Cancel = True
            Component.RequestClose()
        End Sub

    End Class

End Namespace
