' Stand-in for the outside library Lorbeto (clsReport): builds an HTML report and opens it in
' the desktop's viewer (xdg-open), which serves for printing.
Imports System.Text

Namespace Lorbeto

    Public Class clsReport

        Private mLog As SJVars.clsLog
        Private ReportName As String
        Private Html As New StringBuilder
        Private Border As Integer = 1
        Private Footer As String = ""

        Public Sub New(ByVal cLog As SJVars.clsLog, ByVal cSettings As Spacejock.clsSettings, ByVal ReportName As String)
            mLog = cLog
            Me.ReportName = ReportName
        End Sub

        Public Sub SetTableBorder(ByVal Width As Integer)
            Border = Width
        End Sub

        Public Sub OpenTable()
            Html.AppendLine("<table border=""" & Border & """ cellpadding=""2"" width=""100%"">")
        End Sub

        Public Sub CloseTable()
            Html.AppendLine("</table>")
        End Sub

        Public Sub OpenRow()
            Html.Append("<tr>")
        End Sub

        Public Sub CloseRow()
            Html.AppendLine("</tr>")
        End Sub

        ''' <summary>Adds a cell; the text is HTML already.</summary>
        Public Sub AddCell(ByVal CellHtml As String)
            Html.Append("<td>" & CellHtml & "</td>")
        End Sub

        Public Function Bold(ByVal Text As String) As String
            Return "<b>" & Text & "</b>"
        End Function

        Public Sub AddFooter(ByVal Text As String)
            Footer = Text
        End Sub

        ''' <summary>Writes the report to a temporary .html file and opens it.</summary>
        Public Sub Show()
            Try
                Dim Page As New StringBuilder
                Page.AppendLine("<html><head><meta charset=""utf-8""><title>" & ReportName & "</title></head><body>")
                Page.Append(Html.ToString())
                If Footer <> "" Then Page.AppendLine("<p><small>" & Footer & " - " & Now.ToString() & "</small></p>")
                Page.AppendLine("</body></html>")
                Dim Filename As String = IO.Path.Combine(IO.Path.GetTempPath(), ReportName & "_" & Now.ToString("yyyyMMddHHmmss") & ".html")
                IO.File.WriteAllText(Filename, Page.ToString(), Encoding.UTF8)
                Process.Start("xdg-open", """" & Filename & """")
            Catch ex As Exception
                mLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
            End Try
        End Sub

    End Class

End Namespace
