Imports SJVars.clsShared
Imports System.Reflection

''' <summary>
''' Single-instance check: the running copy holds a locked file in SETTINGSFOLDER for as long
''' as it runs.
''' </summary>
Public Class clsInstance

    Private Const LockFilename As String = "instance.lock"

    ''' <summary>
    ''' Kept open (and locked) until the process ends.
    ''' </summary>
    Private Shared LockStream As IO.FileStream

    ''' <summary>
    ''' True when another copy already holds the lock; otherwise this copy takes it.
    ''' </summary>
    Public Function IsAlreadyRunning() As Boolean
        If LockStream IsNot Nothing Then Return False

        Dim Stream As IO.FileStream = Nothing
        Try
            Stream = New IO.FileStream(IO.Path.Combine(SETTINGSFOLDER, LockFilename), IO.FileMode.OpenOrCreate,
                                       IO.FileAccess.ReadWrite, IO.FileShare.None)
            ' Share modes are not enforced between processes on Mono; the byte lock is.
            Stream.Lock(0, 1)
            LockStream = Stream
            Return False
        Catch ex As IO.IOException
            If Stream IsNot Nothing Then Stream.Close()
            cLog.AddAction("Another copy is running: " & ex.Message, MethodBase.GetCurrentMethod)
            Return True
        End Try
    End Function

End Class
