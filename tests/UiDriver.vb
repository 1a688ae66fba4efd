' Test helper: drives the program's windows as a user would. A WinForms timer answers the
' message boxes and file dialogs that the handlers open modally, and records what they said.
Imports System.Reflection

Public Module UiDriver
    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly answers As New Queue(Of String)
    Private WithEvents answerTimer As New Timer With {.Interval = 50}

    ''' <summary>Queues replies: a button caption for a message box, or a path for a file dialog.</summary>
    Public Sub Answer(ParamArray replies() As String)
        For Each r In replies
            answers.Enqueue(r)
        Next
        answerTimer.Start()
    End Sub

    Public Sub Reset()
        Messages.Clear()
        answers.Clear()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("en-US")
    End Sub

    ''' <summary>Types an API key and secret into Preferences, where the tools read them.</summary>
    Public Sub EnterPreferencesKey()
        GetGeo.My.MyProject.Forms.OptionsDataForm.TextBox1.Text = "test-key"
        GetGeo.My.MyProject.Forms.OptionsDataForm.TextBox2.Text = "test-secret"
    End Sub

    Public Function Find(Of T As Control)(owner As Control, name As String) As T
        Return CType(owner.Controls.Find(name, True).First(), T)
    End Function

    Public Sub Click(owner As Control, name As String)
        Find(Of Button)(owner, name).PerformClick()
    End Sub

    Public Function RadioButton(owner As Control, name As String) As RadioButton
        Return Find(Of RadioButton)(owner, name)
    End Function

    ''' <summary>Raises a protected On... event method, as the control does on user input.</summary>
    Public Sub Raise(target As Control, method As String, args As EventArgs)
        target.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {args.GetType()}, Nothing).Invoke(target, {args})
    End Sub

    Public Sub MouseClick(target As Control)
        Raise(target, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
    End Sub

    Public Sub Validate(target As Control)
        Raise(target, "OnValidating", New ComponentModel.CancelEventArgs())
    End Sub

    Public Sub MenuClick(menu As ToolStrip, text As String)
        ' A mouse click on a shown menu raises ItemClicked; Mono's PerformClick does not.
        Raise(menu, "OnItemClicked", New ToolStripItemClickedEventArgs(menu.Items.Cast(Of ToolStripItem)().First(Function(i) i.Text = text)))
    End Sub

    ''' <summary>Shows a form and lets it finish loading.</summary>
    Public Function Opened(Of T As Form)(form As T) As T
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    Public Function OpenForm(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().Last()
    End Function

    Private Sub answerTimer_Tick(sender As Object, e As EventArgs) Handles answerTimer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            Dim typeName = f.GetType().Name
            If typeName = "MessageBoxForm" Then
                answerTimer.Stop()
                Dim text = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                Messages.Add(CStr(text.GetValue(f)))
                Dim reply = If(answers.Count > 0, answers.Dequeue(), "OK")
                For Each b In f.Controls.OfType(Of Button)()
                    If b.Text.Replace("&", "") = reply Then b.PerformClick()
                Next
                If answers.Count > 0 Then answerTimer.Start()
                Return
            ElseIf typeName = "DialogForm" Then
                answerTimer.Stop()
                Dim reply = If(answers.Count > 0, answers.Dequeue(), "")
                f.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = reply
                f.Controls.OfType(Of Button)().First(Function(b) b.Text = If(reply = "", "Cancel", "Open")).PerformClick()
                If answers.Count > 0 Then answerTimer.Start()
                Return
            End If
        Next
    End Sub
End Module
