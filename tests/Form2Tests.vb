''' <summary>
''' Checks SiteDown's Form2 two ways: as a separate mono process, which must still be running at
''' three seconds, exit by itself with code 0, and write its placement to standard error; and
''' in-process, where the form is shown and drawn to a bitmap so pixel colours can be sampled.
''' </summary>
Public Class Form2Tests

    ' Starts the built SiteDown.exe with mono, as a user starts it.
    Private Shared Function StartProgram() As Process
        ' The path is wrapped in quotes so a location containing spaces stays one argument.
        Dim info As New ProcessStartInfo("mono", """" & GetType(SiteDown.Form2).Assembly.Location & """")
        info.UseShellExecute = False
        ' Shell execution must be off for redirection; the second test reads this stream.
        info.RedirectStandardError = True
        Return Process.Start(info)
    End Function

    <Fact>
    Public Sub StartsAndClosesByItselfAfterTimer1()
        Dim watch = Stopwatch.StartNew()
        Using program = StartProgram()
            Assert.False(program.WaitForExit(3000))
            Assert.True(program.WaitForExit(30000))
            Assert.Equal(0, program.ExitCode)
        End Using
        Assert.InRange(watch.Elapsed.TotalSeconds, 8.2, 30.0)
    End Sub

    <Fact>
    Public Sub LoadLeavesTheTaskbarAndPlacesTheFormAtTheTopCentre()
        Dim output As String
        Using program = StartProgram()
            ' Reading to the end before waiting keeps a full pipe from blocking the child.
            output = program.StandardError.ReadToEnd()
            program.WaitForExit()
        End Using
        Using form As New SiteDown.Form2()
            form.Show()
            Assert.False(form.ShowInTaskbar)
            ' Assigning the Double to Integer rounds, so a 1920 working width and 301 form width
            ' give 960 - 150.5 = 809.5, which rounds to 810.
            Dim x As Integer = Screen.PrimaryScreen.WorkingArea.Width / 2 - (form.Width / 2)
            Assert.Contains(" to [" & x & ",0x", output)
        End Using
    End Sub

    <Fact>
    Public Sub PaintDrawsTheEllipseOnTheGradient()
        Using form As New SiteDown.Form2(), shot As New Bitmap(400, 400)
            form.Show()
            form.DrawToBitmap(shot, New Rectangle(0, 0, 400, 400))
            Dim ellipse = shot.GetPixel(200, 50)
            Dim gradient = shot.GetPixel(110, 220)
            Assert.True(ellipse.G < 60 AndAlso ellipse.R + ellipse.B > 200, ellipse.ToString())
            Assert.Equal(form.BackColor.ToArgb(), shot.GetPixel(50, 50).ToArgb())
            Assert.True(gradient.R = gradient.G AndAlso gradient.G = gradient.B AndAlso gradient.R > 180, gradient.ToString())
        End Using
    End Sub
End Class
