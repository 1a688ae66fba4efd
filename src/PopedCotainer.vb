' Overrides dialog-key handling so that Alt+F4 hides the parent control and Enter clicks the
' focused button. Enter with any other control focused, and all remaining keys, go to the base
' handling.
Public Class PopedCotainer
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    <System.Security.Permissions.UIPermission(Security.Permissions.SecurityAction.LinkDemand, Window:=Security.Permissions.UIPermissionWindow.AllWindows)> _
    Protected Overrides Function ProcessDialogKey(keyData As System.Windows.Forms.Keys) As Boolean
        ' keyData combines the key code with modifier flags: the Alt flag is tested as a bit mask,
        ' and the key itself is compared with the key code part alone.
        If (keyData And Keys.Alt) = Keys.Alt Then
            If (keyData And Keys.KeyCode) = Keys.F4 Then
                Me.Parent.Hide()
                Return True
            End If
        End If
        If (keyData And Keys.KeyCode) = Keys.Enter Then
            If TypeOf Me.ActiveControl Is Button Then
                CType(Me.ActiveControl, Button).PerformClick()
                ' Returning True marks the key as handled, so the base class does not process it
                ' further.
                Return True
            End If
        End If

        Return MyBase.ProcessDialogKey(keyData)
    End Function

End Class
