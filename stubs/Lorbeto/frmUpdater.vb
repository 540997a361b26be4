' Stand-in for the outside library Lorbeto (frmUpdater): the update checker. It downloads the
' version text from the link it is given, compares it with the running version and, when the
' user asks, downloads the installer from the same web folder into SaveToFolder.
Imports System.Net
Imports System.Text.RegularExpressions

Namespace Lorbeto

    Public Class frmUpdater

        Public Event Status(ByVal Message As String)
        Public Event NewVersionAvailable(ByVal VersionString As String)
        Public Event InstallFile(ByVal SaveToFolder As String, ByVal UpdateFilename As String)
        Public Event Finished()

        ' Days between automatic checks.
        Private Const CHECK_EVERY_DAYS As Integer = 7

        Private mSettings As Spacejock.clsSettings
        Private mLog As SJVars.clsLog
        Private WithEvents Web As WebClient

        Private mVersionLink As String
        Private mDetailsLink As String
        Private mUpdateFilename As String
        Private mSaveToFolder As String
        Private mCurrentVersion As String
        Private mSuppressForm As Boolean
        Private NewVersion As String = ""
        Private Downloading As Boolean

        ''' <summary>The third argument (always False in the callers) has no use here.</summary>
        Public Sub New(ByVal cSettings As Spacejock.clsSettings, ByVal cLog As SJVars.clsLog, ByVal Flag As Boolean)
            InitializeComponent()
            mSettings = cSettings
            mLog = cLog
        End Sub

        ''' <summary>The user switched automatic checks off (setting UpdateNoAutoCheck).</summary>
        Public ReadOnly Property NoAutoCheck() As Boolean
            Get
                Try
                    Return mSettings.sGet("UpdateNoAutoCheck", False)
                Catch ex As Exception
                    Return False
                End Try
            End Get
        End Property

        ''' <summary>True when the last check (setting UpdateLastCheck) is a week old or missing.</summary>
        Public ReadOnly Property DoCheckNow() As Boolean
            Get
                Try
                    Dim Last As String = mSettings.sGet("UpdateLastCheck", "")
                    Dim LastDate As Date
                    If Not Date.TryParseExact(Last, "yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, LastDate) Then Return True
                    Return (Today - LastDate).TotalDays >= CHECK_EVERY_DAYS
                Catch ex As Exception
                    Return True
                End Try
            End Get
        End Property

        Public Sub CheckForUpdate(ByVal SuppressForm As Boolean, ByVal VersionLink As String, ByVal DetailsLink As String, ByVal UpdateFilename As String, ByVal SaveToFolder As String, ByVal CurrentVersion As String, ByVal ProductName As String)
            Try
                If Web IsNot Nothing AndAlso Web.IsBusy Then Exit Sub
                mSuppressForm = SuppressForm
                mVersionLink = VersionLink
                mDetailsLink = DetailsLink
                mUpdateFilename = UpdateFilename
                mSaveToFolder = SaveToFolder
                mCurrentVersion = CurrentVersion
                NewVersion = ""
                Me.Text = ProductName & " update"
                lblMessage.Text = "Checking for a new version..."
                lnkDetails.Visible = False
                cmdDownload.Visible = False
                RaiseEvent Status("Checking for update")
                Web = New WebClient
                Web.DownloadStringAsync(New Uri(VersionLink))
            Catch ex As Exception
                Report("Update check failed: " & ex.Message)
                RaiseEvent Finished()
            End Try
        End Sub

        Private Sub Web_DownloadStringCompleted(ByVal sender As Object, ByVal e As DownloadStringCompletedEventArgs) Handles Web.DownloadStringCompleted
            Try
                If e.Error IsNot Nothing Then
                    Report("Update check failed: " & e.Error.Message)
                Else
                    Try
                        mSettings.sSet("UpdateLastCheck", Today.ToString("yyyy-MM-dd"))
                    Catch ex As Exception
                        Report("Could not store the check date: " & ex.Message)
                    End Try
                    Dim Found As Match = Regex.Match(e.Result, "\d+(\.\d+)+")
                    If Not Found.Success Then
                        Report("Could not read the version information")
                    ElseIf New Version(Found.Value) > New Version(mCurrentVersion) Then
                        NewVersion = Found.Value
                        RaiseEvent Status("Version " & NewVersion & " available")
                        RaiseEvent NewVersionAvailable(NewVersion)
                        lblMessage.Text = "Version " & NewVersion & " is available (you have " & mCurrentVersion & ")." & vbCrLf & "Download it now? It will be installed when you exit the program."
                        lnkDetails.Visible = (mDetailsLink <> "")
                        cmdDownload.Visible = True
                    Else
                        RaiseEvent Status("No new version")
                        lblMessage.Text = "You have the latest version (" & mCurrentVersion & ")."
                    End If
                End If
            Catch ex As Exception
                Report("Update check failed: " & ex.Message)
            End Try
            If mSuppressForm Then
                RaiseEvent Finished()
            Else
                Me.Show()
                Me.BringToFront()
            End If
        End Sub

        Private Sub Report(ByVal Message As String)
            RaiseEvent Status(Message)
            lblMessage.Text = Message
            mLog.AddAction(Message)
        End Sub

        ''' <summary>Downloads the installer from the web folder that holds the version text.</summary>
        Private Sub cmdDownload_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDownload.Click
            Try
                cmdDownload.Enabled = False
                Downloading = True
                lblMessage.Text = "Downloading " & mUpdateFilename & "..."
                RaiseEvent Status("Downloading update")
                Web.DownloadFileAsync(New Uri(New Uri(mVersionLink), mUpdateFilename), IO.Path.Combine(mSaveToFolder, mUpdateFilename))
            Catch ex As Exception
                Downloading = False
                Report("Download failed: " & ex.Message)
            End Try
        End Sub

        Private Sub Web_DownloadFileCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs) Handles Web.DownloadFileCompleted
            Downloading = False
            cmdDownload.Enabled = True
            If e.Error IsNot Nothing Then
                Report("Download failed: " & e.Error.Message)
            Else
                cmdDownload.Visible = False
                lblMessage.Text = "The update will be installed when you exit the program."
                RaiseEvent InstallFile(mSaveToFolder, mUpdateFilename)
            End If
        End Sub

        Private Sub lnkDetails_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles lnkDetails.LinkClicked
            Try
                Process.Start("xdg-open", mDetailsLink)
            Catch ex As Exception
                Report("Could not open " & mDetailsLink & ": " & ex.Message)
            End Try
        End Sub

        Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClose.Click
            Me.Hide()
        End Sub

        ''' <summary>The form is only hidden, so the same updater can check again later.</summary>
        Private Sub frmUpdater_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
            If e.CloseReason = CloseReason.UserClosing Then
                e.Cancel = True
                Me.Hide()
            End If
        End Sub

        Private Sub frmUpdater_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
            If Not Me.Visible AndAlso Not mSuppressForm Then
                If Downloading Then Web.CancelAsync()
                RaiseEvent Finished()
            End If
        End Sub

    End Class

End Namespace
