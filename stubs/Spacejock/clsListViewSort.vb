' Stand-in for the outside library Spacejock (clsListViewSort): the ListView column sorter.
Namespace Spacejock

    Public Class clsListViewSort
        Implements System.Collections.IComparer

        Public Property SortColumn As Integer = 0
        Public Property Order As SortOrder = SortOrder.None

        ''' <summary>Clicking the sorted column again reverses the order; another column sorts ascending.</summary>
        Public Sub DoSort(ByVal lv As ListView, ByVal Column As Integer)
            If Column = SortColumn Then
                If Order = SortOrder.Ascending Then Order = SortOrder.Descending Else Order = SortOrder.Ascending
            Else
                SortColumn = Column
                Order = SortOrder.Ascending
            End If
            lv.Sort()
        End Sub

        ''' <summary>Compares the sort column's text: as numbers when both are numbers (also "12kb"),
        ''' as dates when both are dates, otherwise as text ignoring case.</summary>
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            If Order = SortOrder.None Then Return 0
            Dim a As String = CellText(x)
            Dim b As String = CellText(y)
            Dim Result As Integer
            Dim da, db As Date
            If IsNumeric(a) AndAlso IsNumeric(b) Then
                Result = CDbl(a).CompareTo(CDbl(b))
            ElseIf Date.TryParse(a, da) AndAlso Date.TryParse(b, db) Then
                Result = da.CompareTo(db)
            ElseIf StartsWithNumber(a) AndAlso StartsWithNumber(b) Then
                Result = Val(a).CompareTo(Val(b))
            Else
                Result = String.Compare(a, b, StringComparison.CurrentCultureIgnoreCase)
            End If
            If Order = SortOrder.Descending Then Result = -Result
            Return Result
        End Function

        Private Function CellText(ByVal Item As Object) As String
            Dim lvi As ListViewItem = TryCast(Item, ListViewItem)
            If lvi Is Nothing OrElse SortColumn >= lvi.SubItems.Count Then Return ""
            Return lvi.SubItems(SortColumn).Text
        End Function

        Private Function StartsWithNumber(ByVal s As String) As Boolean
            Return s <> "" AndAlso Char.IsDigit(s(0))
        End Function

    End Class

End Namespace
