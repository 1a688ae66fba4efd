' Lets the user lay out a grid of search tiles over an area on a GMap control and keeps the query
' settings between sessions. Load copies My.Settings into the controls, creates the FlickrCache
' and Output folders, lists the saved profiles and, in the photodescA mode, may close the form
' again. Button5_Click (also run by the updatemap event) works out the area, either from a centre
' point plus a size or from four typed bounds, then draws corner markers and grid lines and
' reports the tile count. savesettings writes the controls back to My.Settings when the form
' closes. Button2 and Button3 save and load named profiles through SaveExportSettings and
' LoadSettingsFile.
Imports System.IO
Imports FlickrNet
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6
Imports System.Environment
Imports DotSpatial.Topology
Imports DotSpatial.Data
Imports Microsoft.VisualBasic.PowerPacks

Partial Public Class GetGeoForm
    Inherits System.Windows.Forms.Form

#Region "Preview tile creation"

    ''' <summary>
    ''' latbbmin/latbbmax hold the latitude bounds and lngbbmin/lngbbmax the longitude bounds. Both
    ''' modes end with the same four bounds, which drive the markers, the tile count and the grid.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Me.updatemap, Button5.Click
        'create boundingboxes
        Dim latbb As Double = CDbl(latitude.Text), lngbb As Double = CDbl(longtitude.Text), latbbmin As Double, lngbbmin As Double, latbbmax As Double, lngbbmax As Double, bbstep As Double, latbbtemp As Double, lngbbtemp As Double, bbcount As Integer, tilewidth As Double, tilelength As Double, latbb2 As Double, lngbb2 As Double, latbb3 As Double, lngbb3 As Double

        If CheckBox23.Checked Then
            If RadioButton1.Checked = True Then
                '   convert radius to km
                Dim radiusdouble As Double = Val(radius.Text)
                ' In radial mode the square's side is the diameter, so radius 5 gives a 10 km
                ' side. In box mode TextBox7 sets the north-south size and TextBox8 the east-west
                ' size.
                bbstep = radiusdouble * 2
                tilewidth = radiusdouble * 2
            Else
                'convert from bbox
                bbstep = CDbl(TextBox7.Text)
                tilewidth = CDbl(TextBox8.Text)
            End If
            ' 1° of longitude = cos(latitude) * 40075 km / 360°
            ' 1° of latitude = 40008 km / 360°
            latbbmin = latbb - bbstep / 2 * 1000 / 111120
            ' Latitude bounds are clamped to the poles.
            If latbbmin < -90 Then latbbmin = -90
            latbbmax = latbb + bbstep / 2 * 1000 / 111120
            If latbbmax > 90 Then latbbmax = 90
            ' Longitude uses a fixed 88896 m per degree whatever the latitude, so a 10 km width
            ' gives 5000/88896 ≈ 0.056° either side.
            lngbbmin = lngbb - tilewidth / 2 * 1000 / 88896
            If lngbbmin < -180 Then lngbbmin = -180
            lngbbmax = lngbb + tilewidth / 2 * 1000 / 88896
            If lngbbmax > 180 Then lngbbmax = 180
        Else
            ' Val parses only '.' as the decimal mark, so commas are swapped first. Text Val
            ' cannot read becomes 0.
            latbbmax = Val(Replace(TextBox5.Text, ",", "."))
            latbbmin = Val(Replace(TextBox6.Text, ",", "."))
            lngbbmax = Val(Replace(TextBox2.Text, ",", "."))
            lngbbmin = Val(Replace(TextBox3.Text, ",", "."))

            ' The parsed numbers are written back, so the boxes show the values actually used.
            TextBox5.Text = latbbmax
            TextBox6.Text = latbbmin
            TextBox2.Text = lngbbmax
            TextBox3.Text = lngbbmin
        End If

        With GMapControl1
            .MapType = MapType.BingMap
            .MinZoom = 1
            .MaxZoom = 25
            .Zoom = 10
            .Manager.Mode = AccessMode.ServerAndCache
            ' Only coordinate mode has a centre to jump to. In both modes ZoomAndCenterMarkers
            ' below reframes the map on the corner markers.
            If CheckBox23.Checked Then
                .Position = New PointLatLng(CDbl(latitude.Text), CDbl(longtitude.Text))
            End If
            .DragButton = MouseButtons.Left ' set the left mousebutton for map drag
            .CanDragMap = True
        End With

        ' create an empty polygon overlay...
        Dim polyOverlay As New GMap.NET.WindowsForms.GMapOverlay(GMapControl1, "OverlayOne")

        ' Clearing first keeps repeated clicks from stacking old markers and grids on the map.
        GMapControl1.Overlays.Clear()
        'markers bboxcorners
        'marker center
        If CheckBox23.Checked Then
            polyOverlay.Markers.Add(New GMapMarkerGoogleRed(New PointLatLng(latbb, lngbb)))
        End If

        polyOverlay.Markers.Add(New GMapMarkerCross(New PointLatLng(latbbmin, lngbbmin)))
        polyOverlay.Markers.Add(New GMapMarkerCross(New PointLatLng(latbbmin, lngbbmax)))
        polyOverlay.Markers.Add(New GMapMarkerCross(New PointLatLng(latbbmax, lngbbmin)))
        polyOverlay.Markers.Add(New GMapMarkerCross(New PointLatLng(latbbmax, lngbbmax)))
        GMapControl1.Overlays.Add(polyOverlay)
        ' focus map on overlay
        GMapControl1.ZoomAndCenterMarkers(polyOverlay.Id)

        tilelength = CSng(Val(TextBox10.Text))
        ' Without a tile size there are no tiles to count or draw; only the area is shown.
        If tilelength <= 0 Then Exit Sub

        'distances in km

        Dim subgrid1 As Double = 0, subgrid2 As Double = 0
        ' Degrees to km via 60 nautical miles of 1852 m per degree: a latitude span of 0.09° gives
        ' 0.09·60·1.852 ≈ 10 km. Longitude uses 48 in place of 60, the same 0.8 ratio as
        ' 88896/111120.
        Dim latbbdistance As Double = Math.Round((latbbmax - latbbmin) * 60 * 1852 / 1000)
        Dim lngbbdistance As Double = Math.Round((lngbbmax - lngbbmin) * 48 * 1852 / 1000)

        ' Tiles along the north-south span: a span no bigger than one tile gives 1, otherwise the
        ' count is rounded up, so a 10 km span with 3 km tiles gives ceil(3.33) = 4.
        If latbbdistance <= tilelength Then tilewidth = 1 Else tilewidth = Math.Ceiling(latbbdistance / tilelength)

        If lngbbdistance <= tilelength Then tilelength = 1 Else tilelength = Math.Ceiling(lngbbdistance / tilelength)

        ' For example 4 across by 3 down gives 12. subgrid1 and subgrid2 stay 0 here, so the label
        ' shows the plain counts.
        bbcount = tilewidth * tilelength
        If bbcount = 1 Then Label6.Text = bbcount & " Tile" Else Label6.Text = bbcount & " Tiles (" & tilewidth + subgrid1 & "x" & tilelength + subgrid2 & ")"
        TextBox12.Text = bbcount

        '---------------------- draw grid----------------------------------------------------------
        latbb2 = latbbmin
        latbbtemp = latbbmax
        lngbbtemp = lngbbmax
        lngbb3 = lngbbmin
        bbcount = 1

        Dim overlay As New GMap.NET.WindowsForms.GMapOverlay(GMapControl1, "polygons")
        'polygons
        Dim rectArr As New List(Of PointLatLng), recArr As New List(Of PointLatLng)
        'add begin and end point

        rectArr.Add(New PointLatLng(latbbmax, lngbbmin))
        rectArr.Add(New PointLatLng(latbbmax, lngbbmax))

        rectArr.Add(New PointLatLng(latbbmin, lngbbmax))
        rectArr.Add(New PointLatLng(latbbmin, lngbbmin))
        rectArr.Add(New PointLatLng(latbbmax, lngbbmin))

        'vertical. every +x degree a new rectangle has to be created, moving to the right
        lngbb2 = lngbb3
        ' Steps east by one tile width per half pass and draws each grid line as a zigzag: down at
        ' one longitude, along the bottom edge, up at the next. The joining runs lie on the
        ' outline, so only the vertical lines stand out. The last step is clamped to the east edge
        ' so the grid ends exactly on it.
        Do While lngbb2 < lngbbtemp
            lngbb2 = lngbb2 + CSng(Val(TextBox10.Text)) * 1000 / 88896 'increment left border. 
            If lngbb2 > lngbbtemp Then lngbb2 = lngbbtemp
            rectArr.Add(New PointLatLng(latbbtemp, lngbb2)) 'add top horizontal line point             
            rectArr.Add(New PointLatLng(latbb2, lngbb2))
            bbcount = bbcount + 1

            lngbb2 = lngbb2 + CSng(Val(TextBox10.Text)) * 1000 / 88896   'increment the right border
            If lngbb2 > lngbbtemp Then lngbb2 = lngbbtemp
            rectArr.Add(New PointLatLng(latbb2, lngbb2))
            rectArr.Add(New PointLatLng(latbbtemp, lngbb2)) 'add top horizontal line point

            bbcount = bbcount + 1
        Loop

        latbb3 = latbbtemp

        ' Same zigzag for the horizontal lines, stepping south from the north bound by one tile
        ' height and joining the runs along the west and east edges. latbb2 still holds the south
        ' bound, and lngbb3 the west bound.
        Do While latbb3 > latbb2
            latbb3 = latbb3 - CSng(Val(TextBox10.Text)) * 1000 / 111120
            If latbb3 < latbb2 Then latbb3 = latbb2
            'build rectangle
            recArr.Add(New PointLatLng(latbb3, lngbbtemp))
            recArr.Add(New PointLatLng(latbb3, lngbb3))
            latbb3 = latbb3 - CSng(Val(TextBox10.Text)) * 1000 / 111120
            If latbb3 < latbb2 Then latbb3 = latbb2
            'build rectangle

            recArr.Add(New PointLatLng(latbb3, lngbb3))
            recArr.Add(New PointLatLng(latbb3, lngbbtemp))
        Loop

        
        ' "Overlay" for rectangles
        Dim polygon As New GMap.NET.WindowsForms.GMapPolygon(rectArr, "Vertikal"), polygon1 As New GMap.NET.WindowsForms.GMapPolygon(recArr, "Horizontal")
        ' Alpha 0 makes the fill fully transparent, so only the thin grey strokes of both paths
        ' show on the map.
        polygon.Fill = New SolidBrush(Color.FromArgb(0, Color.White))
        polygon.Stroke = New Pen(Color.DarkGray, 0.25)
        overlay.Polygons.Add(polygon)
        polygon1.Fill = New SolidBrush(Color.FromArgb(0, Color.White))
        polygon1.Stroke = New Pen(Color.DarkGray, 0.25)
        overlay.Polygons.Add(polygon1)
        GMapControl1.Overlays.Add(overlay)

    End Sub
  
    ''' <summary>
    ''' Shows the map's current centre, not the cursor position, cut to 14 characters of its text
    ''' form.
    ''' </summary>
    Private Sub GMapControl1_MouseMove(sender As Object, e As MouseEventArgs) Handles GMapControl1.MouseMove
        Label40.Text = Microsoft.VisualBasic.Left(GMapControl1.Position.Lat, 14)
        Label42.Text = Microsoft.VisualBasic.Left(GMapControl1.Position.Lng, 14)
    End Sub
    ''' <summary>
    ''' Clicking the label copies the shown centre latitude into the latitude input used in
    ''' coordinate mode.
    ''' </summary>
    Private Sub Label39_MouseClick(sender As Object, e As MouseEventArgs) Handles Label39.MouseClick
        latitude.Text = Label40.Text
    End Sub

    ''' <summary>
    ''' Same as above for longitude.
    ''' </summary>
    Private Sub Label41_MouseClick(sender As Object, e As MouseEventArgs) Handles Label41.MouseClick
        longtitude.Text = Label42.Text
    End Sub

