' Drives the UserDataForm that the main window's Button9 opens, using files under an Output folder
' beside the executable, which SetUp deletes so every test starts empty. Each test writes photo,
' user-data or geocode files with WriteFile, clicks the form's buttons and checks label texts and
' the index files the form writes under Output/02_UserData. Order matters: Button9 reads the user
' data that Button5 and the statistics work from, and a photo import earlier in the same form adds
' users that a later read takes in.
Imports MyProject = GetGeo.My.MyProject

<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class UserDataFormTests
    Private form As GetGeo.UserDataForm
    Private outputFolder As String = Path.Combine(Application.StartupPath, "Output")
    Private userFolder As String = Path.Combine(outputFolder, "02_UserData")

    <SetUp>
    Public Sub OpenFromMainForm()
        UiDriver.Reset()
        ' The recursive delete removes index files left by earlier tests; otherwise counts such as
        ' "Added: 2" would include their users.
        If Directory.Exists(outputFolder) Then Directory.Delete(outputFolder, True)
        ' Click returns nothing, so the window it opens is taken as the last open UserDataForm.
        Click(Opened(MyProject.Forms.MainForm), "Button9")
        form = OpenForm(Of GetGeo.UserDataForm)()
    End Sub

    <TearDown>
    Public Sub CloseForm()
        form.Close()
    End Sub

    Private Function Text(name As String) As String
        Return Find(Of Label)(form, name).Text
    End Function

    Private Function WriteFile(relativePath As String, ParamArray lines() As String) As String
        Dim fullPath = Path.Combine(outputFolder, relativePath)
        Directory.CreateDirectory(Path.GetDirectoryName(fullPath))
        File.WriteAllLines(fullPath, lines)
        Return fullPath
    End Function

    Private Sub WriteUsersAndGeocodes()
        ' 3@N01 has an empty location, Oslo has no geocode line, and the notauser row never
        ' reaches the indexes.
        WriteFile("02_UserData/01_UserData/users.txt", "UserID,Location",
                  "1@N01,Berlin", "2@N01,Paris; France", "3@N01,", "4@N01,Nowhere", "5@N01,Oslo", "notauser,Rome")
        ' Nowhere's line has empty coordinates; of the two Berlin lines only the first,
        ' 52.52,13.4, ends up in UserGeocodeIndex.
        WriteFile("02_UserData/02_GeocodeData/geocodes.txt", "name,latitude,longitude",
                  "Berlin,52.52,13.4", "Paris; France,48.85,2.35", "Nowhere,,", "Berlin,1,1")
    End Sub

    <Test>
    Public Sub ImportAddsNewUserIDsFromPhotoDataFilesAndFolders()
        Const header = "ID,Latitude,Longitude,NAME,URL,PhotoID,Owner,UserID,DateTaken"
        Dim photoFile = WriteFile("Berlin/Berlin_Part1_3_Tile1.txt", header,
                               "1,52.5,13.4,a,u,11,o,1@N01,d", "2,52.5,13.4,b,u,12,o,2@N01,d",
                               "3,52.5,13.4,c,u,13,o,1@N01,d", "4,52.5,13.4,d,u,14,o,nobody,d")
        ' The timer types this path into the file dialog that Button3 opens and clicks Open.
        Answer(photoFile)
        Click(form, "Button3")
        Assert.That(Text("Label14"), [Is].EqualTo("Added: 2"))
        Dim index = Path.Combine(userFolder, "UserIndex.txt")
        Assert.That(File.ReadAllLines(index), [Is].EqualTo({"1@N01,0", "2@N01,0"}))

        ' A folder is searched with its direct subfolders; log files and the user data folder are skipped.
        WriteFile("Paris/Paris_Part1_2_Tile1.txt", header, "5,48.8,2.3,e,u,15,o,3@N01,d", "6,48.8,2.3,f,u,16,o,2@N01,d")
        WriteFile("Paris/log.txt", header, "7,48.8,2.3,g,u,17,o,9@N01,d")
        ' A path ending in "Folder Selection." picks the Output folder itself rather than a file.
        Answer(Path.Combine(outputFolder, "Folder Selection."))
        Click(form, "Button3")
        ' Only 3@N01 is new, because 2@N01 is already indexed and the log file is skipped.
        Assert.That(Text("Label14"), [Is].EqualTo("Added: 1"))
        Assert.That(Text("Label98"), [Is].EqualTo("Loaded: 3"))
        Assert.That(File.ReadAllLines(index), [Is].EqualTo({"1@N01,0", "2@N01,0", "3@N01,0"}))

        ' Button9 counts the users still without user data before it reads the user data files.
        Click(form, "Button9")
        ' All three indexed users have status 0, and no user data file exists yet.
        Assert.That(Text("Label15"), [Is].EqualTo("Remaining: 3"))
    End Sub

    <Test>
    Public Sub UserDataReadAfterAPhotoImportTakesTheImportedUsersToo()
        Dim photoFile = WriteFile("Berlin/Berlin_Part1_2_Tile1.txt", "ID,UserID", "1,1@N01", "2,5@N01")
        Answer(photoFile)
        Click(form, "Button3")
        WriteUsersAndGeocodes()
        ' Button9 runs after the import in the same form, so the imported 1@N01 and 5@N01 are
        ' among the users whose locations it counts.
        Click(form, "Button9")
        Assert.That(Text("Label100"), [Is].EqualTo("Distinct locations: 4"))
    End Sub

    <Test>
    Public Sub RebuildMatchesUserLocationsWithGeocodesAndWritesTheIndexes()
        WriteUsersAndGeocodes()
        ' This user is at status 4 and is not in users.txt; the rebuild must keep both the user
        ' and the status.
        WriteFile("02_UserData/UserIndex.txt", "6@N01,4")
        ' This is a second file in the user data folder. Lima reaches the location index but,
        ' having no geocode line, not the geocode index.
        WriteFile("02_UserData/01_UserData/kept.txt", "UserID,Location", "6@N01,Lima")
        Click(form, "Button10")
        ' Matched locations get status 3, a failed geocode 5, a user without location 1; status 4 is kept.
        Assert.That(File.ReadAllLines(Path.Combine(userFolder, "UserIndex.txt")),
                    [Is].EquivalentTo({"1@N01,3", "2@N01,3", "3@N01,1", "4@N01,5", "5@N01,2", "6@N01,4"}))
        Assert.That(File.ReadAllLines(Path.Combine(userFolder, "UserGeocodeIndex.txt")),
                    [Is].EquivalentTo({"52.52,13.4,1@N01", "48.85,2.35,2@N01"}))
        Assert.That(File.ReadAllLines(Path.Combine(userFolder, "UserLocationIndex.txt")),
                    [Is].EquivalentTo({"1@N01,Berlin", "2@N01,Paris; France", "4@N01,Nowhere", "5@N01,Oslo", "6@N01,Lima"}))
        Assert.That(Text("Label103"), [Is].EqualTo("Total geocode matches written: 2"))
        Assert.That(Text("Label99"), [Is].EqualTo("Total users: 6"))
        Assert.That(Text("Label101"), [Is].EqualTo("Total geocodes: 4 (skipped: 0)"))
        Assert.That(Text("Label102"), [Is].EqualTo("Distinct succesfull geocodes: 2"))
        Assert.That(Text("Label94"), [Is].EqualTo("6"))
        ' Two of three rounds to 67%.
        Assert.That(Text("Label89"), [Is].EqualTo("2 (67%)"))
        Assert.That(Text("Label91"), [Is].EqualTo("1"))
        Assert.That(Text("Label90"), [Is].EqualTo("1"))
    End Sub

    <Test>
    Public Sub LoadingTheIndexShowsStatisticsAndReportsBadStatuses()
        ' A blank line and one without a status are passed over.
        WriteFile("02_UserData/UserIndex.txt", "a@N01,0", "b@N01,3", "", "c@N01,2", "e@N01", "d@N01,7")
        Answer("OK")
        Click(form, "Button1")
        Assert.That(Messages, [Is].EqualTo({" UserIndex entry for d@N01 is outside the allowed range (7)."}))
        ' The four lines with a status are counted, the out-of-range d@N01 included.
        Assert.That(Text("Label94"), [Is].EqualTo("4"))
        Assert.That(Text("Label92"), [Is].EqualTo("2 (50%)"))
        Assert.That(Text("Label89"), [Is].EqualTo("1 (50%)"))
        ' Users with a location or a geocode result, out of all users with user data.
        Assert.That(Text("Label93"), [Is].EqualTo("2 (100%)"))

        ' Counting again leaves the bad status out as loading did.
        Click(form, "Button9")
        ' Only a@N01 has status 0; d@N01 is left out, as it was when loading.
        Assert.That(Text("Label15"), [Is].EqualTo("Remaining: 1"))
    End Sub

    <Test>
    Public Sub LocationsStillToGeocodeAreSteppedThrough()
        WriteUsersAndGeocodes()
        ' Button9 must read the files before Button5 lists what is left to geocode.
        Click(form, "Button9")
        Click(form, "Button5")
        Assert.That(Text("Label25"), [Is].EqualTo("Remaining: 1"))
        ' Oslo is the only location without a geocode line; Nowhere's line counts even though its
        ' coordinates are empty.
        Assert.That(Text("Label86"), [Is].EqualTo("Oslo"))

        ' The columns are reversed, yet Label86 later shows Lima, so the columns are read by
        ' header name; 6@N01 also makes Rome count.
        WriteFile("02_UserData/01_UserData/more.txt", "Location,UserID", "Rome,6@N01", "Lima,7@N01")
        Click(form, "Button9")
        Click(form, "Button5")
        Assert.That(Text("Label25"), [Is].EqualTo("Remaining: 3"))
        Assert.That(Text("Label86"), [Is].EqualTo("Lima"))
        Click(form, "Button12")
        Click(form, "Button12")
        Click(form, "Button12")
        Assert.That(Text("Label86"), [Is].EqualTo("Oslo"))
        Click(form, "Button13")
        Assert.That(Text("Label86"), [Is].EqualTo("Rome"))
    End Sub

    <Test>
    Public Sub OldFilesAreRewrittenAs000R()
        ' 000M files keep quoted commas in one field; 000N files split at every comma.
        WriteFile("02_UserData/02_GeocodeData/000M_Trip.txt", "name,latitude,longitude", """Paris, France"",48.85,2.35")
        WriteFile("02_UserData/02_GeocodeData/000N_Old.txt", "name,latitude", """Paris, France"",48.85")
        WriteFile("02_UserData/02_GeocodeData/000X_Other.txt", "name", "x")
        Click(form, "Button14")
        Dim geocodes = Path.Combine(userFolder, "02_GeocodeData")
        Assert.That(File.ReadAllLines(Path.Combine(geocodes, "000R_Trip.txt")), [Is].EqualTo({"name,latitude,longitude", "Paris; France,48.85,2.35"}))
        Assert.That(File.ReadAllLines(Path.Combine(geocodes, "000R_Old.txt")), [Is].EqualTo({"name,latitude", "Paris, France,48.85"}))
        ' The three originals stay and only 000M and 000N gain a 000R copy, which makes five
        ' files.
        Assert.That(Directory.GetFiles(geocodes).Length, [Is].EqualTo(5))

        WriteFile("02_UserData/01_UserData/000M_Users.txt", "UserID,Location", "1@N01,""Rome, Italy""")
        Click(form, "Button11")
        Assert.That(File.ReadAllLines(Path.Combine(userFolder, "01_UserData", "000R_Users.txt")), [Is].EqualTo({"UserID,Location", "1@N01,Rome; Italy"}))
    End Sub
End Class
