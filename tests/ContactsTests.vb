' Tests of contacts (frmContacts, frmContact, clsContacts): add, edit, filter, delete, save/load, CSV import.
Imports System.Windows.Forms

<Collection("Program")>
Public Class ContactsTests

    Private Shared Function Listed(ByVal v As frmContacts) As String
        Return String.Join("|", v.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & "/" & i.SubItems(2).Text))
    End Function

    Private Shared Sub SelectOnly(ByVal v As frmContacts, ByVal Name As String)
        For Each it As ListViewItem In v.ListView1.Items
            it.Selected = (it.Text = Name)
            If it.Selected Then v.ListView1.FocusedItem = it
        Next
    End Sub

    ''' <summary>Opens the contacts window from the scanner and runs Steps in it, then closes it by its X
    ''' once the UI is idle (as before a user's click); a window still locked then fails the test.</summary>
    Private Shared Sub InContactsWindow(ByVal Steps As Action(Of frmContacts), Optional ByVal Contact As Action(Of frmContact) = Nothing)
        Dim Busy As Boolean, Failure As Exception = Nothing
        Answer(Of frmContacts)(Sub(v)
                                   If Busy Then Return
                                   Busy = True
                                   Try
                                       Steps(v)
                                   Catch ex As Exception
                                       Failure = ex
                                   End Try
                                   ' Its X (FormClosing hides it as Exit does).
                                   WhenIdle(v, AddressOf v.Close, Sub() Failure = If(Failure, New Exception("contacts window left locked")))
                               End Sub)
        CmpWithYes(Sub() ProgramFixture.Main.tsbContacts.PerformClick(), Sub(f) If TypeOf f Is frmContact Then Contact(DirectCast(f, frmContact)))
        If Failure IsNot Nothing Then Throw New Exception(Failure.ToString, Failure)
    End Sub

    ' Add, Edit (a new e-mail changes the key), tag filter, Delete; each change is saved
    ' and a fresh load finds the contact by ContactExists; the window is usable after the
    ' contact editor.
    <Fact>
    Public Sub AddEditFilterDeleteAndReload()
        Dim Id = Guid.NewGuid.ToString("N").Substring(0, 8)
        Dim Name = "Cara" & Id, Mail1 = "cara" & Id & "@localhost", Mail2 = "cara2." & Id & "@localhost"
        Dim Stage = ""
        Dim EditShowed = ""
        Dim OnContact = (Sub(c As frmContact)
                                  If Stage = "add" Then
                                      c.txtName.Text = Name : c.txtEmail.Text = Mail1 : c.txtTags.Text = "  friends" & Id & " " : c.Mobile.Text = "0411"
                                  Else
                                      EditShowed = c.txtName.Text & "/" & c.txtEmail.Text & "/" & c.Mobile.Text
                                      c.txtEmail.Text = Mail2
                                  End If
                                  c.cmdSave.PerformClick()
                              End Sub)
        Dim AfterAdd = "", Filtered = 0, AfterEdit = "", AfterDelete = ""
        Dim Loaded As New List(Of Boolean)
        InContactsWindow(Sub(v)
                             Stage = "add" : v.AddToolStripMenuItem.PerformClick()
                             AfterAdd = Listed(v)
                             Loaded.Add(New clsContacts().CmpTap(Sub(c) c.LoadContacts()).ContactExists(Name, Mail1))
                             v.cmbTags.SelectedItem = "friends" & Id
                             Filtered = v.ListView1.Items.Count
                             v.cmbTags.SelectedIndex = 0
                             SelectOnly(v, Name)
                             Stage = "edit" : v.EditToolStripMenuItem.PerformClick()
                             AfterEdit = Listed(v)
                             Dim Fresh As New clsContacts : Fresh.LoadContacts()
                             Loaded.Add(Fresh.ContactExists(Name, Mail2))
                             Loaded.Add(Fresh.ContactExists(Name, Mail1))
                             SelectOnly(v, Name)
                             v.DeleteSelectedToolStripMenuItem.PerformClick()
                             AfterDelete = Listed(v)
                         End Sub, OnContact)
        Assert.Contains(Name & "/" & Mail1, AfterAdd)
        Assert.Equal(1, Filtered)
        Assert.Equal(Name & "/" & Mail1 & "/0411", EditShowed)
        Assert.Contains(Name & "/" & Mail2, AfterEdit)
        Assert.DoesNotContain(Mail1, AfterEdit)
        Assert.DoesNotContain(Name, AfterDelete)
        Assert.Equal({True, True, False}, Loaded.ToArray())
        Dim Again As New clsContacts : Again.LoadContacts()
        Assert.False(Again.ContactExists(Name, Mail2))
    End Sub

    ' Import reads a CSV by its header names (any order, case, unknown columns ignored),
    ' clears quotes (a quoted line break stays in its record), skips rows of the wrong width.
    <Fact>
    Public Sub ImportContactsFromCsv()
        Dim Id = Guid.NewGuid.ToString("N").Substring(0, 8)
        Dim Csv = Path.Combine(Path.GetTempPath, "cmp-" & Id & ".csv")
        File.WriteAllText(Csv, "Mobile Phone,e-mail address,Name,Notes,Tags" & vbCrLf &
                          "0400, dee" & Id & "@localhost ,""Dee" & Id & """,""two" & vbCrLf & "lines"",csv" & Id & vbCrLf &
                          "0500,eve" & Id & "@localhost,Eve" & Id & ",x,csv" & Id & ",extra" & vbCrLf &
                          "0600,fay" & Id & "@localhost,""Fay" & Id & ", Ann"",x,csv" & Id & vbCrLf &
                          vbCrLf)
        Dim After = ""
        InContactsWindow(Sub(v)
                             CmpAnswerFileDialog(Csv)
                             v.ImportToolStripMenuItem.PerformClick()
                             After = Listed(v)
                         End Sub)
        Assert.Contains("Dee" & Id & "/dee" & Id & "@localhost", After)
        Assert.DoesNotContain("Eve" & Id, After)
        Dim Fresh As New clsContacts : Fresh.LoadContacts()
        Assert.True(Fresh.ContactExists("Dee" & Id, "dee" & Id & "@localhost"))
        Assert.True(Fresh.ContactExists("Fay" & Id & ", Ann", "fay" & Id & "@localhost"))
        Dim Dee = Fresh.Item("Dee" & Id & "dee" & Id & "@localhost")
        Assert.Equal("0400", Dee.strMobile)
        Assert.Equal("csv" & Id, Dee.strTags)
    End Sub
End Class

Friend Module CmpTapExtension
    <Runtime.CompilerServices.Extension>
    Function CmpTap(Of T)(ByVal o As T, ByVal a As Action(Of T)) As T
        a(o)
        Return o
    End Function
End Module
