Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Text
Imports SJVars

Namespace Global.SMTPSSL

    ''' <summary>
    ''' An SMTP client (RFC 5321) for clsSendmailWrapperNew: Connect opens a session (TLS when the
    ''' server asks for SSL: implicit TLS on port 465, STARTTLS on any other port; AUTH PLAIN or
    ''' LOGIN when the server needs authorisation), SendEmail sends one message, CloseConnection
    ''' ends the session with QUIT. A failure raises SendError with the server's reply and makes
    ''' Connect/SendEmail return False. Text is sent one byte per char (ISO-8859-1, the charset the
    ''' spooled messages declare).
    ''' </summary>
    Public Class clsSMTPWithSSL

        ' Declared for the wrapper's handler; nothing in this class cancels a send.
        Public Event SendCancelled()
        Public Event SendError(ByVal strErrorMessage As String)
        Public Event Status(ByVal strStatus As String)

        Private Shared ReadOnly Latin1 As Encoding = Encoding.GetEncoding(28591)

        Private Client As TcpClient
        Private NetStream As Stream
        Private Reader As StreamReader
        Private mAddress As String = ""

        ''' <summary>Connects to the server, says EHLO (or HELO), starts TLS and logs in as set.</summary>
        Public Function Connect(ByVal Server As SJMail.clsServer) As Boolean
            Try
                mAddress = Server.Address
                RaiseEvent Status("Connecting to " & Server.TitleAndUser)
                Client = New TcpClient()
                Client.Connect(Server.Address, Server.Port)
                NetStream = Client.GetStream()
                Dim ImplicitTls As Boolean = Server.SSLRqd AndAlso Server.Port = 465
                If ImplicitTls Then StartTls()
                Reader = New StreamReader(NetStream, Latin1)
                Expect(ReadReply(), "220")

                Dim Capabilities As String = Hello()
                If Server.SSLRqd AndAlso Not ImplicitTls Then
                    Expect(Command("STARTTLS"), "220")
                    StartTls()
                    Reader = New StreamReader(NetStream, Latin1)
                    Capabilities = Hello()
                End If

                If Server.AuthorisationRqd Then
                    Authenticate(Capabilities, Server.Username, Server.Password)
                End If
                RaiseEvent Status("Connected to " & Server.TitleAndUser)
                Return True
            Catch ex As Exception
                clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
                RaiseEvent SendError(ex.Message)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Sends one message: the envelope sender is the From address, the recipients are every
        ''' address in To, CC and BCC. The text is RawMessage without its Bcc header, with a Date
        ''' header when it has none (spooled mail has none), with CRLF line ends and dot-stuffed.
        ''' </summary>
        Public Function SendEmail(ByVal Message As SJMail.clsMessage) As Boolean
            Try
                Expect(Command("MAIL FROM:<" & Global.SJMail.modMailSubs.ExtractEmail(Message.From) & ">"), "250")
                Dim Recipients As New List(Of String)
                Recipients.AddRange(SplitAddresses(Message.To_Email))
                Recipients.AddRange(SplitAddresses(Message.CC))
                Recipients.AddRange(SplitAddresses(Message.BCC))
                If Recipients.Count = 0 Then Throw New InvalidDataException("No recipient address")
                For Each Address As String In Recipients
                    ' 250, or 251 (will forward).
                    Expect(Command("RCPT TO:<" & Address & ">"), "25")
                Next
                Expect(Command("DATA"), "354")
                WriteText(DataText(Message.RawMessage) & "." & vbCrLf)
                Expect(ReadReply(), "250")
                Return True
            Catch ex As Exception
                clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
                RaiseEvent SendError(ex.Message)
                Return False
            End Try
        End Function

        ''' <summary>Ends the session with QUIT and closes the connection. Never throws.</summary>
        Public Sub CloseConnection()
            Try
                If Client IsNot Nothing Then
                    Try
                        Command("QUIT")
                    Catch ex As Exception
                        ' The session may already be gone (an error, or a second call).
                    End Try
                    Client.Close()
                End If
            Catch ex As Exception
                clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            Finally
                Client = Nothing
                NetStream = Nothing
                Reader = Nothing
            End Try
        End Sub

        Private Sub StartTls()
            Dim Ssl As New SslStream(NetStream, False)
            Ssl.AuthenticateAsClient(mAddress)
            NetStream = Ssl
        End Sub

        ''' <summary>EHLO, or HELO for a server that refuses it. Returns the EHLO reply ("" after HELO).</summary>
        Private Function Hello() As String
            ' The client's own address as a literal, e.g. "[127.0.0.1]" (RFC 5321 4.1.3).
            Dim Local As IPEndPoint = CType(Client.Client.LocalEndPoint, IPEndPoint)
            Dim Domain As String = "[" & Local.Address.ToString() & "]"
            If Local.AddressFamily = AddressFamily.InterNetworkV6 Then Domain = "[IPv6:" & Local.Address.ToString() & "]"
            Dim Reply As String = Command("EHLO " & Domain)
            If Reply.StartsWith("250") Then Return Reply
            Expect(Command("HELO " & Domain), "250")
            Return ""
        End Function

        ''' <summary>AUTH PLAIN when the server offers it, else AUTH LOGIN.</summary>
        Private Sub Authenticate(ByVal Capabilities As String, ByVal Username As String, ByVal Password As String)
            Dim Mechanisms As String = ""
            For Each Line As String In Capabilities.Split({vbCrLf}, StringSplitOptions.None)
                If Line.Length > 4 AndAlso Line.Substring(4).ToUpperInvariant().StartsWith("AUTH") Then
                    Mechanisms = " " & Line.Substring(4).ToUpperInvariant() & " "
                End If
            Next
            If Mechanisms.Contains(" PLAIN ") Then
                Expect(Command("AUTH PLAIN " & Base64(vbNullChar & Username & vbNullChar & Password)), "235")
            Else
                Expect(Command("AUTH LOGIN"), "334")
                Expect(Command(Base64(Username)), "334")
                Expect(Command(Base64(Password)), "235")
            End If
        End Sub

        Private Shared Function Base64(ByVal Text As String) As String
            Return Convert.ToBase64String(Encoding.UTF8.GetBytes(Text))
        End Function

        ''' <summary>The addresses of a To/Cc/Bcc list, split at "," or ";" outside quotes and brackets.</summary>
        Private Shared Function SplitAddresses(ByVal List As String) As List(Of String)
            Dim Result As New List(Of String)
            If String.IsNullOrEmpty(List) Then Return Result
            Dim Part As New StringBuilder, InQuote As Boolean, InBracket As Boolean
            For Each c As Char In List & ","
                If c = """"c Then
                    InQuote = Not InQuote
                ElseIf c = "<"c AndAlso Not InQuote Then
                    InBracket = True
                ElseIf c = ">"c AndAlso Not InQuote Then
                    InBracket = False
                End If
                If (c = ","c OrElse c = ";"c) AndAlso Not InQuote AndAlso Not InBracket Then
                    Dim Address As String = Global.SJMail.modMailSubs.ExtractEmail(Part.ToString().Trim())
                    If Address <> "" Then Result.Add(Address)
                    Part.Length = 0
                Else
                    Part.Append(c)
                End If
            Next
            Return Result
        End Function

        ''' <summary>The DATA text: CRLF lines, no Bcc header, a Date header, dot-stuffed.</summary>
        Private Shared Function DataText(ByVal Raw As String) As String
            Dim Text As String = Raw.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf)
            If Text.EndsWith(vbLf) Then Text = Text.Substring(0, Text.Length - 1)
            Dim Result As New StringBuilder
            Dim InHeader As Boolean = True, InBcc As Boolean, HasDate As Boolean
            For Each Line As String In Text.Split(CChar(vbLf))
                If InHeader Then
                    If Line = "" Then
                        InHeader = False
                        If Not HasDate Then Result.Append("Date: ").Append(RfcDate(DateTime.Now)).Append(vbCrLf)
                    ElseIf Line.StartsWith(" ") OrElse Line.StartsWith(vbTab) Then
                        ' A folded continuation of the header above.
                        If InBcc Then Continue For
                    Else
                        InBcc = Line.StartsWith("Bcc:", StringComparison.OrdinalIgnoreCase)
                        If InBcc Then Continue For
                        If Line.StartsWith("Date:", StringComparison.OrdinalIgnoreCase) Then HasDate = True
                    End If
                End If
                If Line.StartsWith(".") Then Line = "." & Line
                Result.Append(Line).Append(vbCrLf)
            Next
            Return Result.ToString()
        End Function

        ''' <summary>An RFC 5322 date, e.g. "Mon, 15 Dec 2025 17:35:50 +0100".</summary>
        Private Shared Function RfcDate(ByVal Moment As DateTime) As String
            Dim Offset As TimeSpan = TimeZoneInfo.Local.GetUtcOffset(Moment)
            Dim Sign As String = If(Offset < TimeSpan.Zero, "-", "+")
            Offset = Offset.Duration()
            Return Moment.ToString("ddd, dd MMM yyyy HH:mm:ss ", CultureInfo.InvariantCulture) & Sign & Offset.Hours.ToString("00") & Offset.Minutes.ToString("00")
        End Function

        Private Function Command(ByVal Cmd As String) As String
            WriteText(Cmd & vbCrLf)
            Return ReadReply()
        End Function

        Private Sub WriteText(ByVal Text As String)
            Dim Bytes() As Byte = Latin1.GetBytes(Text)
            NetStream.Write(Bytes, 0, Bytes.Length)
            NetStream.Flush()
        End Sub

        ''' <summary>Reads a reply, joining the lines of a multi-line one ("250-…" up to "250 …").</summary>
        Private Function ReadReply() As String
            Dim Reply As New StringBuilder
            Do
                Dim Line As String = Reader.ReadLine()
                If Line Is Nothing Then Throw New IOException("Connection closed by " & mAddress)
                If Reply.Length > 0 Then Reply.Append(vbCrLf)
                Reply.Append(Line)
                If Line.Length < 4 OrElse Line(3) <> "-"c Then Exit Do
            Loop
            Return Reply.ToString()
        End Function

        Private Sub Expect(ByVal Reply As String, ByVal Code As String)
            If Not Reply.StartsWith(Code) Then Throw New IOException(mAddress & ": " & Reply)
        End Sub

    End Class

End Namespace
