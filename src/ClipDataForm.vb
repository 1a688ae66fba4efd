' The Clip Data tool window that MainForm's "Clip Data" button shows. It holds no tool yet.
Public Class ClipDataForm
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Text = "Clip Data"
    End Sub

End Class
