' Defines the record for one stored message: its file and folder, size, subject, sender,
' recipient, sent text, spam score, display colour and attachment flag.
Option Explicit On
Option Strict On
Module modTypes
	Private Const Modulename As String = "modTypes"

	Public Structure MsgIDXType
		Dim Filename As String
		Dim Size As Single
		Dim Subject As String
		Dim Spamminess As Single
		Dim From As String
		Dim Sent As String
		Dim To_Email As String
		Dim MessageFolder As String
		Dim DisplayColour As Integer
		Dim HasAttachment As Boolean
	End Structure

End Module
