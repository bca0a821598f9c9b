''' <summary>
''' Closing this window exits the whole application, not just this form.
''' </summary>
Public Class PelreVanForm

    Private Sub PelreVanForm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Application.Exit()
    End Sub
End Class
