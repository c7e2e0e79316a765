''' <summary>
''' Checks the About, Donate and Close buttons. Opened from the main window, About has Close ready
''' at once with no countdown, and the click on About completes only after About is closed and
''' disposed. For Donate, a shell script named xdg-open is put first on PATH and writes its first
''' argument to a file, so the address handed to it can be read back; PATH is restored even when the
''' test fails. Close must end the program's thread within ten seconds and leave no main window
''' open.
''' </summary>
Public Class WindowTests

    <Fact>
    Public Sub AboutOpensWithCloseEnabledAtOnceAndReturns()
        Using user As New User()
            Dim clicked = User.Press(user.Main.Btn_About)
            Dim about = User.WaitFor(Function() User.Open(Of form2)())
            Assert.Equal("Close", about.Btn_Close.Text)
            Assert.True(about.Btn_Close.Enabled)
            User.Press(about.Btn_Close)
            Assert.True(clicked.Wait(10000))
            Assert.True(about.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub DonateHandsTheDonationAddressToXdgOpen()
        Dim bin = User.MakeFolder()
        Dim caught = IO.Path.Combine(bin, "url")
        IO.File.WriteAllText(IO.Path.Combine(bin, "xdg-open"), "#!/bin/sh" & vbLf & "printf '%s' ""$1"" > '" & caught & "'" & vbLf)
        Process.Start("chmod", "+x " & IO.Path.Combine(bin, "xdg-open")).WaitForExit()
        Dim path = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", bin & ":" & path)
        Try
            Using user As New User()
                Dim clicked = User.Press(user.Main.Btn_About)
                Dim about = User.WaitFor(Function() User.Open(Of form2)())
                User.Press(about.Btn_Donate).Wait()
                User.WaitFor(Function() IO.File.Exists(caught) AndAlso IO.File.ReadAllText(caught) <> "")
                Assert.StartsWith("https://www.paypal.com/cgi-bin/webscr?cmd=_xclick&business=donations%40mail%2eexample", IO.File.ReadAllText(caught))
                User.Press(about.Btn_Close)
                clicked.Wait(10000)
            End Using
        Finally
            Environment.SetEnvironmentVariable("PATH", path)
        End Try
    End Sub

    <Fact>
    Public Sub CloseEndsTheProgram()
        Using user As New User()
            User.Press(user.Main.Btn_Close)
            Assert.True(user.Program.Join(10000))
            Assert.Null(User.Open(Of Form1)())
        End Using
    End Sub

End Class
