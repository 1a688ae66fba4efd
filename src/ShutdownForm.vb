' Counts down from 300 seconds after the form loads and updates the label on each one-second tick.
' When the count reaches zero, or Shutdown Now is clicked, it runs the system shutdown command
' with force and zero delay, then exits the application. Abort stops the timer, resets the count
' and closes the form.
Public Class ShutdownForm
    Public timeleft As Integer = 300

    Private Sub ShutdownForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        Timer1.Enabled = True
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        timeleft -= 1
        If timeleft = 0 Then
            Process.Start("shutdown", "-s -f -t 00")
            Application.Exit()
        Else
            Label6.Text = "The Computer will shut down in " & timeleft & " seconds.. "

        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Timer1.Enabled = False
        timeleft = 300
        Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Timer1.Enabled = False
        Process.Start("shutdown", "-s -f -t 00")
        Application.Exit()
    End Sub
End Class
