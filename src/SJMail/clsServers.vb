Imports System.IO

Namespace Global.SJMail

    ''' <summary>
    ''' One ordered server list (POP3 or SMTP), kept in a file in the settings folder. It loads
    ''' itself on first use and saves itself on every change. The same clsServer instances are
    ''' handed out every time, so lists, combo boxes and accounts share them.
    ''' </summary>
    Public Class clsServers

        Private ReadOnly mFileTitle As String
        Private ReadOnly mList As New List(Of clsServer)
        Private mLoaded As Boolean
        Private ReadOnly mLock As New Object

        Friend Sub New(ByVal FileTitle As String)
            mFileTitle = FileTitle
        End Sub

        Friend ReadOnly Property ServersFile() As String
            Get
                Return CaseTolerantPath(Path.Combine(ServerSettingsFolder(), mFileTitle))
            End Get
        End Property

        ''' <summary>The server with this ID, or Nothing.</summary>
        Public Function Server(ByVal ID As Object) As clsServer
            Dim Key As String = IDKey(ID)
            SyncLock mLock
                EnsureLoaded()
                For Each Item As clsServer In mList
                    If Item.ID = Key Then Return Item
                Next
            End SyncLock
            Return Nothing
        End Function

        Friend Function Items() As List(Of clsServer)
            SyncLock mLock
                EnsureLoaded()
                Return New List(Of clsServer)(mList)
            End SyncLock
        End Function

        ''' <summary>Adds the server (giving it a new ID) or replaces the one with its ID, then saves.</summary>
        Friend Function AddUpdate(ByVal NewServer As clsServer) As Boolean
            Try
                SyncLock mLock
                    EnsureLoaded()
                    Dim Index As Integer = -1
                    If Not IsBlankID(NewServer.ID) Then
                        Index = mList.FindIndex(Function(S) S.ID = NewServer.ID)
                    End If
                    If Index >= 0 Then
                        mList(Index) = NewServer
                    Else
                        NewServer.ID = NextID(mList.ConvertAll(Function(S) S.ID))
                        mList.Add(NewServer)
                    End If
                    Save()
                End SyncLock
                Return True
            Catch ex As Exception
                SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
                Return False
            End Try
        End Function

        Friend Sub Delete(ByVal ID As Object)
            Dim Key As String = IDKey(ID)
            SyncLock mLock
                EnsureLoaded()
                mList.RemoveAll(Function(S) S.ID = Key)
                Save()
            End SyncLock
        End Sub

        ''' <summary>Forget the list, so it is read again (from the current settings folder) when next used.</summary>
        Friend Sub Reset()
            SyncLock mLock
                mList.Clear()
                mLoaded = False
            End SyncLock
        End Sub

        Private Sub EnsureLoaded()
            If mLoaded Then Exit Sub
            If ServerSettingsFolder() = "" Then Exit Sub
            mLoaded = True
            mList.Clear()
            Try
                Dim Filename As String = ServersFile
                If File.Exists(Filename) Then
                    For Each Element As XElement In XDocument.Load(Filename).Root.Elements("Server")
                        mList.Add(clsServer.FromXml(Element))
                    Next
                End If
            Catch ex As Exception
                SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try
        End Sub

        Friend Sub Save()
            SyncLock mLock
                If Not mLoaded Then Exit Sub
                Dim Root As New XElement("Servers")
                For Each Item As clsServer In mList
                    Root.Add(Item.ToXml)
                Next
                Dim Filename As String = ServersFile
                Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(Filename)))
                Dim Doc As New XDocument(Root)
                Doc.Save(Filename)
            End SyncLock
        End Sub

        Friend Shared Function IDKey(ByVal ID As Object) As String
            If ID Is Nothing Then Return ""
            Return CStr(ID).Trim
        End Function

        ''' <summary>An ID that is missing or not above 0 marks a new entry.</summary>
        Friend Shared Function IsBlankID(ByVal ID As String) As Boolean
            If ID Is Nothing OrElse ID.Trim = "" Then Return True
            Return Val(ID) <= 0
        End Function

        Friend Shared Function NextID(ByVal IDs As List(Of String)) As String
            Dim Highest As Integer = 0
            For Each ID As String In IDs
                If Val(ID) > Highest Then Highest = CInt(Val(ID))
            Next
            Return CStr(Highest + 1)
        End Function

    End Class

End Namespace
