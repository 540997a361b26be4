' Lists the snippet folders and appends new snippets to the snippets file. On load, each entry
' line shaped like folder\title,body is parsed, and its distinct folder paths fill cmbFolders.
' Saving rebuilds the file text with a new entry formed from the chosen folder, the title and the
' body.
Imports SJVars.clsShared

Public Class frmAddSnippet

    Private Sub frmAddSnippet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call ReadFolders()

    End Sub

    Private Sub ReadFolders()

        Dim sFolders() As String
        Dim cFolders As Collection
        Dim sSnippet() As String
        Dim sTest() As String
        Dim sIn As String
        Dim sFolder As String
        Dim s As String

        cmbFolders.Items.Clear()
        sIn = ""
        cFolders = New Collection
        cFile.LoadTextFile(SNIPPETSFILE, sIn, False)
        sTest = Split(sIn, vbNewLine)
        For Each s In sTest
            ' Lines starting with # are skipped, and so are lines with neither a comma nor [Sep].
            If s.Trim.StartsWith("#") = False And (s.Contains(",") = True Or s.Contains("[Sep]") = True) Then
                sSnippet = Split(s, ",", 2)
                sFolders = Split(sSnippet(0), "\")
                If sFolders.Length = 1 Then
                    sFolder = ""
                    sIn = sFolders(0).Trim
                Else
                    sIn = sFolders(sFolders.Length - 1).Trim
                    ' For A\B\Title the folder is A\B\, and the next step trims it to A\B. A bare
                    ' title leaves the folder empty, so it is never listed.
                    sFolder = Strings.Left(sSnippet(0), InStrRev(sSnippet(0), "\"))

                End If
                If sFolder.Contains("\") = True Then
                    sFolder = Strings.Left(sFolder, InStrRev(sFolder, "\") - 1)
                    ' The folder is also the Collection key, so duplicates are added once.
                    If cFolders.Contains(sFolder) = False Then cFolders.Add(sFolder, sFolder)
                End If
            End If
        Next
        For Each s In cFolders
            cmbFolders.Items.Add(s)
        Next

    End Sub


    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click

        Dim s As String
        Dim sIn As String


        s = ""
        cFile.LoadTextFile(SNIPPETSFILE, s, False)
        s &= "# New Snippet" & vbNewLine
        s &= cmbFolders.Text & "\" & txtTitle.Text
        sIn = TextBox1.Text
        ' CRLF is replaced first so that it becomes one ^m, not two, keeping the body on one line.
        sIn = Replace(sIn, vbNewLine, "^m")
        sIn = Replace(sIn, vbCr, "^m")
        sIn = Replace(sIn, vbLf, "^m")
        s &= "," & sIn
        cFile.SaveTextFile(SNIPPETSFILE, s & vbNewLine, False)
    End Sub
End Class
