Option Strict On
Option Explicit On

''' <summary>
''' The program's dialogs end by hiding themselves. Under Mono a modal form that ends that way leaves
''' every other form disabled, so the topmost modal form still showing (or, with none, every form)
''' is enabled again.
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
        Dim Top As Form = OpenForms.LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
        For Each f As Form In OpenForms
            If Not f.Enabled AndAlso (Top Is Nothing OrElse f Is Top) Then f.Enabled = True
        Next
    End Sub

End Module
