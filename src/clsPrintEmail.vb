' Lays out one message as a report. A borderless table holds sender, recipient, received date and
' subject, then a rule, the body text from clsMime.ExtractPlainMessage, and a closing rule. One
' PrintEmail overload fills a report the caller supplies and leaves showing it to the caller. The
' other creates the report with the shared log and settings, adds the application title as footer,
' and shows it.
Imports SJVars.clsShared

Public Class clsPrintEmail

    Private Const Modulename As String = "modPrintEmail"

    Function PrintEmail(ByRef Report As Lorbeto.clsReport, ByVal cMessage As SJMail.clsMessage) As Boolean
        Return PrintEmailReport(Report, cMessage)
    End Function

    Function PrintEmail(ByVal cMessage As SJMail.clsMessage) As Boolean

        On Error GoTo ErrHandler

        Dim ReturnVal As Boolean = False

        Dim Report As Lorbeto.clsReport = New Lorbeto.clsReport(SJVars.clsShared.cLog, SJVars.clsShared.cSettings, "Email")
        ReturnVal = PrintEmailReport(Report, cMessage)

        ' The footer is added after the body and before Show, so it follows the table.
        Report.AddFooter(My.Application.Info.Title)

        Report.Show()
        Return ReturnVal

ErrHandler:
        ' The error is logged and execution resumes at the next statement, so later steps still
        ' run after a failure.
        SJVars.clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Function

    Private Function PrintEmailReport(ByRef Report As Lorbeto.clsReport, ByVal cMessage As SJMail.clsMessage) As Boolean
        Dim smsg As String
        Dim cPrintMime As New clsMime
        Dim ReturnVal As Boolean = True

        Report.SetTableBorder(0)
        Report.OpenTable()
        Report.OpenRow()
        ' Sender is shown when set, otherwise From.
        If cMessage.Sender = "" Then
            Report.AddCell("From: " & Report.Bold(cHtml.ConvertCharToHTML(cMessage.From)))
        Else
            Report.AddCell("From: " & Report.Bold(cHtml.ConvertCharToHTML(cMessage.Sender)))
        End If
        Report.CloseRow()

        Report.OpenRow()
        Report.AddCell("To: " & Report.Bold(cHtml.ConvertCharToHTML(cMessage.To_Email)))
        Report.CloseRow()

        Report.OpenRow()
        ' ReceiveDate is the only value here not passed through ConvertCharToHTML.
        Report.AddCell("Received: " & cMessage.ReceiveDate)
        Report.CloseRow()

        Report.OpenRow()
        Report.AddCell("Subject: " & cHtml.ConvertCharToHTML(cMessage.Subject))
        Report.CloseRow()

        Report.OpenRow()
        Report.AddCell("<hr>")
        Report.CloseRow()

        smsg = cPrintMime.ExtractPlainMessage(cMessage)
        Report.OpenRow()
        ' The body is HTML-encoded so that characters in the extracted text are not read as
        ' markup.
        Report.AddCell(cHtml.ConvertCharToHTML(smsg))
        Report.CloseRow()

        Report.OpenRow()
        Report.AddCell("<hr><BR>")
        Report.CloseRow()
        Report.CloseTable()
        Return ReturnVal
    End Function

End Class
