' Keeps the CMS data in a CMS subfolder of the FilterFolder path setting, with DATAFOLDER as its
' default, and with Tickets, Desc and Comments subfolders that hold one file per ticket, plus
' Tickets.txt for ticket file names. Folder paths are rebuilt on every call, so a change to the
' setting takes effect at once. LoadCMSSettings must run before SaveCMSSettings does anything,
' because saving and subfolder creation depend on the Initialised flag that only loading sets.
Imports SJVars.clsShared
Imports System.IO

Module modCMS

    Private CMSSettingFile As String
    Private Initialised As Boolean
    Public CMSSettings As New Spacejock.clsSettings(cLog)

    Public Sub LoadCMSSettings()

        If Not Initialised Then
            cFile.MkMissingDir(CMSFolder)
            Initialised = True
        End If

        ' Settings are reloaded on every call; only the folder creation happens once.
        CMSSettingFile = Path.Combine(CMSFolder, "settings.ini")
        CMSSettings.LoadSettings(CMSSettingFile)

    End Sub

    Public Sub SaveCMSSettings()
        If Initialised Then
            CMSSettingFile = Path.Combine(CMSFolder, "settings.ini")
            CMSSettings.SaveSettings(CMSSettingFile)

            ' The per-ticket subfolders are created when saving, not when loading.
            cFile.MkMissingDir(CMSTicketFolder)
            cFile.MkMissingDir(CMSDescFolder)
            cFile.MkMissingDir(CMSCommentsFolder)
        End If
    End Sub

    Public Function CMSTicketsFilename() As String
        Dim sCMSFile As String

        sCMSFile = Path.Combine(CMSFolder, "Tickets.txt")
        CMSTicketsFilename = sCMSFile
    End Function
    Public Function CMSFolder() As String
        Dim sCMSFolder As String

        sCMSFolder = cPathSettings.sGet("FilterFolder", DATAFOLDER)
        sCMSFolder = Path.Combine(sCMSFolder, "CMS")
        CMSFolder = sCMSFolder
    End Function

    Public Function CMSTicketFolder() As String
        Dim sCMSFolder As String

        sCMSFolder = Path.Combine(CMSFolder, "Tickets")
        CMSTicketFolder = sCMSFolder
    End Function

    Public Function BuildCMSTicketFilename(ByVal TicketNumber As String) As String
        Dim sFilename As String

        ' TicketNumber is used as given; ticket 42 gives ticket_42.txt inside the Tickets folder.
        sFilename = "ticket_" & TicketNumber & ".txt"
        BuildCMSTicketFilename = Path.Combine(CMSTicketFolder, sFilename)

    End Function

    Public Function BuildCMSDescFilename(ByVal TicketNumber As String) As String
        Dim sFilename As String

        sFilename = "desc_" & TicketNumber & ".txt"
        BuildCMSDescFilename = Path.Combine(CMSDescFolder, sFilename)

    End Function

    Public Function BuildCMSCommentsFilename(ByVal TicketNumber As String) As String
        Dim sFilename As String

        sFilename = "comment_" & TicketNumber & ".txt"
        BuildCMSCommentsFilename = Path.Combine(CMSCommentsFolder, sFilename)

    End Function

    Public Function CMSCommentsFolder() As String
        Dim sCMSFolder As String

        sCMSFolder = Path.Combine(CMSFolder, "Comments")
        CMSCommentsFolder = sCMSFolder
    End Function

    Public Function CMSDescFolder() As String
        Dim sCMSFolder As String

        sCMSFolder = Path.Combine(CMSFolder, "Desc")
        CMSDescFolder = sCMSFolder
    End Function

    Public Sub AddTicketFilename(ByVal Filename As String)

        ' Each call appends the name to Tickets.txt; duplicates are not checked here.
        cFile.AppendToTextFile(CMSTicketsFilename, Filename, False)

    End Sub

End Module
