Imports SJVars.clsShared
Imports System.Reflection

''' <summary>
''' Lists the mail folders under ROOTMESSAGEFOLDER. The list is cached in FOLDER_LIST; erasing
''' that file makes the next call scan the disk again.
''' </summary>
Public Class clsFolderSubs

    ''' <summary>
    ''' Adds every folder below ROOTMESSAGEFOLDER, relative to it and with no leading separator,
    ''' each parent before its children (for example "Inbox", then "Inbox\Work").
    ''' </summary>
    Public Sub FillMailFolders(ByVal Folders As Collection)
        Try
            Dim Line As String

            If FOLDER_LIST <> "" AndAlso IO.File.Exists(FOLDER_LIST) Then
                For Each Line In IO.File.ReadAllLines(FOLDER_LIST)
                    If Line.Trim <> "" Then Folders.Add(Line)
                Next
                Exit Sub
            End If

            Dim Found As New List(Of String)
            AddSubFolders(ROOTMESSAGEFOLDER, "", Found)
            For Each Line In Found
                Folders.Add(Line)
            Next

            If FOLDER_LIST <> "" Then
                IO.File.WriteAllLines(FOLDER_LIST, Found.ToArray)
            End If
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub AddSubFolders(ByVal DiskFolder As String, ByVal RelativeFolder As String, ByVal Found As List(Of String))
        Dim SubFolder As String
        Dim Names As New List(Of String)
        Dim Name As String

        If Not IO.Directory.Exists(DiskFolder) Then Exit Sub
        For Each SubFolder In IO.Directory.GetDirectories(DiskFolder)
            Names.Add(IO.Path.GetFileName(SubFolder))
        Next
        Names.Sort(StringComparer.OrdinalIgnoreCase)

        For Each Name In Names
            Dim Relative As String = IO.Path.Combine(RelativeFolder, Name)
            Found.Add(Relative)
            AddSubFolders(IO.Path.Combine(DiskFolder, Name), Relative, Found)
        Next
    End Sub

    ''' <summary>
    ''' Fills the combo with the mail folders written separator-wrapped, such as "\Inbox\".
    ''' </summary>
    Public Sub FillFolderCombo(ByVal cmb As ComboBox)
        Dim Folders As New Collection
        Dim Folder As String
        Dim Sep As String = Lorbeto.modGlobals.SEPCHAR

        cmb.Items.Clear()
        FillMailFolders(Folders)
        For Each Folder In Folders
            cmb.Items.Add(Sep & Replace(Folder, CStr(IO.Path.DirectorySeparatorChar), Sep) & Sep)
        Next
    End Sub

End Class
