' Filter rule editor and Bayes settings: rules saved and loaded back, reorder, find, import/export, thresholds, subject blacklist.
Imports System.Windows.Forms

<Collection("Program")>
Public Class FilterTests

    ''' <summary>
    ''' Builds a parsed message with the given subject, as the input the filter checks run on.
    ''' </summary>
    Private Shared Function Msg(ByVal Subject As String) As SJMail.clsMessage
        Dim m As New SJMail.clsMessage
        m.CreateFromText(ProgramFixture.Mail("Jane Doe <jane@localhost>", Subject, "body"), False)
        Return m
    End Function

    ' Fills the edit panel with a one-rule filter on the subject and saves it.
    Private Shared Sub NewFilter(ByVal f As frmFilters, ByVal Name As String, ByVal Text As String, ByVal ActionIndex As Integer)
        ' The condition (Subject field, comparison index 0, the text) is added with cmdAdd first;
        ' only then is the When Matched action picked and the whole rule saved with cmdUpdate.
        CfgClick(f.cmdNew)
        f.txtFilterName.Text = Name
        f.cmbField.SelectedIndex = f.cmbField.FindStringExact("Subject:")
        f.cmbComparison.SelectedIndex = 0
        f.txtFilterString.Text = Text
        CfgClick(f.cmdAdd)
        f.cmbWhenMatched.SelectedIndex = ActionIndex
        CfgClick(f.cmdUpdate)
    End Sub

    Private Shared Sub Focus(ByVal f As frmFilters, ByVal Name As String)
        ' Clearing first leaves only the named item selected and focused; Items(Name) looks it up
        ' by key, so list items are keyed by filter name.
        f.ListView1.SelectedItems.Clear()
        f.ListView1.FocusedItem = f.ListView1.Items(Name)
        f.ListView1.Items(Name).Selected = True
    End Sub

    Private Shared Function Names(ByVal Rules As String) As List(Of String)
        ' Each rule starts with a "Filtername, " line; Substring(12) drops that 12-character
        ' prefix, so a name holding ", " comes back whole.
        Return File.ReadAllLines(Rules).Where(Function(l) l.StartsWith("Filtername, ")).Select(Function(l) l.Substring(12)).ToList
    End Function

    Private Shared ReadOnly Property RulesFile As String
        Get
            Return Path.Combine(FILTERFOLDER, "Rules.txt")
        End Get
    End Property

    ' A rule made in the download-rules editor (scanner Filters drop-down) is
    ' written to Rules.txt, and a filter set loaded from that file applies it (a ", " in its name stays).
    <Fact>
    Public Sub ServerRuleIsSavedAndLoadedBackIntoTheFilters()
        ' The ", Inc" suffix puts the file's own separator inside the name, checking that it
        ' survives the save and the reload.
        Dim Name = CfgUnique() & ", Inc", Marker = CfgUnique(), Saved As New List(Of String)
        Dim Hit As SJMail.clsMessage = Nothing, Miss As SJMail.clsMessage = Nothing
        CfgModal(Of frmFilters)(Sub() CfgScanner.tsmEditServerRules.PerformClick(),
            Sub(f)
                ' Action index 1 is the one the asserts below expect to mark a hit suspicious and
                ' prefix its subject with "SPAM: ".
                NewFilter(f, Name, Marker, 1)
                Saved = Names(RulesFile)
                ' A second form loads its filters from the file just written, so a match proves
                ' the rule went through Rules.txt and not just the open editor.
                Dim Loaded As New frmFilters
                Loaded.ReloadFilters(False)
                Hit = Msg("Offer " & Marker & " today") : Loaded.CheckMessage(Hit, False)
                ' The miss subject is the hit subject without the marker, so only the marker
                ' decides the match.
                Miss = Msg("Offer today") : Loaded.CheckMessage(Miss, False)
                Loaded.Dispose()
                ' The rule is deleted before leaving the dialog; the last assert checks it is gone
                ' from Rules.txt.
                Focus(f, Name)
                CfgClick(f.cmdDelete)
                CfgClick(f, f.ExitToolStripMenuItem)
            End Sub)
        Assert.Contains(Name, Saved)
        Assert.True(Hit.Suspicious, "matching message marked suspicious")
        Assert.Equal(Name, Hit.FilterReason)
        Assert.StartsWith("SPAM: ", Hit.Subject)
        Assert.False(Miss.Suspicious, "other message marked")
        Assert.DoesNotContain(Name, Names(RulesFile))
    End Sub

    ' "Edit Filter '<name>'" on a scanned message opens the editor on that filter.
    <Fact>
    Public Sub EditThisFilterFromTheScannerShowsIt()
        Dim T = ScanMarker(), Shown = ""
        Using New ScanRule("Drop " & T, "drop" & T)
            ProgramFixture.ClearServers()
            ' The subject "drop" & T holds the rule's text, so the scan flags this message under
            ' the filter named "Drop " & T.
            ProgramFixture.Deliver(ProgramFixture.Mail("r@r" & T & ".example", "drop" & T, "buy"))
            ScanRun(Sub() ScanMain.tsbScan.PerformButtonClick())
            ScanSelect(T)
            CfgModal(Of frmFilters)(Sub() ScanMain.ctxEditThisFilter.PerformClick(),
                Sub(f)
                    ' Records the edit box name and every selected item's name, so the assert
                    ' checks the filter is loaded and is the only one selected.
                    Shown = f.txtFilterName.Text & "|" & String.Join(",", f.ListView1.SelectedItems.Cast(Of ListViewItem).Select(Function(i) i.Text))
                    CfgClick(f, f.ExitToolStripMenuItem)
                End Sub)
        End Using
        Assert.Equal("Drop " & T & "|Drop " & T, Shown)
    End Sub

    ' Reorder (Top/Bottom) is saved at once and keeps the moved filter focused; Duplicate saves a
    ' copy; Find/Next walk the matching names; a changed rule field counts as an unsaved change.
    <Fact>
    Public Sub RulesAreReorderedDuplicatedFoundAndChangesNoticed()
        Dim Marker = CfgUnique(), A = Marker & "a", B = Marker & "b", C = Marker & "c"
        OnUi(Sub()
                 Dim f As New frmFilters
                 f.ReloadFilters(False)
                 f.DisplayFilters(False)
                 f.Show()
                 Try
                     ' Top with no filter focused yet does nothing.
                     CfgClick(f.cmdTop)
                     For Each n In {A, B, C} : NewFilter(f, n, n, 0) : Next
                     ' Top must save at once with no Update click: the file's first rule and the
                     ' focused item are both C afterwards.
                     Focus(f, C) : CfgClick(f.cmdTop)
                     Assert.Equal(C, Names(RulesFile).First)
                     Assert.Equal(C, f.ListView1.FocusedItem.Text)
                     ' Focus is set again before Bottom, after which C must be the file's last
                     ' rule.
                     Focus(f, C) : CfgClick(f.cmdBottom)
                     Assert.Equal(C, Names(RulesFile).Last)
                     f.txtSearchString.Text = Marker
                     ' With C moved to the bottom, Find and Next must visit A and then B.
                     CfgClick(f.cmdFind)
                     Dim First = f.ListView1.FocusedItem.Text
                     CfgClick(f.cmdNext)
                     Assert.Equal({A, B}, {First, f.ListView1.FocusedItem.Text})
                     Focus(f, A)
                     ' Messages are counted first so only message boxes raised by this step are
                     ' searched.
                     Dim n0 = Messages.Count
                     ' Changing the field without Update leaves an unsaved edit, so pressing Top
                     ' is expected to warn about losing the changes.
                     f.cmbField.SelectedIndex = f.cmbField.FindStringExact("From:")
                     CfgClick(f.cmdTop)
                     Pump(300)
                     Assert.Contains(Messages.Skip(n0), Function(m) m.Contains("lose your changes"))
                     ' Duplicate fills the panel with a copy named "Copy of " plus the name, and
                     ' Update saves it as a new rule.
                     Focus(f, A) : CfgClick(f.cmdDuplicate) : CfgClick(f.cmdUpdate)
                     Assert.Contains("Copy of " & A, Names(RulesFile))
                     For Each n In {A, B, C, "Copy of " & A}
                         Focus(f, n) : CfgClick(f.cmdDelete)
                     Next
                     ' No rule with the marker and no rule with an empty name may remain after the
                     ' deletes.
                     Assert.DoesNotContain(Names(RulesFile), Function(n) n.Contains(Marker) OrElse n = "")
                 Finally
                     f.Close()
                 End Try
             End Sub)
    End Sub

    ' File > Export writes the set to the chosen file; File > Import merges only the
    ' filters whose names are new, saves the set and lists it.
    <Fact>
    Public Sub FiltersAreExportedAndImportedWithoutDuplicates()
        Dim Old = CfgUnique(), [New] = CfgUnique()
        Dim Export = Path.Combine(Path.GetTempPath, CfgUnique() & ".txt")
        Dim Import = Path.Combine(Path.GetTempPath, CfgUnique() & ".txt")
        ' Old already exists once NewFilter runs below; New does not. Each rule is eight "Key,
        ' value" lines, and New's "!cnt" comparison is checked after import.
        File.WriteAllText(Import, String.Join(vbCrLf, {
            "Filtername, " & Old, "FilterField, Subject:", "FilterComparison, cnt", "FilterString, x", "FilterOR, 0", "FilterAction, 1", "FilterDest, ", "FilterStop, -1",
            "Filtername, " & [New], "FilterField, From:", "FilterComparison, !cnt", "FilterString, y", "FilterOR, 0", "FilterAction, 0", "FilterDest, ", "FilterStop, 0"}) & vbCrLf)
        Dim f As frmFilters = Nothing
        OnUi(Sub()
                 f = New frmFilters
                 f.ReloadFilters(False)
                 f.DisplayFilters(False)
                 f.Show()
                 NewFilter(f, Old, "x", 1)
             End Sub)
        Try
            CfgFile(Export, Sub() CfgClick(f, f.ExportFiltersToolStripMenuItem))
            Assert.Contains(Old, Names(Export))
            CfgFile(Import, Sub() CfgClick(f, f.ImportFiltersToolStripMenuItem))
            Dim Saved = Names(RulesFile)
            ' Importing Old again must not add a second copy, while New is added exactly once.
            Assert.Equal(1, Saved.Where(Function(n) n = Old).Count)
            Assert.Equal(1, Saved.Where(Function(n) n = [New]).Count)
            Dim Lines = File.ReadAllLines(RulesFile)
            ' Comparison is the third line of a rule (name, field, comparison), so it sits two
            ' lines after the name and must still read "!cnt".
            Assert.Equal("FilterComparison, !cnt", Lines(Array.IndexOf(Lines, "Filtername, " & [New]) + 2))
            OnUi(Sub() Assert.True(f.ListView1.Items.ContainsKey([New]), "imported filter not listed"))
        Finally
            OnUi(Sub()
                     ' The form reloads from the file before deleting, and each name is deleted
                     ' only if listed, so cleanup works whichever step failed.
                     f.ReloadFilters(False)
                     f.DisplayFilters(False)
                     For Each n In {Old, [New]}
                         If f.ListView1.Items.ContainsKey(n) Then Focus(f, n) : CfgClick(f.cmdDelete)
                     Next
                     f.Close()
                 End Sub)
        End Try
    End Sub

    ' The Bayes window (scanner Filters button) stores the chosen thresholds on OK;
    ' "Reset To Defaults" brings back 0.99/0.7/12/2, also when OK follows.
    <Fact>
    Public Sub BayesThresholdsAreSavedAndReset()
        Answer(Of frmHint)(Sub(h) h.cmdOK.PerformClick())
        OnUi(Sub() CfgScanner.tsbFilters.PerformButtonClick())
        WaitFor(Function() fBayes.Visible)
        OnUi(Sub()
                 ' The boxes take percentages and counts; OK must store 95 and 60 as 0.95 and 0.6,
                 ' and the counts as Shorts 10 and 3.
                 fBayes.cmbSpamminess.Text = "95"
                 fBayes.cmbSaveToSpamScore.Text = "60"
                 fBayes.cmbHeaderWordCount.Text = "10"
                 fBayes.cmbWordCount.Text = "3"
                 CfgClick(fBayes.cmdOK)
                 Assert.Equal({0.95F, 0.6F}, {SpamCutoff, SaveToSpamFolderScore})
                 Assert.Equal({10S, 3S}, {CheckCount, MinCountAllowed})
                 Assert.False(fBayes.Visible)
                 ' OK hides the window, so it is shown again to press Reset; OK afterwards must
                 ' store the defaults, not the values set above.
                 fBayes.Show()
                 CfgClick(fBayes.cmdDefaults)
                 CfgClick(fBayes.cmdOK)
                 Assert.Equal({0.99F, 0.7F}, {SpamCutoff, SaveToSpamFolderScore})
                 Assert.Equal({12S, 2S}, {CheckCount, MinCountAllowed})
             End Sub)
    End Sub

    ' "Edit Blacklist" hands F\BlacklistedWords.txt to the editor; a subject holding a
    ' listed word's letters in order scores 0.99, the letters out of order do not.
    <Fact>
    Public Sub SubjectBlacklistScoresSubjectsWithTheWordsLetters()
        Dim Log = Path.Combine(Path.GetTempPath, CfgUnique() & ".log")
        Dim List = Path.Combine(FILTERFOLDER, "BlacklistedWords.txt")
        ' With this variable set, the test waits for the named log to mention BlacklistedWords.txt
        ' after Edit Blacklist, as the sign the list went to the editor.
        Environment.SetEnvironmentVariable("YMAIL_OPEN_LOG", Log)
        Try
            File.WriteAllText(List, "qzxjv" & vbCrLf)
            OnUi(Sub()
                     fBayes.Show()
                     CfgClick(fBayes.cmdEditBlacklist)
                 End Sub)
            WaitFor(Function() File.Exists(Log) AndAlso File.ReadAllText(Log).Contains("BlacklistedWords.txt"))
            ' "q uiz x j v" holds q, z, x, j and v in that order with other characters between
            ' them; "v j x z q" holds them reversed.
            Dim Hit = Msg("q uiz x j v"), Miss = Msg("v j x z q")
            Dim HitScore, MissScore As Single
            OnUi(Sub()
                     HitScore = fBayes.Spamminess(Hit, True)
                     MissScore = fBayes.Spamminess(Miss, True)
                 End Sub)
            ' A blacklist hit must score exactly 0.99 and name the word in FilterReason.
            Assert.Equal(0.99F, HitScore)
            Assert.Equal("Subject contains qzxjv", Hit.FilterReason)
            Assert.True(MissScore < 0.99F, "out-of-order letters scored " & MissScore)
        Finally
            ' The list is emptied and the variable cleared in Finally, so later tests in the
            ' Program collection do not meet the word.
            File.WriteAllText(List, "")
            OnUi(Sub()
                     CfgClick(fBayes.cmdEditBlacklist)
                     fBayes.Hide()
                 End Sub)
            Environment.SetEnvironmentVariable("YMAIL_OPEN_LOG", Nothing)
        End Try
    End Sub
End Class
