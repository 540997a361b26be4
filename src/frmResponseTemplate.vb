' Shows reply templates, the .txt files under the auto-reply folder, as a tree and lets the user
' pick, edit or save one. Guess rebuilds the tree and preselects the template whose name best
' matches a message subject. Nodes are keyed by full file or folder path in Name, and every lookup
' goes through that key. DisplayItem splits a file into optional subject and attachment header
' lines plus body, which is the same layout cmdSave writes. The caller reads DidPick and the text
' boxes after the form hides itself.
Option Strict Off
Option Explicit On
Imports System.IO
Imports Lorbeto
Imports SJVars

Friend Class frmResponseTemplate
    Inherits System.Windows.Forms.Form
	''' <summary>
	''' Path of the .txt template now shown, or empty when none is; OK and double-click only accept
	''' when it is set.
	''' </summary>
	Private LoadedKey As String
	''' <summary>
	''' Reset by Guess and set only when a template is accepted; Cancel leaves it unchanged.
	''' </summary>
	Public DidPick As Boolean

    Sub Guess(ByVal MessageSubject As String)

        Dim BestGuess As String = ""
        Dim BestScore As Short
        Dim ThisScore As Short
        Dim WordCount As Short
        Dim WordArray As New Collection
        Dim ThisNode As System.Windows.Forms.TreeNode

        DidPick = False

        FillTemplates()

        If TreeView1.Nodes.Count = 0 Then Exit Sub

        TreeView1.Nodes.Item(0).Expand()
        TreeView1.SelectedNode = TreeView1.Nodes.Item(0)
        TreeView1.SelectedNode.EnsureVisible()

        ' A one-word subject gives UBound 0 and skips the scoring. Example: "Re: order status"
        ' gives three words, so a child named "Order status.txt" scores 2 because the match
        ' ignores case.
        Dim MessageArray() As String = Split(MessageSubject, " ")
        If UBound(MessageArray) > 0 Then

            ' The templates are the children of the "Reply templates" root node.
            For Each ThisNode In TreeView1.Nodes.Item(0).Nodes
                ThisScore = 0
                For WordCount = 0 To UBound(MessageArray)
                    If InStr(1, ThisNode.Text, MessageArray(WordCount), CompareMethod.Text) > 0 Then
                        ThisScore = ThisScore + 1
                    End If
                Next

                ' The comparison is strict, so the first node wins a tie, and a node must match at
                ' least one word to beat the starting 0.
                If ThisScore > BestScore Then
                    BestScore = ThisScore
                    BestGuess = ThisNode.Name
                End If

            Next

            If BestGuess <> "" Then
                DisplayItem((BestGuess))
            End If

        End If

    End Sub

    Private Sub FillTemplates()
        
        ' The tree is rebuilt from disk on each call, so it shows files added since the last fill.
        TreeView1.Nodes.Clear()
        Dim SigPath As String = AUTOREPLYFOLDER
        SigPath = clsShared.cFile.AddSlashIfMissing(SigPath)
        Dim thisNode As System.Windows.Forms.TreeNode = TreeView1.Nodes.Add("Reply templates")
        ' Name is the key that Nodes.Find uses; the path ends with a separator here.
        thisNode.Name = SigPath
        thisNode.Tag = SigPath
        FillNodes(SigPath, (thisNode.Name))

    End Sub


    Private Sub FillNodes(ByVal MsgPath As String, ByVal ParentKey As String)

        Dim MyFiles As Collection
        Dim C As Short
        Dim ThisNode As System.Windows.Forms.TreeNode

        Dim MyFolders As New Collection
        clsShared.cFile.FillFolders(MsgPath, MyFolders)
        For c = 1 To MyFolders.Count
            ' The parent is searched for through the whole tree by its path key. Recursion happens
            ' before files are added, so subfolders come before files at each level.
            ThisNode = TreeView1.Nodes.Find(ParentKey, True)(0).Nodes.Add((Replace(MyFolders.Item(c), SEPCHAR, "")))
            ThisNode.Tag = MsgPath & MyFolders.Item(c)
            ThisNode.Name = MsgPath & MyFolders.Item(c)
            ThisNode.ImageKey = "folder"
            FillNodes(Path.Combine(MsgPath, MyFolders.Item(c)), ThisNode.Name)
        Next c

        ' The folder list is cleared here, before the file list is filled.
        MyFolders.Clear()

        MyFiles = New Collection
        ' Fill with .txt files in the folder
        clsShared.cFile.FillFiles(MsgPath, "*.txt", MyFiles)

        For c = 1 To MyFiles.Count
            ThisNode = TreeView1.Nodes.Find(ParentKey, True)(0).Nodes.Add(clsShared.cFile.FileOnly(MyFiles.Item(c)))
            ' For file nodes, Name and Tag hold the full path, while Text shows only the file
            ' name.
            ThisNode.Name = Path.Combine(MsgPath, MyFiles.Item(c))
            ThisNode.Tag = Path.Combine(MsgPath, MyFiles.Item(c))
            ThisNode.ImageKey = "none"
        Next c

        MyFiles.Clear()

    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        If LoadedKey <> "" Then
            DidPick = True
            ' Hide, not Close, keeps the form and its fields alive so the caller can read the
            ' chosen template.
            Me.Hide()
            cDelay.DoEvents()
        End If
    End Sub

    Private Sub cmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSave.Click

        If clsShared.cFile.FileExists(txtFilename.Text) Then
            ' The overwrite prompt comes before the empty-filename check below.
            If MsgBox("Overwrite existing file?", MsgBoxStyle.Information Or MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        End If

        Dim TxtContents As String = ""

        If txtFilename.Text <> "" Then
            Dim TxtFile As String = txtFilename.Text
            If txtSubject.Text <> "" Then
                ' Header lines go first, in the "key:value" form that DisplayItem strips off when
                ' loading.
                TxtContents = TxtContents & "subject:" & txtSubject.Text & vbNewLine
            End If
            If txtAttach.Text <> "" Then
                TxtContents = TxtContents & "attachment:" & txtAttach.Text & vbNewLine
            End If
            TxtContents = TxtContents & txtContent.Text
            If clsShared.cFile.WriteTextFile(txtFilename.Text, TxtContents, False) Then
                FillTemplates()
                ' DisplayItem selects the node whose Name is the typed path, when the tree has one.
                DisplayItem(TxtFile)
            End If
        End If

    End Sub

    Private Sub TreeView1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TreeView1.DoubleClick
        If LoadedKey <> "" Then
            DidPick = True
            Me.Hide()
            cDelay.DoEvents()
        End If
    End Sub

    Private Sub TreeView1_NodeClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick

        Dim tNode As System.Windows.Forms.TreeNode
        tNode = eventArgs.Node

        If tNode.Name <> LoadedKey Then
            DisplayItem(tNode.Name)
        End If


    End Sub

    Private Sub DisplayItem(ByVal ThisKey As String)

        Dim ContentPart As String = ""
        Dim HeadrPart As String = ""
        Dim AttchPart As String = ""
        Dim ThisLine As String
        Dim HdrsDone As Boolean
        Dim NewlinePos As Integer

        ' Folder and root keys have no txt extension, so clicking them clears LoadedKey and leaves
        ' the text boxes as they were.
        If LCase(clsShared.cFile.ExtOnly(ThisKey)) <> "txt" Then
            LoadedKey = ""
            Exit Sub
        End If

        LoadedKey = ThisKey

        clsShared.cFile.LoadTextFile(ThisKey, ContentPart, False)

        ' Each pass looks at the first line and removes it only if it is a header, so the loop
        ' stops at the first non-header line or when no newline is left. Example:
        ' "subject:Thanks", "attachment:c:\a.pdf", "Hello" gives subject "Thanks" and attachment
        ' "c:\a.pdf", because the split is at the first colon, and body "Hello".
        Do
            ThisLine = ""
            HdrsDone = True
            NewlinePos = InStr(ContentPart, vbNewLine)
            If NewlinePos > 0 Then
                ThisLine = Microsoft.VisualBasic.Left(ContentPart, NewlinePos - 1)
                If InStr(ThisLine, "subject:") > 0 Then
                    HeadrPart = Mid(ThisLine, InStr(ThisLine, ":") + 1)
                    ' The +2 skips both characters of vbNewLine.
                    ContentPart = Mid(ContentPart, InStr(ContentPart, vbNewLine) + 2)
                    HdrsDone = False
                End If
                If InStr(ThisLine, "attachment:") > 0 Then
                    AttchPart = Mid(ThisLine, InStr(ThisLine, ":") + 1)
                    ContentPart = Mid(ContentPart, InStr(ContentPart, vbNewLine) + 2)
                    HdrsDone = False
                End If
            End If
        Loop Until HdrsDone

        txtSubject.Text = HeadrPart
        txtAttach.Text = AttchPart
        txtFilename.Text = ThisKey
        txtContent.Text = ContentPart
        ' Find returns an empty array when no node has this key, for example a path saved outside
        ' the template folder, so selection is skipped.
        Dim Found() As System.Windows.Forms.TreeNode = TreeView1.Nodes.Find(ThisKey, True)
        If Found.Length > 0 Then
            TreeView1.SelectedNode = Found(0)
            TreeView1.SelectedNode.Expand()
        End If
    End Sub

    Private Sub frmResponseTemplate_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        clsShared.cSettings.StoreWindowSettings("ResponseTemplates", Me)
    End Sub

    Private Sub frmResponseTemplate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        clsShared.cSettings.ReadWindowSettings("ResponseTemplates", Me, True)
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Clearing the key means a later OK does nothing until a template is shown again.
        LoadedKey = ""
        Me.Hide()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub TreeView1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect

    End Sub
End Class
