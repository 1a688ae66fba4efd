' Keeps comma-separated index files of user statuses, user locations and location coordinates in
' step with shared in-memory dictionaries. The load methods parse each file into its dictionary,
' and each write method either rewrites a whole file from the full dictionary or appends only the
' matching *_New dictionary. Each user carries a status code from 0 to 5, and resultcaseList holds
' one counter per code. Geocode matching reads UserLocationDict and LocationGeocodeDict, then
' writes coordinates into UserLocationGeocodeDict and status codes into IndexDict. It can only
' match locations already in LocationGeocodeDict, which loadLocationIndex fills from its file.
Imports System.IO
Imports DotSpatial.Data
Imports DotSpatial.Topology
Imports FlickrNet
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6

Partial Public Class UserDataForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label88 As System.Windows.Forms.Label
    Friend WithEvents GMapControl1 As GMap.NET.WindowsForms.GMapControl
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label97 As System.Windows.Forms.Label
    Friend WithEvents Label96 As System.Windows.Forms.Label
    Friend WithEvents Label95 As System.Windows.Forms.Label
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents Label90 As System.Windows.Forms.Label
    Friend WithEvents Label91 As System.Windows.Forms.Label
    Friend WithEvents Label92 As System.Windows.Forms.Label
    Friend WithEvents Label93 As System.Windows.Forms.Label
    Friend WithEvents Label94 As System.Windows.Forms.Label
    Friend WithEvents Label98 As System.Windows.Forms.Label
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Label100 As System.Windows.Forms.Label
    Friend WithEvents Label99 As System.Windows.Forms.Label
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Label102 As System.Windows.Forms.Label
    Friend WithEvents Label101 As System.Windows.Forms.Label
    Friend WithEvents Label103 As System.Windows.Forms.Label
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button

    ''' <summary>
    ''' The index is loaded first so that updateStatistics runs after IndexDict and resultcaseList
    ''' have been rebuilt from the file.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        loadIndex()
        updateStatistics()

        Label94.Visible = True
        Label92.Visible = True
        Label93.Visible = True

        Label89.Visible = True
        Label91.Visible = True
        Label90.Visible = True

    End Sub
    Private Sub loadIndex()
        Dim userIDPathName As String = UserIndex_Path

        ' clear the resultcase records and set it to zero members
        resultcaseList.Clear()
        ' These are six counters, one for each status code 0 to 5; resultcaseList is cleared first
        ' so that it holds exactly six, and resultcaseLoadedList keeps its tallies and only gets
        ' the counters it lacks.
        Dim i As Integer = 0
        For i = 0 To 5
            resultcaseList.Add(0)
            If resultcaseLoadedList.Count <= i Then resultcaseLoadedList.Add(0)
        Next


        'file doesn't exist, resultcasecount = 0 for all types
        IndexDict.Clear()

        ' When the file is missing, every counter stays at zero and IndexDict stays empty, but
        ' index_loaded is still set to True below.
        If File.Exists(userIDPathName) Then
            Dim tr1 As New StreamReader(userIDPathName)
            Dim line As String
            Dim strArrTmp() As String
            While tr1.Peek() <> -1
                line = tr1.ReadLine
                ' Each line is "id,status", and Val turns a non-numeric status into 0; for
                ' example, "u1,3" sets IndexDict("u1") to 3 and adds one to counter 3. If an ID
                ' appears more than once, it keeps the status from its last line. A blank line or
                ' one without a comma is skipped.
                strArrTmp = line.Split(",")
                If strArrTmp.Length > 1 Then
                    Dim id As String = strArrTmp(0)
                    Dim status As Integer = CInt(Val(strArrTmp(1)))
                    IndexDict(id) = status
                    ' A status outside 0 to 5 is still stored in IndexDict but is not counted, and
                    ' a message box reports it.
                    If status >= 0 And status < 6 Then
                        resultcaseList(status) += 1
                    Else
                        MsgBox(" UserIndex entry for " & id & " is outside the allowed range (" & status & ").")
                    End If

                End If
            End While
            tr1.Close()
            ' The dictionary of pending new entries is cleared only when the file was actually
            ' read.
            IndexDict_New.Clear()
        End If
        index_loaded = True
    End Sub
    Public Sub updateResultcaseList()
        Dim sum As Integer = 0

        ' The counts are rebuilt from IndexDict alone; for example, statuses {3, 3, 5} give the
        ' counts 0,0,0,2,0,1. As in loadIndex, a status outside 0 to 5 is not counted.
        resultcaseList.Clear()
        Dim i As Integer = 0
        For i = 0 To 5
            resultcaseList.Add(0)
        Next

        For Each id As KeyValuePair(Of String, Integer) In IndexDict
            If id.Value >= 0 And id.Value < 6 Then resultcaseList(id.Value) += 1
        Next

    End Sub
    Public Sub UpdateUserLocationGeocodeIndex(writeIndex As Boolean)
        For Each userKeyValuePair In UserLocationDict
            Dim id, loc As String
            id = userKeyValuePair.Key
            loc = userKeyValuePair.Value
            ' A location with known coordinates copies its pair to the user and sets status 3. A
            ' location that ContainsStringIgnoreCase finds in UnsuccessfulGeocodes sets status 5.
            ' Any other location leaves the user's status unchanged.
            If LocationGeocodeDict.ContainsKey(loc) Then
                UserLocationGeocodeDict(id) = LocationGeocodeDict(loc)

                IndexDict(id) = 3
            Else
                If ContainsStringIgnoreCase(loc, UnsuccessfulGeocodes) Then
                    IndexDict(id) = 5
                End If
            End If
        Next
        If writeIndex Then
            Label103.Visible = True
            ' Passing False rewrites the user geocode file with all of UserLocationGeocodeDict,
            ' and the label shows how many lines were written.
            Label103.Text = "Total geocode matches written: " & WriteUserGeocodeIndex(False).ToString("N0")
        End If

    End Sub
    Private Function WriteUserGeocodeIndex(Optional append As Boolean = False) As Integer
        Dim WriteIndexFile As String = UserGeocodeIndex_Path
        Dim localDict As Dictionary(Of String, KeyValuePair(Of Double, Double))
        ' With append set to True, only the pending *_New entries are added to the end of the
        ' file. With False, the file is overwritten from the full dictionary, because the second
        ' StreamWriter argument chooses between appending and overwriting.
        If append Then
            localDict = UserLocationGeocodeDict_New
        Else
            localDict = UserLocationGeocodeDict
        End If
        Dim s As Integer = 0
        Dim theStringWriter As New StreamWriter(WriteIndexFile, append) 'append to file

        For Each usercheck As KeyValuePair(Of String, KeyValuePair(Of Double, Double)) In localDict
            ' Each line is written as lat,lon,userID; for example, the pair (51.5, -0.1) stored
            ' for u1 becomes "51.5,-0.1,u1".
            theStringWriter.WriteLine(usercheck.Value.Key & "," & usercheck.Value.Value & "," & usercheck.Key)
            s += 1
        Next
        theStringWriter.Close()
        Return s
    End Function
    Private Function WriteUserIDsIndex(Optional append As Boolean = False) As Integer
        Dim WriteIndexFile As String = UserIndex_Path
        Dim localDict As Dictionary(Of String, Integer) ' as IndexDict
        If append Then
            localDict = IndexDict_New
        Else
            localDict = IndexDict
        End If
        Dim s As Integer = 0
        Dim theStringWriter As New StreamWriter(WriteIndexFile, append) 'append to file

        ' Lines are written as "id,status", the same form that loadIndex parses back.
        For Each usercheck In localDict
            theStringWriter.WriteLine(usercheck.Key & "," & usercheck.Value)
            s += 1
        Next
        theStringWriter.Close()
        Return s
    End Function
    Private Function WriteUserLocationsIndex(Optional append As Boolean = False) As Integer
        Dim WriteIndexFile As String = UserLocationIndex_Path
        Dim localDict As Dictionary(Of String, String)
        If append Then
            localDict = UserLocationDict_New
        Else
            localDict = UserLocationDict
        End If
        Dim s As Integer = 0
        Dim theStringWriter As New StreamWriter(WriteIndexFile, append) 'append to file
        Dim user, loc As String
        For Each usercheck In localDict
            user = usercheck.Key
            loc = usercheck.Value 'should already be scrubbed
            ' Quotes are removed and commas become semicolons, so the location stays a single
            ' field when the line is split on commas; for example, "Paris, France" is written as
            ' Paris; France.
            loc = Replace(Replace(loc, ControlChars.Quote, ""), ",", ";").Trim
            If Not user = "" AndAlso Not loc = "" Then
                theStringWriter.WriteLine(user & "," & loc)
                s += 1
                If IndexDict.ContainsKey(user) Then
                    ' A status of 0 or 1 is raised to 2, and higher statuses are left alone. The
                    ' location line is written even when the user ID is missing from IndexDict.
                    If IndexDict(user) < 2 Then
                        IndexDict(user) = 2
                    End If
                Else
                    MsgBox("Key not found: " & user)
                End If

            End If
        Next
        theStringWriter.Close()
        Return s
    End Function
    Private Sub loadLocationIndex()
        Dim index_pathName As String = LocationGeocodeIndex_Path
        LocationGeocodeDict.Clear()
        If File.Exists(index_pathName) Then
            Dim tr3 As New StreamReader(index_pathName)
            Dim line As String
            Dim strArr() As String
            Dim lat, lon As Double
            Dim loc As String
            While tr3.Peek() <> -1
                line = tr3.ReadLine
                ' Each line is lat,lon,location. A later line for the same location overwrites an
                ' earlier one; LocationGeocodeDict holds only what the file gives.
                strArr = line.Split(",")
                lat = CDbl(strArr(0))
                lon = CDbl(strArr(1))
                loc = strArr(2)
                LocationGeocodeDict(loc) = New KeyValuePair(Of Double, Double)(lat, lon)
            End While
            tr3.Close()
        End If
    End Sub
    Private Function WriteLocationsIndex(Optional append As Boolean = True) As Integer
        Dim localDict As New Dictionary(Of String, KeyValuePair(Of Double, Double))(StringComparer.OrdinalIgnoreCase)
        Dim WriteIndexFile As String = LocationGeocodeIndex_Path

        ' By default only LocationGeocodeDict_New is appended; passing False rewrites the file
        ' from the full LocationGeocodeDict.
        If append Then
            localDict = LocationGeocodeDict_New
        Else
            localDict = LocationGeocodeDict
        End If

        Dim s As Integer = 0
        Dim theStringWriter As New StreamWriter(WriteIndexFile, append) 'append to file
        Dim loc As String
        For Each usercheck As KeyValuePair(Of String, KeyValuePair(Of Double, Double)) In localDict
            ' The location name gets the same scrub as user locations so that it stays the third
            ' field when the file is reloaded, and blank names are skipped.
            loc = Replace(Replace(usercheck.Key, ControlChars.Quote, ""), ",", ";").Trim
            If Not loc = "" Then
                theStringWriter.WriteLine(usercheck.Value.Key & "," & usercheck.Value.Value & "," & loc)
                s += 1
            End If
        Next
        theStringWriter.Close()
        Return s
    End Function
End Class
