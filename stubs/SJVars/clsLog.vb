' Stand-in for the outside library SJVars (the log object behind clsShared.cLog): AddAction keeps
' trace and error lines in memory until WriteActionsToLog appends them to the log file; LogEvent
' writes a line to the log file at once.
Imports System.IO
Imports System.Reflection

Namespace SJVars

    Public Class clsLog

        Private Actions As New List(Of String)
        Private LogFilename As String = Path.Combine(Path.GetTempPath(), "Log.txt")

        Public Sub AddAction(ByVal ErrorObject As ErrObject, ByVal Method As MethodBase)
            Add("Error " & ErrorObject.Number & ": " & ErrorObject.Description & " in " & MethodName(Method))
        End Sub

        Public Sub AddAction(ByVal ex As Exception, ByVal Method As MethodBase)
            Add(ex.GetType.Name & ": " & ex.Message & " in " & MethodName(Method))
        End Sub

        Public Sub AddAction(ByVal Message As String, ByVal Method As MethodBase)
            Add(Message & " (" & MethodName(Method) & ")")
        End Sub

        Public Sub AddAction(ByVal Message As String)
            Add(Message)
        End Sub

        Public Sub AddAction(ByVal Message As String, ByVal Method As String, ByVal ModuleName As String)
            If Method = "" AndAlso ModuleName = "" Then
                Add(Message)
            Else
                Add(Message & " (" & ModuleName & "." & Method & ")")
            End If
        End Sub

        ' Flag True marks the start of a run with a blank line before the message.
        Public Sub LogEvent(ByVal Message As String, Optional ByVal Flag As Boolean = False)
            WriteLines(If(Flag, vbCrLf, "") & Stamp(Message) & vbCrLf)
        End Sub

        Public Sub OverrideLogFilename(ByVal Filename As String)
            LogFilename = Filename
        End Sub

        Public ReadOnly Property CurrentLogFilename() As String
            Get
                Return LogFilename
            End Get
        End Property

        Public Sub WriteActionsToLog()
            Dim sb As New Text.StringBuilder
            SyncLock Actions
                For Each Line As String In Actions
                    sb.Append(Line).Append(vbCrLf)
                Next
                Actions.Clear()
            End SyncLock
            WriteLines(sb.ToString)
        End Sub

        Public Sub ShowMinorError(ByVal Message As String)
            Add(Message)
            MessageBox.Show(Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Sub

        Private Sub Add(ByVal Line As String)
            SyncLock Actions
                Actions.Add(Stamp(Line))
            End SyncLock
        End Sub

        Private Shared Function Stamp(ByVal Line As String) As String
            Return Format(Now, "yyyy-MM-dd HH:mm:ss") & " " & Line
        End Function

        Private Shared Function MethodName(ByVal Method As MethodBase) As String
            If Method Is Nothing Then Return "?"
            If Method.DeclaringType Is Nothing Then Return Method.Name
            Return Method.DeclaringType.Name & "." & Method.Name
        End Function

        Private Sub WriteLines(ByVal Lines As String)
            If Lines = "" Then Exit Sub
            Try
                SyncLock Actions
                    File.AppendAllText(clsFile.Resolve(LogFilename), Lines)
                End SyncLock
            Catch ex As Exception
                Diagnostics.Debug.WriteLine(ex.Message)
            End Try
        End Sub

    End Class

End Namespace
