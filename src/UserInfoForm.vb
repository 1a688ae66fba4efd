' Looks up photo-sharing profiles, either for one user typed into the form or for a numbered range
' of users read from a text file. Progress is shown in the output box, and the collected profiles
' are written to a comma-separated file in the Output folder. The import handler fills
' UserNameArray and pre-fills the range and file-name boxes, and the export handler reads both, so
' an import must come before an export. API requests are counted through countqueries, which keeps
' a per-day counter in application settings and pauses once a threshold is passed. The limited
' flag caps the range end at 500 while no key is typed on this form.
Imports System
Imports System.IO
Imports System.Threading
Imports FlickrNet
Imports FlickrNet.Exceptions
Imports System.Net

Public Class UserInfoForm
    ''' <summary>
    ''' Lines of the imported file, one name or ID per line. Button1_Click indexes it by user
    ''' number, and index 0 (the file's first line) lies outside the default range that starts at 1.
    ''' </summary>
    Public UserNameArray() As String
    ''' <summary>
    ''' Upper bound of UserNameArray, which is the line count minus one: a 101-line file gives 100,
    ''' and an empty file gives -1.
    ''' </summary>
    Public UserListLength As Integer
    ''' <summary>
    ''' Startup folder with a trailing backslash. It is set only by the import handler, and
    ''' Button1_Click builds its output path from it.
    ''' </summary>
    Public AppPath As String
    Public run, runs As Integer
    ''' <summary>
    ''' True while the ApiKey box on this form is empty. The two Validating handlers then clamp the
    ''' range end to 500.
    ''' </summary>
    Public limited As Boolean = True

    ''' <summary>
    ''' The handler stops with a message when either key box in the options form is empty and
    ''' GetGeoForm.photodescA is True; otherwise it goes on to the file dialog.
    ''' </summary>
    Private Sub SimpleSearchButton1_Click(sender As Object, e As EventArgs) Handles SimpleSearchButton1.Click
        Dim ApiKeyn As String = OptionsDataForm.TextBox1.Text
        Dim ApiSecretn As String = OptionsDataForm.TextBox2.Text
        If OptionsDataForm.TextBox1.Text <> String.Empty And OptionsDataForm.TextBox2.Text <> String.Empty Then
            ApiKeyn = OptionsDataForm.TextBox1.Text
            ApiSecretn = OptionsDataForm.TextBox2.Text
        Else : If GetGeoForm.photodescA = True Then
                MsgBox("Please enter your Flickr API key and secret in preferences (main menu).")
                Exit Sub
            End If
        End If

        Dim f As New Flickr(ApiKeyn, ApiSecretn)
        Dim dlg As New OpenFileDialog
        Dim usernamepath, usernamefile As String
        usernamepath = ""
        usernamefile = ""
        ' A key typed on this form clears limited, which lifts the 500-user cap applied when
        ' TextBox2 is validated.
        If ApiKey.Text <> "" Then
            limited = False
            ApiKeyn = ApiKey.Text
            ApiSecretn = TextBox6.Text
        Else
            limited = True
        End If

        ' The dialog opens in the Input folder next to the executable, and the filter shows only
        ' .txt files.
        AppPath = Application.StartupPath & "\"
        dlg.InitialDirectory = AppPath & "Input"
        dlg.Filter = "Text Files (*.txt)|*.txt"
        If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            usernamepath = dlg.FileName
            usernamefile = System.IO.Path.GetFileName(dlg.FileName)
        Else
            Exit Sub
        End If
        ' Assigning rather than appending starts each import with a fresh log.
        OutputTextbox.Text = "Loading " & usernamefile & vbCrLf & vbCrLf

        ' Moving the caret to the end and forcing a repaint makes the message appear before the
        ' file read blocks the UI thread.
        OutputTextbox.SelectionStart = OutputTextbox.Text.Length
        OutputTextbox.ScrollToCaret()
        OutputTextbox.Invalidate()
        Me.Refresh()

        UserNameArray = FileToArray(usernamepath)
        UserListLength = UserNameArray.GetUpperBound(0)

        ' Range and file name are filled only when empty, so values typed earlier survive a new
        ' import. For example, importing friends.txt with 51 lines gives the range 1 to 50 and the
        ' output name friends_Users, because the last four characters (".txt") are cut off.
        If TextBox1.Text = "" Then
            TextBox1.Text = "1"
        End If
        If TextBox2.Text = "" Then
            TextBox2.Text = UserListLength
        End If
        If TextBox3.Text = "" Then
            TextBox3.Text = Microsoft.VisualBasic.Left(usernamefile, usernamefile.Length - 4) & "_Users"
        End If

        OutputTextbox.Text &= "First ten usernames: " & vbCrLf
        ' The preview covers entries 1 to min(10, upper bound), so a 4-line file shows entries 1
        ' to 3.
        For i As Integer = 1 To Math.Min(10, UserListLength)
            OutputTextbox.Text = OutputTextbox.Text & i & vbTab & UserNameArray(i) & vbCrLf
            OutputTextbox.SelectionStart = OutputTextbox.Text.Length
            OutputTextbox.ScrollToCaret()
            OutputTextbox.Invalidate()
            Me.Refresh()
        Next
        OutputTextbox.Text = OutputTextbox.Text & vbCrLf

    End Sub

    ''' <summary>
    ''' querytime holds today's day number (the whole OLE Automation date), so the counter is reset
    ''' on every new day. On the same day, once the stored count exceeds TextBox5 (default 1500), the
    ''' UI thread sleeps TextBox4 minutes (default 15, i.e. 900000 ms) and the count restarts. The
    ''' count is then incremented, shown in Label46 and saved, so it persists across restarts.
    ''' </summary>
    Private Function countqueries(ByVal run As Integer, ByVal runs As Integer) As Boolean

        countqueries = True

        If My.Settings.querytime = CInt(DateTime.Today.ToOADate) Then
            If My.Settings.queries > Val(TextBox5.Text) Then
                ' Val reads the leading number of the text, so an empty box gives 0 and no wait.
                Thread.Sleep(CInt(Val(TextBox4.Text) * 60000))
                My.Settings.queries = 0
                countqueries = True
            End If
        Else
            My.Settings.querytime = CInt(DateTime.Today.ToOADate)
            My.Settings.queries = 0
            countqueries = True
        End If
        My.Settings.queries = My.Settings.queries + 1
        Label46.Text = My.Settings.queries
        My.Settings.Save()
    End Function

    ''' <summary>
    ''' Looks up one user. In Username mode the name is first resolved to an ID with
    ''' PeopleFindByUserName; otherwise the box text is taken as the ID. PeopleGetInfo then fetches
    ''' the profile.
    ''' </summary>
    Private Sub FindUserButton_Click(sender As Object, e As EventArgs) Handles FindUserButton.Click
        Dim ApiKeyn As String = OptionsDataForm.TextBox1.Text
        Dim ApiSecretn As String = OptionsDataForm.TextBox2.Text
        ' A key typed on this form is used in place of the Preferences key.
        If ApiKey.Text <> "" Then
            ApiKeyn = ApiKey.Text
            ApiSecretn = TextBox6.Text
        End If
        Dim f As New Flickr(ApiKeyn, ApiSecretn)
        Dim userID As String = Nothing

        Dim username As String = Nothing
        Dim Person As Person = Nothing

        Dim AppPath As String = Application.StartupPath & "\"
        If Not IO.Directory.Exists(AppPath & "Output") Then
            IO.Directory.CreateDirectory(AppPath & "Output")
        End If

        If RadioButton1.Checked Then
            'Search UserID by UserName
            username = UsernameBox.Text
        Else
            userID = UsernameBox.Text
        End If

        OutputTextbox.Text = "Connecting to Flickr API.." & vbCrLf
        ' A successful pass leaves through Exit While. After a WebException, the handler waits 2
        ' seconds and jumps to the repeat label at the end of the loop, so the whole lookup runs
        ' again, including the name resolution. A missing user or any other error ends the
        ' handler.
        While True
            Try
                ' DoEvents lets the form repaint and react between blocking API calls.
                Application.DoEvents()
                If RadioButton1.Checked Then
                    OutputTextbox.Text &= "Requesting UserID for User " & username & ": " & vbCrLf
                    userID = f.PeopleFindByUserName(username).UserId
                    If countqueries(run, runs) = False Then
                        MsgBox("Exit")
                        Exit Sub
                    End If
                End If
                OutputTextbox.Text = OutputTextbox.Text & userID & vbCrLf
                OutputTextbox.SelectionStart = OutputTextbox.Text.Length
                OutputTextbox.ScrollToCaret()
                OutputTextbox.Invalidate()
                Me.Refresh()
                Person = f.PeopleGetInfo(userID)
                Application.DoEvents()
                If countqueries(run, runs) = False Then
                    MsgBox("Exit")
                    Exit Sub
                End If
            Catch ex As WebException
                OutputTextbox.Text &= "Error occured: 502 - Server not responding. Repeating query in 2 Seconds.." & vbCrLf
                Call Thread.Sleep(2000)
                GoTo repeat
            Catch ex As UserNotFoundException
                OutputTextbox.Text &= "Error: User not found." & vbCrLf
                Exit Sub
            Catch ex As Exception
                OutputTextbox.Text &= "Error occured: " & ex.ToString
                Exit Sub
            End Try
            Exit While
repeat:
        End While
        ' Person is set here, because every failing path above leaves the handler before reaching
        ' this point.
        OutputTextbox.Text = OutputTextbox.Text & "Real Name: " & Person.RealName & vbCrLf
        OutputTextbox.Text = OutputTextbox.Text & "Gender: " & Person.Gender & vbCrLf
        OutputTextbox.Text = OutputTextbox.Text & "ProAccount: " & Person.IsPro & vbCrLf
        OutputTextbox.Text = OutputTextbox.Text & "Location: " & Person.Location & vbCrLf
        OutputTextbox.Text = OutputTextbox.Text & "Description: " & Person.Description & vbCrLf
        OutputTextbox.Text = OutputTextbox.Text & "Date of first Photos: " & Person.PhotosSummary.FirstTakenDate & vbCrLf
        OutputTextbox.Text = OutputTextbox.Text & "Public Photos: " & Person.PhotosSummary.PhotoCount & vbCrLf
        OutputTextbox.Text = OutputTextbox.Text & "Views: " & Person.PhotosSummary.Views & vbCrLf
        OutputTextbox.SelectionStart = OutputTextbox.Text.Length
        OutputTextbox.ScrollToCaret()
        OutputTextbox.Invalidate()
        Me.Refresh()
    End Sub


    ''' <summary>
    ''' Reads lines until Peek reports the end of the stream, so blank lines are kept as empty
    ''' entries. The Finally block closes the reader even if a read throws.
    ''' </summary>
    Public Function FileToArray(ByVal filePath As String) As String()
        Dim fileLines As New ArrayList()
        Dim reader As System.IO.StreamReader = Nothing
        Try
            reader = New System.IO.StreamReader(filePath)
            Do While reader.Peek >= 0
                fileLines.Add(reader.ReadLine())
            Loop
        Finally
            If Not reader Is Nothing Then reader.Close()
        End Try
        Return DirectCast(fileLines.ToArray(GetType(String)), String())
    End Function

    ''' <summary>
    ''' Handles both CheckedChanged and MouseClick, greying whichever option is not selected.
    ''' UserInfoForm_Load applies the same colours at startup.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton2.CheckedChanged, RadioButton2.MouseClick
        If RadioButton1.Checked = False Then
            RadioButton2.ForeColor = SystemColors.ControlText
            RadioButton1.ForeColor = SystemColors.InactiveCaptionText
        Else
            RadioButton2.ForeColor = SystemColors.InactiveCaptionText
            RadioButton1.ForeColor = SystemColors.ControlText
        End If

    End Sub

    ''' <summary>
    ''' Exports the imported users from TextBox1 to TextBox2 inclusive. Convert.ToInt32 throws on
    ''' empty or non-numeric text, and a number above the array's upper bound throws when indexed.
    ''' Every 500th user number and the end of the loop write the list gathered so far to
    ''' Output\&lt;TextBox3&gt;.txt.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim ApiKeyn As String = OptionsDataForm.TextBox1.Text
        Dim ApiSecretn As String = OptionsDataForm.TextBox2.Text
        ' A key typed on this form is used in place of the Preferences key.
        If ApiKey.Text <> "" Then
            ApiKeyn = ApiKey.Text
            ApiSecretn = TextBox6.Text
        End If
        Dim f As New Flickr(ApiKeyn, ApiSecretn)
        Dim userID As String
        Dim Person As Person = Nothing
        Dim PersonList As New List(Of Person)
        Dim description As String = Nothing
        Dim username As String
        Dim UsersnotFound As Integer = 0
        Dim Listcheck As New List(Of String)
        Dim waittimeout As Integer = 2
        Dim timeout As Boolean = False
        Dim resultdir As String = TextBox3.Text
        If Not IO.Directory.Exists(AppPath & "Output") Then
            IO.Directory.CreateDirectory(AppPath & "Output")
        End If

        For userNum As Integer = Convert.ToInt32(TextBox1.Text) To Convert.ToInt32(TextBox2.Text)
            username = UserNameArray(userNum)
' The WebException handler jumps back here to retry the same user with the same username.
repeat:
            'search for next users
            While True
                Try
                    Application.DoEvents()

                    ' In Username mode the name is resolved to an ID. Otherwise the list entry is
                    ' used directly as the ID.
                    If RadioButton1.Checked Then
                        OutputTextbox.Text &= "Requesting UserID for User " & username & ": " & vbCrLf
                        OutputTextbox.Text = OutputTextbox.Text & f.PeopleFindByUserName(username).UserId.ToString & vbCrLf
                        userID = f.PeopleFindByUserName(username).UserId
                        ' Listcheck holds a snapshot of the output lines from the previous pass.
                        ' Removing waittimeout lines that end one before its last line drops the
                        ' previous request lines; for example, with 20 lines and waittimeout 2,
                        ' entries 17 and 18 go. The trimmed snapshot replaces the box text.
                        If Listcheck.Count > 2 And userNum <> 1 Then
                            Listcheck.RemoveRange((Listcheck.Count - waittimeout - 1), waittimeout)
                            OutputTextbox.Lines = Listcheck.ToArray
                            Me.Refresh()
                        End If
                        Listcheck.Clear()
                        OutputTextbox.SelectionStart = OutputTextbox.Text.Length
                        OutputTextbox.ScrollToCaret()
                        OutputTextbox.Invalidate()
                        Me.Refresh()
                    Else
                        userID = username
                    End If

                    ' In ID mode Listcheck is never cleared, so it keeps growing. This step keeps
                    ' its first 15 entries and shows them in place of the box text.
                    If Listcheck.Count > 15 And userNum <> 1 Then
                        Listcheck.RemoveRange(15, Listcheck.Count - 15)
                        OutputTextbox.Lines = Listcheck.ToArray
                        Me.Refresh()
                    End If
                    If countqueries(run, runs) = False Then
                        MsgBox("Exit")
                        Exit Sub
                    End If
                    ' The snapshot taken here is what the trimming steps above work on in the next
                    ' pass.
                    Listcheck.AddRange(OutputTextbox.Lines)


                    ' Each catch sets timeout. The next pass then uses waittimeout 3 to drop the
                    ' extra error line as well, and goes back to 2 afterwards.
                    If timeout = True Then
                        waittimeout = 3
                        timeout = False
                    Else : waittimeout = 2
                    End If

                    OutputTextbox.Text &= "Requesting data for User " & userID & ": " & vbCrLf
                    Person = f.PeopleGetInfo(userID)
                    Application.DoEvents()
                    OutputTextbox.Text = OutputTextbox.Text & "Username: " & Person.UserName & vbCrLf
                    OutputTextbox.Text = OutputTextbox.Text & "RealName: " & Person.RealName & vbCrLf
                    OutputTextbox.Text = OutputTextbox.Text & "Location: " & Person.Location & vbCrLf
                    OutputTextbox.Text = OutputTextbox.Text & "FirstTakenDate: " & Person.PhotosSummary.FirstTakenDate & vbCrLf
                    OutputTextbox.Text = OutputTextbox.Text & "Number of photos: " & Person.PhotosSummary.PhotoCount & vbCrLf
                    OutputTextbox.Text = OutputTextbox.Text & "Number of views: " & Person.PhotosSummary.Views & vbCrLf

                    If countqueries(run, runs) = False Then
                        MsgBox("Exit")
                        Exit Sub
                    End If
                Catch ex As WebException
                    OutputTextbox.Text &= "Error occured: 502 - Server not responding. Repeating query in 2 Seconds.." & vbCrLf
                    Call Thread.Sleep(2000)
                    timeout = True
                    GoTo repeat
                Catch ex As UserNotFoundException
                    OutputTextbox.Text &= "Error: User not found. Continuing with next User.." & vbCrLf
                    UsersnotFound += 1
                    timeout = True
                    GoTo skip
                Catch ex As Exception
                    ' The profiles gathered so far are still written to the file.
                    OutputTextbox.Text &= "Error occured: " & ex.ToString
                    timeout = True
                    GoTo writefile
                End Try
                Exit While
            End While
            ' The skip label bypasses this line for users who were not found. PersonList can
            ' therefore be shorter than the range, and the CSV numbering counts only the users
            ' found.
            PersonList.Add(Person)

            ' The test is on the user number, not on the count. A range of 1 to 1200 writes at 500
            ' and 1000, and a range of 250 to 749 writes only at 500. Each write overwrites the
            ' file with the whole list so far, so partial results are saved during long runs.
            If userNum Mod 500 = 0 Then
                Dim outfile As System.IO.TextWriter
                outfile = System.IO.File.CreateText(AppPath & "Output\" & resultdir & ".txt")
                Try
                    outfile.WriteLine("ID,UserName,UserID,RealName,Gender,Pro,Location,Description,DateFirstTaken,Photos,Views")
                    Dim i As Integer = 0
                    For Each userdetails As Person In PersonList
                        i += 1
                        description = Nothing
                        ' Descriptions are cut to 250 characters and CR/LF is removed, so each record
                        ' stays on one line.
                        If userdetails.Description.Length > 250 Then
                            description = userdetails.Description.Substring(0, 250)
                        Else
                            description = userdetails.Description
                        End If
                        description = Replace(Replace(description, vbCr, ""), vbLf, "")

                        ' Commas in the name fields become semicolons and double quotes become spaces.
                        ' Location and Description are wrapped in quotes with their inner quotes
                        ' replaced, so embedded commas do not split fields.
                        Dim output() As String = {i, ",", Replace(Replace(userdetails.UserName, ",", ";"), ControlChars.Quote, " "), ",", Replace(Replace(userdetails.UserId, ",", ";"), ControlChars.Quote, " "), ",", Replace(Replace(userdetails.RealName, ",", ";"), ControlChars.Quote, " "), ",", userdetails.Gender, ",", userdetails.IsPro, ",", ControlChars.Quote, Replace(Replace(userdetails.Location, ControlChars.Quote, " "), ControlChars.Quote, " "), ControlChars.Quote, ",", ControlChars.Quote, Replace(description, ControlChars.Quote, " "), ControlChars.Quote, ",", userdetails.PhotosSummary.FirstTakenDate, ",", userdetails.PhotosSummary.PhotoCount, ",", userdetails.PhotosSummary.Views}
                        outfile.WriteLine(String.Concat(output))
                    Next
                    outfile.Flush()
                Finally
                    outfile.Close()
                End Try
            End If
skip:
        Next

writefile:
        ' Write file
        Dim outfile2 As System.IO.TextWriter
        ' The final write replaces the file with the complete list.
        outfile2 = System.IO.File.CreateText(AppPath & "Output\" & resultdir & ".txt")
        Try
            outfile2.WriteLine("ID,UserName,UserID,RealName,Gender,Pro,Location,Description,DateFirstTaken,Photos,Views")
            Dim ii As Integer = 0
            For Each userdetails As Person In PersonList
                ii += 1
                description = Nothing
                If userdetails.Description.Length > 250 Then
                    description = userdetails.Description.Substring(0, 250)
                Else
                    description = userdetails.Description
                End If
                description = Replace(Replace(description, vbCr, ""), vbLf, "")

                ' Unlike the write every 500 users, this line replaces only commas in UserName, UserId
                ' and RealName; their double quotes are kept.
                Dim output() As String = {ii, ",", Replace(userdetails.UserName, ",", ";"), ",", Replace(userdetails.UserId, ",", ";"), ",", Replace(userdetails.RealName, ",", ";"), ",", userdetails.Gender, ",", userdetails.IsPro, ",", ControlChars.Quote, Replace(userdetails.Location, ControlChars.Quote, " "), ControlChars.Quote, ",", ControlChars.Quote, Replace(description, ControlChars.Quote, " "), ControlChars.Quote, ",", userdetails.PhotosSummary.FirstTakenDate, ",", userdetails.PhotosSummary.PhotoCount, ",", userdetails.PhotosSummary.Views}
                outfile2.WriteLine(String.Concat(output))
            Next
            outfile2.Flush()
        Finally
            outfile2.Close()
        End Try

        ' Not-found users are reported as a count after the file is written.
        If UsersnotFound > 0 Then
            OutputTextbox.Text &= vbCrLf & UsersnotFound & " Users not found." & vbCrLf
        End If

        OutputTextbox.Text &= "Writing Output\" & resultdir & ".txt ..." & vbCrLf
        OutputTextbox.Text &= "All Done."
    End Sub


    ''' <summary>
    ''' UserID is checked by default in the designer, so at startup Username is greyed.
    ''' </summary>
    Private Sub UserInfoForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If RadioButton1.Checked = False Then
            RadioButton2.ForeColor = SystemColors.ControlText
            RadioButton1.ForeColor = SystemColors.InactiveCaptionText
        Else
            RadioButton2.ForeColor = SystemColors.InactiveCaptionText
            RadioButton1.ForeColor = SystemColors.ControlText
        End If
    End Sub

    ''' <summary>
    ''' Val reads the leading number, so "600abc" counts as 600 and is clamped to 500 while limited
    ''' is True.
    ''' </summary>
    Private Sub TextBox2_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TextBox2.Validating
        If limited = True Then
            If Val(TextBox2.Text) > 500 Then
                TextBox2.Text = 500
                MsgBox("Please register for your own API Key on Flickr, if you want to query more than 500 Users at once.")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets limited the same way the import handler does, and clamps the range again when the key
    ''' is cleared.
    ''' </summary>
    Private Sub ApiKey_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ApiKey.Validating
        If ApiKey.Text <> "" Then
            limited = False
        Else
            limited = True
            If Val(TextBox2.Text) > 500 Then
                TextBox2.Text = 500
                MsgBox("Please register for your own API Key on Flickr, if you want to query more than 500 Users at once.")
            End If
        End If
    End Sub
End Class
