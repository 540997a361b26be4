Option Strict On
Option Explicit On

''' <summary>
''' The program's dialogs end by hiding themselves. Under Mono a modal form that ends that way leaves
''' every other form disabled, so once no modal form is showing they are enabled again.
''' </summary>
Module modDialogs

    Public Sub EnableFormsAfterDialog(ByVal sender As Object, ByVal e As EventArgs)
        Dim OpenForms As List(Of Form)
        Try
            OpenForms = Application.OpenForms.Cast(Of Form).ToList()
        Catch ex As InvalidOperationException
            ' A form opened or closed on another thread (a worker's MsgBox) meanwhile: next idle.
            Exit Sub
        End Try
        If OpenForms.Any(Function(f) f.Modal AndAlso f.Visible) Then Exit Sub
        For Each f As Form In OpenForms
            If Not f.Enabled Then f.Enabled = True
        Next
    End Sub

End Module
