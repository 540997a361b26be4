Namespace Global.SJMail

    ''' <summary>The POP3 and SMTP server registry. Every change is saved at once.</summary>
    Public Module modSubs

        ''' <summary>Adds the server, or updates the one with the same ID. A new server gets its ID here.</summary>
        Public Function AddUpdatePOP3(ByVal Server As clsServer) As Boolean
            Return cPOP3Servers.AddUpdate(Server)
        End Function

        Public Function AddUpdateSMTP(ByVal Server As clsServer) As Boolean
            Return cSMTPServers.AddUpdate(Server)
        End Function

        Public Sub DeletePOP3Server(ByVal ID As Object)
            Try
                cPOP3Servers.Delete(ID)
            Catch ex As Exception
                SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try
        End Sub

        Public Sub DeleteSMTPServer(ByVal ID As Object)
            Try
                cSMTPServers.Delete(ID)
            Catch ex As Exception
                SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try
        End Sub

        Public Function POP3Servers() As List(Of clsServer)
            Return cPOP3Servers.Items
        End Function

        Public Function SMTPServers() As List(Of clsServer)
            Return cSMTPServers.Items
        End Function

        ''' <summary>The POP3 server with this ID, or Nothing.</summary>
        Public Function POP3Server(ByVal ID As Object) As clsServer
            Return cPOP3Servers.Server(ID)
        End Function

        Public Function SMTPServer(ByVal ID As Object) As clsServer
            Return cSMTPServers.Server(ID)
        End Function

    End Module

End Namespace
