' A contacts dialog that lists the contacts held in the shared Contacts store, filtered by a tag
' combo box, and either lets the caller pick contacts (select mode) or lets the user browse and
' edit them (view mode). Callers open it with ShowSelectForm or ShowViewForm, which fill the tags
' and then the list before blocking in ShowDialog. Once the form hides, the caller reads
' SelectedEmail, SelectedName and SelectedKey, or MultipleEmails when MultipleSelected is set.
' Each change to the store (import, add, edit, delete) is followed by FillTags and then FillList,
' so the combo and list match the store. The form is hidden rather than closed so it can be shown
' again.
Imports SJVars
Imports Spacejock

Friend Class frmContacts
    Inherits System.Windows.Forms.Form

    Const Modulename As String = "frmContacts"
    ''' <summary>
    ''' While this is True the tag combo's change handler does nothing.
    ''' </summary>
    Dim IsInitializing As Boolean = True

    Public SelectedEmail As String
    Public SelectedName As String
    ''' <summary>
    ''' Holds the focused item's Name, which FillList builds as the contact's name joined to its
    ''' email.
    ''' </summary>
    Public SelectedKey As String
    Public MultipleSelected As Boolean
    Public MultipleEmails As String

    Const MinWidth As Short = 6100
    Const Minheight As Short = 4800

    ''' <summary>
    ''' Decides what a double-click does: edit the contact in view mode, or pick it and hide the
    ''' form in select mode.
    ''' </summary>
    Dim ViewMode As Boolean
    ''' <summary>
    ''' Set by FillTags while it rebuilds the combo, so the index changes it causes do not refill
    ''' the list partway through.
    ''' </summary>
    Dim SuppressTagChange As Boolean


    Public Sub ShowSelectForm()
        On Error GoTo cmdC_Err
        ViewMode = False

        cmdSelect.Visible = True
        cmdSelectAll.Visible = True

        cmdCancel.Text = "Cancel"

        ' FillTags must run first because FillList filters on the combo's text, which FillTags
        ' sets.
        FillTags()
        FillList(cmbTags.Text)

        ShowDialog()

        Exit Sub
cmdC_Err:
        clsShared.cLog.AddAction(Err, Reflection.MethodInfo.GetCurrentMethod())
        ' Errors are logged and execution carries on at the next statement, so the dialog is still
        ' shown.
        Resume Next
    End Sub

    Public Sub ShowViewForm()
        On Error GoTo cmdC_Err

        cmdSelect.Visible = False
        cmdSelectAll.Visible = False
        cmdCancel.Text = "Exit"

        ViewMode = True

        FillTags()
        FillList(cmbTags.Text)

        ShowDialog()

        Exit Sub
cmdC_Err:
        clsShared.cLog.AddAction(Err, Reflection.MethodInfo.GetCurrentMethod())
        Resume Next
    End Sub

    Private Sub cmbTags_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbTags.SelectedIndexChanged
        If IsInitializing Then Exit Sub
        If SuppressTagChange Then Exit Sub
        FillList(cmbTags.Text)

        ' FillList has already stored the old focused item; focusing the first row gives edit and
        ' double-click a target under the new filter.
        If ListView1.Items.Count > 0 Then
            ListView1.FocusedItem = ListView1.Items.Item(0)
        End If
    End Sub

    Private Sub Delete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DeleteSelectedToolStripMenuItem.Click, DeleteSelectedContactsToolStripMenuItem.Click
        Dim cItem As ListViewItem

        If MsgBox("Delete selected contact(s)?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub

        ' The item's Name is used as the key into the store. After saving, the tags are rebuilt
        ' because a deleted contact may have carried the only copy of a tag.
        For Each cItem In ListView1.Items
            If cItem.Selected Then
                Contacts.RemoveByKey(cItem.Name)
            End If
        Next

        Contacts.SaveContacts()
        FillTags()
        FillList(cmbTags.Text)
    End Sub

    Private Sub Edit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles EditToolStripMenuItem.Click, EditSelectedContactToolStripMenuItem.Click
        EditSelected()
    End Sub
    Private Sub Import_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ImportToolStripMenuItem.Click
        Dim bLargeBracket As Boolean
        On Error GoTo mnuE_Err
        Dim strFilename As String
        Dim sInput As String
        Dim sTemp() As String, sTok() As String, sHead() As String
        Dim cCon As clsContact

        Dim p, x As Short, iLenBuf As Integer, iAscii As Short

        strFilename = clsShared.cFileSel.AskForFilename("Select your file", "", "*.csv")
        sInput = ""
        If strFilename = "" Then Exit Sub
        clsShared.cFile.ReadTextFile(strFilename, sInput)

        '
        ' Fliter the text file - remove CR LF and get the number of items to read
        ' each item is terminated by a carrage return
        For iLenBuf = 1 To Len(sInput)
            iAscii = Asc(Mid(sInput, iLenBuf, 1))
            If bLargeBracket Then
                If (iAscii = 34) Then
                    Mid(sInput, iLenBuf, 1) = " "
                    bLargeBracket = False
                ElseIf (iAscii = 10) Or (iAscii = 13) Then
                    Mid(sInput, iLenBuf, 1) = " "
                ElseIf (iAscii = 44) Then
                    Mid(sInput, iLenBuf, 1) = Chr(1)
                End If
            Else
                If (iAscii = 34) Then
                    Mid(sInput, iLenBuf, 1) = " "
                    bLargeBracket = True
                End If
            End If
        Next iLenBuf
        ' Records are expected to be separated by CR LF.
        sTemp = Split(sInput, vbCrLf)

        ' The first record is the header. Each column name is matched after trimming and
        ' upper-casing, and columns with unrecognised names are ignored.
        sHead = Split(sTemp(0), ",")


        For x = 1 To UBound(sTemp)
            sTok = Split(sTemp(x), ",")
            For p = 0 To UBound(sTok)
                sTok(p) = Replace(sTok(p), Chr(1), ",")
            Next
            ' A row is used only when its field count equals the header's. Rows that differ, such
            ' as a trailing blank line under a multi-column header, are skipped without notice.
            If UBound(sHead) = UBound(sTok) Then
                cCon = New clsContact

                For p = 0 To sHead.Length - 1
                    Select Case UCase(Trim(sHead(p)))
                        Case "NAME" : cCon.strName = Trim(sTok(p))
                        Case "MOBILE", "MOBILE PHONE" : cCon.strMobile = Trim(sTok(p))
                        Case "E-MAIL", "EMAIL", "EMAIL ADDRESS", "E-MAIL ADDRESS" : cCon.strEmail = Trim(sTok(p))
                        Case "HOME PHONE" : cCon.strHomePhone = Trim(sTok(p))
                        Case "HOME FAX" : cCon.strHomeFax = Trim(sTok(p))
                        Case "HOME COUNTRY/REGION" : cCon.strHomeCountry = Trim(sTok(p))
                        Case "HOME STREET" : cCon.strHomeAddr1 = Trim(sTok(p))
                        Case "HOME SUBURB" : cCon.strHomeAddr2 = Trim(sTok(p))
                        Case "HOME CITY" : cCon.strHomeSuburb = Trim(sTok(p))
                        Case "HOME STATE" : cCon.strHomeState = Trim(sTok(p))
                        Case "HOME POSTAL CODE" : cCon.strHomePostcode = Trim(sTok(p))
                        Case "BUSINESS PHONE" : cCon.strBusPhone = Trim(sTok(p))
                        Case "BUSINESS FAX" : cCon.strBusFax = Trim(sTok(p))
                        Case "BUSINESS COUNTRY/REGION" : cCon.strBusCountry = Trim(sTok(p))
                        Case "BUSINESS STREET" : cCon.strBusAddr1 = Trim(sTok(p))
                        Case "BUSINESS SUBURB" : cCon.strBusAddr2 = Trim(sTok(p))
                        Case "BUSINESS CITY" : cCon.strBusSuburb = Trim(sTok(p))
                        Case "BUSINESS STATE" : cCon.strBusState = Trim(sTok(p))
                        Case "BUSINESS POSTAL CODE" : cCon.strBusPostcode = Trim(sTok(p))
                        Case "HINT" : cCon.strHint = Trim(sTok(p))
                        Case "TAGS" : cCon.strTags = Trim(sTok(p))
                        Case "GROUPS" : cCon.strGroupList = Trim(sTok(p))
                    End Select
                Next
                Contacts.AddContact(cCon)
            End If
        Next

        Contacts.SaveContacts()
        FillTags()
        FillList(cmbTags.Text)


        Exit Sub
mnuE_Err:
        ' Any error ends the import here. Contacts already added are not saved by this method.
        clsShared.cLog.AddAction("Error importing contacts file", "", "")
    End Sub

    Private Sub New_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles AddToolStripMenuItem.Click
        Try
            AddContact()
            FillTags()
            FillList(cmbTags.Text)
        Catch ex As Exception
            clsShared.cLog.AddAction("Error adding contact", ex.Message, "")
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        CancelAndClose()
    End Sub

    Private Sub cmdSelect_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelect.Click
        Dim cnt As Short
        On Error GoTo cmdS_Err
        Dim i As Short
        Dim cItems As New Collection

        ' Counts the selected items. When there are zero or one, the single-pick path reads the
        ' focused item rather than the selection.
        For i = 0 To ListView1.SelectedItems.Count - 1
            cItems.Add(ListView1.SelectedItems.Item(i))
            cnt = cnt + 1
        Next

        If cnt > 1 Then
            StoreMulti(cItems)
            cItems.Clear()
        Else
            MultipleSelected = False
            StoreSelected()
        End If

        ' Hiding ends the modal ShowDialog and hands control back to the caller.
        Me.Hide() : DoEvents()

        Exit Sub
cmdS_Err:
        clsShared.cLog.AddAction(Err, Reflection.MethodInfo.GetCurrentMethod())
        Resume Next
    End Sub


    Private Sub cmdSelectAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelectAll.Click
        On Error GoTo cmdS_Err
        Dim i As Short
        Dim cItems As New Collection

        For i = 0 To ListView1.Items.Count - 1
            cItems.Add(ListView1.Items.Item(i))
        Next

        StoreMulti(cItems)
        cItems.Clear()
        Me.Hide() : DoEvents()

        Exit Sub
cmdS_Err:
        clsShared.cLog.AddAction(Err, Reflection.MethodInfo.GetCurrentMethod())
        Resume Next
    End Sub

    ''' <summary>
    ''' Joins the email column of each item with semicolons and drops the trailing one. Example: a@x
    ''' and b@y give "a@x;b@y;", then "a@x;b@y". An empty collection leaves "". The Collection is
    ''' 1-based, and SubItems(2) is the email column because index 0 is the name and 1 is the hint.
    ''' </summary>
    Private Sub StoreMulti(ByRef cItems As Collection)
        On Error GoTo str_ERR
        Dim i As Short

        MultipleSelected = True
        MultipleEmails = ""
        For i = 1 To cItems.Count
            MultipleEmails = MultipleEmails & cItems.Item(i).SubItems(2).Text & ";"
        Next
        If Len(MultipleEmails) > 0 Then
            MultipleEmails = Microsoft.VisualBasic.Left(MultipleEmails, Len(MultipleEmails) - 1)
        End If
        Exit Sub
