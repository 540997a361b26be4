' Runs each downloaded message through blocking lists, user filters, an optional Bayes score and a
' size limit, and provides the form used to edit those filters. CheckMessage reads colFilters in
' order and writes its verdict straight onto the message's colour, flags, reason and target
' fields. On the editing side, ReloadFilters picks the rules file and loads it into colFilters,
' which is keyed by filter name. ListView1 mirrors colFilters, and the lower panel builds a
' replacement filter from ListRules. Every move, delete, update or import is written back through
' SaveFilters and redrawn through RefreshFilterList. The Dirty flag, which SuppressChange and
' IsInitializing keep quiet during programmatic changes, lets LoseChangesOK ask before navigation
' discards an edit.
#Region "UsingDirectives"
Imports System.Reflection
Imports Lorbeto
Imports SJVars.clsShared
Imports SJMail.modMailSubs
#End Region

Public Class frmFilters
    Inherits System.Windows.Forms.Form
    Const Modulename As String = "frmFilters"
    ''' <summary>
    ''' Checked first by the change handlers, so they do nothing at all while it is True.
    ''' </summary>
    Dim IsInitializing As Boolean
    ''' <summary>
    ''' Holds clsFilter objects keyed by FilterName, and its 1-based order is both the order
    ''' CheckMessage tries filters in and the order ListView1 shows them. Keys in a VB Collection
    ''' compare without regard to case, so "Spam" and "SPAM" cannot both be present.
    ''' </summary>
    Dim colFilters As New Collection
    ''' <summary>
    ''' CheckMessage reads this again from settings on every call, so the value DisplayFilters sets
    ''' is replaced before it is ever compared. Zero turns the size stage off.
    ''' </summary>
    Dim MaxMailSize As Single
    ''' <summary>
    ''' Set only by ReloadFilters, and used as the target of every save the form makes apart from an
    ''' export.
    ''' </summary>
    Dim FilterFile As String
    ''' <summary>
    ''' These labels fill cmbField and are also stored as clsRule.Field. CheckMessage upper-cases
    ''' both sides before comparing, so a rules file may write "subject:" or "SUBJECT:".
    ''' </summary>
    Const SubjectField As String = "Subject:"
    Const ToField As String = "To:"
    Const FromField As String = "From:"
    Const CCField As String = "CC:"
    Const BCCField As String = "BCC:"
    Const SpamTestsField As String = "X-Spam-Tests-Failed:"
    Const EnvField As String = "X-Envelope-To:"
    Const ReturnField As String = "Return-Path:"
    Const HeaderField As String = "All Headers"
    Const AttachmentFilenamesField As String = "Attachment Filenames"
    Const MessageField As String = "Message Body"
    ''' <summary>
    ''' These are the texts shown to the user. Rules store the short codes "cnt", "!cnt" and "mtch"
    ''' instead, and AddRuleToList and DisplaySelectedRule convert between the two forms. Only the
    ''' first two texts are put in cmbComparison, so a "mtch" rule can only come from a loaded file.
    ''' </summary>
    Const ContainsString As String = "Contains"
    Const DoesntContainString As String = "Doesn't Contain"
    Const MatchString As String = "Equals"
    ''' <summary>
    ''' Set while code fills combos or shows a rule, so the change handlers do not treat those
    ''' changes as user edits.
    ''' </summary>
    Dim SuppressChange As Boolean
    ''' <summary>
    ''' Set by user edits and cleared by every display, refresh or commit. LoseChangesOK prompts
    ''' only while it is True.
    ''' </summary>
    Dim Dirty As Boolean

    ''' <summary>
    ''' Classifies the message in place, working through ordered stages: the leading-TAB rejection,
    ''' a reset of the flags, the ignore list, four block lists, the user filters, the Bayes score
    ''' and the size limit. Any stage that exits leaves every later stage unrun. BayesCheck is
    ''' passed ByVal, so the filters clearing it affects only this call. When a statement fails, the
    ''' error is logged and Resume Next carries on with the statement after it.
    ''' </summary>
    Public Sub CheckMessage(ByRef Message As SJMail.clsMessage, ByVal BayesCheck As Boolean)
        On Error GoTo PROC_ERR
        Dim filterCol As clsFilter
        Dim FindString, comparison As String
        Dim index As Integer
        Dim cRule As clsRule
        Dim row, Script As String
        Dim CheckField As String
        Dim CheckString As String = ""
        Dim FromAccepted As Boolean
        Dim FromEmail As String
        Dim RecipEmail As String
        Dim FromName As String

        ' When From gives no address, the Sender field is tried instead, so both block checks and
        ' filters can still act on a message that only has a sender.
        FromEmail = SJMail.modMailSubs.ExtractEmail(Message.From)
        If FromEmail = "" Then
            FromEmail = SJMail.modMailSubs.ExtractEmail(Message.Sender)
        End If
        ' Only To_Email feeds the recipient block checks. CC and BCC addresses are never checked
        ' against those lists.
        RecipEmail = SJMail.modMailSubs.ExtractEmail(Message.To_Email)

        'Bug report 22/01/2007: If a message ends up in yMail with a TAB in
        ' the sender name, the pop3 server hangs trying to close the connection.
        ' But if the tab is deleted before the server connection is closed, it's OK
        ' I added this in to throw out any message with a TAB in the SenderName.
        FromName = SJMail.modMailSubs.ExtractName(Message.From)
        ' Only a tab in the first character is caught, so a name with a tab further in passes.
        ' This check runs before the reset below, so Ignored, Suspicious and BlockedRecip keep
        ' whatever values they already had.
        If Len(FromName) > 0 Then
            If Microsoft.VisualBasic.Left(FromName, 1) = vbTab Then
                FromAccepted = True
                Message.FilterReason = "TAB in sender name"
                Message.Deleted = True
                Message.Colour = BlockedColour
                Message.BlockedSender = True
                Exit Sub
            End If
        End If

        ' Resets the verdict so that a message checked a second time starts clean; every later
        ' stage only adds to these values. DestFolder is not reset here.
        Message.Colour = PassedColour
        Message.FilterReason = ""
        Message.Deleted = False
        Message.BlockedSender = False
        Message.BlockedRecip = False
        Message.Ignored = False
        Message.Suspicious = False

        ' The ignore list on the recipient outranks every block list and filter. The message is
        ' not deleted and gets no reason, and the Bayes and size stages are skipped as well.
        If cBlocked.Ignore(RecipEmail) Then
            FromAccepted = False
            Message.Colour = IgnoredColour
            Message.Ignored = True
            Exit Sub
        End If

        ' The sender list is checked before the domain list, so when both match, the reason shows
        ' "Sender Blocked".
        If cBlocked.BlockedSender(FromEmail) Then
            FromAccepted = True
            Message.FilterReason = "Sender Blocked"
            Message.Deleted = True
            Message.Colour = BlockedColour
            Message.BlockedSender = True
            Exit Sub
        End If

        If cBlocked.BlockedDomain(FromEmail) Then
            FromAccepted = True
            Message.FilterReason = "Domain Blocked"
            Message.Deleted = True
            Message.Colour = BlockedColour
            Message.BlockedSender = True
            Exit Sub
        End If

        If cBlocked.BlockedRecipDomain(RecipEmail) Then
            FromAccepted = True
            Message.FilterReason = "Recip Domain Blocked"
            Message.Deleted = True
            Message.Colour = BlockedColour
            Message.BlockedRecip = True
            Exit Sub
        End If

        ' The reason text extracts the address again from To_Email, which gives the same value as
        ' RecipEmail, followed by " Blocked".
        If cBlocked.BlockedRecipient(RecipEmail) Then
            FromAccepted = True
            Message.FilterReason = SJMail.modMailSubs.ExtractEmail(Message.To_Email) & " Blocked"
            Message.Deleted = True
            Message.Colour = BlockedColour
            Message.BlockedRecip = True
            Exit Sub
        End If

        'Go through each filter
        For Each filterCol In Me.colFilters
            row = ""
            ' Reset for each filter, so after the loop it holds the result of the last filter
            ' actually evaluated; the size stage depends on that value.
            FromAccepted = False

            index = 0
            'Get each rule in the filter
            For Each cRule In filterCol
                index = index + 1

                ' Upper-casing the field and lower-casing the comparison means the case used in
                ' the rules file does not affect the match.
                CheckField = UCase(cRule.Field)
                comparison = LCase(cRule.Comparison)
                FindString = cRule.FilterString
                Script = ""
                'Build up the relevant part of the script to eval
                'depending on which thing we are testing
                If CheckField = UCase(SubjectField) Then
                    CheckString = Message.Subject
                    Script = cHtml.CleanWord(CheckString)
                ElseIf CheckField = UCase(ToField) Then
                    CheckString = Message.To_Email
                ElseIf CheckField = UCase(FromField) Then
                    CheckString = Message.From
                    If CheckString = "" Then CheckString = Message.Sender
                ElseIf CheckField = UCase(EnvField) Then
                    CheckString = Message.XEnvelopeTo
                ElseIf CheckField = UCase(ReturnField) Then
                    CheckString = Message.ReturnPath
                ElseIf CheckField = UCase(HeaderField) Then
                    CheckString = Message.Headers
                ElseIf CheckField = UCase(CCField) Then
                    CheckString = Message.CC
                ElseIf CheckField = UCase(BCCField) Then
                    CheckString = Message.BCC
                ElseIf CheckField = UCase(SpamTestsField) Then
                    CheckString = Message.SpamTestsFailed
                ElseIf CheckField = UCase(AttachmentFilenamesField) Then
                    CheckString = Message.AttachmentFilenames
                ElseIf CheckField = UCase(MessageField) Then
                    ' A field name that matches none of these branches leaves CheckString holding
                    ' the previous rule's text, because the variable is declared outside both
                    ' loops and is set to "" only once.
                    CheckString = Message.StrippedBody
                End If

                If Script = "" Then Script = CheckString

                ' CompareMethod.Text makes the search ignore case. For example, FindString "free"
                ' against the subject "FREE offer" gives InStr = 1, so the rule matches. A match
                ' in either the raw text or the cleaned subject is enough.
                If comparison = "cnt" Then
                    If InStr(1, CheckString,
                       FindString, CompareMethod.Text) > 0 Or
                        InStr(1, Script, FindString, CompareMethod.Text) > 0 Then
                        FromAccepted = True
                    Else
                        FromAccepted = False
                    End If
                ElseIf comparison = "!cnt" Then
                    If InStr(1, CheckString, FindString, CompareMethod.Text) = 0 And
                        InStr(1, Script, FindString, CompareMethod.Text) = 0 Then
                        FromAccepted = True
                    Else
                        FromAccepted = False
                    End If
                End If

                ' The first rule that fails ends this filter, so later rules in it are not tested.
                If FromAccepted = False Then Exit For 'i.e. end ALL
            Next

            ' Each branch accepts the action value and, for the five older actions, the digit that
            ' LoadOldFilters converts from: "0" delete, "1" suspicious, "2" move, "3" allow and
            ' "4" save attachments. An action that matches no branch leaves the message unchanged.
            If FromAccepted = True Then
                If filterCol.Action = eAction.MoveToFolder Or filterCol.Action = "2" Then
                    'move to dest folder
                    If System.IO.Path.IsPathRooted(filterCol.DestFolder) Then
                        'Convert to a relative folder name
                        Message.DestFolder = filterCol.DestFolder.Substring(1)
                    Else
                        Message.DestFolder = filterCol.DestFolder
                    End If
                    Message.FilterReason = filterCol.FilterName & row
                    ' Clearing this lets the size limit still apply to a moved message, provided
                    ' this is the last filter evaluated.
                    FromAccepted = False

                    'Turn off the bayesian check, but allow further tests
                    BayesCheck = False
                    If filterCol.StopProcessing Then
                        Exit For
                    Else
                        ' Jumps to the Next of the outer loop, so later filters still run and can
                        ' overwrite DestFolder, the reason or other fields this filter set.
                        GoTo NextFilter
                    End If

                ElseIf filterCol.Action = eAction.SaveAttachments Or filterCol.Action = "4" Then
                    'save attachments to dest folder
                    Message.AttachmentsFolder = filterCol.DestFolder
                    FromAccepted = False

                    'Turn off the bayesian check, but allow further tests
                    BayesCheck = False
                    If filterCol.StopProcessing Then
                        Exit For
                    Else
                        GoTo NextFilter
                    End If

                ElseIf filterCol.Action = eAction.RunFile Then
                    'run file at Dest
                    Message.RunThisFile = filterCol.DestFolder
                    FromAccepted = False

                    'Turn off the bayesian check, but allow further tests
                    BayesCheck = False
                    If filterCol.StopProcessing Then
                        Exit For
                    Else
                        GoTo NextFilter
                    End If

                ElseIf filterCol.Action = eAction.TagEmail Then
                    'tag the email
                    Message.Tags = filterCol.DestFolder
                    FromAccepted = False

                    'Turn off the bayesian check, but allow further tests
                    BayesCheck = False
                    If filterCol.StopProcessing Then
                        Exit For
                    Else
                        GoTo NextFilter
                    End If

                ElseIf filterCol.Action = eAction.MarkRead Then
                    'mark as read
                    Message.Read = True
                    FromAccepted = False

                    'Turn off the bayesian check, but allow further tests
                    BayesCheck = False
                    If filterCol.StopProcessing Then
                        Exit For
                    Else
                        GoTo NextFilter
                    End If

                ElseIf filterCol.Action = eAction.AllowDownload Or filterCol.Action = "3" Then
                    'Allow download
                    Message.Colour = PassedColour
                    Message.Deleted = False
                    Message.FilterReason = filterCol.FilterName & row

                    'Turn off the bayesian sender checks
                    FromAccepted = False

                    ' This action turns off the Bayes check only when the filter also stops
                    ' processing. Otherwise the Bayes stage can still mark the message as spam
                    ' afterwards.
                    If filterCol.StopProcessing Then
                        'Turn off the bayes check
                        BayesCheck = False
                        Exit For
                    Else
                        GoTo NextFilter
                    End If

                ElseIf filterCol.Action = eAction.Suspicious Or filterCol.Action = "1" Then
                    'Mark Suspicious
                    Message.Colour = SuspiciousColour
                    Message.FilterReason = filterCol.FilterName & row
                    Message.Suspicious = True
                    Message.TagAsSpam()
                    ' The plain InStr here is case-sensitive, so a subject that already holds
                    ' "SPAM:" anywhere, for example "Re: SPAM: offer", is left alone, while "spam:
                    ' offer" gets a second prefix.
                    If InStr(Message.Subject, "SPAM:") = 0 Then Message.Subject = "SPAM: " & Message.Subject

                    'Don't pick up in bayes check, but allow further filters to apply
                    FromAccepted = False

                    If filterCol.StopProcessing Then
                        'Turn off the bayes check
                        BayesCheck = False
                        Exit For
                    Else
                        GoTo NextFilter
                    End If

                ElseIf filterCol.Action = eAction.DeleteFromServer Or filterCol.Action = "0" Then
                    'Delete
                    Message.Deleted = True
                    Message.FilterReason = filterCol.FilterName & row
                    Message.Colour = SpamColour
                    If filterCol.StopProcessing Then
                        'Turn off the bayes check
                        BayesCheck = False
                        Exit For
                    End If

                End If
            End If
