' Scores the message with fBayes.Spamminess, then lists each CRLF-separated line of its SpamSplit
' in a modal frmList dialog, disposing the form once closed.
Option Strict On
Option Explicit On

Imports SJMail.modSubs
Imports System.Reflection.MethodBase
Imports SJVars.clsShared

Module modMailSubs
    Private Const Modulename As String = "modMailSubs"

    Public Sub ShowBayesBreakdown(ByRef cMessage As SJMail.clsMessage)
        On Error GoTo L0

        fBayes.Spamminess(cMessage, False)

        Dim lets() As String, x As Short

        Dim frm As New frmList

        lets = Split(cMessage.SpamSplit, vbCrLf)

        ' The loop stops one short of UBound, so the element after the last CRLF is never listed.
        For x = 0 To CShort(UBound(lets) - 1)
            frm.lstWords.Items.Add(lets(x))
        Next x

        frm.ShowDialog()
        frm.Dispose()

        Exit Sub
L0:
        cLog.AddAction(Err, GetCurrentMethod)
        Resume Next
    End Sub
End Module
