Imports SJVars.clsShared
Imports System.Reflection
Imports System.Xml.Linq

''' <summary>
''' The contacts list: clsContact items keyed by strName &amp; strEmail, in the order they were
''' added. It is kept in Contacts.xml in DATAFOLDER; a missing file is an empty list.
''' For Each over the object (or over cContacts) yields clsContact.
''' </summary>
Friend Class clsContacts
    Implements IEnumerable

    Private Const ContactsFilename As String = "Contacts.xml"

    ''' <summary>
    ''' Keys compare without regard to case, as Collection keys do.
    ''' </summary>
    Public cContacts As New Collection

    Public ReadOnly Property ContactsFile() As String
        Get
            Return IO.Path.Combine(DATAFOLDER, ContactsFilename)
        End Get
    End Property

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return cContacts.GetEnumerator()
    End Function

    Private Shared Function KeyOf(ByVal Contact As clsContact) As String
        Return Contact.strName & Contact.strEmail
    End Function

    Public Function Item(ByVal Key As String) As clsContact
        Return CType(cContacts.Item(Key), clsContact)
    End Function

    Public Function ContactExists(ByVal Name As String, ByVal Email As String) As Boolean
        Return cContacts.Contains(Name & Email)
    End Function

    ''' <summary>
    ''' Adds a new contact. One whose key is already listed is left as it is (the CSV import adds
    ''' every row this way).
    ''' </summary>
    Public Sub AddContact(ByVal Contact As clsContact)
        If Not cContacts.Contains(KeyOf(Contact)) Then
            cContacts.Add(Contact, KeyOf(Contact))
        End If
    End Sub

    ''' <summary>
    ''' Adds the contact, or replaces the one with the same key.
    ''' </summary>
    Public Sub UpdateContact(ByVal Contact As clsContact)
        RemoveByKey(KeyOf(Contact))
        cContacts.Add(Contact, KeyOf(Contact))
    End Sub

    Public Sub RemoveByKey(ByVal Key As String)
        If cContacts.Contains(Key) Then cContacts.Remove(Key)
    End Sub

    ''' <summary>
    ''' The distinct tags of all contacts; strTags holds them comma-separated.
    ''' </summary>
    Public ReadOnly Property TagsSeen() As Collection
        Get
            Dim Tags As New Collection
            Dim Contact As clsContact
            Dim Tag As String
            For Each Contact In cContacts
                For Each Tag In Split(Contact.strTags, ",")
                    Tag = Trim(Tag)
                    If Tag <> "" AndAlso Not Tags.Contains(Tag) Then Tags.Add(Tag, Tag)
                Next
            Next
            Return Tags
        End Get
    End Property

    ''' <summary>
    ''' One Contact element per contact, one attribute per non-empty string field of clsContact.
    ''' </summary>
    Public Sub SaveContacts()
        Try
            Dim Root As New XElement("Contacts")
            Dim Contact As clsContact
            Dim Field As FieldInfo
            Dim Value As String

            For Each Contact In cContacts
                Dim Element As New XElement("Contact")
                For Each Field In GetType(clsContact).GetFields()
                    If Field.FieldType Is GetType(String) Then
                        Value = CStr(Field.GetValue(Contact))
                        If Value <> "" Then Element.SetAttributeValue(Field.Name, Value)
                    End If
                Next
                Root.Add(Element)
            Next

            cFile.MkMissingDir(DATAFOLDER)
            Call New XDocument(Root).Save(ContactsFile)
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Public Sub LoadContacts()
        Try
            cContacts.Clear()
            If Not IO.File.Exists(ContactsFile) Then Exit Sub

            Dim Element As XElement
            Dim Attr As XAttribute
            Dim Field As FieldInfo
            Dim Contact As clsContact

            For Each Element In XDocument.Load(ContactsFile).Root.Elements("Contact")
                Contact = New clsContact
                For Each Attr In Element.Attributes
                    Field = GetType(clsContact).GetField(Attr.Name.LocalName)
                    If Field IsNot Nothing Then Field.SetValue(Contact, Attr.Value)
                Next
                AddContact(Contact)
            Next
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub
End Class