str_ERR:
        clsShared.cLog.AddAction(Err, Reflection.MethodInfo.GetCurrentMethod())
        Resume Next
    End Sub

    Private Sub frmContacts_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A user close is turned into a cancel-and-hide so the form can be shown again. Other
        ' close reasons, and Mono's report of the Hide that ends the dialog, go ahead normally.
        If e.CloseReason = Windows.Forms.CloseReason.UserClosing AndAlso Visible Then
            e.Cancel = True
            CancelAndClose()
        End If
    End Sub

    Private Sub frmContacts_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.yMail_BlueYIco

        clsShared.cLang.TranslateForm(Me)
    End Sub
    Private Sub ListView1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListView1.DoubleClick
        On Error GoTo dc_ERR

        ' In view mode a double-click edits the contact. Otherwise it picks only the focused
        ' contact and closes.
        If ViewMode Then
            EditSelected()
        Else
            MultipleSelected = False
            StoreSelected()
            Me.Hide() : DoEvents()
        End If
        Exit Sub
dc_ERR:
        clsShared.cLog.AddAction(Err, Reflection.MethodInfo.GetCurrentMethod())
        Resume Next
    End Sub

    ''' <summary>
    ''' Rebuilds the list from the store. The filter is a substring test on the contact's tag
    ''' string, so a filter of Work also matches Workshop, and an empty filter shows every contact.
    ''' </summary>
    Private Sub FillList(ByVal TagFilter As String)
        On Error GoTo cmdC_Err
        Dim cItem As ListViewItem
        Dim Contact As clsContact
        Dim strEmail As String, strName As String, strTags As String
        Dim iObject As Short

        ' Remembers the focused position, not the contact, so after a rebuild focus goes back to
        ' the same row number if it still exists.
        If IsNothing(ListView1.FocusedItem) Then
            iObject = 0
        Else
            iObject = ListView1.FocusedItem.Index
        End If

        ListView1.Items.Clear()
        For Each Contact In Contacts.cContacts
            If TagFilter = "" Or InStr(Contact.strTags, TagFilter) > 0 Then
                cItem = ListView1.Items.Add("")
                strName = Contact.strName
                strTags = Contact.strTags
                strEmail = Contact.strEmail

                cItem.Text = strName
                cItem.SubItems.Add(Contact.strHint)
                cItem.SubItems.Add(strEmail)
                cItem.SubItems.Add(strTags)
                cItem.SubItems.Add(Contact.strHomePhone)
                cItem.SubItems.Add(Contact.strMobile)
                cItem.SubItems.Add(Contact.strBusPhone)

                cItem.Tag = strEmail
                ' This Name is the key that Delete and EditSelected pass back to the store.
                cItem.Name = strName & strEmail

                cItem.Selected = False
            End If
        Next

        If ListView1.Items.Count > 0 Then
            If iObject >= 0 And iObject < ListView1.Items.Count Then
                ListView1.Items.Item(iObject).Focused = True
                ' Scrolling to the last row and then to the focused row leaves the focused row as
                ' near the top of the view as the list allows.
                ListView1.Items.Item(ListView1.Items.Count - 1).EnsureVisible()
                ListView1.Items.Item(iObject).EnsureVisible()
            End If
        End If

        ' Sorting comes after focus is set, so focus stays on the same item even if its row moves.
        ' StoreSelected then captures that item.
        ListView1.Sort()
        StoreSelected()

        DoEvents()
        Exit Sub