#End Region

#Region "GetGeo Settings"
    'Preview tile width/height dialog
    Public Event bboxquery As bboxqueryEventHandler

    ''' <summary>
    ''' Raised by Load to run RadioButton4_CheckedChanged, so the date controls match a restored
    ''' upload_time setting.
    ''' </summary>
    Public Event querytypesel As querytypeselEventHandler
    'Preview tile generation

    Public Event updatemap As updatemapEventHandler

    ''' <summary>
    ''' Handled by Button2_Click, so raising it runs the same profile export as the button.
    ''' </summary>
    Public Event settingsFileExport As settingsFileExportEventHandler
#End Region

#Region "load save settings"
    ''' <summary>
    ''' Here cancel is a local variable that hides the cancel used by the other handlers. It only
    ''' decides whether this form closes itself at the end of Load.
    ''' </summary>
    Private Sub GetGeoForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim cancel As Boolean = False

        Dim AppPath As String = Application.StartupPath & "\" 'localfolder
        If Not (System.IO.Directory.Exists(AppPath & "FlickrCache")) Then
            Directory.CreateDirectory(AppPath & "FlickrCache")
        End If
        ' Points FlickrNet's response cache at a FlickrCache folder beside the executable.
        Cache.CacheLocation = AppPath & "FlickrCache"

        BatchQuery.Clear()

        If Not (System.IO.Directory.Exists(AppPath & "Output")) Then
            Directory.CreateDirectory(AppPath & "Output")
        End If

        If photodescA Then
            Me.Text = "GetGeo LT"
            Label50.Text = "Area limited to 5x5 km"
        End If

        ComboBox5.Text = My.Settings.profilename
        TextBox4.Text = My.Settings.profilesave
        min_taken_date.Value = My.Settings.mintakendate
        max_taken_date.Value = My.Settings.maxtakendate
        min_upload_date.Value = My.Settings.minuploaddate
        max_upload_date.Value = My.Settings.maxuploaddate
        accuracy.Text = My.Settings.accuracy
        safe_search.Text = My.Settings.safesearch
        content_type.Text = My.Settings.contenttype


        radius.Text = My.Settings.radius
        latitude.Text = My.Settings.lat
        longtitude.Text = My.Settings.lng
        per_page.Text = My.Settings.perpage
        sort.Text = My.Settings.sort
        TextBox9.Text = My.Settings.maxquery 'query amount
        TextBox1.Text = My.Settings.queryname

        TextBox10.Text = My.Settings.tilesize   'tilesize                  
        CheckBox24.Checked = My.Settings.subgrid   'tilesize                  
        CheckBox25.Checked = My.Settings.querysnooze

        If photodescA = True Then
            ' In photodescA mode the form stays open only if MainForm.TextBox1 holds more than
            ' three characters and, without its last three, equals gridNumber. For "ABC123" it
            ' compares "ABC". Otherwise Label3 on MainForm is shown and the form closes once
            ' loading has finished.
            If Not MainForm.TextBox1.Text = Nothing And MainForm.TextBox1.Text.Length > 3 Then
                If Not Microsoft.VisualBasic.Left(MainForm.TextBox1.Text, MainForm.TextBox1.Text.Length - 3) = gridNumber Then
                    MainForm.Label3.Visible = True
                    cancel = True
                Else
                    MainForm.Label3.Visible = False
                End If
            Else
                MainForm.Label3.Visible = True
                cancel = True
            End If
        End If

        'radial or bounding box
        If My.Settings.geoquery = "radial" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
            RadioButton1.Checked = False
            RaiseEvent bboxquery(RadioButton2, System.EventArgs.Empty)
        End If

        ' Any value other than "upload_time" falls back to the taken-date query.
        If My.Settings.querytype = "upload_time" Then
            RadioButton4.Checked = True
            RadioButton3.Checked = False
            RaiseEvent querytypesel(RadioButton2, System.EventArgs.Empty)
        Else
            RadioButton3.Checked = True
            RadioButton4.Checked = False
        End If

        Dim dirInfo As New DirectoryInfo(Application.StartupPath & "\Output\")
        ' A profile is either a subfolder of Output holding settings.txt or a file named
        ' <name>_settings.txt. Button3 checks for them in the same order.
        For Each Folder As DirectoryInfo In dirInfo.GetDirectories
            If File.Exists(Application.StartupPath & "\Output\" & Folder.Name & "\" & "settings.txt") Then ComboBox5.Items.Add(Folder.Name)
        Next
        'load files      
        Dim files() As String = Directory.GetFiles(Application.StartupPath & "\Output\")
        For Each f As String In files
            ' "_settings.txt" is 13 characters, so "...\Output\Berlin_settings.txt" lists as
            ' "Berlin".
            If f.Substring(f.Length - 13) = "_settings.txt" Then
                Dim g As String = Path.GetFileName(f)

                ComboBox5.Items.Add(g.Substring(0, g.Length - 13))
                ' The limit counts every item already in the list, folder profiles included, so
                ' file profiles stop once the list passes 50 entries.
                If ComboBox5.Items.Count > 50 Then
                    Exit For
                End If
            End If
        Next

        ' Button3 reads this entry as "no profile chosen" and opens a file dialog instead.
        ComboBox5.Items.Add("Select Profile")

        ComboBox5.SelectedItem = "Select Profile"

        Button5.Select()
        ' Closing waits until the end, so the controls are filled even when the form is about to
        ' close.
        If cancel = True Then
            Me.Close()
        End If
    End Sub
#End Region

#Region "Clear Batch and save settings when form is closed"

    Private Sub GetGeoForm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Clears the pending batch and resets the shared cancel flag that Button6 sets. Saving
        ' here is what lets the next Load restore the last state.
        BatchQuery.Clear()
        cancel = False
        savesettings()
    End Sub
#End Region

#Region " Button Events"
    ''' <summary>
    ''' Quick save settings
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub savesettings() 'save settings
        ' The reverse of the restore in Load, key for key.
        My.Settings.profilename = ComboBox5.Text
        My.Settings.profilesave = TextBox4.Text

        My.Settings.mintakendate = min_taken_date.Value
        My.Settings.maxtakendate = max_taken_date.Value
        My.Settings.minuploaddate = min_upload_date.Value
        My.Settings.maxuploaddate = max_upload_date.Value
        My.Settings.accuracy = accuracy.Text
        My.Settings.safesearch = safe_search.Text
        My.Settings.contenttype = content_type.Text

        My.Settings.lat = latitude.Text
        My.Settings.lng = longtitude.Text
        My.Settings.perpage = per_page.Text
        My.Settings.sort = sort.Text
        ' CInt throws on text that is not numeric, so such text leaves the saved amount as it was.
        If IsNumeric(TextBox9.Text) Then My.Settings.maxquery = CInt(TextBox9.Text) 'query amount
        My.Settings.queryname = TextBox1.Text
        My.Settings.tilesize = TextBox10.Text
        My.Settings.subgrid = CheckBox24.Checked
        My.Settings.querysnooze = CheckBox25.Checked
        ' Only the active mode's size fields are stored. The other mode keeps whatever was stored
        ' before.
        If RadioButton1.Checked = True Then
            My.Settings.geoquery = "radial"
            My.Settings.radius = radius.Text
        Else
            My.Settings.geoquery = "bbox"
            My.Settings.bboxwidth = TextBox7.Text
            My.Settings.bboxlength = TextBox8.Text
        End If

        If RadioButton4.Checked = True Then
            My.Settings.querytype = "upload_time"
        Else
            My.Settings.querytype = "date_taken"
        End If

        ' Without this the changed values would not be written to the user settings store.
        My.Settings.Save()
    End Sub


    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Me.settingsFileExport, Button2.Click

        Dim AppPath As String = Application.StartupPath & "\"
        If Not (System.IO.Directory.Exists(AppPath & "Output")) Then
            Directory.CreateDirectory(AppPath & "Output")
        End If
        Dim pathout As String
        ' "Enter Profile Name" is treated as the placeholder, so export needs a real name.
        If TextBox4.Text = "Enter Profile Name" Then
            MsgBox("Select a Name first.")
            TextBox4.Select()
        Else
            pathout = TextBox4.Text
            ' The message appears only when SaveExportSettings returns True.
            If SaveExportSettings(pathout, False) Then MsgBox("Settings saved to ..\Output\" & pathout & "_settings.txt")
        End If
    End Sub

    ''' <summary>
    ''' Keeps the two date ranges mutually exclusive: the inactive pair of pickers is disabled and
    ''' its labels are greyed. Setting RadioButton4.Checked raises this handler again. The second
    ''' pass finds the same state, changes nothing and stops.
    ''' </summary>
    Private Sub RadioButton4_CheckedChanged(sender As Object, e As EventArgs) Handles Me.querytypesel, RadioButton4.CheckedChanged
        'if select date uploaded then disable datetake
        If RadioButton3.Checked = True Then
            RadioButton3.ForeColor = SystemColors.ControlText
            RadioButton4.Checked = False
            RadioButton4.ForeColor = SystemColors.InactiveCaptionText

            min_upload_date.Enabled = False
            max_upload_date.Enabled = False
            min_taken_date.Enabled = True
            max_taken_date.Enabled = True

            Label15.ForeColor = SystemColors.ControlText
            Label24.ForeColor = SystemColors.ControlText

            Label25.ForeColor = SystemColors.InactiveCaptionText
            Label26.ForeColor = SystemColors.InactiveCaptionText

        Else

            RadioButton3.ForeColor = SystemColors.InactiveCaptionText
            RadioButton4.Checked = True
            RadioButton4.ForeColor = SystemColors.ControlText

            min_upload_date.Enabled = True
            max_upload_date.Enabled = True
            min_taken_date.Enabled = False
            max_taken_date.Enabled = False

            Label15.ForeColor = SystemColors.InactiveCaptionText
            Label24.ForeColor = SystemColors.InactiveCaptionText
            Label25.ForeColor = SystemColors.ControlText
            Label26.ForeColor = SystemColors.ControlText
        End If
    End Sub
    'enable coordinate search'

    Private Sub CheckBox23_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox23.CheckedChanged
        ' Centre and size inputs are editable only while coordinate mode is on, which is also the
        ' mode Button5_Click checks.
        If CheckBox23.Checked = True Then
            latitude.Enabled = True
            longtitude.Enabled = True
            TextBox7.Enabled = True
            TextBox8.Enabled = True

        Else
            latitude.Enabled = False
            longtitude.Enabled = False
            TextBox7.Enabled = False
            TextBox8.Enabled = False
        End If
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim AppPath As String = Application.StartupPath & "\"
        Dim path As String
        If Not (System.IO.Directory.Exists(AppPath & "Output")) Then
            Directory.CreateDirectory(AppPath & "Output")
        End If
        ' With no profile chosen, the user picks a settings file directly. Cancelling the dialog
        ' is reported as "File not found."
        If ComboBox5.Text = "Select Profile" Then

            Dim openFileDialog1 As New OpenFileDialog()

            openFileDialog1.Title = "Select settings file to be loaded."
            openFileDialog1.InitialDirectory = AppPath & "Output"

            openFileDialog1.RestoreDirectory = True


            If openFileDialog1.ShowDialog() = DialogResult.OK Then

                path = openFileDialog1.FileName
                LoadSettingsFile(path)

            Else
                MsgBox("File not found.")
                ComboBox5.Select()
            End If
        Else
            ' A folder profile takes priority over a flat <name>_settings.txt file of the same
            ' name.
            If File.Exists(AppPath & "Output\" & ComboBox5.Text & "\settings.txt") Then
                path = AppPath & "Output\" & ComboBox5.Text & "\settings.txt"
                LoadSettingsFile(path)
            ElseIf File.Exists(AppPath & "Output\" & ComboBox5.Text & "_settings.txt") Then
                path = AppPath & "Output\" & ComboBox5.Text & "_settings.txt"
                LoadSettingsFile(path)
            Else
                MsgBox("File not found.")
                ComboBox5.Select()
            End If

        End If

    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        ' Only confirms the abort. The actual stop depends on whatever reads the shared cancel
        ' flag.
        Dim answer As Integer = MessageBox.Show("Abort and Save queried data?",
                                                   "GridQuery", MessageBoxButtons.YesNo,
                                                   MessageBoxIcon.Question,
                                                   MessageBoxDefaultButton.Button1)
        ' Show returns DialogResult.Yes, whose value 6 equals vbYes.
        If answer = vbYes Then
            cancel = True
            ' Appends a CR LF ended line so later output starts on a new line.
            Outputtextbox.Text = Outputtextbox.Text & "Aborted." & vbCrLf
        End If

    End Sub

#End Region
End Class
