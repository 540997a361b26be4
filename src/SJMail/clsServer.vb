Namespace Global.SJMail

    ''' <summary>A POP3 or SMTP server with its login, as kept in the server lists (modSubs).</summary>
    Public Class clsServer

        ''' <summary>Given by AddUpdatePOP3/AddUpdateSMTP; "-1" until then.</summary>
        Public Property ID As String = "-1"
        Public Property Title As String = ""
        Public Property Address As String = ""
        Public Property Port As Integer
        Public Property Username As String = ""
        ''' <summary>"" makes the user be asked for it.</summary>
        Public Property Password As String = ""
        Public Property SSLRqd As Boolean
        ''' <summary>POP3: delete mail on the server once downloaded.</summary>
        Public Property DeleteOnRetrieve As Boolean
        ''' <summary>SMTP: log in (AUTH) before sending.</summary>
        Public Property AuthorisationRqd As Boolean

        ''' <summary>"Title (Username)", or the title alone when there is no user name.</summary>
        Public ReadOnly Property TitleAndUser() As String
            Get
                If Username = "" Then Return Title
                Return Title & " (" & Username & ")"
            End Get
        End Property

        Friend Function ToXml() As XElement
            Return New XElement("Server", New XAttribute("ID", ID),
                                New XElement("Title", Title),
                                New XElement("Address", Address),
                                New XElement("Port", Port),
                                New XElement("Username", Username),
                                New XElement("Password", Password),
                                New XElement("SSLRqd", SSLRqd),
                                New XElement("DeleteOnRetrieve", DeleteOnRetrieve),
                                New XElement("AuthorisationRqd", AuthorisationRqd))
        End Function

        Friend Shared Function FromXml(ByVal Element As XElement) As clsServer
            Dim Server As New clsServer
            Server.ID = CStr(Element.Attribute("ID"))
            Server.Title = If(CStr(Element.Element("Title")), "")
            Server.Address = If(CStr(Element.Element("Address")), "")
            Server.Port = CInt(Val(If(CStr(Element.Element("Port")), "0")))
            Server.Username = If(CStr(Element.Element("Username")), "")
            Server.Password = If(CStr(Element.Element("Password")), "")
            Server.SSLRqd = (If(CStr(Element.Element("SSLRqd")), "").ToLowerInvariant = "true")
            Server.DeleteOnRetrieve = (If(CStr(Element.Element("DeleteOnRetrieve")), "").ToLowerInvariant = "true")
            Server.AuthorisationRqd = (If(CStr(Element.Element("AuthorisationRqd")), "").ToLowerInvariant = "true")
            Return Server
        End Function

    End Class

End Namespace
