' Calls the container's non-public ProcessDialogKey through reflection while the container sits on
' a shown form with a button as its active control. Insert is reported unhandled and clicks
' nothing. Enter clicks the button once and reports handled. Alt+F4 hides the parent, while
' Alt+F12 leaves it shown.
Imports System.Reflection

<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class PopedCotainerTests
    <Test>
    Public Sub OnlyEnterClicksTheFocusedButtonAndOnlyAltF4HidesTheParent()
        Dim parent As New Form()
        Dim container As New GetGeo.PopedCotainer()
        Dim button As New Button()
        Dim clicks As Integer = 0
        AddHandler button.Click, Sub() clicks += 1
        container.Controls.Add(button)
        parent.Controls.Add(container)
        Opened(parent)
        container.ActiveControl = button
        ' Invoke returns the handled flag as an Object, hence CBool.
        Dim press = Function(keys As Keys) CBool(GetType(GetGeo.PopedCotainer).GetMethod("ProcessDialogKey", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(container, {keys}))

        Assert.That(press(Keys.Insert), [Is].False)
        Assert.That(clicks, [Is].EqualTo(0))
        Assert.That(press(Keys.Enter), [Is].True)
        Assert.That(clicks, [Is].EqualTo(1))
        press(Keys.Alt Or Keys.F12)
        Assert.That(parent.Visible, [Is].True)
        press(Keys.Alt Or Keys.F4)
        Assert.That(parent.Visible, [Is].False)
        parent.Close()
    End Sub
End Class
