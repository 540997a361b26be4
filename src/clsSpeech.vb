' Passes speech and stop requests to an SJSpeech.clsTalker created on first use, and only when
' SpeechAvailable returns True.
Option Strict On
Option Explicit On

Imports SJVars.clsShared
Imports System.Reflection

Public Class clsSpeech

    Private Talker As SJSpeech.clsTalker
    Private mvarInitialised As Boolean

    Public Sub Say(ByVal StringToSay As String)
        If SpeechAvailable() Then
            Init()
            If Talker IsNot Nothing Then Talker.Say(StringToSay)
        End If
    End Sub

    Public Sub StopSpeaking()
        If SpeechAvailable() Then
            Init()
            If Talker IsNot Nothing Then Talker.StopSpeaking()
        End If
    End Sub

    Private Sub Init()

        If mvarInitialised Then Exit Sub

        Try
            ' The flag is set before construction so a failing constructor is tried only once;
            ' Talker then stays Nothing and Say and StopSpeaking skip it.
            mvarInitialised = True
            Talker = New SJSpeech.clsTalker
        Catch e As Exception
            cLog.AddAction(e, MethodBase.GetCurrentMethod)
        End Try

    End Sub

End Class
