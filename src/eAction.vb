' Lists eight action codes, each fixed to an explicit multiple of 100.
Option Strict On
Public Enum eAction
    DeleteFromServer = 100
    Suspicious = 200
    MoveToFolder = 300
    AllowDownload = 400
    SaveAttachments = 500
    RunFile = 600
    TagEmail = 700
    MarkRead = 800

End Enum
