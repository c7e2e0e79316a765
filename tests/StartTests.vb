''' <summary>
''' Checks that start-up shows the About window counting down from six, so the main window, with
''' Find visible and Replace disabled, appears no sooner than six seconds in.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub StartShowsSplashThenAboutCountdownThenMainWindow()
        Dim started = Date.Now
        Using user As New User()
            Assert.Equal("Wait (6)...", user.FirstCountdown)
            Assert.True(Date.Now - started >= TimeSpan.FromSeconds(6))
            Assert.StartsWith("File: Find N Replace", user.Main.Text)
            Assert.True(user.Main.Btn_Find.Visible)
            Assert.False(user.Main.Btn_Replace.Enabled)
        End Using
    End Sub

End Class
