''' <summary>
''' Checks the typed username and password against values stored in application settings, then hides
''' this form and shows PelreVanForm on a match, or shows an error and clears both boxes otherwise.
''' </summary>
Public Class LoginForm

    Private Sub OK_Click(sender As Object, e As EventArgs) Handles OK.Click

        Dim username As String = UsernameTextBox.Text
        Dim password As String = PasswordTextBox.Text

        If (username = My.Settings.Username And password = My.Settings.Password) Then
            ' Hide, not Close, keeps this form instance in existence while the next form is shown.
            Me.Hide()
            PelreVanForm.Show()
        Else
            errorMessage.Text = "Login/Password not correct."
            ' Both boxes are cleared after any failed attempt, so the user must retype both.
            UsernameTextBox.Text = ""
            PasswordTextBox.Text = ""
        End If

    End Sub

    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click
        Me.Close()

    End Sub

    Private Sub LoginForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub ErrorMessage_Click(sender As Object, e As EventArgs) Handles errorMessage.Click

    End Sub
End Class
