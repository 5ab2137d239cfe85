''' <summary>
''' Runs the built watch under mono and expects it still to be running after four seconds. It then
''' renders the form to a bitmap and checks the face colours and the red, black and blue hands
''' against the captured time. A third test shows the form and counts paints over two seconds while
''' pumping messages.
''' </summary>
Public Class WatchTests

    <Fact>
    Public Sub StartsAndKeepsRunning()
        Dim exe = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "App.exe")
        Using app = Process.Start("mono", """" & exe & """")
            Try
                Assert.False(app.WaitForExit(4000), "the watch ended at start")
            Finally
                If Not app.HasExited Then app.Kill()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ShowsFaceAndHandsAtTheTime()
        Using form As New Watch.Form1(), shot As New Bitmap(form.ClientSize.Width, form.ClientSize.Height)
            Dim time As Date
            ' Redraws until the second is unchanged across the capture, so the shot and the
            ' recorded time agree.
            Do
                time = Now
                form.DrawToBitmap(shot, New Rectangle(Point.Empty, shot.Size))
            Loop Until Now.Second = time.Second
            Assert.Equal(Color.SeaShell.ToArgb(), shot.GetPixel(2, 2).ToArgb())
            Assert.Equal(Color.White.ToArgb(), shot.GetPixel(325, 170).ToArgb())
            ' Seconds and minutes move six degrees each, and the hour hand moves 30 degrees per
            ' fractional hour, so 3:30 gives 105.
            AssertHand(shot, Color.Red, 6 * time.Second, 140)
            AssertHand(shot, Color.Black, 6 * time.Minute, 110)
            AssertHand(shot, Color.Blue, 30 * time.TimeOfDay.TotalHours, 60)
        End Using
    End Sub

    <Fact>
    Public Sub RepaintsOnTheTimer()
        Using form As New Watch.Form1()
            Dim paints = 0
            AddHandler form.Paint, Sub() paints += 1
            form.Show()
            Dim done = Now.AddSeconds(2)
            Do While Now < done
                Windows.Forms.Application.DoEvents()
            Loop
            Assert.True(paints >= 6, paints & " paints in two seconds")
        End Using
    End Sub

    ' Hands are sampled beyond the reach of those drawn over them: second 150, minute 130, hour 80.
    Private Sub AssertHand(shot As Bitmap, ink As Color, angle As Double, radius As Integer)
        Assert.True(Shows(shot, ink, angle, radius), ink.Name & " hand missing at " & angle)
        ' The point 180 degrees away must lack the ink, so a hand drawn in the wrong direction
        ' fails.
        Assert.False(Shows(shot, ink, angle + 180, radius), ink.Name & " hand opposite " & angle)
    End Sub

    Private Function Shows(shot As Bitmap, ink As Color, angle As Double, radius As Integer) As Boolean
        ' The angle runs clockwise from twelve, so 90 degrees at radius 140 gives (310, 170).
        Dim x = CInt(170 + radius * Math.Sin(angle * Math.PI / 180))
        Dim y = CInt(170 - radius * Math.Cos(angle * Math.PI / 180))
        For dx = -2 To 2
            For dy = -2 To 2
                Dim c = shot.GetPixel(x + dx, y + dy)
                ' Counts as a match when the summed channel difference is under 90, which allows
                ' near colours.
                If Math.Abs(c.R - ink.R) + Math.Abs(c.G - ink.G) + Math.Abs(c.B - ink.B) < 90 Then Return True
            Next
        Next
        Return False
    End Function

End Class
