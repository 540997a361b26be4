Namespace Global.SJMail

    ''' <summary>The shared server lists and the settings folder they are kept in.</summary>
    Public Module modGlobalVars

        Friend Const POP3SERVERSFILE As String = "POP3Servers.xml"
        Friend Const SMTPSERVERSFILE As String = "SMTPServers.xml"

        ' Set by New clsAccounts(SettingsFolder); until then the program's SETTINGSFOLDER.
        Friend mServerSettingsFolder As String = ""

        Private ReadOnly mPOP3Servers As New clsServers(POP3SERVERSFILE)
        Private ReadOnly mSMTPServers As New clsServers(SMTPSERVERSFILE)

        Public ReadOnly Property cSMTPServers() As clsServers
            Get
                Return mSMTPServers
            End Get
        End Property

        Friend ReadOnly Property cPOP3Servers() As clsServers
            Get
                Return mPOP3Servers
            End Get
        End Property

        Friend Function ServerSettingsFolder() As String
            If mServerSettingsFolder <> "" Then Return mServerSettingsFolder
            Return ProgramSettingsFolder()
        End Function

        ' Kept apart so that the program's globals are only touched when they are needed (Mono may
        ' run a type initializer as soon as a method that uses the type is compiled).
        <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
        Private Function ProgramSettingsFolder() As String
            Return If(yMail2.modGlobals.SETTINGSFOLDER, "")
        End Function

    End Module

End Namespace
