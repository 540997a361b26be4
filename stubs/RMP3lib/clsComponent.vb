' Stand-in for the maker's separate reminders program (RMP3lib.RMPLibrary.clsComponent). It is not
' a rebuild: it keeps dated events in a plain text file beside the ini file given to Startup, one
' line per event: yyyy-MM-dd|description|email (the email part is optional; lines starting with
' # are comments), and raises the events the host handles.
Imports System.Globalization

Namespace RMP3lib.RMPLibrary

    Public Class clsComponent

        Public Event TodaysEvents(ByVal TodaysEvents As Collection)
        Public Event UpcomingEvents(ByVal Upcoming As Collection)
        Public Event AllEvents(ByVal colAllEvents As Collection)
        Public Event MailEvent(ByVal ToEmail As String, ByVal Subject As String, ByVal Message As String)
        Public Event SaveSettings()
        Public Event Closed()
        Public Event ShutDownRMP()
        Public Event CheckForUpdate(ByVal SuppressForm As Boolean, ByVal Beta As Boolean)

        Public Const EVENTS_FILENAME As String = "RMP3Events.txt"
        ' Events due within this many days count as upcoming (today's included).
        Private Const UPCOMING_DAYS As Integer = 7

        Private mEventsFile As String = ""
        Private mSettingsInitialised As Boolean
        Private MailEnabled As Boolean
        Private RegSerial As String = ""
        Private RegName As String = ""
        Private Events As New List(Of clsEvent)
        ' Due events already mailed during this run.
        Private Mailed As New HashSet(Of String)
        Private Main As frmEvents

        Public Sub EnableMail()
            MailEnabled = True
        End Sub

        Public ReadOnly Property DLLVersion() As String
            Get
                Return GetType(clsComponent).Assembly.GetName().Version.ToString()
            End Get
        End Property

        Public ReadOnly Property SettingsInitialised() As Boolean
            Get
                Return mSettingsInitialised
            End Get
        End Property

        ''' <summary>The events file goes in the ini file's folder. The flag has no use here.</summary>
        Public Sub Startup(ByVal SettingsFolder As String, ByVal Flag As Boolean, ByVal IniFile As String)
            Try
                Dim Cut As Integer = IniFile.LastIndexOfAny(New Char() {"/"c, "\"c})
                Dim Folder As String = If(Cut >= 0, IniFile.Substring(0, Cut), SettingsFolder)
                mEventsFile = IO.Path.Combine(Folder, EVENTS_FILENAME)
                If Not IO.File.Exists(mEventsFile) Then
                    IO.File.WriteAllText(mEventsFile, "# One event per line: yyyy-MM-dd|description|email (email optional)" & vbLf)
                End If
                mSettingsInitialised = True
            Catch ex As Exception
                SJVars.clsShared.cLog.AddAction("Reminders: cannot start with " & IniFile & ": " & ex.Message, Reflection.MethodBase.GetCurrentMethod())
                mSettingsInitialised = False
            End Try
        End Sub

        Friend ReadOnly Property EventsFile() As String
            Get
                Return mEventsFile
            End Get
        End Property

        Private Sub LoadEvents()
            Events.Clear()
            If Not mSettingsInitialised OrElse Not IO.File.Exists(mEventsFile) Then Exit Sub
            Dim Lines() As String = IO.File.ReadAllLines(mEventsFile)
            For i As Integer = 0 To Lines.Length - 1
                Dim Line As String = Lines(i).Trim
                If Line = "" OrElse Line.StartsWith("#") Then Continue For
                Dim Parts() As String = Line.Split("|"c)
                Dim Due As Date
                If Date.TryParseExact(Parts(0).Trim, "yyyy-MM-dd", CultureInfo.InvariantCulture, DateTimeStyles.None, Due) Then
                    ' The ID is the line number, which EditEvent uses to find the line again.
                    Events.Add(New clsEvent(CStr(i + 1), Due, If(Parts.Length > 1, Parts(1).Trim, ""), If(Parts.Length > 2, Parts(2).Trim, "")))
                Else
                    SJVars.clsShared.cLog.AddAction("Reminders: line " & (i + 1) & " has no yyyy-MM-dd date: " & Line)
                End If
            Next
        End Sub

        ''' <summary>Reads the events file and raises TodaysEvents, UpcomingEvents and AllEvents
        ''' (events not yet past), then MailEvent once per run for each due event with an address.</summary>
        Public Sub ScanEvents()
            Try
                LoadEvents()
                Dim Todays As New Collection
                Dim Upcoming As New Collection
                Dim All As New Collection
                For Each Ev As clsEvent In Events
                    If Ev.DaysLeft = 0 Then Todays.Add(Ev)
                    If Ev.DaysLeft >= 0 AndAlso Ev.DaysLeft <= UPCOMING_DAYS Then Upcoming.Add(Ev)
                    If Ev.DaysLeft >= 0 Then All.Add(Ev)
                Next
                RaiseEvent TodaysEvents(Todays)
                RaiseEvent UpcomingEvents(Upcoming)
                RaiseEvent AllEvents(All)

                If MailEnabled Then
                    For Each Ev As clsEvent In Todays
                        Dim Key As String = Ev.DueDate.ToString("yyyy-MM-dd") & "|" & Ev.DescSingleLine & "|" & Ev.Email
                        If Ev.Email <> "" AndAlso Not Mailed.Contains(Key) Then
                            Mailed.Add(Key)
                            RaiseEvent MailEvent(Ev.Email, "Reminder: " & Ev.DescSingleLine, Ev.DescSingleLine & vbCrLf & vbCrLf & "Due " & Ev.DueDate.ToLongDateString())
                        End If
                    Next
                End If
            Catch ex As Exception
                SJVars.clsShared.cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
            End Try
        End Sub

        ''' <summary>Works out the days left again from today's date (after midnight).</summary>
        Public Sub RefreshDates()
            For Each Ev As clsEvent In Events
                Ev.RefreshDaysLeft()
            Next
        End Sub

        ''' <summary>Shows the events file for editing.</summary>
        Public Sub ShowMain()
            If Not mSettingsInitialised Then Exit Sub
            If Main Is Nothing OrElse Main.IsDisposed Then
                Main = New frmEvents
                Main.Component = Me
            End If
            Main.LoadText()
            Main.Show()
            Main.BringToFront()
        End Sub

        ''' <summary>Shows the events file with the event's line selected. The flags have no use here.</summary>
        Public Sub EditEvent(ByVal EventID As String, ByVal Flag1 As Boolean, ByVal Flag2 As Boolean)
            ShowMain()
            If Main IsNot Nothing AndAlso IsNumeric(EventID) Then Main.SelectLine(CInt(EventID) - 1)
        End Sub

        Public Sub HideMain()
            If Main IsNot Nothing AndAlso Not Main.IsDisposed AndAlso Main.Visible Then
                Main.Hide()
                RaiseEvent Closed()
            End If
        End Sub

        Public Sub ShutDown()
            If Main IsNot Nothing AndAlso Not Main.IsDisposed Then Main.Dispose()
            Main = Nothing
            mSettingsInitialised = False
        End Sub

        Public Sub SetRegoDetails(ByVal RegSerial As String, ByVal RegName As String)
            Me.RegSerial = RegSerial
            Me.RegName = RegName
        End Sub

        ''' <summary>Called by the window when the user saves the edited list.</summary>
        Friend Sub SaveEventsText(ByVal Text As String)
            IO.File.WriteAllText(mEventsFile, Text)
            RaiseEvent SaveSettings()
            ScanEvents()
        End Sub

        ''' <summary>The window's Close asks the host to shut the reminders window (it calls HideMain).</summary>
        Friend Sub RequestClose()
            RaiseEvent ShutDownRMP()
        End Sub

        Friend Sub RequestUpdateCheck()
            RaiseEvent CheckForUpdate(False, False)
        End Sub

    End Class

End Namespace
