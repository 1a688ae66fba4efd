' Reads photo-data and user-data exports plus geocoding results into a per-user status index,
' lists locations that still need geocoding, and shows coverage counts and percentages. Each user
' ID in IndexDict carries a status code: photo imports add unknown IDs as 0, user-data imports set
' 1 (no usable location) or 2 (location found), and a rebuild keeps 4 and resets everything else
' to 0. The handlers share the collections declared below and fill them step by step, so their
' order matters. Each button handler checks index_loaded or IndexDict.Count and calls loadIndex
' first when needed. updateStatistics only reads these counters and lists, so it must run after
' they are filled.
Imports System
Imports System.IO
Imports System.Collections.Generic

Partial Public Class UserDataForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prefix for every data folder; paths are built by plain concatenation such as AppPath &amp;
    ''' "Output\...", so it must end with a path separator.
    ''' </summary>
    Public AppPath As String = Application.StartupPath & "\"
    ''' <summary>
    ''' Guards the handlers so that loadIndex runs only when this flag is still False.
    ''' </summary>
    Public index_loaded As Boolean
    Public UserIndex_Path As String = AppPath & "Output\02_UserData\UserIndex.txt"
    Public UserLocationIndex_Path As String = AppPath & "Output\02_UserData\UserLocationIndex.txt"
    Public UserGeocodeIndex_Path As String = AppPath & "Output\02_UserData\UserGeocodeIndex.txt"
    Public LocationGeocodeIndex_Path As String = AppPath & "Output\02_UserData\LocationGeocodeIndex.txt"
    ''' <summary>
    ''' User ID to status code; the codes this form assigns are 0, 1, 2 and 4, and
    ''' resultcaseLoadedList is indexed by these values.
    ''' </summary>
    Public IndexDict As New Dictionary(Of String, Integer)
    ''' <summary>
    ''' Receives only IDs that a photo import adds to the index for the first time; it is cleared
    ''' before each photo import.
    ''' </summary>
    Public IndexDict_New As New Dictionary(Of String, Integer)
    ''' <summary>
    ''' Distinct user IDs seen in the current import; the first row of an ID wins and later rows for
    ''' it are ignored.
    ''' </summary>
    Public LoadedUserIDs As New HashSet(Of String)
    ''' <summary>
    ''' Read at indexes 0 to 5 for the statistics labels; it is filled by updateResultcaseList.
    ''' </summary>
    Public resultcaseList As New List(Of Long)
    ''' <summary>
    ''' Per-status counts of loaded IDs that were already in the index: index n counts IDs whose
    ''' status was n.
    ''' </summary>
    Public resultcaseLoadedList As New List(Of Long)
    ''' <summary>
    ''' User ID to location text; semicolons from the file have already been turned into commas.
    ''' </summary>
    Public UserLocationDict As New Dictionary(Of String, String)
    Public UserLocationDict_New As New Dictionary(Of String, String)
    ''' <summary>
    ''' Keyed by user ID: it holds each loaded user that has a location at least two characters
    ''' long.
    ''' </summary>
    Public LoadedUserLocations As New HashSet(Of String)
    ''' <summary>
    ''' May hold the same location more than once when several users share it, so the "Remaining"
    ''' count counts users rather than distinct places.
    ''' </summary>
    Public LocationsToBeGeocoded As New List(Of String)
    Public UnsuccessfulGeocodes As New List(Of String)
    ''' <summary>
    ''' Geocode name to (latitude, longitude); the pair's Key is latitude and its Value is
    ''' longitude, and only in-range coordinates are stored.
    ''' </summary>
    Public LocationGeocodeDict As New Dictionary(Of String, KeyValuePair(Of Double, Double))
    Public LocationGeocodeDict_New As New Dictionary(Of String, KeyValuePair(Of Double, Double))
    ''' <summary>
    ''' User ID to the (latitude, longitude) pair of the user's geocoded location.
    ''' </summary>
    Public UserLocationGeocodeDict As New Dictionary(Of String, KeyValuePair(Of Double, Double))
    Public UserLocationGeocodeDict_New As New Dictionary(Of String, KeyValuePair(Of Double, Double))
    ''' <summary>
    ''' Every geocode name seen so far, successful or not, so the first row with a given name
    ''' decides its outcome.
    ''' </summary>
    Public LoadedGeocodes As New HashSet(Of String)
    Public UserLoadedGeocodes As New HashSet(Of String)
    ''' <summary>
    ''' Index into LocationsToBeGeocoded of the location shown in Label86.
    ''' </summary>
    Public SelectedGeocodeEntry As Integer

    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label

    ''' <summary>
    ''' Each percentage is part / (whole / 100), rounded with Math.Round's default banker's
    ''' rounding. For example, 250 of 1,000 gives 250 / 10 = 25, shown as "250 (25%)", and 12.5
    ''' rounds to 12.
    ''' </summary>
    Public Sub updateStatistics()

        Label94.Text = IndexDict.Count.ToString("N0")

        ' A zero numerator shows a plain "0" without a percentage.
        If resultcaseList(1) + resultcaseList(2) + resultcaseList(3) <> 0 Then
            Label92.Text = (resultcaseList(1) + resultcaseList(2) + resultcaseList(3)).ToString("N0") & " (" & Math.Round((resultcaseList(1) + resultcaseList(2) + resultcaseList(3)) / (IndexDict.Count / 100), 0) & "%)"
        Else
            Label92.Text = "0"
        End If

        If resultcaseList(2) + resultcaseList(3) + resultcaseList(5) <> 0 Then
            Label93.Text = (resultcaseList(2) + resultcaseList(3) + resultcaseList(5)).ToString("N0") & " (" & Math.Round((resultcaseList(2) + resultcaseList(3) + resultcaseList(5)) / ((resultcaseList(1) + resultcaseList(2) + resultcaseList(3) + resultcaseList(5)) / 100), 0) & "%)"
        Else
            Label93.Text = "0"
        End If

        ' Share of case 3 within cases 2 and 3 together; for example, 30 of 120 gives "30 (25%)".
        If resultcaseList(3) <> 0 Then
            Label89.Text = resultcaseList(3).ToString("N0") & " (" & Math.Round(resultcaseList(3) / ((resultcaseList(2) + resultcaseList(3)) / 100), 0) & "%)"
        Else
            Label89.Text = "0"
        End If

        Label91.Text = resultcaseList(5).ToString("N0")
        Label90.Text = resultcaseList(4).ToString("N0")

        ' Share of the whole index that the current photo import touched; unlike the others, this
        ' label has no zero guard.
        Label26.Text = LoadedUserIDs.Count.ToString("N0") & " (" & Math.Round(LoadedUserIDs.Count / (IndexDict.Count / 100), 0) & "%)"

        ' Loaded IDs minus those whose status in the index was 0. For example, 1,000 loaded with
        ' 200 at status 0 shows "800 (80%)".
        If LoadedUserIDs.Count - resultcaseLoadedList(0) <> 0 Then
            Label28.Text = (LoadedUserIDs.Count - resultcaseLoadedList(0)).ToString("N0") & " (" & Math.Round((LoadedUserIDs.Count - resultcaseLoadedList(0)) / (LoadedUserIDs.Count / 100), 0) & "%)"
        Else
            Label28.Text = "0"
        End If

        If resultcaseLoadedList(2) + resultcaseLoadedList(3) <> 0 Then
            Label27.Text = (resultcaseLoadedList(2) + resultcaseLoadedList(3)).ToString("N0") & " (" & Math.Round((resultcaseLoadedList(2) + resultcaseLoadedList(3)) / ((resultcaseLoadedList(1) + resultcaseLoadedList(2) + resultcaseLoadedList(3)) / 100), 0) & "%)"
        Else
            Label27.Text = "0"
        End If

        If resultcaseLoadedList(3) <> 0 Then
            Label31.Text = resultcaseLoadedList(3).ToString("N0") & " (" & Math.Round(resultcaseLoadedList(3) / ((resultcaseLoadedList(2) + resultcaseLoadedList(3)) / 100), 0) & "%)"
        Else
            Label31.Text = "0"
        End If


        Label29.Text = resultcaseLoadedList(5).ToString("N0")
        Label30.Text = resultcaseLoadedList(4).ToString("N0")


    End Sub

    ''' <summary>
    ''' Rebuilds the index from scratch: status-4 users are kept, and every other user is reset to 0
    ''' before user data and geocodes are read again.
    ''' </summary>
    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click

        If Not index_loaded Then
            loadIndex()
            updateStatistics()

            Label94.Visible = True
            Label92.Visible = True
            Label93.Visible = True
            Label89.Visible = True
            Label91.Visible = True
            Label90.Visible = True

        End If

        ' The keys are split into two sets before IndexDict.Clear, because a dictionary can't be
        ' rewritten while it is being enumerated.
        Dim cases As New HashSet(Of String)
        Dim done As New HashSet(Of String)

        For Each kvp As KeyValuePair(Of String, Integer) In IndexDict
            If kvp.Value = 4 Then
                done.Add(kvp.Key)
            Else
                cases.Add(kvp.Key)
            End If
        Next

        IndexDict.Clear()

        For Each strName As String In done
            IndexDict(strName) = 4
        Next

        For Each strName As String In cases
            IndexDict(strName) = 0
        Next

        LoadedUserLocations.Clear()
        LoadedGeocodes.Clear()
        UserLoadedGeocodes.Clear()
        LoadedUserIDs.Clear()

        LocationGeocodeDict.Clear()

        UnsuccessfulGeocodes.Clear()

        ' User data must be read before geocode data and before the index update, so that the
        ' statuses 1 and 2 set here are in place when those later steps run.
        read_UserData()

        read_GeocodeData()

        ' Runs after both reads, so that it sees fresh user locations and geocodes.
        UpdateUserLocationGeocodeIndex(True)


        WriteUserLocationsIndex(False)

        updateResultcaseList()

        WriteUserIDsIndex(False)

        updateStatistics()

    End Sub

    ''' <summary>
    ''' Clears nothing itself: users already in LoadedUserIDs are skipped, so a second call adds
    ''' only new IDs.
    ''' </summary>
    Public Sub read_UserData()

        Dim strUserDataPath As String = AppPath & "Output\02_UserData\01_UserData\"
        Dim loadedLocations As Integer = 0

        Label99.Visible = True
        Label100.Visible = True

        Label99.Text = "Total users: " & 0
        Label100.Text = "Distinct locations: " & 0

        Dim allFilePaths As New List(Of String)

        ' Directory.GetFiles lists only this folder, so subfolders are not read.
        For Each strFullPathName As String In Directory.GetFiles(strUserDataPath)

            Dim strPathName As String = strFullPathName
            strFullPathName = strFullPathName.Substring(strFullPathName.LastIndexOf("\") + 1)

            ' Skips names that match the GridCoordinates, log or settings patterns and keeps only
            ' names ending in ".txt".
            If Not strFullPathName Like "*GridCoordinates*" And Not strFullPathName Like "*log*" And Not strFullPathName Like "*settings*" And strFullPathName.Substring(strFullPathName.Length - 4) = ".txt" Then
                allFilePaths.Add(strPathName)
            End If
        Next

        For Each strFilePath As String In allFilePaths

            loadedLocations += importLocationsFromUserData(strFilePath)

            Label99.Text = "Total users: " & LoadedUserIDs.Count.ToString("N0")
            Label100.Text = "Distinct locations: " & LoadedUserLocations.Count.ToString("N0")
            ' Refresh repaints the labels while the loop still blocks the UI thread.
            Me.Refresh()

        Next

    End Sub

    ''' <summary>
    ''' Reads one comma-separated export whose header names the Location and UserID columns. It
    ''' returns the number of IDs not seen before in this session, setting their status to 2 if they
    ''' have a location and to 1 if not.
    ''' </summary>
    Private Function importLocationsFromUserData(ByVal strPathName As String) As Integer

        Dim sr_DataInput As System.IO.StreamReader = New System.IO.StreamReader(strPathName)

        Dim locationsColFound As Boolean = False
        Dim userIDColFound As Boolean = False

        Dim s As String = sr_DataInput.ReadLine
        Dim ids_s As String() = s.Split(New Char() {","c})

        Dim locationsCol As Integer = 0
        Dim userIDCol As Integer = 0

        Dim newUserIDs As Integer = 0

        ' Each column index is the position of the first exact header match; without a match it
        ' ends at the header count, and the found flag stays False.
        For Each strTitle As String In ids_s
            If strTitle = "Location" Then locationsColFound = True : Exit For
            locationsCol += 1
        Next

        For Each strTitle As String In ids_s
            If strTitle = "UserID" Then userIDColFound = True : Exit For
            userIDCol += 1
        Next

        If locationsColFound = True AndAlso userIDColFound = True Then
            'go on!

            While sr_DataInput.Peek <> -1

                Dim ids() As String = sr_DataInput.ReadLine.Split(New Char() {","c})

                If ids.Length > locationsCol AndAlso ids.Length > userIDCol Then

                    Dim strUserID As String = ids(userIDCol) 'userID
                    ' Rows are split on every comma, so a field can't contain a comma itself.
                    ' Semicolons in the location are therefore turned into commas here.
                    Dim strLocation As String = Replace(ids(locationsCol), ";", ",") 'Location

                    If Not String.IsNullOrEmpty(strLocation) Then
                        strLocation = strLocation.Trim()
                    End If

                    ' Only values containing "@" and shorter than 20 characters count as user IDs;
                    ' this drops header repeats and malformed cells.
                    If strUserID.Contains("@") And strUserID.Length < 20 Then

                        ' The first row of an ID decides its status, so a later row of the same
                        ' user with a location does not change it.
                        If Not LoadedUserIDs.Contains(strUserID) Then

                            newUserIDs += 1
                            LoadedUserIDs.Add(strUserID)

                            ' Locations shorter than two characters, such as "x", count as
                            ' missing, and the user gets status 1.
                            If Not String.IsNullOrEmpty(strLocation) AndAlso strLocation.Length >= 2 Then

                                If Not LoadedUserLocations.Contains(strUserID) Then
                                    LoadedUserLocations.Add(strUserID)
                                End If

                                UserLocationDict(strUserID) = strLocation
                                UserLocationDict_New(strUserID) = strLocation
                                ' This can add IDs that were not in the index before, and it
                                ' overwrites any earlier status but 4, which is kept.
                                If Not IndexDict.ContainsKey(strUserID) OrElse IndexDict(strUserID) <> 4 Then IndexDict(strUserID) = 2

                            ElseIf Not IndexDict.ContainsKey(strUserID) OrElse IndexDict(strUserID) <> 4 Then
                                IndexDict(strUserID) = 1
                            End If


                        End If

                    End If

                End If

            End While

        Else
            MsgBox(strPathName.Substring(strPathName.LastIndexOf("\") + 1) & ": No Column 'Location' and/or 'UserID' found in file. Make sure first line contains column headers and data is comma-delimited.")
        End If
        sr_DataInput.Close()

        ' This counts new users, not locations.
        Return newUserIDs

    End Function

    ''' <summary>
    ''' Accumulates into LocationGeocodeDict and UnsuccessfulGeocodes without clearing them, so
    ''' calling it again adds only names not yet in LoadedGeocodes.
    ''' </summary>
    Public Sub read_GeocodeData()

        Dim strGeocodeDataPath As String = AppPath & "Output\02_UserData\02_GeocodeData\"
        Dim loadedGeocodeCount As Integer = 0

        Label101.Visible = True
        Label102.Visible = True

        Label101.Text = "Total Geocodes: " & 0
        Label102.Text = "Distinct Succesfull Geocodes: " & 0

        Dim allFilePaths As New List(Of String)

        For Each strFullPathName As String In Directory.GetFiles(strGeocodeDataPath)

            Dim strPathName As String = strFullPathName
            strFullPathName = strFullPathName.Substring(strFullPathName.LastIndexOf("\") + 1)

            If Not strFullPathName Like "*GridCoordinates*" And Not strFullPathName Like "*log*" And Not strFullPathName Like "*settings*" And strFullPathName.Substring(strFullPathName.Length - 4) = ".txt" Then
                allFilePaths.Add(strPathName)
            End If
        Next

        ' Passed ByRef, so the skipped-row count adds up across all files.
        Dim skippedTotal As Integer = 0

        For Each strFilePath As String In allFilePaths

            loadedGeocodeCount += importGeocodeData(strFilePath, skippedTotal)

            Label101.Text = "Total geocodes: " & loadedGeocodeCount.ToString("N0") & " (skipped: " & skippedTotal.ToString("N0") & ")"
            Label102.Text = "Distinct succesfull geocodes: " & LocationGeocodeDict.Count.ToString("N0")

            Me.Refresh()

        Next

    End Sub

    ''' <summary>
    ''' Needs the lowercase headers latitude, longitude and name. It returns the number of rows long
    ''' enough to be read, including duplicates and rows with an empty name.
    ''' </summary>
    Private Function importGeocodeData(ByVal strPathName As String, ByRef skipped As Integer) As Integer

        Dim sr_DataInput As System.IO.StreamReader = New System.IO.StreamReader(strPathName)

        Dim latitudeColFound As Boolean = False
        Dim longitudeColFound As Boolean = False
        Dim nameColFound As Boolean = False

        Dim s As String = sr_DataInput.ReadLine
        Dim ids_s As String() = s.Split(New Char() {","c})

        Dim latitudeCol As Integer = 0
        Dim longitudeCol As Integer = 0
        Dim nameCol As Integer = 0

        Dim newGeocodes As Integer = 0

        For Each strTitle As String In ids_s
            If strTitle = "latitude" Then latitudeColFound = True : Exit For
            latitudeCol += 1
        Next

        For Each strTitle As String In ids_s
            If strTitle = "longitude" Then longitudeColFound = True : Exit For
            longitudeCol += 1
        Next

        For Each strTitle As String In ids_s
            If strTitle = "name" Then nameColFound = True : Exit For
            nameCol += 1
        Next


        If latitudeColFound = True AndAlso longitudeColFound = True AndAlso nameColFound = True Then
            'go on!

            While sr_DataInput.Peek <> -1

                Dim ids() As String = sr_DataInput.ReadLine.Split(New Char() {","c})

                ' Rows with fewer fields than the highest needed column are counted as skipped and
                ' not read.
                If ids.Length > nameCol AndAlso ids.Length > latitudeCol AndAlso ids.Length > longitudeCol Then

                    newGeocodes += 1

                    Dim latitude As Double = 0.0
                    Dim longitude As Double = 0.0
                    Dim hasCoordinates As Boolean = False

                    ' Coordinates count only when both fields are nonblank; otherwise the name is
                    ' recorded as unsuccessful.
                    If Not ids(latitudeCol).Trim = "" AndAlso Not ids(longitudeCol).Trim = "" Then

                        ' Val reads the leading number with a period as the decimal separator:
                        ' "52.5abc" gives 52.5, and text with no leading digits gives 0.
                        latitude = Val(ids(latitudeCol).Trim())
                        longitude = Val(ids(longitudeCol).Trim())
                        hasCoordinates = True

                    End If

                    Dim geocodeName As String = Replace(ids(nameCol), ";", ",").Trim()

                    If geocodeName.Length >= 1 Then

                        ' Once a name has been seen, later rows with that name are ignored, even
                        ' if they carry valid coordinates.
                        If Not LoadedGeocodes.Contains(geocodeName) Then

                            LoadedGeocodes.Add(geocodeName)

                            'geocode name should be unique

                            If hasCoordinates = True AndAlso latitude >= -90.0 AndAlso latitude <= 90.0 AndAlso longitude <= 180.0 AndAlso longitude >= -180.0 Then
                                LocationGeocodeDict(geocodeName) = New KeyValuePair(Of Double, Double)(latitude, longitude)
                            Else
                                UnsuccessfulGeocodes.Add(geocodeName)
                            End If

                        End If

                    End If

                Else

                    ' This counter belongs to the caller and is shared across files.
                    skipped += 1

                End If

            End While

        Else
            MsgBox(strPathName.Substring(strPathName.LastIndexOf("\") + 1) & ": No Column 'Latitude' and/or 'Longitude' and/or 'name' found in file. Make sure first line contains column headers and data is comma-delimited.")
        End If
        sr_DataInput.Close()

        Return newGeocodes

    End Function

    ''' <summary>
    ''' Builds the list of user locations that have neither a stored coordinate nor a recorded
    ''' failure, and shows the last one as the current entry.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click

        If Not index_loaded Then
            loadIndex()
        End If

        UpdateUserLocationGeocodeIndex(False)
        read_GeocodeData()

        updateResultcaseList()

        LocationsToBeGeocoded.Clear()

        ' The coordinate lookup matches case exactly, while the failure lookup ignores case.
        For Each kvp As KeyValuePair(Of String, String) In UserLocationDict

            If Not LocationGeocodeDict.ContainsKey(kvp.Value) Then
                If Not ContainsStringIgnoreCase(kvp.Value, UnsuccessfulGeocodes) Then
                    LocationsToBeGeocoded.Add(kvp.Value)
                End If
            End If

        Next

        read_GeocodeData()

        Label25.Text = "Remaining: " & LocationsToBeGeocoded.Count.ToString("N0")

        ' The last entry is selected; for example, with 3 remaining, SelectedGeocodeEntry becomes
        ' 2.
        If LocationsToBeGeocoded.Count <> 0 Then

            Label86.Visible = True
            Label86.Text = LocationsToBeGeocoded(LocationsToBeGeocoded.Count - 1)
            SelectedGeocodeEntry = LocationsToBeGeocoded.Count - 1

        End If

    End Sub

    ''' <summary>
    ''' The remaining count comes from updateResultcaseList, which runs before read_UserData, so it
    ''' reflects the index as it was before this read. The users loaded by a photo import are
    ''' cleared first, as the rebuild does, so that the read does not skip them.
    ''' </summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click

        If Not index_loaded Then loadIndex()

        updateResultcaseList()
        LoadedUserIDs.Clear()
        read_UserData()

        Label15.Text = "Remaining: " & resultcaseList(0).ToString("N0")

    End Sub

    ''' <summary>
    ''' Linear scan that lowercases both strings for each entry, so the caller's loop costs about
    ''' users × failures comparisons.
    ''' </summary>
    Private Function ContainsStringIgnoreCase(ByVal strText As String, ByVal lst As List(Of String)) As Boolean

        For Each strEntry As String In lst
            If strEntry.ToLower() = strText.ToLower() Then
                Return True
            End If
        Next

        Return False

    End Function

    ''' <summary>
    ''' Imports user IDs from a chosen photo-data file or folder, adds unknown IDs with status 0,
    ''' and tallies known IDs by their current status.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        Dim myDialog As New FileFolderDialog()
        Dim photoPath As String
        Dim loadedPhotos As Integer = 0
        Dim singleFile As Boolean

        ' The index is loaded here only when it is empty, using the TextBox path with "..."
        ' replaced by AppPath.
        If IndexDict.Count = 0 Then
            UserIndex_Path = TextBox1.Text.Replace("...", AppPath)
            loadIndex()
            updateStatistics()

            Label94.Visible = True
            Label92.Visible = True
            Label93.Visible = True
            Label89.Visible = True
            Label91.Visible = True
            Label90.Visible = True

        End If

        LoadedUserIDs.Clear()
        IndexDict_New.Clear()

        ' resultcaseLoadedList must have at least six entries, and it is zeroed so that the
        ' per-status tallies cover only this import.
        For i As Integer = 0 To 5
            resultcaseLoadedList(i) = 0
        Next

        If myDialog.ShowDialog() = DialogResult.OK Then

            photoPath = myDialog.SelectedPath

            ' A selection ending in ".txt" is read as one file; anything else is treated as a
            ' folder.
            If photoPath.Substring(photoPath.Length - 4) = ".txt" Then
                singleFile = True
            Else : singleFile = False
            End If

        Else : Return
        End If

        Label14.Visible = True
        Label14.Text = "Added: " & 0

        Label98.Visible = True
        Label98.Text = "Loaded: " & 0

        If singleFile Then

            loadedPhotos += importUserIDsFromPhotoData(photoPath)

            Label14.Text = "Added: " & loadedPhotos.ToString("N0")
            Label98.Text = "Loaded: " & LoadedUserIDs.Count.ToString("N0")

        Else

            Dim allFilePaths As List(Of String) = New List(Of String)
            Dim strFullPathName As String

            ' The search covers the chosen folder and its direct subfolders only; deeper levels
            ' are not searched.
            Dim dirRoot As New DirectoryInfo(photoPath)
            Dim dirs As DirectoryInfo()
            dirs = dirRoot.GetDirectories

            ' ReDim Preserve with the old length as the upper bound adds one slot, which then
            ' receives the root folder itself.
            ReDim Preserve dirs(dirs.Length)
            dirs(dirs.Length - 1) = dirRoot

            For Each subdir As DirectoryInfo In dirs

                ' Subfolders whose names match the output-folder patterns are skipped.
                If Not subdir.Name Like "*01_DataSetHistory*" And Not subdir.Name Like "*02_UserData*" And Not subdir.Name Like "*03_ClippedData*" And Not subdir.Name Like "*04_MapVis*" Then

                    For Each strTestFullPathName As String In Directory.GetFiles(subdir.FullName)

                        strFullPathName = strTestFullPathName
                        strTestFullPathName = strTestFullPathName.Substring(strTestFullPathName.LastIndexOf("\") + 1)

                        If Not strTestFullPathName Like "*GridCoordinates*" And Not strTestFullPathName Like "*log*" And Not strTestFullPathName Like "*settings*" And strTestFullPathName.Substring(strTestFullPathName.Length - 4) = ".txt" Then
                            allFilePaths.Add(strFullPathName)
                        End If

                    Next
                End If
            Next

            For Each strFilePath As String In allFilePaths

                loadedPhotos += importUserIDsFromPhotoData(strFilePath)

                Label14.Text = "Added: " & loadedPhotos.ToString("N0")
                Label98.Text = "Loaded: " & LoadedUserIDs.Count.ToString("N0")

                Me.Refresh()

            Next

        End If

        ' Runs after all files are read, so that IndexDict_New holds every ID this import added.
        WriteUserIDsIndex(True)
        updateStatistics()

        Label26.Visible = True
        Label27.Visible = True
        Label28.Visible = True
        Label29.Visible = True
        Label30.Visible = True
        Label31.Visible = True

    End Sub

    ''' <summary>
    ''' Reads the UserID column of one photo export and returns the number of IDs that were new to
    ''' the index.
    ''' </summary>
    Private Function importUserIDsFromPhotoData(ByVal strPathName As String) As Integer

        Dim sr_DataInput As System.IO.StreamReader = New System.IO.StreamReader(strPathName)
        Dim userIDColFound As Boolean = False

        Dim s As String = sr_DataInput.ReadLine
        Dim ids_s As String() = s.Split(New Char() {","c})

        Dim col As Integer = 0
        Dim newUserIDs As Integer = 0

        For Each strTitle As String In ids_s
            If strTitle = "UserID" Then userIDColFound = True : Exit For
            col += 1
        Next

        If userIDColFound = True Then
            'go on!

            While sr_DataInput.Peek <> -1

                Dim ids() As String = sr_DataInput.ReadLine.Split(New Char() {","c})

                If ids.Length > col Then

                    Dim strUserID As String = ids(col) 'userID

                    If strUserID.Contains("@") And strUserID.Length < 20 Then

                        If Not LoadedUserIDs.Contains(strUserID) Then

                            LoadedUserIDs.Add(strUserID)

                            ' New IDs go into both dictionaries with status 0. Known IDs add one
                            ' to the tally slot equal to their status, so a status outside 0 to 5
                            ' would fail.
                            If Not IndexDict.ContainsKey(strUserID) Then

                                IndexDict.Item(strUserID) = 0
                                IndexDict_New.Item(strUserID) = 0
                                newUserIDs += 1

                            Else
                                resultcaseLoadedList(IndexDict.Item(strUserID)) += 1

                            End If

                        End If

                    End If

                End If

            End While

        Else
            MsgBox(strPathName.Substring(strPathName.LastIndexOf("\") + 1) & ": No Column 'UserID' found in file. Make sure first line contains column headers and data is comma-delimited.")
        End If
        sr_DataInput.Close()

        Return newUserIDs

    End Function

    ''' <summary>
    ''' Only files whose names start with "000M" or "000N" are passed on, with True for "000M" and
    ''' False for "000N"; other files are skipped.
    ''' </summary>
    Private Sub loadOldUserData() Handles Button11.Click

        Dim strUserDataPath As String = AppPath & "Output\02_UserData\01_UserData\"
        Dim loadedLocations As Integer = 0

        Label99.Visible = True
        Label99.Text = "Added: " & 0
        Label100.Visible = True
        Label100.Text = "Loaded: " & 0

        Dim allFilePaths As New List(Of String)

        For Each strFullPathName As String In Directory.GetFiles(strUserDataPath)

            Dim strPathName As String = strFullPathName
            strFullPathName = strFullPathName.Substring(strFullPathName.LastIndexOf("\") + 1)

            If Not strFullPathName Like "*GridCoordinates*" And Not strFullPathName Like "*log*" And Not strFullPathName Like "*settings*" And strFullPathName.Substring(strFullPathName.Length - 4) = ".txt" Then
                allFilePaths.Add(strPathName)
            End If
        Next

        For Each strFilePath As String In allFilePaths

            If IO.Path.GetFileName(strFilePath).Substring(0, 4) = "000M" Then
                loadedLocations += rewrite_OldUserData(strFilePath, True)
            ElseIf IO.Path.GetFileName(strFilePath).Substring(0, 4) = "000N" Then
                loadedLocations += rewrite_OldUserData(strFilePath, False)
            End If

            Label99.Text = "Added: " & loadedLocations.ToString("N0")
            Label100.Text = "Loaded: " & LoadedUserLocations.Count.ToString("N0")
            Me.Refresh()

        Next

    End Sub


End Class
