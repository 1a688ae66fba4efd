' Drives ClipDataForm as a user would, opening it with MainForm's Button1, and checks in one run
' the prompt when no file is chosen, the clipped rows and count for a four-row file, and the
' message for a header lacking Latitude and Longitude. Each Answer call comes before the click
' whose dialog it answers, and clearing the default instance first gives a form with no file
' chosen.
Imports MyProject = GetGeo.My.MyProject

<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class ClipDataFormTests
    <Test>
    Public Sub ClipWritesOnlyTheRowsInsideTheNewExtent()
        UiDriver.Reset()
        MyProject.Forms.ClipDataForm = Nothing
        Click(Opened(MyProject.Forms.MainForm), "Button1")
        Dim form = MyProject.Forms.ClipDataForm
        Answer("OK")
        Click(form, "Button2")
        Assert.That(Messages, [Is].EqualTo({"Please select a photo data file first."}))

        Dim input = Path.Combine(Path.GetTempPath(), "Berlin_Part1_4_Tile1.txt")
        File.WriteAllLines(input, {"ID,Latitude,Longitude,NAME", "1,52.5,13.4,in", "2,52.7,13.4,north", "3,52.5,13.1,west", "4,52.45,13.35,in"})
        Answer(input)
        Click(form, "Button1")
        Find(Of TextBox)(form, "TextBox1").Text = "52,6"
        Find(Of TextBox)(form, "TextBox2").Text = "52.4"
        Find(Of TextBox)(form, "TextBox3").Text = "13.2"
        Find(Of TextBox)(form, "TextBox4").Text = "13.5"
        Click(form, "Button2")
        Dim output = Path.Combine(Application.StartupPath, "Output", "03_ClippedData", "Berlin_Part1_4_Tile1.txt")
        Assert.That(File.ReadAllLines(output), [Is].EqualTo({"ID,Latitude,Longitude,NAME", "1,52.5,13.4,in", "4,52.45,13.35,in"}))
        StringAssert.StartsWith("2 of 4 rows written to ", Find(Of Label)(form, "Label5").Text)

        ' Rewrites the file that is already chosen, so Button2 rereads it without a new pick.
        File.WriteAllLines(input, {"ID,lat,lng", "1,52.5,13.4"})
        Answer("OK")
        Click(form, "Button2")
        Assert.That(Messages.Last(), [Is].EqualTo("Berlin_Part1_4_Tile1.txt: No Column 'Latitude' and/or 'Longitude' found in file. Make sure first line contains column headers and data is comma-delimited."))
        form.Close()
    End Sub
End Class