cmdC_Err:
        clsShared.cLog.AddAction(Err, Reflection.MethodInfo.GetCurrentMethod())
        Resume Next
    End Sub

    Private Sub EditSelected()
        On Error GoTo ES_ERR

        If IsNothing(ListView1.FocusedItem) Then Exit Sub

        ' The list is refreshed only when EditContact returns True.
        If EditContact(ListView1.FocusedItem.Name) Then
            FillTags()
            FillList(cmbTags.Text)
        End If
        Exit Sub
ES_ERR:
        clsShared.cLog.AddAction(Err, Reflection.MethodInfo.GetCurrentMethod())
        Resume Next
    End Sub

    Private Sub FillTags()
        ' Rebuilds the combo with a blank entry first, meaning no filter, followed by every tag in
        ' Contacts.TagsSeen.
        Dim nTag As Object, sSelTag As String, nItem As Short

        SuppressTagChange = True

        ' Add the tags, but save them if currently selected
        sSelTag = ""
        If cmbTags.SelectedIndex >= 0 Then
            sSelTag = cmbTags.Items(cmbTags.SelectedIndex).ToString
        End If
        cmbTags.Items.Clear()
        cmbTags.Items.Add("")  ' Add a null option

        For Each nTag In Contacts.TagsSeen
            cmbTags.Items.Add(nTag)
        Next
        ' Falls back to the blank entry (all contacts). The earlier tag is reselected only if it
        ' still exists.
        cmbTags.SelectedIndex = 0

        ' Restore the selected tag, if we can
        If sSelTag <> "" Then
            For nItem = 0 To cmbTags.Items.Count - 1
                If cmbTags.Items.Item(nItem).ToString = sSelTag Then
                    cmbTags.SelectedIndex = nItem
                    Exit For
                End If
            Next
        End If
        SuppressTagChange = False
    End Sub

    ''' <summary>
    ''' Reads the focused item, not the selection. The email comes from the item's Tag, which
    ''' FillList sets. With no focused item, the earlier values are kept.
    ''' </summary>
    Private Sub StoreSelected()
        On Error GoTo sa_ERR
        If IsNothing(ListView1.FocusedItem) Then Exit Sub
        SelectedEmail = ListView1.FocusedItem.Tag
        SelectedName = ListView1.FocusedItem.Text
        SelectedKey = ListView1.FocusedItem.Name
        Exit Sub
sa_ERR:
        clsShared.cLog.AddAction(Err, Reflection.MethodInfo.GetCurrentMethod())
        Resume Next
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        StoreSelected()
    End Sub

    ''' <summary>
    ''' Clears the single-pick results before hiding, so a caller can tell a cancel by the empty
    ''' SelectedEmail.
    ''' </summary>
    Private Sub CancelAndClose()
        SelectedEmail = ""
        SelectedName = ""
        SelectedKey = ""
        Me.Hide() : DoEvents()
    End Sub

    Private Sub AddToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddToolStripMenuItem.Click

    End Sub
End Class
