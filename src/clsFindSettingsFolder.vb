Imports System.Reflection

''' <summary>
''' Finds the folder that holds the settings files: a "yMail2" folder under the user's
''' application-data folder (on Mono $XDG_CONFIG_HOME or $HOME/.config).
''' </summary>
Public Class clsFindSettingsFolder

    Private Const SettingsFolderName As String = "yMail2"

    Private Log As SJVars.clsLog

    Public Sub New(ByVal Log As SJVars.clsLog)
        Me.Log = Log
    End Sub

    ''' <summary>
    ''' Returns the settings folder, creating it when Create is True. IniName is the main
    ''' settings file expected there; it is only logged.
    ''' </summary>
    Public Function FindSettingsFolder(ByVal IniName As String, ByVal Create As Boolean) As String
        Dim Folder As String = ""
        Try
            Folder = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), SettingsFolderName)
            If Create Then IO.Directory.CreateDirectory(Folder)
            Log.AddAction("Settings folder for " & IniName & ": " & Folder, "", "")
        Catch ex As Exception
            Log.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
        Return Folder
    End Function

End Class
