''' <summary>
''' Drives LoginForm and the main PelreVanForm through controls found by their Name, covering
''' sign-in, refusal, cancel and shutdown. SignIn shows a fresh login form, fills both boxes and
''' clicks OK. MainWindow then looks for a visible PelreVanForm in Application.OpenForms. That list
''' is shared across tests, so forms are disposed or closed before a test ends; a leftover window
''' would break the Assert.Null and Assert.Empty checks. One test instead launches the built
''' executable under mono.
''' </summary>
Public Class LoginFormTests

    ''' <summary>
    ''' Renaming a control in the designer breaks these lookups.
    ''' </summary>
    Private Shared Function SignIn(user As String, password As String) As LoginForm
        Dim form As New LoginForm()
        form.Show()
        form.Controls("UsernameTextBox").Text = user
        form.Controls("PasswordTextBox").Text = password
        DirectCast(form.Controls("OK"), Button).PerformClick()
        Return form
    End Function

    Private Shared Function MainWindow() As PelreVanForm
        ' Returns Nothing when no PelreVanForm is shown, which the refusal test relies on.
        Return Application.OpenForms.OfType(Of PelreVanForm)().FirstOrDefault(Function(f) f.Visible)
    End Function

    <Fact>
    Public Sub StartedProgramStaysUp()
        ' Quoting keeps a base directory containing spaces as one argument to mono.
        Dim program = Diagnostics.Process.Start("mono", """" & IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "RALSARO.exe") & """")
        Try
            ' WaitForExit returns False if the process is still running after five seconds, which
            ' is the passing case.
            Assert.False(program.WaitForExit(5000))
        Finally
            ' Stops the launched program so it does not outlive the test.
            If Not program.HasExited Then program.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub ScottTigerHidesLoginAndOpensMainWindow()
        Dim form = SignIn("scott", "tiger")
        Try
            Assert.False(form.Visible)
            Assert.Equal("PelreVan", MainWindow().Text)
        Finally
            form.Dispose()
            ' The null-conditional call keeps cleanup from throwing if the main window never
            ' opened.
            MainWindow()?.Dispose()
        End Try
        ' The account comes from the settings, so a changed password is the one that signs in.
        Dim settings = DirectCast(GetType(LoginForm).Assembly.GetType("RALSARO.My.MySettings").GetProperty("Default").GetValue(Nothing), Configuration.ApplicationSettingsBase)
        ' Reset to tiger in the Finally below so later tests sign in with the default.
        settings("Password") = "lion"
        Dim changed = SignIn("scott", "lion")
        Try
            Assert.False(changed.Visible)
        Finally
            settings("Password") = "tiger"
            changed.Dispose()
            MainWindow()?.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub WrongOrEmptyCredentialsAreRefusedAndCleared()
        ' An unknown user, a wrong password and empty fields must each leave the login form up.
        For Each attempt In {({"bob", "tiger"}), ({"scott", "lion"}), ({"", ""})}
            Using form = SignIn(attempt(0), attempt(1))
                Assert.Equal("Login/Password not correct.", form.Controls("errorMessage").Text)
                Assert.Equal("", form.Controls("UsernameTextBox").Text)
                Assert.Equal("", form.Controls("PasswordTextBox").Text)
                Assert.True(form.Visible)
                Assert.Null(MainWindow())
            End Using
        Next
    End Sub

    <Fact>
    Public Sub CancelClosesLogin()
        Dim form As New LoginForm()
        form.Show()
        ' Cancel is also the form's CancelButton, so Escape takes the same path.
        Assert.Same(form.Controls("Cancel"), form.CancelButton)
        DirectCast(form.Controls("Cancel"), Button).PerformClick()
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub ClosingMainWindowEndsProgram()
        Dim form = SignIn("scott", "tiger")
        ' Its FormClosed handler calls Application.Exit, which should also dispose the hidden
        ' login form.
        MainWindow().Close()
        Assert.True(form.IsDisposed)
        Assert.Empty(Application.OpenForms)
    End Sub
End Class
