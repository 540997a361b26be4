''' <summary>
''' One filter: a name, its rules in evaluation order, and what to do when they all match.
''' For Each over a filter yields its clsRule items. frmFilters loads, saves and evaluates it.
''' </summary>
Public Class clsFilter
    Implements IEnumerable

    Public FilterName As String
    ''' <summary>
    ''' CStr(eAction.X), or an old digit code "0" to "4" from files not yet re-saved.
    ''' </summary>
    Public Action As String
    Public DestFolder As String
    Public StopProcessing As Boolean

    Private Rules As New List(Of clsRule)

    Public Sub New()
        ' Fields start as empty strings rather than Nothing, as in clsRule.
        FilterName = "" : Action = "" : DestFolder = ""
    End Sub

    Public ReadOnly Property RuleCount() As Integer
        Get
            Return Rules.Count
        End Get
    End Property

    Public Sub AddRule(ByVal Rule As clsRule)
        Rules.Add(Rule)
    End Sub

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return Rules.GetEnumerator()
    End Function
End Class
