' Stand-in for the outside library Lorbeto (clsListPos): keeps a ListView's place across a refill.
Namespace Lorbeto

    Public Class clsListPos

        Private FocusedKey As String = ""
        Private FocusedText As String = ""
        Private TopIndex As Integer = -1
        Private SelectedTexts As New List(Of String)

        ''' <summary>Remembers the focused and selected items and the top visible row.</summary>
        Public Sub New(ByVal lv As ListView)
            Try
                If lv.FocusedItem IsNot Nothing Then
                    FocusedKey = lv.FocusedItem.Name
                    FocusedText = lv.FocusedItem.Text
                End If
                For Each Item As ListViewItem In lv.SelectedItems
                    SelectedTexts.Add(Item.Text)
                Next
                If lv.TopItem IsNot Nothing Then TopIndex = lv.TopItem.Index
            Catch ex As Exception
                SJVars.clsShared.cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
            End Try
        End Sub

        ''' <summary>Selects and focuses the remembered items again after the list was refilled.</summary>
        Public Sub Restore(ByVal lv As ListView)
            Try
                For Each Item As ListViewItem In lv.Items
                    Item.Selected = SelectedTexts.Contains(Item.Text)
                    If (FocusedKey <> "" AndAlso Item.Name = FocusedKey) OrElse (FocusedKey = "" AndAlso FocusedText <> "" AndAlso Item.Text = FocusedText) Then
                        lv.FocusedItem = Item
                    End If
                Next
                If TopIndex >= 0 AndAlso TopIndex < lv.Items.Count Then lv.TopItem = lv.Items(TopIndex)
                If lv.FocusedItem IsNot Nothing Then lv.FocusedItem.EnsureVisible()
            Catch ex As Exception
                SJVars.clsShared.cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
            End Try
        End Sub

    End Class

End Namespace