NextFilter:
        Next

        ' Runs only when no routing filter matched and no stopping filter cleared the flag.
        ' DestFolder is emptied first, so only a spam verdict from this stage can route the
        ' message.
        If BayesCheck = True Then
            Message.DestFolder = ""
            Message.Bayes = fBayes.Spamminess(Message, False)
            ' A reason from a filter takes priority, and the score is shown only when no filter
            ' gave one.
            If Message.FilterReason = "" Then Message.FilterReason = "Bayes: " & Message.Bayes

            ' SpamCutoff is tested first, so a score that clears both thresholds is treated as
            ' spam rather than suspicious. Both branches exit, which skips the size stage.
            If Message.Bayes >= SpamCutoff Then
                Message.Colour = SpamColour
                ' A header-only message is marked for deletion instead of being sent to the
                ' SpamBayes folder.
                If Message.HeaderOnly Then
                    Message.Deleted = True
                Else
                    Message.DestFolder = "SpamBayes" & Lorbeto.modGlobals.SEPCHAR
                End If
                Exit Sub
            ElseIf Message.Bayes >= SaveToSpamFolderScore Then
                Message.Suspicious = True
                Message.Colour = SuspiciousColour
                Message.DestFolder = "SpamBayes" & Lorbeto.modGlobals.SEPCHAR
                Exit Sub
            End If
        Else
            ' Zeroed so that a score from an earlier check of this message does not remain.
            Message.Bayes = 0
        End If

        MaxMailSize = cSettings.sGet("MaxMailSize", 0)
        ' Applies only when the last evaluated filter left FromAccepted False. An oversized
        ' message is marked Ignored and grey instead of being deleted.
        If Not FromAccepted And MaxMailSize > 0 Then
            If Message.Size > MaxMailSize Then
                Message.Colour = Drawing.Color.LightGray
                Message.Ignored = True
                Message.FilterReason = "Over " & MaxMailSize & "Kb"
                Exit Sub
            End If
        End If

        Exit Sub
