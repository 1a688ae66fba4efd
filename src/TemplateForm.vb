' Base window of UserInfoForm: it holds the read-only output box and the box for the user's own
' API key, both of which the derived form's designer places and sizes.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Public Class TemplateForm
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.OutputTextbox = New System.Windows.Forms.RichTextBox()
        Me.ApiKey = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'OutputTextbox
        '
        Me.OutputTextbox.Name = "OutputTextbox"
        Me.OutputTextbox.TabIndex = 0
        Me.OutputTextbox.Text = ""
        '
        'ApiKey
        '
        Me.ApiKey.Name = "ApiKey"
        Me.ApiKey.TabIndex = 1
        '
        'TemplateForm
        '
        Me.Controls.Add(Me.OutputTextbox)
        Me.Controls.Add(Me.ApiKey)
        Me.Name = "TemplateForm"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OutputTextbox As System.Windows.Forms.RichTextBox
    Friend WithEvents ApiKey As System.Windows.Forms.TextBox
End Class
