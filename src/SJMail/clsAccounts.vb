Imports System.IO

Namespace Global.SJMail

    ''' <summary>
    ''' The ordered store of accounts, keyed by ID, kept in Accounts.xml in the settings folder.
    ''' The server lists are kept beside it. Enumerating gives a copy, so a worker thread can walk
    ''' it safely.
    ''' </summary>
    Public Class clsAccounts
        Implements IEnumerable

        Private Const ACCOUNTSFILE As String = "Accounts.xml"

        Private ReadOnly mSettingsFolder As String
        Private ReadOnly mList As New List(Of clsAccount)
        Private ReadOnly mLock As New Object

        Public Sub New(ByVal SettingsFolder As String)
            mSettingsFolder = If(SettingsFolder, "")
            ' The server lists live in the same folder; read them from there when next used.
            mServerSettingsFolder = mSettingsFolder
            cPOP3Servers.Reset()
            cSMTPServers.Reset()
        End Sub

        Public ReadOnly Property CurrentAccountsFile() As String
            Get
                Return CaseTolerantPath(Path.Combine(mSettingsFolder, ACCOUNTSFILE))
            End Get
        End Property

        Public Sub LoadAccounts()
            Try
                SyncLock mLock
                    mList.Clear()
                    If File.Exists(CurrentAccountsFile) Then
                        For Each Element As XElement In XDocument.Load(CurrentAccountsFile).Root.Elements("Account")
                            mList.Add(clsAccount.FromXml(Element))
                        Next
                    End If
                End SyncLock
            Catch ex As Exception
                SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try
        End Sub

        ''' <summary>Saves the accounts, and the server lists with them (servers edited in place).</summary>
        Public Sub SaveAccounts()
            Try
                SyncLock mLock
                    Dim Root As New XElement("Accounts")
                    For Each Account As clsAccount In mList
                        Root.Add(Account.ToXml)
                    Next
                    Dim Filename As String = CurrentAccountsFile
                    Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(Filename)))
                    Dim Doc As New XDocument(Root)
                    Doc.Save(Filename)
                End SyncLock
                cPOP3Servers.Save()
                cSMTPServers.Save()
            Catch ex As Exception
                SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try
        End Sub

        ''' <summary>The account with this ID; for an unknown ID a blank account whose ID is "-1".</summary>
        Public Function Account(ByVal ID As Object) As clsAccount
            Dim Key As String = clsServers.IDKey(ID)
            SyncLock mLock
                For Each Item As clsAccount In mList
                    If Item.ID = Key Then Return Item
                Next
            End SyncLock
            Return New clsAccount
        End Function

        ''' <summary>Adds the account, or replaces the one with its ID. A new account gets its ID here.</summary>
        Public Function AddReplace(ByVal NewAccount As clsAccount) As Boolean
            Try
                SyncLock mLock
                    Dim Index As Integer = -1
                    If Not clsServers.IsBlankID(NewAccount.ID) Then
                        Index = mList.FindIndex(Function(A) A.ID = NewAccount.ID)
                    End If
                    If Index >= 0 Then
                        mList(Index) = NewAccount
                    Else
                        NewAccount.ID = clsServers.NextID(mList.ConvertAll(Function(A) A.ID))
                        mList.Add(NewAccount)
                    End If
                End SyncLock
                Return True
            Catch ex As Exception
                SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
                Return False
            End Try
        End Function

        Public Sub Delete(ByVal ID As Object)
            Dim Key As String = clsServers.IDKey(ID)
            SyncLock mLock
                mList.RemoveAll(Function(A) A.ID = Key)
            End SyncLock
        End Sub

        ''' <summary>The ID of the first account set to be checked; -1 when there is none.</summary>
        Public Function FirstActiveID() As Integer
            SyncLock mLock
                For Each Item As clsAccount In mList
                    If Item.CheckAcc Then Return CInt(Val(Item.ID))
                Next
            End SyncLock
            Return -1
        End Function

        ''' <summary>
        ''' The next account set to be checked after CurrentID, in list order and without wrapping;
        ''' a blank account (ID "-1") when none is left.
        ''' </summary>
        Public Function NextActiveAccount(ByVal CurrentID As Integer) As clsAccount
            SyncLock mLock
                Dim Start As Integer = mList.FindIndex(Function(A) Val(A.ID) = CurrentID)
                For Index As Integer = Start + 1 To mList.Count - 1
                    If mList(Index).CheckAcc Then Return mList(Index)
                Next
            End SyncLock
            Return New clsAccount
        End Function

        Public Sub MoveToTop(ByVal ID As Object)
            Move(ID, True)
        End Sub

        Public Sub MoveToBottom(ByVal ID As Object)
            Move(ID, False)
        End Sub

        Private Sub Move(ByVal ID As Object, ByVal ToTop As Boolean)
            Dim Key As String = clsServers.IDKey(ID)
            SyncLock mLock
                Dim Index As Integer = mList.FindIndex(Function(A) A.ID = Key)
                If Index < 0 Then Exit Sub
                Dim Item As clsAccount = mList(Index)
                mList.RemoveAt(Index)
                If ToTop Then
                    mList.Insert(0, Item)
                Else
                    mList.Add(Item)
                End If
            End SyncLock
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            SyncLock mLock
                Return New List(Of clsAccount)(mList).GetEnumerator
            End SyncLock
        End Function

    End Class

End Namespace
