Imports SJVars.clsShared

''' <summary>
''' Asks for a new mail folder's name and parent. On OK, ParentNodeName is the parent's tree
''' node Name (its lower-case disk path, no trailing separator) and NewFolderName the name;
''' ParentNodeName stays "" when cancelled.
''' </summary>
Partial Friend Class frmNewFolder

    Public ParentNodeName As String = ""
    Public NewFolderName As String = ""

    ''' <summary>
    ''' The parent offered first, written like the folder list entries ("\Inbox\").
    ''' </summary>
    Private DefaultParent As String = ""

    Private ReadOnly Property Sep() As String
        Get
            Return Lorbeto.modGlobals.SEPCHAR
        End Get
    End Property

    Public Sub ShowFolder(ByVal DefaultParent As String)
        Me.DefaultParent = DefaultParent
    End Sub

    ''' <summary>
    ''' Folder entries compare without regard to case or to which separator they use.
    ''' </summary>
    Private Shared Function Canonical(ByVal Folder As String) As String
        Return LCase(Replace(Folder, "/", "\"))
    End Function

    Private Sub frmNewFolder_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Index As Integer

        Me.Icon = My.Resources.yMail_BlueYIco
        ' The folder list, with the top of the message folder ("\") first.
        cFolderSubs.FillFolderCombo(cmbParent)
        cmbParent.Items.Insert(0, Sep)

        cmbParent.SelectedIndex = 0
        For Index = 0 To cmbParent.Items.Count - 1
            If Canonical(CStr(cmbParent.Items(Index))) = Canonical(DefaultParent) Then
                cmbParent.SelectedIndex = Index
                Exit For
            End If
        Next
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim Relative As String

        ' "\Inbox\Work\" is the folder Inbox\Work under ROOTMESSAGEFOLDER; "\" is that folder itself.
        Relative = Trim(CStr(cmbParent.SelectedItem))
        If Relative.StartsWith(Sep) Then Relative = Relative.Substring(Sep.Length)
        If Relative.EndsWith(Sep) Then Relative = Relative.Substring(0, Relative.Length - Sep.Length)
        Relative = Replace(Relative, Sep, CStr(IO.Path.DirectorySeparatorChar))

        If Relative = "" Then
            ParentNodeName = LCase(cFile.RemoveSlashFromEnd(ROOTMESSAGEFOLDER))
        Else
            ParentNodeName = LCase(cFile.RemoveSlashFromEnd(IO.Path.Combine(ROOTMESSAGEFOLDER, Relative)))
        End If
        NewFolderName = Trim(txtFolderName.Text)
        Me.Hide()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ParentNodeName = ""
        NewFolderName = ""
        Me.Hide()
    End Sub

End Class
