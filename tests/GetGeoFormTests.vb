' Drives GetGeoForm, opened with MainForm's Button4, as a user would, each test starting from
' reset settings, an empty Output folder and a cleared UiDriver, so results rest only on the
' form's defaults and the sample rows in photos.csv, where counts such as 43 come from. Tests set
' fields, queue dialog answers with Answer or RunBatch before the click that raises the dialog,
' then check the output box, labels, map overlays, settings and files under Output. TearDown
' closes the window, and closing validates its fields, so a test that leaves an invalid field
' restores it before it ends.
Imports System.ComponentModel
Imports MySettings = GetGeo.My.MySettings
Imports MyProject = GetGeo.My.MyProject

<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class GetGeoFormTests
    Private form As GetGeo.GetGeoForm
    Private outputFolder As String = Path.Combine(Application.StartupPath, "Output")

    <SetUp>
    Public Sub OpenFromMainForm()
        ' Output is deleted before the window opens, so the profile list and query folders start
        ' empty; EnterPreferencesKey runs before Button4 because searches read their key from
        ' OptionsDataForm, as the key test below shows.
        UiDriver.Reset()
        MySettings.Default.Reset()
        If Directory.Exists(outputFolder) Then Directory.Delete(outputFolder, True)
        EnterPreferencesKey()
        Click(Opened(MyProject.Forms.MainForm), "Button4")
        form = OpenForm(Of GetGeo.GetGeoForm)()
    End Sub

    <TearDown>
    Public Sub CloseForm()
        form.Close()
    End Sub

    Private Function Box(name As String) As TextBox
        Return Find(Of TextBox)(form, name)
    End Function

    Private Sub RunBatch(ParamArray answers() As String)
        Answer(answers)
        Click(form, "Button4")
    End Sub

    <Test>
    Public Sub SingleSearchUsesThePreferencesKeyAndReportsTotalAndPages()
        ' The default 10 x 10 km box around Berlin's centre holds 43 of the sample photos.
        Click(form, "Button1")
        ' 43 photos on one page shows the default page size is at least 43; with 10 per page,
        ' Pages is the ceiling of 43 / 10, which is 5.
        Assert.That(form.Outputtextbox.Text, [Is].EqualTo("43 total Photos, 1 Pages." & vbCrLf))
        Box("per_page").Text = "10"
        Click(form, "Button1")
        StringAssert.StartsWith("43 total Photos, 5 Pages.", form.Outputtextbox.Text)

        MyProject.Forms.OptionsDataForm.TextBox1.Text = ""
        MyProject.Forms.OptionsDataForm.TextBox2.Text = ""
        ' Unlike the batch run further down, a single search lets the missing-key exception reach
        ' the click.
        Assert.Throws(Of FlickrNet.ApiKeyRequiredException)(Sub() Click(form, "Button1"))
    End Sub

    <Test>
    Public Sub UpdateMapDrawsAreaAndGrid()
        Click(form, "Button5")
        ' Button5 redraws the map, and TextBox12 shows the same tile count as the label.
        Assert.That(Find(Of Label)(form, "Label6").Text, [Is].EqualTo("4 Tiles (2x2)"))
        Assert.That(Box("TextBox12").Text, [Is].EqualTo("4"))
        Dim corners = form.GMapControl1.Overlays.Single(Function(o) o.Id = "OverlayOne")
        Assert.That(corners.Markers.Count, [Is].EqualTo(5))
        Dim grid = form.GMapControl1.Overlays.Single(Function(o) o.Id = "polygons").Polygons
        Assert.That(grid.Select(Function(p) p.Name), [Is].EqualTo({"Vertikal", "Horizontal"}))
        ' The outline starts and ends at the north-west corner of the box.
        Assert.That(grid(0).Points(0).Lat, [Is].EqualTo(Val(Box("TextBox5").Text)).Within(0.000001))
        ' TextBox5 is the top edge and TextBox3 the left edge, as the centre and square-box tests
        ' below show.
        Assert.That(grid(0).Points(0).Lng, [Is].EqualTo(Val(Box("TextBox3").Text)).Within(0.000001))

        ' Without a tile size only the area is drawn, and the tile count is left as it was.
        Dim tileSize = Box("TextBox10").Text
        Box("TextBox10").Text = ""
        Click(form, "Button5")
        ' The polygons overlay is removed, not just emptied, so only the corner markers' overlay
        ' remains.
        Assert.That(form.GMapControl1.Overlays.Select(Function(o) o.Id), [Is].EqualTo({"OverlayOne"}))
        Assert.That(Box("TextBox12").Text, [Is].EqualTo("4"))
        ' Closing validates the field, which asks for a size again.
        Box("TextBox10").Text = tileSize
    End Sub

    <Test>
    Public Sub BoxFollowsTheCentreOnlyWhileItIsANumber()
        ' The partial texts come first, as typing -10 would produce them; the test fails if either
        ' raises an error.
        form.latitude.Text = ""
        form.latitude.Text = "-"
        form.latitude.Text = "-10"
        ' With the default 10 km box the edges sit 5000/111120 ≈ 0.045 degrees either side of the
        ' centre: bottom -10.045, top -9.955.
        Assert.That(Val(Box("TextBox6").Text), [Is].EqualTo(-10 - 5000 / 111120).Within(0.000001))
        Assert.That(Val(Box("TextBox5").Text), [Is].EqualTo(-10 + 5000 / 111120).Within(0.000001))
    End Sub

    <Test>
    Public Sub BatchSearchWritesPartGridAndLogFiles()
        form.TextBox1.Text = "Berlin"
        ' Button5 comes first, so the batch covers the 4 tiles that the prompt counts.
        Click(form, "Button5")
        RunBatch("Yes")
        Assert.That(Messages, [Is].EqualTo({"4 Tiles will be queried. Continue?"}))
        Dim folder = Path.Combine(outputFolder, "Berlin")
        Dim part = File.ReadAllLines(Path.Combine(folder, "Berlin_Part1_43_Tile4.txt"))
        Assert.That(part(0), [Is].EqualTo("ID,Latitude,Longitude,NAME,URL,PhotoID,Owner,UserID,DateTaken,UploadDate,Views,Tags,MTags"))
        ' Field 5 is PhotoID; 43 distinct ids match the single search's total for the same box.
        Assert.That(part.Skip(1).Select(Function(l) l.Split(","c)(5)).Distinct().Count(), [Is].EqualTo(43))
        ' Five ring points and the tile's south-west point for each of the four tiles.
        Assert.That(File.ReadAllLines(Path.Combine(folder, "GridCoordinates.txt")).Length, [Is].EqualTo(25))
        Assert.That(File.ReadAllLines(Path.Combine(folder, "log.txt")), Has.Member("Total photos found: 43"))
        Assert.That(File.Exists(Path.Combine(folder, "settings.txt")))
        StringAssert.EndsWith("All done." & vbLf, form.Outputtextbox.Text.Replace(vbCr, ""))
        ' BatchQuery is Shared, so emptying it after the run keeps later windows and tests from
        ' inheriting queries.
        Assert.That(GetGeo.GetGeoForm.BatchQuery, [Is].Empty)
        Assert.That(Application.OpenForms.OfType(Of GetGeo.ShutdownForm).Any(), [Is].False)
    End Sub

    <Test>
    Public Sub BatchSplitsResultsIntoPartsAndStartsShutdownCountdownWhenAsked()
        MySettings.Default.ShutdownComputer = True
        form.TextBox1.Text = "Parts"
        ' TextBox9 and per_page both at 20 split the results over several part files.
        Box("TextBox9").Text = "20"
        Box("per_page").Text = "20"
        Click(form, "Button5")
        RunBatch("Yes")
        Dim parts = Directory.GetFiles(Path.Combine(outputFolder, "Parts"), "Parts_Part*").Select(Function(f) Path.GetFileName(f)).ToList()
        Assert.That(parts, Has.Member("Parts_Part1_20_Grid3.txt"))
        Assert.That(parts.Count, [Is].GreaterThan(1))
        Dim countdown = OpenForm(Of GetGeo.ShutdownForm)()
        Dim log = Path.GetTempFileName()
        ' The variable is set after the countdown window opens and before Button2, and the command
        ' line is expected in that file.
        Environment.SetEnvironmentVariable("SHUTDOWN_LOG", log)
        Click(countdown, "Button2")
        ' Polls up to 50 × 100 ms, five seconds, since the file may be written after Click
        ' returns.
        For i = 1 To 50
            If File.ReadAllText(log) <> "" Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.That(File.ReadAllText(log).Trim(), [Is].EqualTo("shutdown -s -f -t 00"))
    End Sub

    <Test>
    Public Sub BatchWithoutKeyLogsTheErrorAndStillWritesTheLog()
        MyProject.Forms.OptionsDataForm.TextBox1.Text = ""
        form.TextBox1.Text = "NoKey"
        RunBatch("Yes")
        ' In a batch a missing key is caught and reported in the output box, and log.txt is still
        ' written with 0 photos.
        StringAssert.Contains("Error occured: An API key is required", form.Outputtextbox.Text)
        Assert.That(File.ReadAllLines(Path.Combine(outputFolder, "NoKey", "log.txt")), Has.Member("Total photos found: 0"))
    End Sub

    <Test>
    Public Sub DailyApiCallLimitAsksToResetOrStops()
        ' A count of 10 for today against 5 in TextBox13 makes the batch ask about the limit; the
        ' answers are Yes to the tile prompt, Cancel to the limit prompt, OK to Exit.
        MySettings.Default.querytime = CInt(Date.Today.ToOADate)
        MySettings.Default.queries = 10
        Box("TextBox13").Text = "5"
        form.TextBox1.Text = "Limit"
        RunBatch("Yes", "Cancel", "OK")
        Assert.That(Messages(1), [Does].StartWith("Reached more than 3000 API Calls today"))
        Assert.That(Messages(2), [Is].EqualTo("Exit"))
        ' Cancel still leaves one call counted, taking 10 to 11, with no photos logged.
        Assert.That(MySettings.Default.queries, [Is].EqualTo(11))
        Assert.That(File.ReadAllLines(Path.Combine(outputFolder, "Limit", "log.txt")), Has.Member("Total photos found: 0"))

        UiDriver.Reset()
        ' Yes to the limit prompt resets the count, so after one query it stands at 1, Label46
        ' shows it, and 12 photos are found this time.
        RunBatch("Yes", "Yes")
        Assert.That(Messages.Count, [Is].EqualTo(2))
        Assert.That(MySettings.Default.queries, [Is].EqualTo(1))
        Assert.That(Find(Of Label)(form, "Label46").Text, [Is].EqualTo("1"))
        Assert.That(File.ReadAllLines(Path.Combine(outputFolder, "Limit", "log.txt")), Has.Member("Total photos found: 12"))
    End Sub

    <Test>
    Public Sub SubGridCalcQuartersATileAtItsMidlines()
        ' Top 10 and bottom 0 split at 5, longitudes 20 and 0 split at 10, giving north-west,
        ' north-east, south-west and south-east quarters, each as top, bottom, left, right.
        Dim quarters = form.SubGridCalc(10, 0, 20, 0)
        Assert.That(quarters.Select(Function(q) String.Join(" ", q.toplat, q.bottomlat, q.leftlong, q.rightlong)),
                    [Is].EqualTo({"10 5 0 10", "10 5 10 20", "5 0 0 10", "5 0 10 20"}))
    End Sub

    <Test>
    Public Sub SavedProfileLoadsBackIntoANewWindow()
        RadioButton(form, "RadioButton4").Checked = True
        form.min_upload_date.Value = #2015-03-01#
        form.max_upload_date.Value = #2016-04-02#
        Box("latitude").Text = "47.37"
        Box("longtitude").Text = "8.54"
        form.tags_search.Text = "lake"
        form.per_page.Text = "100"
        form.TextBox1.Text = "ZurichQuery"
        Box("TextBox10").Text = "3"
        Find(Of CheckBox)(form, "CheckBox25").Checked = True
        Box("TextBox13").Text = "1234"
        Box("TextBox4").Text = "Zurich"
        Dim saved = {"TextBox2", "TextBox3", "TextBox5", "TextBox6", "TextBox7", "TextBox8", "TextBox9", "TextBox10", "TextBox13"}.Select(Function(n) Box(n).Text).ToList()
        Answer("OK")
        Click(form, "Button2")
        ' The profile takes its name from TextBox4, not from the query name in TextBox1.
        Assert.That(Messages, [Is].EqualTo({"Settings saved to ..\Output\Zurich_settings.txt"}))
        form.Close()

        Click(MyProject.Forms.MainForm, "Button4")
        form = OpenForm(Of GetGeo.GetGeoForm)()
        Dim profiles = Find(Of ComboBox)(form, "ComboBox5")
        Assert.That(profiles.Items, Has.Member("Zurich"))
        Assert.That(Directory.Exists(Path.Combine(Application.StartupPath, "FlickrCache")))
        profiles.Text = "Zurich"
        Click(form, "Button3")
        Assert.That(RadioButton(form, "RadioButton4").Checked)
        Assert.That(form.min_upload_date.Value, [Is].EqualTo(#2015-03-01#))
        Assert.That(form.max_upload_date.Value, [Is].EqualTo(#2016-04-02#))
        Assert.That({form.latitude.Text, form.longtitude.Text, form.tags_search.Text, form.per_page.Text, form.TextBox1.Text}, [Is].EqualTo({"47.37", "8.54", "lake", "100", "ZurichQuery"}))
        Assert.That({"TextBox2", "TextBox3", "TextBox5", "TextBox6", "TextBox7", "TextBox8", "TextBox9", "TextBox10", "TextBox13"}.Select(Function(n) Box(n).Text), [Is].EqualTo(saved))
        Assert.That(Find(Of CheckBox)(form, "CheckBox25").Checked)

        Answer("OK")
        profiles.Text = "Nowhere"
        Click(form, "Button3")
        Assert.That(Messages.Last(), [Is].EqualTo("File not found."))
    End Sub

    <Test>
    Public Sub BatchListMenuRemovesClearsAndLoadsQueries()
        ' Each add shows a confirming message, hence the Answer before every MouseClick.
        Dim add = Find(Of Button)(form, "Button7")
        For Each name In {"First", "Second", "Third"}
            form.TextBox1.Text = name
            Answer("OK")
            MouseClick(add)
        Next
        StringAssert.StartsWith("Added Third (10x10 km, 100 km²) to the batch processing list (Items in list: 3)", Messages.Last())
        Dim menu = form.ContextMenuStrip1
        ' Three fixed commands come first, then one entry per query in the order added.
        Assert.That(menu.Items.Cast(Of ToolStripItem).Select(Function(i) i.Text), [Is].EqualTo({"Clear List", "Remove First Item", "Remove Last Item", "First", "Second", "Third"}))

        MenuClick(menu, "Remove Last Item")
        MenuClick(menu, "Remove First Item")
        Assert.That(GetGeo.GetGeoForm.BatchQuery.Select(Function(q) q.queryname), [Is].EqualTo({"Second"}))
        form.TextBox1.Text = "Other"
        ' Clicking a query's entry loads it back, replacing the name typed into TextBox1.
        MenuClick(menu, "Second")
        Assert.That(form.TextBox1.Text, [Is].EqualTo("Second"))

        ' Clear List removes the fixed commands too, leaving the menu as empty as BatchQuery.
        MenuClick(menu, "Clear List")
        Assert.That(menu.Items, [Is].Empty)
        Assert.That(GetGeo.GetGeoForm.BatchQuery, [Is].Empty)

        ' An area across the prime meridian and the equator loads back centred on it.
        form.latitude.Text = "0"
        form.longtitude.Text = "0"
        form.TextBox1.Text = "Null Island"
        Answer("OK")
        MouseClick(add)
        form.latitude.Text = "5"
        form.longtitude.Text = "5"
        ' Although the centre was moved to 5,5, loading the entry puts back 0,0 for an area whose
        ' edges have opposite signs.
        MenuClick(menu, "Null Island")
        Assert.That(Val(form.latitude.Text), [Is].EqualTo(0).Within(0.000001))
        Assert.That(Val(form.longtitude.Text), [Is].EqualTo(0).Within(0.000001))
    End Sub

    <Test>
    Public Sub CornerLabelsAndEdgeFieldsKeepTheSquareBox()
        ' In square mode a new left edge moves the right edge and the centre with it.
        Box("TextBox3").Text = "13,3"
        ' The new edge takes effect on validation, with the comma form 13,3 read as 13.3.
        Validate(Box("TextBox3"))
        ' The right edge lands 10000/88896 ≈ 0.1125 degrees east of 13.3, and the centre half
        ' that, ≈ 0.0562.
        Assert.That(Val(Box("TextBox2").Text), [Is].EqualTo(13.3 + 10000 / 88896).Within(0.000001))
        Assert.That(Val(form.longtitude.Text), [Is].EqualTo(13.3 + 5000 / 88896).Within(0.000001))

        ' Label29 copies the left edge into the right one.
        Raise(Find(Of Label)(form, "Label29"), "OnClick", EventArgs.Empty)
        ' and then anchors the box on it, moving the left edge one box width west.
        Assert.That(Box("TextBox2").Text, [Is].EqualTo("13.3"))
        Assert.That(Val(Box("TextBox3").Text), [Is].EqualTo(13.3 - 10000 / 88896).Within(0.000001))

        Box("TextBox10").Text = "0,5"
        Answer("OK")
        Validate(Box("TextBox10"))
        Assert.That(Messages, [Is].EqualTo({"Number must be equal or greater than 1 (km)."}))
        ' The field keeps the focus, so closing validates it again; a valid size lets it close.
        Box("TextBox10").Text = "2"
    End Sub

    <Test>
    Public Sub ClosingTheWindowSavesItsSettings()
        form.TextBox1.Text = "Closed"
        form.radius.Text = "7"
        Box("TextBox7").Text = "12"
        Box("TextBox9").Text = ""
        form.Close()
        ' In box mode the box size is saved and the radius is not; an empty query amount keeps
        ' the saved one.
        Assert.That(MySettings.Default.queryname, [Is].EqualTo("Closed"))
        ' 4000 is the value left by the Reset in SetUp, as the empty TextBox9 changes nothing.
        Assert.That(MySettings.Default.maxquery, [Is].EqualTo(4000))
        Assert.That(MySettings.Default.bboxwidth, [Is].EqualTo("12"))
        Assert.That(MySettings.Default.radius, [Is].Not.EqualTo("7"))
    End Sub
End Class
