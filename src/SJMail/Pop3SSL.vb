Imports System.IO
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports SJVars

Namespace Global.SJMail.Pop3SSL

    ''' <summary>
    ''' A POP3 client (RFC 1939) for one session: USER/PASS login, STAT and LIST, TOP n 0 or RETR n,
    ''' DELE and QUIT, over TCP or implicit TLS. clsGetMailNew makes one instance per transfer and
    ''' runs it on a BackgroundWorker; CloseConnection may also come from the UI thread to cancel.
    ''' Errors are thrown as exceptions carrying the server's reply; clsGetMailNew shows their
    ''' Message as POPError. Text is read one char per byte (ISO-8859-1), so the raw message keeps
    ''' its bytes.
    ''' </summary>
    Public Class clsPOP3WithSSL

        Public Event Progress(ByVal strDetails As String, ByVal Counter As Integer)

        Private Shared ReadOnly Latin1 As Encoding = Encoding.GetEncoding(28591)

        Private ReadOnly mUsername As String
        Private ReadOnly mPassword As String
        Private ReadOnly mAddress As String
        Private ReadOnly mPort As Integer
        Private ReadOnly mSSL As Boolean

        Private Client As TcpClient
        Private NetStream As Stream
        Private ReadOnly Buffer(8191) As Byte
        Private BufPos As Integer, BufLen As Integer
        ' Held by the thread that is running a command, so that CloseConnection from another
        ' thread knows to abort instead of sending QUIT in the middle of a reply.
        Private ReadOnly CommandLock As New Object
        Private Cancelled As Boolean, Closed As Boolean

        Private mMessageCount As Integer
        Private Sizes As New Dictionary(Of Integer, Integer)
        Private mMessageData As String = ""
        Private mMessageSize As Integer
        Private CurrentIndex As Integer

        Public Sub New(ByVal Username As String, ByVal Password As String, ByVal Address As String, ByVal Port As Integer, ByVal SSL As Boolean)
            mUsername = Username
            mPassword = Password
            mAddress = Address
            mPort = Port
            mSSL = SSL
        End Sub

        ''' <summary>The number of messages in the mailbox, from STAT in OpenInbox.</summary>
        Public ReadOnly Property MessageCount() As Integer
            Get
                Return mMessageCount
            End Get
        End Property

        ''' <summary>The text NextEmail fetched: CRLF lines, dot-unstuffed, without the final ".".</summary>
        Public ReadOnly Property MessageData() As String
            Get
                Return mMessageData
            End Get
        End Property

        ''' <summary>The size in bytes of the whole message last fetched, as LIST gave it.</summary>
        Public ReadOnly Property MessageSize() As Integer
            Get
                Return mMessageSize
            End Get
        End Property

        ''' <summary>
        ''' Connects (with TLS when asked), logs in with USER/PASS and reads the message count and
        ''' sizes. Returns True when the mailbox is open; failures throw with the server's reply.
        ''' </summary>
        Public Function OpenInbox() As Boolean
            Try
                SyncLock CommandLock
                    ' Cancelled before the transfer began: nothing to open.
                    If Cancelled Then Return False
                    Client = New TcpClient()
                    Client.Connect(mAddress, mPort)
                    NetStream = Client.GetStream()
                    If mSSL Then
                        Dim Ssl As New SslStream(NetStream, False)
                        Ssl.AuthenticateAsClient(mAddress)
                        NetStream = Ssl
                    End If
                    CheckOK(ReadLine())
                    RaiseEvent Progress("Connected to " & mAddress, 0)

                    Command("USER " & mUsername)
                    Command("PASS " & mPassword)
                    RaiseEvent Progress("Logged in as " & mUsername, 0)

                    ' "+OK count octets"
                    Dim Parts() As String = Command("STAT").Split(" "c)
                    mMessageCount = CInt(Parts(1))

                    ' One "number size" line per message.
                    Sizes.Clear()
                    Command("LIST")
                    Dim Line As String = ReadLine()
                    Do Until Line = "."
                        Parts = Line.Split(" "c)
                        Sizes(CInt(Parts(0))) = CInt(Parts(1))
                        Line = ReadLine()
                    Loop
                End SyncLock
                Return True
            Catch ex As Exception
                clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
                Throw CancelledOr(ex)
            End Try
        End Function

        ''' <summary>
        ''' Fetches message Index (1-based): only its header with TOP n 0, or all of it with RETR n.
        ''' Fills MessageData and MessageSize and remembers Index for DeleteEmail.
        ''' </summary>
        Public Function NextEmail(ByVal HeaderOnly As Boolean, ByVal Index As Integer) As Boolean
            Try
                SyncLock CommandLock
                    CurrentIndex = Index
                    If HeaderOnly Then
                        Command("TOP " & Index & " 0")
                    Else
                        Command("RETR " & Index)
                    End If

                    Dim Text As New StringBuilder
                    Dim Line As String = ReadLine()
                    ' A large message reports its progress every megabyte.
                    Dim NextReport As Integer = 1048576
                    Do Until Line = "."
                        ' Dot-unstuffing: a line the server sent as "..x" is ".x".
                        If Line.StartsWith(".") Then Line = Line.Substring(1)
                        Text.Append(Line).Append(vbCrLf)
                        If Text.Length >= NextReport Then
                            RaiseEvent Progress("Receiving message " & Index & ", bytes", Text.Length)
                            NextReport += 1048576
                        End If
                        Line = ReadLine()
                    Loop
                    mMessageData = Text.ToString()
                    If Not Sizes.TryGetValue(Index, mMessageSize) Then mMessageSize = mMessageData.Length
                End SyncLock
                Return True
            Catch ex As Exception
                clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
                Throw CancelledOr(ex)
            End Try
        End Function

        ''' <summary>Marks the message NextEmail fetched last for deletion (done at QUIT).</summary>
        Public Sub DeleteEmail()
            Try
                SyncLock CommandLock
                    Command("DELE " & CurrentIndex)
                End SyncLock
            Catch ex As Exception
                clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
                Throw CancelledOr(ex)
            End Try
        End Sub

        ''' <summary>Marks every message in the mailbox for deletion (done at QUIT).</summary>
        Public Sub DeleteAllEmail()
            Try
                SyncLock CommandLock
                    For i As Integer = 1 To mMessageCount
                        Command("DELE " & i)
                    Next
                End SyncLock
            Catch ex As Exception
                clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
                Throw CancelledOr(ex)
            End Try
        End Sub

        ''' <summary>
        ''' Ends the session. Between commands it sends QUIT, so the server carries out the
        ''' deletions. Called from another thread while a command runs (a cancel), it shuts the
        ''' socket down instead, so the blocked read fails and no deletion is carried out.
        ''' Never throws.
        ''' </summary>
        Public Sub CloseConnection()
            ' Whatever fails after this was stopped by it.
            Cancelled = True
            If Monitor.TryEnter(CommandLock) Then
                Try
                    If NetStream IsNot Nothing AndAlso Not Closed Then
                        Try
                            Command("QUIT")
                        Catch ex As Exception
                            clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
                        End Try
                    End If
                    Disconnect()
                Finally
                    Monitor.Exit(CommandLock)
                End Try
            Else
                Disconnect()
            End If
        End Sub

        Private Sub Disconnect()
            Closed = True
            Try
                Dim c As TcpClient = Client
                If c IsNot Nothing Then
                    ' Shutdown wakes a read blocked on another thread; Close then frees the socket.
                    Try
                        c.Client.Shutdown(SocketShutdown.Both)
                    Catch ex As Exception
                    End Try
                    c.Close()
                End If
            Catch ex As Exception
                clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try
        End Sub

        ''' <summary>Sends one command line and returns its "+OK" reply; "-ERR" throws.</summary>
        Private Function Command(ByVal Cmd As String) As String
            If NetStream Is Nothing OrElse Closed Then Throw New IOException("Not connected to " & mAddress)
            Dim Bytes() As Byte = Latin1.GetBytes(Cmd & vbCrLf)
            NetStream.Write(Bytes, 0, Bytes.Length)
            NetStream.Flush()
            Return CheckOK(ReadLine())
        End Function

        Private Function CheckOK(ByVal Reply As String) As String
            If Not Reply.StartsWith("+OK") Then
                Throw New IOException(mAddress & ": " & Reply)
            End If
            Return Reply
        End Function

        ''' <summary>Reads one line from the server, without its CRLF.</summary>
        Private Function ReadLine() As String
            Dim Line As New MemoryStream
            Do
                If BufPos >= BufLen Then
                    BufLen = NetStream.Read(Buffer, 0, Buffer.Length)
                    BufPos = 0
                    If BufLen <= 0 Then Throw New IOException("Connection closed by " & mAddress)
                End If
                Dim b As Byte = Buffer(BufPos)
                BufPos += 1
                If b = 10 Then Exit Do
                Line.WriteByte(b)
            Loop
            Dim Text As String = Latin1.GetString(Line.GetBuffer(), 0, CInt(Line.Length))
            If Text.EndsWith(vbCr) Then Text = Text.Substring(0, Text.Length - 1)
            Return Text
        End Function

        ''' <summary>After a cancel the read fails in various ways; report it as a cancel.</summary>
        Private Function CancelledOr(ByVal ex As Exception) As Exception
            If Cancelled Then Return New IOException("Communications cancelled", ex)
            Return ex
        End Function

    End Class

End Namespace
