''' <summary>
''' Shows the main window through the project's default form instance, checks its title and five
''' visible tool buttons, then clicks three buttons and checks the windows they open. SetUp clears
''' the driver's queued replies and recorded messages before each test.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class MainFormTests
    <SetUp>
    Public Sub SetUp()
        UiDriver.Reset()
    End Sub

    <Test>
    Public Sub MainFormOpensWithItsToolButtons()
        Dim main = Opened(GetGeo.My.MyProject.Forms.MainForm)
        StringAssert.StartsWith("Flickr API Tools", main.Text)
        For Each caption In {"GetGeo Tool", "UserInfo Tool", "User Lookup", "Clip Data", "Preferences"}
            ' And, not AndAlso, evaluates both sides, and the caption names the button that
            ' failed.
            Assert.That(main.Controls.OfType(Of Button).Any(Function(b) b.Text = caption And b.Visible), caption)
        Next
    End Sub

    <Test>
    Public Sub ToolButtonsOpenTheirWindows()
        Dim main = Opened(GetGeo.My.MyProject.Forms.MainForm)
        Click(main, "Button1")
        Click(main, "Button2")
        Click(main, "Button9")
        Application.DoEvents()
        Assert.That(GetGeo.My.MyProject.Forms.ClipDataForm.Visible And GetGeo.My.MyProject.Forms.OptionsDataForm.Visible)
        Assert.That(OpenForm(Of GetGeo.UserDataForm)().Text, [Is].EqualTo("UserInfo Tool"))
    End Sub
End Class
