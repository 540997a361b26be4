Namespace Global.SJMail

    ''' <summary>A mail account: who sends, and which POP3 and SMTP servers it uses.</summary>
    Public Class clsAccount

        ''' <summary>Given by clsAccounts.AddReplace; "-1" for a new or blank account.</summary>
        Public Property ID As String = "-1"
        Public Property Title As String = ""
        Public Property DisplayName As String = ""
        Public Property ReturnAddress As String = ""
        ''' <summary>Checked for mail with the other active accounts.</summary>
        Public Property CheckAcc As Boolean
        Public Property StopAtLast As Boolean
        ''' <summary>IDs in the server lists; "-1" for none.</summary>
        Public Property POPID As String = "-1"
        Public Property SMTPID As String = "-1"

        ''' <summary>The POP3 server of the list (the same instance), or Nothing.</summary>
        Public ReadOnly Property POP3Server() As clsServer
            Get
                Return modSubs.POP3Server(POPID)
            End Get
        End Property

        Public ReadOnly Property SMTPServer() As clsServer
            Get
                Return modSubs.SMTPServer(SMTPID)
            End Get
        End Property

        Friend Function ToXml() As XElement
            Return New XElement("Account", New XAttribute("ID", ID),
                                New XElement("Title", Title),
                                New XElement("DisplayName", DisplayName),
                                New XElement("ReturnAddress", ReturnAddress),
                                New XElement("CheckAcc", CheckAcc),
                                New XElement("StopAtLast", StopAtLast),
                                New XElement("POPID", POPID),
                                New XElement("SMTPID", SMTPID))
        End Function

        Friend Shared Function FromXml(ByVal Element As XElement) As clsAccount
            Dim Account As New clsAccount
            Account.ID = CStr(Element.Attribute("ID"))
            Account.Title = If(CStr(Element.Element("Title")), "")
            Account.DisplayName = If(CStr(Element.Element("DisplayName")), "")
            Account.ReturnAddress = If(CStr(Element.Element("ReturnAddress")), "")
            Account.CheckAcc = (If(CStr(Element.Element("CheckAcc")), "").ToLowerInvariant = "true")
            Account.StopAtLast = (If(CStr(Element.Element("StopAtLast")), "").ToLowerInvariant = "true")
            Account.POPID = If(CStr(Element.Element("POPID")), "-1")
            Account.SMTPID = If(CStr(Element.Element("SMTPID")), "-1")
            Return Account
        End Function

    End Class

End Namespace
