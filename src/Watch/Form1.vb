' Draws an analog watch: each timer tick forces a repaint, and each paint draws the watch face,
' then rotates and draws the second, minute and hour hand images about the point (170, 170) from
' the current time.
Namespace Watch
Public Class Form1

    Dim clockHour As Integer
    Dim clockmin As Integer
    Dim hourAng As Integer
    Dim minAng As Integer
    Dim secAng As Integer

    ''' <summary>
    ''' The images load once per form instance and are released only when the form closes.
    ''' </summary>
    Dim secBMP As Image = My.Resources.secondHand
    Dim minBMP As Image = My.Resources.minuteHand
    Dim hourBMP As Image = My.Resources.hourHand1
    Dim watchBMP As Image = My.Resources.PocketWatchProj

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Me.Refresh()
    End Sub

    Private Sub Form1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' After these calls the images cannot be drawn, so nothing may paint once the form has
        ' closed.
        secBMP.Dispose()
        minBMP.Dispose()
        hourBMP.Dispose()
        watchBMP.Dispose()
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub Form1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        e.Graphics.DrawImage(watchBMP, 0, 0)

        clockHour = Now.Hour
        If clockHour > 12 Then
            clockHour -= 12
        ElseIf clockHour = 0 Then
            clockHour = 12
        End If

        clockmin = Now.Minute
        ' TotalHours is fractional, so the hour hand moves between hours; at 15:30 it gives 30 *
        ' 15.5 = 465, which draws the same as 105 degrees.
        hourAng = 30 * Now.TimeOfDay.TotalHours
        ' Six degrees per minute or second, so 45 minutes gives 270.
        minAng = 6 * Now.TimeOfDay.Minutes
        secAng = 6 * Now.TimeOfDay.Seconds

        Dim secMat As New Drawing2D.Matrix
        secMat.Translate(1, 1)
        secMat.RotateAt(secAng, New PointF(170, 170))
        ' Assigning Transform replaces the previous matrix, so each hand is drawn with only its
        ' own rotation.
        e.Graphics.Transform = secMat
        e.Graphics.DrawImage(secBMP, 0, 0)
        secMat.Dispose()

        Dim minMat As New Drawing2D.Matrix
        minMat.Translate(1, 1)
        minMat.RotateAt(minAng, New PointF(170, 170))
        e.Graphics.Transform = minMat
        e.Graphics.DrawImage(minBMP, 0, 0)
        minMat.Dispose()

        Dim hourMat As New Drawing2D.Matrix
        hourMat.Translate(0, 0)
        hourMat.RotateAt(hourAng, New PointF(170, 170))
        e.Graphics.Transform = hourMat
        e.Graphics.DrawImage(hourBMP, 44, 44)
        hourMat.Dispose()
    End Sub

End Class
End Namespace
