' Entry points for the contact forms. The list form frmContacts is created once by Init on first
' use and then reused, so its selection state stays between calls, while adding and editing one
' contact use a new frmContact each time. Each routine logs errors and resumes at the next
' statement.
Option Strict On
Option Explicit On

Imports SJVars.clsShared
Imports System.Reflection

Module modContacts

    Private Const Modulename As String = "modContacts"

    Public Contacts As clsContacts
    Private ContactsForm As frmContacts
    Private Initialised As Boolean

    Private Sub Init()
        If Not Initialised Then
            Initialised = True
            ContactsForm = New frmContacts
        End If
    End Sub

    Public Sub AddContact()

        On Error GoTo L0

        Dim ContactForm As frmContact

        ContactForm = New frmContact
        ContactForm = New frmContact
        ContactForm.ShowDialog()

        Exit Sub
L0:
        cLog.AddAction(Err, MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Returns whether the edit was kept, read from the form's Cancelled flag after EditContact
    ''' returns.
    ''' </summary>
    Public Function EditContact(ByVal Key As String) As Boolean
        On Error GoTo L0

        Dim ContactForm As frmContact

        ContactForm = New frmContact
        ContactForm.EditContact(Key)
        If ContactForm.Cancelled Then
            EditContact = False
        Else
            EditContact = True
        End If

        Exit Function
L0:
        cLog.AddAction(Err, MethodBase.GetCurrentMethod)
        Resume Next
    End Function

    Public Sub ViewContacts()
        On Error GoTo L0

        Init()

        ContactsForm.ShowViewForm()
        Exit Sub
L0:
        cLog.AddAction(Err, MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Sets only one group of the ByRef outputs: Multiple when several contacts were chosen,
    ''' otherwise Email, Name and Key; the others keep the caller's values.
    ''' </summary>
    Public Sub SelectContact(ByRef Email As String, ByRef Name As String, ByRef Key As String, ByRef Multiple As String)
        On Error GoTo L0

        Init()

        ContactsForm.ShowSelectForm()
        If ContactsForm.MultipleSelected Then
            Multiple = ContactsForm.MultipleEmails
        Else
            Email = ContactsForm.SelectedEmail
            Name = ContactsForm.SelectedName
            Key = ContactsForm.SelectedKey
        End If

        Exit Sub
L0:
        cLog.AddAction(Err, MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

End Module
