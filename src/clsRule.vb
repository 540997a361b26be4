''' <summary>
''' Holds one rule's Field, Comparison, FilterString and isOr flag; strings start empty.
''' </summary>
Public Class clsRule
    Public Field As String
    Public Comparison As String
    Public FilterString As String
    Public isOr As Boolean

    Public Sub New()
        Field = "" : Comparison = "" : FilterString = ""
    End Sub
End Class
