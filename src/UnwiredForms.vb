' The windows that MainForm's unwired handlers button1_Click_1, button2_Click and button3_Click
' would open. No button calls those handlers, so these stay plain, empty windows.
Public Class Example1Form
    Inherits System.Windows.Forms.Form
End Class

Public Class AuthenticationForm
    Inherits System.Windows.Forms.Form
End Class

Public Class UploadForm
    Inherits System.Windows.Forms.Form
End Class
