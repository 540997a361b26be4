' Reminders: delayed start and day change, the reminders window, reminder mail, the event lists.
Imports System.Windows.Forms
Imports SJVars.clsShared

<Collection("Program")>
Public Class ReminderTests

    ''' <summary>
    ''' Every test here works on the one main window the shared fixture created, so all of them act
    ''' on a single running program with one settings folder and one events file.
    ''' </summary>
    Private Shared ReadOnly Property Main As frmMain
        Get
            Return ProgramFixture.Main
        End Get
    End Property

    ''' <summary>The stand-in's events file, beside RMP3.ini in the settings folder.</summary>
    Private Shared ReadOnly Property EventsFile As String
        Get
            ' SETTINGSFOLDER comes from the imported clsShared; each event is one line of the form
            ' date|text, optionally followed by |addresses, as the lines these tests add show.
            Return Path.Combine(SETTINGSFOLDER, "RMP3Events.txt")
        End Get
    End Property

    ''' <summary>
    ''' Offset counts days from today and is written as yyyy-MM-dd; for example, Day(-1) is
    ''' yesterday and Day(30) is thirty days ahead.
    ''' </summary>
    Private Shared Function Day(ByVal Offset As Integer) As String
        Return Today.AddDays(Offset).ToString("yyyy-MM-dd")
    End Function

    Private Shared Sub AddEvents(ParamArray Lines() As String)
        ' The lines are joined with bare LF and end with a trailing LF, so the next call starts
        ' its events on a fresh line.
        File.AppendAllText(EventsFile, String.Join(vbLf, Lines) & vbLf)
    End Sub

    Private Shared Sub RemoveEvents(ByVal Marker As String)
        ' Rewrites the file keeping every line that lacks the marker, so a test removes only its
        ' own events; File.ReadAllLines throws if the events file does not exist.
        File.WriteAllLines(EventsFile, File.ReadAllLines(EventsFile).Where(Function(l) Not l.Contains(Marker)))
    End Sub

    Private Shared Function EventsWindow() As Form
        ' Matches forms by type name; LastOrDefault takes the most recently opened such form and
        ' gives Nothing when none is open.
        Return Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.GetType.Name = "frmEvents")
    End Function

    Private Shared Function Find(Of T As Control)(ByVal f As Form, ByVal Name As String) As T
        ' Searches child controls at every depth; indexing (0) throws when no control has the
        ' name, and DirectCast throws when its type is not T.
        Return DirectCast(f.Controls.Find(Name, True)(0), T)
    End Function

    Private Shared Sub CloseEventsWindow()
        OnUi(Sub()
                 Dim w = EventsWindow()
                 ' Clicks Close only when the window exists and is visible, so Finally blocks can
                 ' call this even if the test stopped before the window opened.
                 If w IsNot Nothing AndAlso w.Visible Then Find(Of Button)(w, "cmdClose").PerformClick()
             End Sub)
    End Sub

    ' The delayed start scans the events into the header pane and enables the reminders
    ' button; on a new day the midnight timer scans them again.
    <Fact>
    Public Sub DelayedStartAndANewDayRescanTheEvents()
        ' A fresh GUID marker keeps this test's lines apart from every other test's lines in the
        ' shared events file.
        Dim Marker = Guid.NewGuid.ToString("N")
        Try
            AddEvents(Day(0) & "|start " & Marker)
            OnUi(Sub()
                     Main.txtHeaders.Text = ""
                     Main.tsbRMP.Enabled = False
                     ' Clearing the pane and disabling the button before re-enabling the timer
                     ' means the wait below can only pass once the delayed start has scanned
                     ' again.
                     Main.TimerDelayedStart.Enabled = True
                 End Sub)
            WaitFor(Function() Main.txtHeaders.Text.Contains("start " & Marker) AndAlso Main.tsbRMP.Enabled, 10)
            AddEvents(Day(1) & "|next day " & Marker)
            ' Pumps for 11 seconds so that timer ticks pass while the day is unchanged; tomorrow's
            ' event must not appear in the pane yet.
            Pump(11000)
            OnUi(Sub() Assert.DoesNotContain("next day " & Marker, Main.txtHeaders.Text))
            ' CurrentDay is a non-public instance field, so it is read and written through
            ' reflection.
            Dim CurrentDay = GetType(frmMain).GetField("CurrentDay", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            ' Stores a day of month that differs from today's, 2 on the 1st and 1 on any other
            ' day, so the next timer tick sees a day change; the value is a Short to match the
            ' field's type.
            OnUi(Sub() CurrentDay.SetValue(Main, CShort(If(Now.Day = 1, 2, 1))))
            WaitFor(Function() Main.txtHeaders.Text.Contains("next day " & Marker), 15)
            ' After the rescan, the timer has stored today's day of month again.
            OnUi(Sub() Assert.Equal(CShort(Now.Day), CurrentDay.GetValue(Main)))
        Finally
            RemoveEvents(Marker)
        End Try
    End Sub

    ' The Reminders button and the tray's Reminders item show the reminders window with
    ' the events file; its Close only hides it.
    <Fact>
    Public Sub RemindersButtonAndTrayItemShowTheWindow()
        Dim Marker = Guid.NewGuid.ToString("N")
        Try
            AddEvents(Day(5) & "|window " & Marker)
            ' The button is enabled only after the delayed start's scan, so the test waits rather
            ' than clicking a disabled item.
            WaitFor(Function() Main.tsbRMP.Enabled)
            ' Both entry points go through the same checks; the item's name is the assertion
            ' message, so a failure shows which one broke.
            For Each Item As ToolStripItem In {Main.tsbRMP, Main.tsmReminders}
                OnUi(Sub()
                         Item.PerformClick()
                         Dim w = EventsWindow()
                         Assert.True(w IsNot Nothing AndAlso w.Visible, Item.Name)
                         Assert.Contains("window " & Marker, Find(Of TextBox)(w, "txtEvents").Text)
                     End Sub)
                CloseEventsWindow()
                ' After Close the form is still found in OpenForms, only hidden, which is what
                ' "Close only hides it" means.
                OnUi(Sub() Assert.False(EventsWindow().Visible))
            Next
        Finally
            CloseEventsWindow()
            RemoveEvents(Marker)
        End Try
    End Sub

    ' Saving the list saves yMail.ini (RMP_SaveSettings); an event due today with
    ' addresses is spooled in the Outbox as <acct>_outbound_<n>.eml and uploaded: the first address
    ' is To, the rest CC.
    <Fact>
    Public Sub DueEventWithAnAddressIsMailedThroughTheOutbox()
        Dim Marker = Guid.NewGuid.ToString("N")
        Dim Ini = Path.Combine(SETTINGSFOLDER, "yMail.ini")
        ' Starts from empty server stores so that SentToServer below holds only mail from this
        ' run.
        ProgramFixture.ClearServers()
        Try
            WaitFor(Function() Main.tsbRMP.Enabled)
            OnUi(Sub()
                     ' A setting carrying the marker shows, once the list is saved, that yMail.ini
                     ' was written and not only the events file.
                     cSettings.sSet("LifeIniMarker", Marker)
                     Main.tsbRMP.PerformClick()
                     Dim Box = Find(Of TextBox)(EventsWindow(), "txtEvents")
                     ' Appends an event due today with two addresses separated by ";"; the first
                     ' is expected on the To line and the second on the Cc line.
                     Box.Text &= vbCrLf & Day(0) & "|mail " & Marker & "|to-" & Marker & "@localhost;cc-" & Marker & "@localhost" & vbCrLf
                     Find(Of Button)(EventsWindow(), "cmdSave").PerformClick()
                 End Sub)
            Assert.Contains("LifeIniMarker=" & Marker, File.ReadAllText(Ini))
            ' Waits up to 30 seconds for the upload to reach the local SMTP server; the subject
            ' carries the event text after "Reminder: ".
            WaitFor(Function() ProgramFixture.SentToServer.Any(Function(m) m.Contains("Reminder: mail " & Marker)), 30)
            Dim Sent = ProgramFixture.SentToServer.Single(Function(m) m.Contains("Reminder: mail " & Marker))
            ' CR characters are removed, the header is everything before the first blank line, and
            ' it is then split into single lines.
            Dim Head = Sent.Replace(vbCr, "").Split({vbLf & vbLf}, StringSplitOptions.None)(0).Split(CChar(vbLf))
            Dim ToLine = Head.Single(Function(l) l.StartsWith("To:", StringComparison.OrdinalIgnoreCase))
            Assert.Contains("to-" & Marker & "@localhost", ToLine)
            Assert.DoesNotContain("cc-" & Marker, ToLine)
            Assert.Contains(Head, Function(l) l.StartsWith("Cc:", StringComparison.OrdinalIgnoreCase) AndAlso l.Contains("cc-" & Marker & "@localhost"))
            Assert.Contains(Head, Function(l) l.StartsWith("From:") AndAlso l.Contains("<test@localhost>"))
            ' The spool file's name (<acct>_outbound_<n>) goes on, without its underscores, to Sent Items.
            WaitFor(Function() Directory.GetFiles(SENTITEMSFOLDER, cAccounts.FirstActiveID & "outbound*.eml").Any(Function(f) File.ReadAllText(f).Contains("mail " & Marker)))
            ' Once the mail is uploaded, no Outbox spool file still holds the event.
            Assert.DoesNotContain(Directory.GetFiles(OUTBOXFOLDER, "*.eml"), Function(f) File.ReadAllText(f).Contains("mail " & Marker))
            OnUi(Sub() Assert.DoesNotContain(Messages, Function(m) m.Contains("Failed to spool")))
        Finally
            CloseEventsWindow()
            RemoveEvents(Marker)
            ProgramFixture.ClearServers()
        End Try
    End Sub

    ' Today's and upcoming events reach the header pane; all events not yet past reach the
    ' mailer's event list, padded days left, coloured by nearness and sorted.
    <Fact>
    Public Sub EventsReachTheHeaderPaneAndTheMailersList()
        Dim Marker = Guid.NewGuid.ToString("N")
        ' Registers the reply for a frmHint, clicking OK, the same way the fixture answers the
        ' account wizard.
        Answer(Of frmHint)(Sub(h) h.cmdOK.PerformClick())
        Try
            ' Adds four events in mixed order: thirty days ahead, today, yesterday and in two
            ' days, so both the filtering and the sorting are tested.
            AddEvents(Day(30) & "|later " & Marker, Day(0) & "|today " & Marker, Day(-1) & "|past " & Marker, Day(2) & "|soon " & Marker)
            Pump(300)
            OnUi(Sub()
                     Main.Show()
                     Main.tsbMailer.PerformClick()
                     Dim Header = Main.txtHeaders.Text
                     Assert.Contains("today " & Marker, Header)
                     Assert.Contains("soon " & Marker, Header)
                     Assert.DoesNotContain("later " & Marker, Header)
                     Assert.DoesNotContain("past " & Marker, Header)
                     Dim Mailer = Application.OpenForms.OfType(Of frmMailer).Single
                     Dim Mine = Mailer.ListEvents.Items.Cast(Of ListViewItem).Where(Function(i) i.SubItems(1).Text.Contains(Marker)).ToList
                     ' Days left are padded to four digits, turning 0, 2 and 30 into 0000, 0002
                     ' and 0030; yesterday's event is absent because it is past.
                     Assert.Equal({"0000", "0002", "0030"}, Mine.Select(Function(i) i.Text).ToArray)
                     Assert.Equal({"today", "soon", "later"}, Mine.Select(Function(i) i.SubItems(1).Text.Split(" "c)(0)).ToArray)
                     ' Today's event is dark red, the one in two days is green, and the one thirty
                     ' days ahead keeps the default window text colour.
                     Assert.Equal(Drawing.Color.DarkRed, Mine(0).ForeColor)
                     Assert.Equal(Drawing.Color.Green, Mine(1).ForeColor)
                     Assert.Equal(Drawing.SystemColors.WindowText, Mine(2).ForeColor)
                     Mailer.Hide()
                     Main.Show()
                 End Sub)
        Finally
            RemoveEvents(Marker)
        End Try
    End Sub
End Class
