' Preferences window: the Flickr API key (TextBox1) and shared secret (TextBox2) that GetGeoForm
' and UserInfoForm read from this form's default instance. Closing the window only hides it, so
' what was typed stays for the rest of the session.
Public Class OptionsDataForm

    Private Sub OptionsDataForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Hide()
        End If
    End Sub

End Class
