' Drives the UserInfoForm that the main window's Button3 opens, after resetting the saved settings
' and typing a key and secret into Preferences. The tests look up single users by name or ID,
' import names from a file under Input, and export the found profiles as CSV under Output. They
' check the output box, the query counter in Label46 and the written lines, and the saved query
' count and time shape several results.
Imports MySettings = GetGeo.My.MySettings

<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class UserInfoFormTests
    Private form As GetGeo.UserInfoForm

    <SetUp>
    Public Sub OpenWithPreferencesKey()
        UiDriver.Reset()
        ' Reset restores the settings' defaults, so a query count left by an earlier test does not
        ' carry over.
        MySettings.Default.Reset()
        EnterPreferencesKey()
        Click(Opened(GetGeo.My.MyProject.Forms.MainForm), "Button3")
        form = OpenForm(Of GetGeo.UserInfoForm)()
    End Sub

    <TearDown>
    Public Sub CloseForm()
        form.Close()
    End Sub

    Private Function Box(name As String) As TextBox
        Return Find(Of TextBox)(form, name)
    End Function

    Private Function Output() As String
        Return Find(Of RichTextBox)(form, "OutputTextbox").Text
    End Function

    <Test>
    Public Sub OneUserLookupShowsTheProfileAndCountsQueries()
        ' With RadioButton1 the text is a user name, which is resolved to an ID before the profile
        ' is fetched.
        RadioButton(form, "RadioButton1").Checked = True
        Box("UsernameBox").Text = "annameier0"
        Click(form, "FindUserButton")
        Dim shown = Output()
        StringAssert.Contains("10000000@N00" & vbCrLf, shown)
        StringAssert.Contains("Real Name: Anna Meier" & vbCrLf, shown)
        StringAssert.Contains("Location: Berlin, Germany" & vbCrLf, shown)
        ' The name lookup and the profile lookup are two queries.
        Assert.That(Find(Of Label)(form, "Label46").Text, [Is].EqualTo("2"))

        ' Past the daily threshold the count waits TextBox4 minutes and starts again.
        Box("TextBox4").Text = "0"
        ' The count stands at 2, over a threshold of 1, so a wait of zero minutes resets it and
        ' this lookup makes it 1.
        Box("TextBox5").Text = "1"
        RadioButton(form, "RadioButton2").Checked = True
        Box("UsernameBox").Text = "10007919@N01"
        Click(form, "FindUserButton")
        Assert.That(Find(Of Label)(form, "Label46").Text, [Is].EqualTo("1"))

        Box("UsernameBox").Text = "1@N00"
        Click(form, "FindUserButton")
        ' The error line is the last output added.
        StringAssert.EndsWith("Error: User not found." & vbCrLf, Output())
    End Sub

    <Test>
    Public Sub QueryCountSavedOnAFirstStartKeepsTheGetGeoToolDefaults()
        ' A first start has no user settings file yet: remove the one that was written last.
        MySettings.Default.Save()
        Dim settingsFolder = New DirectoryInfo(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData))
        ' User settings are saved to user.config under the local application data folder, so
        ' deleting the newest one and reloading gives the first-start defaults.
        settingsFolder.GetFiles("user.config", SearchOption.AllDirectories).OrderBy(Function(f) f.LastWriteTimeUtc).Last().Delete()
        MySettings.Default.Reload()
        Box("UsernameBox").Text = "10007919@N01"
        ' This lookup saves the query count on top of those defaults.
        Click(form, "FindUserButton")
        ' The next start reads the saved file back, and the GetGeo tool loads its default dates.
        MySettings.Default.Reload()
        Click(GetGeo.My.MyProject.Forms.MainForm, "Button4")
        Dim tool = OpenForm(Of GetGeo.GetGeoForm)()
        Assert.That(tool.min_taken_date.Value, [Is].EqualTo(#2000-01-01#))
        tool.Close()
    End Sub

    Private Sub Import(ParamArray users() As String)
        Dim input = Path.Combine(Application.StartupPath, "Input", "friends.txt")
        Directory.CreateDirectory(Path.GetDirectoryName(input))
        File.WriteAllLines(input, {"Username"}.Concat(users))
        ' The path answers the file dialog that SimpleSearchButton1 opens.
        Answer(input)
        Click(form, "SimpleSearchButton1")
        RadioButton(form, "RadioButton1").Checked = True
    End Sub

    <Test>
    Public Sub ImportedUsersAreExportedAsCsvUnderOutput()
        Import("annameier0", "nosuchuser", "benschmid1")
        ' A range of 1 to 3 covers the three names, and the output name is the file name plus
        ' _Users.
        Assert.That({Box("TextBox1").Text, Box("TextBox2").Text, Box("TextBox3").Text}, [Is].EqualTo({"1", "3", "friends_Users"}))

        ' Without a key of its own the form caps a range at 500 users.
        Box("TextBox2").Text = "600"
        Answer("OK")
        ' Validating shows a message box, answered by the queued OK, and clamps the value.
        Validate(Box("TextBox2"))
        Assert.That(Box("TextBox2").Text, [Is].EqualTo("500"))
        ' The value goes back to 3 so the export covers every imported name.
        Box("TextBox2").Text = "3"

        ' A key typed on the form serves in place of Preferences; the Output folder is made anew.
        GetGeo.My.MyProject.Forms.OptionsDataForm.TextBox1.Text = ""
        Box("ApiKey").Text = "own-key"
        Box("TextBox6").Text = "own-secret"
        Dim outputFolder = Path.Combine(Application.StartupPath, "Output")
        If Directory.Exists(outputFolder) Then Directory.Delete(outputFolder, True)
        Click(form, "Button1")
        Dim lines = File.ReadAllLines(Path.Combine(Application.StartupPath, "Output", "friends_Users.txt"))
        Assert.That(lines(0), [Is].EqualTo("ID,UserName,UserID,RealName,Gender,Pro,Location,Description,DateFirstTaken,Photos,Views"))
        ' Location and Description are quoted. IDs run over found users only, so benschmid1 gets
        ' 2.
        StringAssert.StartsWith("1,annameier0,10000000@N00,Anna Meier,M,True,""Berlin, Germany"",""Photographer from Berlin"",", lines(1))
        StringAssert.EndsWith(",20,500", lines(1))
        StringAssert.StartsWith("2,benschmid1,10007919@N01,", lines(2))
        ' The header plus two profiles, with nosuchuser missing.
        Assert.That(lines.Length, [Is].EqualTo(3))
        StringAssert.Contains("1 Users not found.", Output())
        StringAssert.EndsWith("All Done.", Output())
    End Sub

    <Test>
    Public Sub AnExportStoppedByAnErrorStillWritesTheProfilesGathered()
        Import("annameier0", "nosuchuser", "benschmid1")
        ' A negative wait makes the pause at the daily threshold fail during the third user.
        MySettings.Default.querytime = CInt(Date.Today.ToOADate)
        MySettings.Default.queries = 0
        Box("TextBox5").Text = "2"
        Box("TextBox4").Text = "-1"
        Click(form, "Button1")
        StringAssert.Contains("Error occured: System.ArgumentOutOfRangeException", Output())
        Dim lines = File.ReadAllLines(Path.Combine(Application.StartupPath, "Output", "friends_Users.txt"))
        ' Only the header and annameier0's profile, gathered before the error, are written.
        Assert.That(lines.Length, [Is].EqualTo(2))
        StringAssert.StartsWith("1,annameier0,", lines(1))
    End Sub
End Class