' Resume Next returns to the statement after the failing one, so a failure inside a rule continues
' with whatever values the variables already hold.
PROC_ERR:
        cLog.AddAction(Err, MethodBase.GetCurrentMethod)
        Resume Next

    End Sub


    ''' <summary>
    ''' Any typing in the field box counts as an unsaved edit, unless SuppressChange shows that code
    ''' is making the change.
    ''' </summary>
    Private Sub cmbField_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbField.TextChanged
        If IsInitializing Then Exit Sub
        If SuppressChange Then Exit Sub
        Me.Dirty = True
    End Sub

    Private Sub cmbField_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbField.SelectedIndexChanged
        If IsInitializing Then Exit Sub
        If SuppressChange Then Exit Sub
        Me.Dirty = True
    End Sub

    ''' <summary>
    ''' Shows the folder list only for the move action and the text box only for save, run and tag,
    ''' and hides both for every other action. The text box is emptied here, so DisplayFilter sets
    ''' its text only after it has set the index.
    ''' </summary>
    Private Sub cmbWhenMatched_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbWhenMatched.SelectedIndexChanged
        If IsInitializing Then Exit Sub
        On Error GoTo PROC_ERR

        If SuppressChange Then Exit Sub

        cDelay.RegularDoEvents()

        Me.cmbMailFolders.Visible = False
        Me.txtDestFolder.Visible = False

        ' Every item in this combo is a clsItemData added by AddToList, so the cast gives the
        ' action value.
        Dim cur As clsItemData = Me.cmbWhenMatched.SelectedItem

        If Not cur Is Nothing Then
            If cur.eWhat = eAction.MoveToFolder Then
                Me.cmbMailFolders.Visible = True
            ElseIf cur.eWhat = eAction.SaveAttachments Or cur.eWhat = eAction.RunFile Or
                cur.eWhat = eAction.TagEmail Then
                Me.txtDestFolder.Visible = True
                Me.txtDestFolder.Text = ""
            End If
        End If
        cDelay.RegularDoEvents()

        Exit Sub
PROC_ERR:
        cLog.AddAction(Err, MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Moves the focused filter to the last position. ListView indexes start at 0 and collection
    ''' positions at 1, hence the +1.
    ''' </summary>
    Private Sub cmdBottom_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBottom.Click
        Dim intPoint, NewPosn As Integer

        If Not LoseChangesOK() Then Exit Sub

        If Me.ListView1.FocusedItem Is Nothing Then Exit Sub

        intPoint = Me.ListView1.FocusedItem.Index + 1

        NewPosn = Me.ListView1.Items.Count
        If NewPosn > Me.ListView1.Items.Count Then NewPosn = Me.ListView1.Items.Count

        MoveFilterFromTo(intPoint, NewPosn)

    End Sub

    ''' <summary>
    ''' The filter to remove is found by the name in txtFilterName, not by the focused row, so an
    ''' edited name removes nothing. The deletion is saved to the file straight away.
    ''' </summary>
    Private Sub cmdDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDelete.Click
        On Error GoTo PROC_ERR
        Dim Pos As Short
        Dim strFilter As String

        If Me.ListView1.FocusedItem Is Nothing Then Exit Sub

        Pos = Me.ListView1.FocusedItem.Index
        strFilter = Me.txtFilterName.Text

        If Me.colFilters.Contains(strFilter) Then
            Me.colFilters.Remove(strFilter)
        End If

        SaveFilters(Me.FilterFile)
        Me.ClearFilterDisplay()

        ' Focus is set on the old rows before RefreshFilterList rebuilds them, so the position it
        ' saves and restores is the row at the deleted filter's place, or the last row when the
        ' deleted filter was last.
        If Me.ListView1.Items.Count > 0 Then
            If Pos >= Me.ListView1.Items.Count Then
                Me.ListView1.FocusedItem = Me.ListView1.Items(Me.ListView1.Items.Count - 1)
            Else
                Me.ListView1.FocusedItem = Me.ListView1.Items(Pos)
            End If
        End If

        Me.ClearFilterDisplay()
        RefreshFilterList()
        Me.Dirty = False

        Exit Sub
PROC_ERR:
        cLog.AddAction(Err, MethodBase.GetCurrentMethod)
        Resume Next
    End Sub
    ''' <summary>
    ''' Moves the focused filter one place down. It does nothing when the filter is already last,
    ''' because intNew would then exceed the count.
    ''' </summary>
    Private Sub cmdDown_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDown.Click
        Dim intPoint, intNew As Integer

        If Not LoseChangesOK() Then Exit Sub

        If Me.ListView1.FocusedItem Is Nothing Then Exit Sub
        intPoint = Me.ListView1.FocusedItem.Index + 1
        intNew = intPoint + 1
        If intNew > Me.ListView1.Items.Count Then Exit Sub

        MoveFilterFromTo(intPoint, intNew)

    End Sub


    ''' <summary>
    ''' The target is clamped to the end. For example, a focused index of 45 out of 50 gives
    ''' intPoint 46 and intNew 56, which becomes 50.
    ''' </summary>
    Private Sub cmdDown10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDown10.Click
        Dim intPoint, intNew As Integer

        If Not LoseChangesOK() Then Exit Sub

        If Me.ListView1.FocusedItem Is Nothing Then Exit Sub
        intPoint = Me.ListView1.FocusedItem.Index + 1
        intNew = intPoint + 10
        If intNew > Me.ListView1.Items.Count Then intNew = Me.ListView1.Items.Count

        MoveFilterFromTo(intPoint, intNew)

    End Sub


    ''' <summary>
    ''' Only the name box is changed. The copy comes into being when AddUpdateFilter stores the
    ''' rules under this new key, so the original filter stays as it is.
    ''' </summary>
    Private Sub cmdDuplicate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDuplicate.Click
        Dim sFilter As String

        sFilter = "Copy of " & Me.txtFilterName.Text
        Me.txtFilterName.Text = sFilter
        Me.PanelUpper.Enabled = False
        Me.PanelFilter.Enabled = True
        Me.Dirty = True

    End Sub


    Private Sub cmdExitWithoutSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If ForceExitForm() Then ExitForm()
    End Sub

    ''' <summary>
    ''' True when there are no unsaved edits or the user agrees to lose them.
    ''' </summary>
    Private Function ForceExitForm() As Boolean

        If Not LoseChangesOK() Then
            Return False
        Else
            Return True
        End If

    End Function

    Private Sub cmdExportSharedFilters_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ExportFilters()
    End Sub

    Private Sub cmdFind_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFind.Click
        On Error GoTo PROC_ERR

        If Not LoseChangesOK() Then Exit Sub
        SearchString(1)

        Exit Sub
