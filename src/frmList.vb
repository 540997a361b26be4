''' <summary>
''' A plain list of lines in lstWords, such as the Bayes word scores of a message
''' (modMailSubs.ShowBayesBreakdown).
''' </summary>
Partial Friend Class frmList

End Class
