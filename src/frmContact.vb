Option Strict Off
Option Explicit On

Imports Spacejock
Imports SJVars

''' <summary>
''' Modal dialog for editing one entry of Contacts. A caller runs EditContact, which blocks until
''' the dialog is hidden, and then reads Cancelled to learn whether the edit was stored.
''' </summary>
Friend Class frmContact
	Inherits System.Windows.Forms.Form
	
	Private Const Modulename As String = "frmContact"
	
	''' <summary>
	''' False after EditContact or a completed Save. True after Cancel or a user close of the
	''' visible form.
	''' </summary>
	Private mvarCancelled As Boolean
	''' <summary>
	''' Key of the entry being edited. Save removes that entry only while this is non-empty, and a
	''' successful save clears it.
	''' </summary>
	Private OriginalKey As String
	
	Public Sub EditContact(ByVal Key As String)
        ' Any error is logged and execution resumes at the next statement, so a failed field copy
        ' leaves that box as it was.
        On Error GoTo L0
		
		Dim Address As clsContact
		
		mvarCancelled = False
		
		OriginalKey = Key
		Address = Contacts.Item(Key)
		
		txtName.Text = Address.strName
		txtEmail.Text = Address.strEmail
		busaddr1.Text = Address.strBusAddr1
		busaddr2.Text = Address.strBusAddr2
		busaddr3.Text = Address.strBusAddr3
		bussuburb.Text = Address.strBusSuburb
		busstate.Text = Address.strBusState
		buspostcode.Text = Address.strBusPostcode
		buscountry.Text = Address.strBusCountry
		busphone.Text = Address.strBusPhone
		busfax.Text = Address.strBusFax
		homeaddr1.Text = Address.strHomeAddr1
		homeaddr2.Text = Address.strHomeAddr2
		homeaddr3.Text = Address.strHomeAddr3
		homesuburb.Text = Address.strHomeSuburb
		homestate.Text = Address.strHomeState
		homepostcode.Text = Address.strHomePostcode
		homecountry.Text = Address.strHomeCountry
		homephone.Text = Address.strHomePhone
		homefax.Text = Address.strHomeFax
		Mobile.Text = Address.strMobile
		txtHint.Text = Address.strHint
        txtTags.Text = Address.strTags

        ' Blocks until a handler hides the form, so Cancelled is final when this returns.
        Me.ShowDialog()
		
		Exit Sub
L0: 
        Call clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
	End Sub
	
	Public ReadOnly Property Cancelled() As Boolean
		Get
			Cancelled = mvarCancelled
		End Get
	End Property

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        mvarCancelled = True
        ' Hiding ends the modal ShowDialog loop without disposing the form.
        Me.Hide()
        cDelay.DoEvents()
    End Sub

    Private Sub cmdCopyBus_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCopyBus.Click
        Dim Addr As String
        ' Builds the name and six business lines, each followed by a newline; country, phone and
        ' fax are left out. Empty fields still give blank lines, so the text always holds at least
        ' seven newlines and is never empty for SetText.
        Addr = txtName.Text & vbNewLine

        Addr = Addr & busaddr1.Text & vbNewLine
        Addr = Addr & busaddr2.Text & vbNewLine
        Addr = Addr & busaddr3.Text & vbNewLine
        Addr = Addr & bussuburb.Text & vbNewLine
        Addr = Addr & busstate.Text & vbNewLine
        Addr = Addr & buspostcode.Text & vbNewLine

        My.Computer.Clipboard.Clear()
        My.Computer.Clipboard.SetText(Addr)
    End Sub

    ''' <summary>
    ''' Same layout as cmdCopyBus_Click, but with the home fields.
    ''' </summary>
    Private Sub cmdHomeCopy_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdHomeCopy.Click
        Dim Addr As String
        Addr = txtName.Text & vbNewLine

        Addr = Addr & homeaddr1.Text & vbNewLine
        Addr = Addr & homeaddr2.Text & vbNewLine
        Addr = Addr & homeaddr3.Text & vbNewLine
        Addr = Addr & homesuburb.Text & vbNewLine
        Addr = Addr & homestate.Text & vbNewLine
        Addr = Addr & homepostcode.Text & vbNewLine

        My.Computer.Clipboard.Clear()
        My.Computer.Clipboard.SetText(Addr)
    End Sub

    Private Sub cmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSave.Click
        ' Removes the old entry, builds a new one from the boxes and stores it. Only a failure in
        ' UpdateContact rolls back and keeps the dialog open.
        On Error GoTo L0

        Dim Address As New clsContact
        Dim Original As clsContact = Nothing

        mvarCancelled = False

        If OriginalKey <> "" Then
            Original = Contacts.Item(OriginalKey)
            ' Original is kept so that L2 can put the entry back if storing the edit fails.
            Contacts.RemoveByKey(OriginalKey)
        End If

        Address.strEmail = txtEmail.Text
        Address.strName = txtName.Text
        Address.strBusAddr1 = busaddr1.text
        Address.strBusAddr2 = busaddr2.text
        Address.strBusAddr3 = busaddr3.text
        Address.strBusSuburb = bussuburb.text
        Address.strBusState = busstate.text
        Address.strBusPostcode = buspostcode.text
        Address.strBusCountry = buscountry.text
        Address.strHint = txtHint.text
        Address.strBusPhone = busphone.text
        Address.strBusFax = busfax.text
        Address.strHomeAddr1 = homeaddr1.text
        Address.strHomeAddr2 = homeaddr2.text
        Address.strHomeAddr3 = homeaddr3.text
        Address.strHomeSuburb = homesuburb.text
        Address.strHomeState = homestate.text
        Address.strHomePostcode = homepostcode.text
        Address.strHomeCountry = homecountry.text
        Address.strHomePhone = homephone.text
        Address.strHomeFax = homefax.text
        Address.strMobile = Mobile.text
        ' Only the tags are trimmed; every other field is stored exactly as typed.
        Address.strTags = Trim(txtTags.Text)

        ' Narrows the rollback handler to this one call. Errors in the other steps are logged and
        ' execution continues.
        On Error GoTo L1
        Contacts.UpdateContact(Address)
        On Error GoTo L0

        Contacts.SaveContacts()
        ' Cleared so that a second Save in the same session does not remove the entry again.
        OriginalKey = ""
        Me.Hide()
        cDelay.DoEvents()

        Exit Sub
L0: 
        Call clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
L1:
        Call clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        ' Resume clears the pending error before the rollback runs under the normal handler.
        Resume L2
L2:
        ' The entry could not be stored: put the removed entry back, save nothing and keep the dialog open.
        On Error GoTo L0
        If Not Original Is Nothing Then Contacts.UpdateContact(Original)
        Exit Sub
    End Sub

	Private Sub frmContact_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		' Only a user close counts as cancelling. Closes from code keep the flag that Save set; Mono
		' reports the Hide that ends the dialog as a user close of the already hidden form.
		If e.CloseReason = CloseReason.UserClosing AndAlso Visible Then
			mvarCancelled = True
		End If
	End Sub
	
	Private Sub frmContact_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' Assigned on each load, before translation, so the icon is set even if translation fails.
		Me.Icon = My.Resources.yMail_BlueYIco
		
		Try
			' Translation errors are swallowed so the form still opens untranslated.
			clsShared.cLang.TranslateForm(Me)
		Catch ex As Exception
		End Try
	End Sub
End Class