PROC_ERR:
        cLog.AddAction(Err, MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' First is a 1-based position in colFilters, and the matching ListView row is intRow - 1. The
    ''' name search ignores case. When nothing matches, the focus stays where it was.
    ''' </summary>
    Private Sub SearchString(ByVal First As Short)
        On Error GoTo PROC_ERR

        Dim intRow As Short
        For intRow = First To Me.colFilters.Count
            If InStr(1, LCase(Me.colFilters(intRow).FilterName),
                 LCase(Me.txtSearchString.Text),
                  CompareMethod.Text) > 0 Then
                Me.ListView1.FocusedItem = Me.ListView1.Items(intRow - 1)
                ' Scrolling to the last row first and then to the row after the match makes
                ' EnsureVisible bring that area in from above, so the match is shown near the top
                ' instead of at the bottom edge.
                Me.ListView1.Items(Me.ListView1.Items.Count - 1).EnsureVisible()
                Me.ListView1.Items(intRow).EnsureVisible()
                Exit Sub
            End If
        Next

        Exit Sub
PROC_ERR:
        cLog.AddAction(Err, MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Reads the chosen file into a temporary collection, merges in only the names not already
    ''' present, then saves and redraws. A cancelled dialog changes nothing. On error the cursor is
    ''' restored and nothing is logged.
    ''' </summary>
    Private Sub ImportFilters()
        On Error GoTo PROC_ERR
        Dim TmpColl As New Collection
        Dim sFile As String

        sFile = cFileSel.AskForFilename("Import File", SETTINGSFOLDER, "*.txt")

        If sFile <> "" Then
            cSubs.BusyMouse()

            LoadOldFilters(TmpColl, sFile, False)

            MergeFilters(TmpColl, colFilters)

            SaveFilters(Me.FilterFile)
            RefreshFilterList()

            cSubs.NormalMouse()
        End If

        Exit Sub
PROC_ERR:
        cSubs.NormalMouse()
    End Sub

    Private Sub cmdNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNext.Click
        On Error GoTo PROC_ERR

        If Not LoseChangesOK() Then Exit Sub

        If Me.ListView1.FocusedItem Is Nothing Then
            SearchString(1)
        Else
            ' The search starts at the row after the focused one (1-based Index + 2) and wraps to
            ' the start from the last row.
            If Me.ListView1.FocusedItem.Index + 1 < Me.ListView1.Items.Count Then
                SearchString(Me.ListView1.FocusedItem.Index + 2)
            Else
                SearchString(1)
            End If
        End If

        Exit Sub
PROC_ERR:
        cLog.AddAction(Err, MethodBase.GetCurrentMethod)
        Resume Next
    End Sub
    ''' <summary>
    ''' Moves the focused filter to position 1, which is the first filter CheckMessage tries.
    ''' </summary>
    Private Sub cmdTop_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdTop.Click
        If Not LoseChangesOK() Then Exit Sub

        If Me.ListView1.FocusedItem Is Nothing Then Exit Sub
        MoveFilterFromTo(Me.ListView1.FocusedItem.Index + 1, 1)

    End Sub

    ''' <summary>
    ''' Moves the focused filter one place up. It does nothing on the first row, where intNew would
    ''' be 0.
    ''' </summary>
    Private Sub cmdUp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdUp.Click
        Dim intPoint, intNew As Integer

        If Not LoseChangesOK() Then Exit Sub

        If Me.ListView1.FocusedItem Is Nothing Then Exit Sub
        intPoint = Me.ListView1.FocusedItem.Index + 1
        intNew = intPoint - 1
        If intNew > 0 Then
            MoveFilterFromTo(intPoint, intNew)
        End If

    End Sub

    ''' <summary>
    ''' Moves the filter up ten places, clamped to position 1; for example, position 4 gives -6,
    ''' which becomes 1.
    ''' </summary>
    Private Sub cmdUp10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdUp10.Click
        Dim intPoint, intNew As Integer

        If Not LoseChangesOK() Then Exit Sub

        If Me.ListView1.FocusedItem Is Nothing Then Exit Sub
        intPoint = Me.ListView1.FocusedItem.Index + 1
        intNew = intPoint - 10
        If intNew <= 0 Then intNew = 1

        MoveFilterFromTo(intPoint, intNew)

    End Sub

    ''' <summary>
    ''' Saves to the file and returns to list mode only when the edit passed validation and was
    ''' stored in colFilters.
    ''' </summary>
    Private Sub cmdUpdate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdUpdate.Click
        If AddUpdateFilter() Then
            SaveFilters(Me.FilterFile)
            Me.PanelUpper.Enabled = True
            Me.PanelFilter.Enabled = False
        End If
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Only a close by the user goes through the lose-changes prompt and stores the window
    ''' settings. A close for any other reason skips both.
    ''' </summary>
    Private Sub frmFilters_FormClosing(sender As Object, e As Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            If Not ForceExitForm() Then
                e.Cancel = True
            Else
                ExitForm()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Restores the saved window layout under the key "colFilters", then widens the single list
    ''' column to fill the control.
    ''' </summary>
    Private Sub frmFilters_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error GoTo PROC_ERR
        Me.Icon = My.Resources.yMail_BlueYIco
        cLang.TranslateForm(Me)

        cSettings.ReadWindowSettings("colFilters", Me, 1)
        Me.ListView1.Columns(0).Width = ListView1.Width

        Exit Sub
PROC_ERR:
        cLog.AddAction(Err, MethodBase.GetCurrentMethod)
        Resume Next
    End Sub


    ''' <summary>
    ''' The order of the items added here fixes the SelectedIndex values that DisplayFilter uses: 0
    ''' to 4 for local actions and 0 to 2 for server actions. The last two fields are only offered
    ''' for local filters. SuppressChange is held for the whole fill.
    ''' </summary>
    Private Sub FillCombos(ByVal LocalFilters As Boolean)
        On Error GoTo PROC_ERR

        SuppressChange = True
        Me.cmbField.Items.Clear()
        Me.cmbComparison.Items.Clear()

        Me.cmbField.Items.Add(ToField)
        Me.cmbField.Items.Add(CCField)
        Me.cmbField.Items.Add(BCCField)
        Me.cmbField.Items.Add(SubjectField)
        Me.cmbField.Items.Add(FromField)
        Me.cmbField.Items.Add(ReturnField)
        Me.cmbField.Items.Add(SpamTestsField)
        Me.cmbField.Items.Add(EnvField)
        Me.cmbField.Items.Add(HeaderField)
        If LocalFilters Then
            Me.cmbField.Items.Add(AttachmentFilenamesField)
            Me.cmbField.Items.Add(MessageField)
        End If

        Me.cmbComparison.Items.Add(ContainsString)
        Me.cmbComparison.Items.Add(DoesntContainString)

        Me.cmbField.SelectedIndex = 0
        Me.cmbComparison.SelectedIndex = 0

        Me.cmbMailFolders.Items.Clear()
        Me.cmbWhenMatched.Items.Clear()

        If Not LocalFilters Then
            AddToList("Delete from server", eAction.DeleteFromServer)
            AddToList("Mark as suspicious", eAction.Suspicious)
            AddToList("Allow download of message", eAction.AllowDownload)
            Me.cmbMailFolders.Visible = False
        Else
            AddToList("When downloading, move to folder", eAction.MoveToFolder)
            AddToList("Save attachments to ...", eAction.SaveAttachments)
            AddToList("Run the following file ...", eAction.RunFile)
            AddToList("Tag the email with ...", eAction.TagEmail)
            AddToList("Mark as read", eAction.MarkRead)
            Me.cmbMailFolders.Visible = True
        End If
        ' Because SuppressChange is still True, the change handler returns early, so the folder
        ' list's visibility comes from the lines above and txtDestFolder is left as it was.
        Me.cmbWhenMatched.SelectedIndex = 0
        cFolderSubs.FillFolderCombo(Me.cmbMailFolders)

        SuppressChange = False
        Exit Sub
PROC_ERR:
        cLog.AddAction(Err, MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' The item's ToString returns Title, which is what the combo displays; eWhat is what
    ''' AddUpdateFilter stores.
    ''' </summary>
    Private Sub AddToList(ByVal strTitle As String, ByVal Action As eAction)
        Dim itmX As New clsItemData
        itmX.Title = strTitle
        itmX.eWhat = Action
        Me.cmbWhenMatched.Items.Add(itmX)
    End Sub

    ''' <summary>
    ''' LocalFilters chooses between LocalRules.txt and Rules.txt. The collection is cleared before
    ''' loading, so filters from the other file do not remain. The block lists are reloaded at the
    ''' same time.
    ''' </summary>
    Public Sub ReloadFilters(ByVal LocalFilters As Boolean)
        On Error GoTo PROC_ERR

        If LocalFilters Then
            FilterFile = System.IO.Path.Combine(FILTERFOLDER, "LocalRules.txt")
        Else
            FilterFile = System.IO.Path.Combine(FILTERFOLDER, "Rules.txt")
        End If
        LoadFilters(colFilters, FilterFile, True)

        cBlocked.ReloadFilters()

        Exit Sub
PROC_ERR:
        cLog.AddAction(Err, MethodBase.GetCurrentMethod)
        Resume Next
    End Sub


    ''' <summary>
    ''' Sets the caption and the choices for the filter set already in colFilters. It does not load
    ''' a file, so ReloadFilters decides which rules are shown.
    ''' </summary>
    Public Sub DisplayFilters(ByVal LocalFilters As Boolean)
        On Error GoTo PROC_ERR

        If LocalFilters Then
            Me.Text = "These filters will move inbound messages to selected folders"
            MaxMailSize = 0
        Else
            Me.Text = "These filters will delete spam based on header fields"
            MaxMailSize = cSettings.sGet("MaxMailSize", 0)
        End If

        FillCombos(LocalFilters)
        RefreshFilterList()

        Exit Sub
PROC_ERR:
        cLog.AddAction(Err, MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    Private Sub LoadFilters(ByRef FilterCollection As Collection, ByVal Filename As String, ByVal ClearFirst As Boolean)
        LoadOldFilters(FilterCollection, Filename, ClearFirst)
    End Sub

    ''' <summary>
    ''' Reads the rules file line by line. A "Filtername" line commits the filter built so far and
    ''' starts a new one. A "FilterField" line starts a new rule, and the comparison, string and OR
    ''' lines that follow fill in that latest rule. Action, dest and stop lines apply to the current
    ''' filter, and unknown keys are ignored.
    ''' </summary>
    Private Sub LoadOldFilters(ByRef FilterCollection As Collection, ByVal Filename As String, ByVal ClearFirst As Boolean)
        On Error GoTo PROC_ERR
        Dim HadContent As Boolean
        Dim Exists As Boolean


        ' ByRef lets a Nothing argument be replaced by a new collection that the caller then sees.
        If FilterCollection Is Nothing Then FilterCollection = New Collection

        If ClearFirst Then
            FilterCollection.Clear()
        End If

        ' A missing file leaves the collection as it is, which is empty when ClearFirst was set.
        If Not cFile.FileExists(Filename) Then Exit Sub

        Dim TmpCol As New clsFilter
        Dim TmpRule As New clsRule
        Dim Filenum As Short = FreeFile()
        Dim Buffer As String
        Dim CheckVar() As String
        Dim Instruction As String
        FileOpen(Filenum, Filename, OpenMode.Input, OpenAccess.[Default], OpenShare.[Default], -1)
        Do While Not EOF(Filenum)
            Buffer = LineInput(Filenum)
            ' Each line is "Key, value" split at the first ", ", so a value may hold ", " too. For
            ' example, "FilterString, a, b" loads as "a, b".
            CheckVar = Split(Buffer, ", ", 2)
            If LCase(CheckVar(0)) = "filtername" Then
                ' When importing without clearing, a name is compared with the form's colFilters,
                ' so a name that is already loaded is dropped.
                If HadContent Then
                    If Not ClearFirst Then
                        Exists = False
                        If colFilters.Contains(TmpCol.FilterName) Then
                            Exists = True
                        End If

                        If Not Exists Then
                            FilterCollection.Add(TmpCol, TmpCol.FilterName)
                        End If
                    Else
                        ' A name repeated within the file raises on Add with a duplicate key, and
                        ' the error handler then closes the file, ending the load.
                        FilterCollection.Add(TmpCol, TmpCol.FilterName)
                    End If
                End If

                TmpCol = New clsFilter
                TmpCol.FilterName = CheckVar(1)
                HadContent = True
            ElseIf LCase(CheckVar(0)) = "filterfield" Then
                TmpRule = New clsRule
                ' The rule is attached before its fields are set. The lines that follow fill it in
                ' through TmpRule, which refers to the same object.
                TmpCol.AddRule(TmpRule)
                TmpRule.Field = Trim(CheckVar(1))
            ElseIf LCase(CheckVar(0)) = "filtercomparison" Then
                TmpRule.Comparison = Trim(CheckVar(1))
            ElseIf LCase(CheckVar(0)) = "filterstring" Then
                TmpRule.FilterString = Trim(CheckVar(1))
            ElseIf LCase(CheckVar(0)) = "filteror" Then
                TmpRule.isOr = CheckVar(1)
            ElseIf LCase(CheckVar(0)) = "filteraction" Then
                TmpCol.Action = Trim(CheckVar(1))
                'Convert old integer action values to strings
                Instruction = TmpCol.Action
                ' Turns the older digit codes into the action values, so files saved in either
                ' form load to the same result.
                Select Case Instruction
                    Case "0"
                        TmpCol.Action = CStr(eAction.DeleteFromServer)
                    Case "1"
                        TmpCol.Action = CStr(eAction.Suspicious)
                    Case "2" 'move to dest folder
                        TmpCol.Action = CStr(eAction.MoveToFolder)
                    Case "3" 'allow download
                        TmpCol.Action = CStr(eAction.AllowDownload)
                    Case "4" 'save attachments
                        TmpCol.Action = CStr(eAction.SaveAttachments)
                End Select
            ElseIf LCase(CheckVar(0)) = "filterdest" Then
                TmpCol.DestFolder = CheckVar(1)
            ElseIf LCase(CheckVar(0)) = "filterstop" Then
                ' SaveFilters writes this as CInt of a Boolean, "-1" for True and "0" for False,
                ' and both convert straight back.
                TmpCol.StopProcessing = CheckVar(1)
            End If
        Loop
        ' This commits the last filter, which has no following Filtername line to trigger it. An
        ' empty file has none, so no nameless filter is added.
        If HadContent Then
            FilterCollection.Add(TmpCol, TmpCol.FilterName)
        End If

        FileClose(Filenum)

        Exit Sub
' The handler has no Resume, so a line that fails, such as a known key with no ", " in it, ends
' the load. Filters already added stay.
PROC_ERR:
        FileClose(Filenum)
        cLog.AddAction(Err, MethodBase.GetCurrentMethod)
    End Sub

    ''' <summary>
    ''' Rebuilds the list from colFilters, using each filter name as both the row key and its text,
    ''' then shows the focused filter. DisplaySelected clears Dirty and returns the form to list
    ''' mode.
    ''' </summary>
    Private Sub RefreshFilterList()
        On Error GoTo PROC_ERR

        Dim cCol As clsFilter
        'Save the position of the focuseditem
        Dim cPos As New Lorbeto.clsListPos(Me.ListView1)

        Me.ListView1.SuspendLayout()

        Me.ListView1.Items.Clear()
        Me.Dirty = False

        For Each cCol In Me.colFilters
            Me.ListView1.Items.Add(cCol.FilterName, cCol.FilterName, "")
        Next
        Me.Dirty = False

        Me.ListView1.ResumeLayout()
        cPos.Restore(Me.ListView1)

        DisplaySelected()

        Exit Sub
PROC_ERR:
        cLog.AddAction(Err, MethodBase.GetCurrentMethod)
        Resume Next
    End Sub
    ''' <summary>
    ''' Writes the same key/value lines that LoadOldFilters reads: a Filtername line, then four
    ''' lines per rule, then the action, destination and stop lines. For example, a stopping filter
    ''' "Ads" with one rule writes seven lines, ending with "FilterStop, -1".
    ''' </summary>
    Private Sub SaveFilters(ByVal Filename As String)
        On Error GoTo PROC_ERR
        Dim cCol As clsFilter
        Dim cRule As clsRule
        Dim sb As New Text.StringBuilder

        For Each cCol In Me.colFilters
            sb.AppendLine("Filtername, " & cCol.FilterName)
            For Each cRule In cCol
                sb.AppendLine("FilterField, " & cRule.Field)
                sb.AppendLine("FilterComparison, " & cRule.Comparison)
                sb.AppendLine("FilterString, " & cRule.FilterString)
                sb.AppendLine("FilterOR, " & CStr(CInt(cRule.isOr)))
            Next
            sb.AppendLine("FilterAction, " & cCol.Action)
            sb.AppendLine("FilterDest, " & cCol.DestFolder)
            sb.AppendLine("FilterStop, " & CStr(CInt(cCol.StopProcessing)))
        Next

        cFile.SaveTextFile(Filename, sb.ToString, False)

        Exit Sub
PROC_ERR:
        cLog.AddAction(Err, MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Looks up the filter by the focused row's text. When nothing is focused the display is just
    ''' cleared.
    ''' </summary>
    Private Sub DisplaySelected()
        ClearFilterDisplay()

        If Me.ListView1.FocusedItem Is Nothing Then Exit Sub

        If Me.colFilters.Contains(Me.ListView1.FocusedItem.Text) Then
            Dim cCol As clsFilter = Me.colFilters(Me.ListView1.FocusedItem.Text)
            DisplayFilter(cCol)
        End If

        Me.PanelUpper.Enabled = True
        Me.PanelFilter.Enabled = False
        Me.Dirty = False

    End Sub

    ''' <summary>
    ''' ListRules.Clear removes the columns as well as the rows, so three blank columns are added
    ''' back each time.
    ''' </summary>
    Private Sub DisplayFilter(ByVal cFilter As clsFilter)
        On Error GoTo PROC_ERR
        Dim i As Short
        Dim cRule As clsRule

        Me.txtFilterName.Text = cFilter.FilterName
        Me.ListRules.Clear()

        For i = 1 To 3
            Me.ListRules.Columns.Add("")
        Next
        Me.ListRules.GridLines = True

        If cFilter.StopProcessing Then
            Me.chkStopProcessing.CheckState = CheckState.Checked
        Else
            Me.chkStopProcessing.CheckState = CheckState.Unchecked
        End If
        Me.txtFilterString.Text = ""
        Me.cmbComparison.SelectedIndex = 0
        Me.cmbField.SelectedIndex = 0
        cmdDel.Enabled = False

        If cFilter.RuleCount > 0 Then
            cmdDel.Enabled = True

            For Each cRule In cFilter
                AddRuleToList(cRule)
            Next

            ' These indexes depend on the order used in FillCombos. Local and server actions share
            ' the indexes 0 to 2 because each list is filled only for its own kind of filter.
            Select Case cFilter.Action
                Case eAction.MoveToFolder
                    Me.cmbWhenMatched.SelectedIndex = 0
                    FindMailFolder(cFilter.DestFolder)
                    Me.txtDestFolder.Visible = False
                    Me.cmbMailFolders.Visible = True
                Case eAction.SaveAttachments
                    Me.cmbWhenMatched.SelectedIndex = 1
                    ' The index change above runs the handler that clears txtDestFolder, so the
                    ' text has to be set after it.
                    Me.txtDestFolder.Text = cFilter.DestFolder
                    Me.cmbMailFolders.Visible = False
                    Me.txtDestFolder.Visible = True
                Case eAction.RunFile
                    Me.cmbWhenMatched.SelectedIndex = 2
                    Me.txtDestFolder.Text = cFilter.DestFolder
                    Me.cmbMailFolders.Visible = False
                    Me.txtDestFolder.Visible = True
                Case eAction.TagEmail
                    Me.cmbWhenMatched.SelectedIndex = 3
                    Me.txtDestFolder.Text = cFilter.DestFolder
                    Me.txtDestFolder.Visible = True
                    Me.cmbMailFolders.Visible = False
                Case eAction.MarkRead
                    Me.cmbWhenMatched.SelectedIndex = 4
                    Me.txtDestFolder.Visible = False
                    Me.cmbMailFolders.Visible = False

                Case eAction.DeleteFromServer
                    Me.cmbWhenMatched.SelectedIndex = 0
                Case eAction.Suspicious
                    Me.cmbWhenMatched.SelectedIndex = 1
                Case eAction.AllowDownload
                    Me.cmbWhenMatched.SelectedIndex = 2
            End Select
            ' Focusing the first rule fills the field, comparison and text boxes with it.
            Me.ListRules.FocusedItem = Me.ListRules.Items(0)
            DisplaySelectedRule()
        Else
            cLog.AddAction("Rule " & cFilter.FilterName & " has no parameters", "", "")
        End If
        For i = 1 To 3
            Me.ListRules.Columns(i - 1).AutoResize(System.Windows.Forms.ColumnHeaderAutoResizeStyle.ColumnContent)
        Next
        Exit Sub
PROC_ERR:
        cLog.AddAction(Err, MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' The visible sub-item text is the label, and its Tag holds the rule code that ListItemToRule
    ''' reads back. An unknown code gets an empty sub-item with no Tag.
    ''' </summary>
    Private Function AddRuleToList(ByVal cRule As clsRule) As Boolean
        Dim li As ListViewItem
        Dim lsi As ListViewItem.ListViewSubItem

        Try
            li = Me.ListRules.Items.Add(cRule.Field)
            Select Case cRule.Comparison
                Case "cnt"
                    lsi = li.SubItems.Add(ContainsString)
                    lsi.Tag = "cnt"
                Case "!cnt"
                    lsi = li.SubItems.Add(DoesntContainString)
                    lsi.Tag = "!cnt"
                Case "mtch"
                    lsi = li.SubItems.Add(MatchString)
                    lsi.Tag = "mtch"
                Case Else
                    li.SubItems.Add("")
            End Select
            li.SubItems.Add(cRule.FilterString)
            Me.ListRules.Refresh()
            AddRuleToList = True
            cmdDel.Enabled = True
        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Builds a rule from the code stored in the Tag, not the label. isOr is not set here, so rules
    ''' made in the editor keep clsRule's default.
    ''' </summary>
    Private Function ListItemToRule(ByVal ListItem As ListViewItem) As clsRule
        Dim cFilter As New clsRule

        cFilter.Field = ListItem.Text
        cFilter.Comparison = CStr(ListItem.SubItems(1).Tag)
        cFilter.FilterString = ListItem.SubItems(2).Text

        Return cFilter
    End Function


    ''' <summary>
    ''' Prepares a blank filter, with StopProcessing checked by default and the first action
    ''' selected. Selecting the first action runs the action handler, which updates which
    ''' destination control is visible.
    ''' </summary>
    Sub ClearFilterDisplay()
        Me.txtFilterString.Text = ""
        Me.txtFilterName.Text = ""
        Me.chkStopProcessing.CheckState = CheckState.Checked
        Me.cmbWhenMatched.SelectedIndex = 0
        Me.ListRules.Items.Clear()
        Me.Dirty = False

    End Sub

    ''' <summary>
    ''' Checks for a name and at least one rule, then builds a new filter from the rows in the
    ''' editor. Any filter with the same name is removed and the new one is added at the end, so
    ''' updating a filter moves it to the last place in the evaluation order. Renaming a filter adds
    ''' a new entry and keeps the old one. The file is not saved here.
    ''' </summary>
    Private Function AddUpdateFilter() As Boolean
        On Error GoTo PROC_ERR

        Dim bRet As Boolean = False
        If Me.txtFilterName.Text = "" Then
            MsgBox("Please supply a name for this filter")
            Return bRet
        End If

        If Me.ListRules.Items.Count = 0 Then
            MsgBox("Your filter has no rules! Please add at least one rule before trying to save.")
            Return bRet
        End If

        Dim cCol As New clsFilter
        Dim li As ListViewItem

        For Each li In Me.ListRules.Items
            cCol.AddRule(ListItemToRule(li))
        Next

        cCol.FilterName = Me.txtFilterName.Text
        Dim citm As clsItemData = Me.cmbWhenMatched.SelectedItem
        If Not citm Is Nothing Then
            cCol.Action = CStr(citm.eWhat)
        End If
        If cCol.Action = eAction.MoveToFolder Then
            cCol.DestFolder = Me.cmbMailFolders.Text
        ElseIf cCol.Action = eAction.SaveAttachments Then
            ' Save-attachment targets get a trailing separator, while run and tag targets keep the
            ' text exactly as typed.
            cCol.DestFolder = cFile.AddSlashIfMissing(Me.txtDestFolder.Text)
        ElseIf cCol.Action = eAction.RunFile Then
            cCol.DestFolder = Me.txtDestFolder.Text
        ElseIf cCol.Action = eAction.TagEmail Then
            cCol.DestFolder = Me.txtDestFolder.Text
        Else
            cCol.DestFolder = ""
        End If
        ' Any state other than Unchecked, including Indeterminate, counts as True.
        If Me.chkStopProcessing.CheckState Then
            cCol.StopProcessing = True
        Else
            cCol.StopProcessing = False
        End If

        If Me.colFilters.Contains(cCol.FilterName) Then
            Me.colFilters.Remove(cCol.FilterName)
        End If

        Me.colFilters.Add(cCol, cCol.FilterName)
        bRet = True
        Me.Dirty = False

        RefreshFilterList()

        Return bRet

' Raises the error again with the same number and text, so the caller sees the failure instead of
' a False result.
PROC_ERR:
        Err.Raise(Err.Number, , Err.Description)
    End Function


    Private Sub txtFilterName_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtFilterName.TextChanged
        If IsInitializing Then Exit Sub
        Me.Dirty = True
    End Sub

    Private Sub txtText_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If IsInitializing Then Exit Sub
        Me.Dirty = True
    End Sub

    ''' <summary>
    ''' Selects the folder whose text matches exactly, and otherwise the inbox. When neither exists,
    ''' SelectedIndex stays at -1.
    ''' </summary>
    Private Sub FindMailFolder(ByVal StringToFind As String)

        Me.cmbMailFolders.SelectedIndex = Me.cmbMailFolders.FindStringExact(StringToFind)
        If Me.cmbMailFolders.SelectedIndex < 0 Then
            Me.cmbMailFolders.SelectedIndex = Me.cmbMailFolders.FindStringExact(Lorbeto.modGlobals.SEPCHAR & "inbox" & Lorbeto.modGlobals.SEPCHAR)
        End If

    End Sub

    ''' <summary>
    ''' Adds each incoming filter whose trimmed name is not already a key, keeping its original name
    ''' as the key, and then empties the input. Keys ignore case, so the UCase has no effect on the
    ''' lookup but the Trim does: " Spam" is skipped when "Spam" already exists.
    ''' </summary>
    Private Sub MergeFilters(ByRef Inputcol As Collection, ByRef MergedCol As Collection)
        On Error GoTo PROC_ERR

        Dim count As Short
        Dim cfilter As clsFilter
        Dim curfilter As String
        Dim ix, Cnt As Short
        Dim Exists As Boolean

        Cnt = MergedCol.Count
        For ix = 1 To Inputcol.Count
            curfilter = UCase(Trim(Inputcol(ix).FilterName))
            Exists = False
            If MergedCol.Contains(curfilter) Then
                Exists = True
            End If
            If Not Exists Then
                cfilter = New clsFilter
                cfilter = Inputcol(ix)
                count = count + 1
                MergedCol.Add(cfilter, cfilter.FilterName)
            End If
        Next
        Inputcol.Clear()

        Exit Sub
PROC_ERR:
        cLog.AddAction(Err, MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Returns False only when there are unsaved edits and the user answers No.
    ''' </summary>
    Private Function LoseChangesOK() As Boolean
        On Error GoTo PROC_ERR

        Dim bRet As Boolean = True

        If Me.Dirty Then
            If MsgBox("You will lose your changes - are you sure?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                bRet = False
                Return bRet
            End If
        End If

        Return bRet
PROC_ERR:
        cLog.AddAction(Err, MethodBase.GetCurrentMethod)
        Resume Next
        Return bRet
    End Function
    ''' <summary>
    ''' Both positions start at 1. After the removal, inserting before ToPos leaves the filter at
    ''' ToPos. For example, with five filters, moving 2 to 4 removes the filter (count 4) and
    ''' inserts it before 4, so it ends at 4. Moving 2 to 5 finds 5 &gt; 4 and adds it after 4, so
    ''' it ends at 5. The change is saved straight away.
    ''' </summary>
    Private Sub MoveFilterFromTo(ByVal FromPos As Short, ByVal ToPos As Short)
        On Error GoTo PROC_ERR

        If FromPos = ToPos Then Exit Sub

        Dim Filter As clsFilter

        Dim Pos As Short = FromPos
        Filter = colFilters(Pos)
        colFilters.Remove(Pos)
        If ToPos > colFilters.Count Then
            colFilters.Add(Filter, Filter.FilterName, , colFilters.Count)
        Else
            colFilters.Add(Filter, Filter.FilterName, ToPos)
        End If

        SaveFilters(FilterFile)

        RefreshFilterList()

        If ToPos <= Me.ListView1.Items.Count Then
            Me.ListView1.FocusedItem = Me.ListView1.Items(ToPos - 1)
        Else
            Me.ListView1.FocusedItem = Me.ListView1.Items(Me.ListView1.Items.Count - 1) 'Select last item
        End If

        Me.ListView1.FocusedItem.EnsureVisible()

        DisplaySelected()

        Exit Sub
PROC_ERR:
        cLog.AddAction(Err, MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Focuses the named filter if it exists and then opens the form modally. Any error while
    ''' focusing is ignored, so the dialog opens anyway.
    ''' </summary>
    Public Sub ShowFilter(ByVal FilterName As String)
        Try
            If Me.ListView1.Items.ContainsKey(FilterName) Then
                Me.ListView1.Items(FilterName).Focused = True
                Me.ListView1.FocusedItem.EnsureVisible()
                Me.ListView1.Items(Me.ListView1.Items.Count - 1).EnsureVisible() 'scroll to end
                Me.ListView1.FocusedItem.Selected = True

                DisplaySelected()
            End If
        Catch ex As Exception

        End Try

        ShowDialog()
    End Sub

    Private Sub ExportFiltersToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExportFiltersToolStripMenuItem.Click
        ExportFilters()
    End Sub

    ''' <summary>
    ''' Writes colFilters as it stands. Edits still in the lower panel are not part of it until they
    ''' are committed.
    ''' </summary>
    Private Sub ExportFilters()
        On Error GoTo PROC_ERR

        Dim sFilename As String

        sFilename = cFileSel.GetOutputFilename("Save to ...", SETTINGSFOLDER, "ExportedFilters.txt", "*.txt")
        If sFilename <> "" Then
            SaveFilters(sFilename)
        End If

        Exit Sub
PROC_ERR:
        cLog.AddAction(Err, MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    Private Sub ImportFiltersToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportFiltersToolStripMenuItem.Click
        ImportFilters()
    End Sub

    ''' <summary>
    ''' The selected comparison index is mapped to its code, and the rule is added only to the
    ''' editor list. colFilters changes only when AddUpdateFilter rebuilds the filter.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Dim i As clsRule
        i = New clsRule
        Try 'AddUpdateFilter will do proper validation later
            i.Field = Me.cmbField.Text
            Select Case Me.cmbComparison.SelectedIndex
                Case 0
                    i.Comparison = "cnt"
                Case 1
                    i.Comparison = "!cnt"
                Case 2
                    i.Comparison = "mtch"
            End Select
            i.FilterString = Me.txtFilterString.Text
        Catch ex As Exception

        End Try

        AddRuleToList(i)

        Try
            Dim I2 As Integer
            For I2 = 1 To 3
                ListRules.Columns(I2 - 1).AutoResize(System.Windows.Forms.ColumnHeaderAutoResizeStyle.ColumnContent)
            Next
            Dirty = True
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Removes the rule from the editor list only. The stored filter changes when the edit is
    ''' committed.
    ''' </summary>
    Private Sub cmdDelRule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDel.Click
        If Me.ListRules.FocusedItem Is Nothing Then
            Exit Sub
        End If

        Me.ListRules.FocusedItem.Remove()
        If Me.ListRules.Items.Count = 0 Then
            cmdDel.Enabled = False
        End If

    End Sub

    Private Sub HelpToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HelpToolStripMenuItem.Click
        cHelp.ShowHelp("index.htm#filters")
    End Sub

    Private Sub ListRules_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListRules.SelectedIndexChanged
        If SuppressChange Then Exit Sub
        DisplaySelectedRule()
    End Sub

    ''' <summary>
    ''' Loads the focused rule into the edit controls, holding SuppressChange so these changes are
    ''' not taken as edits. The Finally releases it even after an error. A field that is not in the
    ''' combo, such as Message Body in server mode, leaves the previous field selected.
    ''' </summary>
    Private Sub DisplaySelectedRule()
        Dim li As ListViewItem
        Dim Index As Short

        li = Me.ListRules.FocusedItem
        If li Is Nothing Then Exit Sub
        Try
            SuppressChange = True
            Select Case li.SubItems(1).Tag
                Case "cnt"
                    Me.cmbComparison.SelectedIndex = 0
                Case "!cnt"
                    Me.cmbComparison.SelectedIndex = 1
                Case "mtch"
                    Me.cmbComparison.SelectedIndex = 2
            End Select

            For Index = 0 To Me.cmbField.Items.Count - 1

                If Me.cmbField.Items(Index) = li.Text Then
                    Me.cmbField.SelectedIndex = Index
                    Exit For
                End If
            Next
            Me.txtFilterString.Text = li.SubItems(2).Text

        Catch ex As Exception

        Finally
            SuppressChange = False
        End Try
    End Sub

    ''' <summary>
    ''' When the user declines to lose changes, the list selection has already moved, but the panel
    ''' still shows the filter being edited.
    ''' </summary>
    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        If Not LoseChangesOK() Then Exit Sub
        If Me.ListView1.FocusedItem Is Nothing Then Exit Sub
        DisplaySelected()
        Me.Dirty = False
    End Sub

    ''' <summary>
    ''' Commits an open edit first and stops if it fails validation, so the file never holds a
    ''' half-edited filter.
    ''' </summary>
    Private Sub SaveFiltersToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveFiltersToolStripMenuItem.Click
        If Me.Dirty Then
            If Not AddUpdateFilter() Then
                Exit Sub
            End If
        End If
        SaveFilters(Me.FilterFile)
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        ExitForm()
    End Sub

    ''' <summary>
    ''' Hides the form instead of closing it, so the instance and its loaded colFilters stay in
    ''' memory.
    ''' </summary>
    Private Sub ExitForm()
        cSettings.StoreWindowSettings("colFilters", Me)
        Me.Dirty = False
        Me.Hide()
        cDelay.DoEvents()
    End Sub

    Private Sub cmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEdit.Click
        Me.PanelUpper.Enabled = False
        Me.PanelFilter.Enabled = True
    End Sub

    Private Sub cmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNew.Click
        Me.PanelUpper.Enabled = False
        Me.PanelFilter.Enabled = True
        ClearFilterDisplay()
    End Sub

    ''' <summary>
    ''' Throws away the edit and shows the focused filter again from colFilters.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.PanelUpper.Enabled = True
        Me.PanelFilter.Enabled = False
        ClearFilterDisplay()
        DisplaySelected()
        Me.Dirty = False
    End Sub

    Private Sub PanelFilter_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PanelFilter.Enter

    End Sub

    Private Sub cmbComparison_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbComparison.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Pairs a display title with an action for cmbWhenMatched. ToString supplies the text the
    ''' combo shows.
    ''' </summary>
    Private Class clsItemData
        Public eWhat As eAction
        Public Title As String = ""
        Public Overrides Function ToString() As String
            Return Title
        End Function
    End Class

End Class
