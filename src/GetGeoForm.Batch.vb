' Runs the queued saved searches one after another against the Flickr photo search, each over a
' bounding box cut into a grid of tiles, and writes the results to text files under Output\<query
' name> beside the executable. For each batch item the handler copies the item into the form's
' controls and builds one PhotoSearchOptions from them. It then walks the tiles west to east and
' north to south, calling queryFlickr several times per tile while moving the upper date bound
' down. A tile that comes back flagged square is split with SubGridCalc, and flagged subgrids are
' split again until none is flagged. Photos collect in one list that is written as a numbered part
' file whenever it reaches the maximum-results value; a Finally block writes the last part, the
' grid outline points and a log, also when a run is cancelled with Exit Try.
Option Strict Off
Imports System.IO
Imports FlickrNet

Partial Public Class GetGeoForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' All the work runs synchronously inside this click handler, so the explicit Invalidate and
    ''' Refresh calls are what let the output box and the map repaint while tiles are being
    ''' searched.
    ''' </summary>
    Private Sub Button4_Click_1(sender As Object, e As EventArgs) Handles Button4.Click
        'Batch Processing starts here
        Outputtextbox.Text = ""

        ' Only when photodescA is True does an empty key or secret stop the run; otherwise the
        ' Flickr object is built from whatever the two preference boxes hold.
        Dim APIKey As String = OptionsDataForm.TextBox1.Text
        Dim Secret As String = OptionsDataForm.TextBox2.Text
        '# Using own keys if selected in Preference?
        If ((Not OptionsDataForm.TextBox1.Text = String.Empty) And (Not OptionsDataForm.TextBox2.Text = String.Empty)) Then
            APIKey = OptionsDataForm.TextBox1.Text
            Secret = OptionsDataForm.TextBox2.Text
        Else '#otherwise return.
            If photodescA = True Then
                MsgBox("Please enter your Flickr API key and secret in preferences (main menu).")
                Exit Sub 'Cancel
            End If
        End If

        Dim f As Flickr
        ' One Flickr instance serves every batch item and every query round below.
        f = New Flickr(APIKey, Secret)
        savesettings()

        Outputtextbox.Text = "Connecting to Flickr API.." & vbNewLine
        Outputtextbox.SelectionStart = Outputtextbox.Text.Length
        Outputtextbox.ScrollToCaret()
        Outputtextbox.Invalidate()
        Me.Refresh()
        ' The label is set before any request has been sent.
        Label8.Text = "connected"

        '# Initial setup

        Dim AppPath As String = Application.StartupPath & "\"
        ' Part files, GridCoordinates.txt and log.txt go into a subfolder of this one, named after
        ' each item's query name.
        If Not System.IO.Directory.Exists(AppPath & "Output") Then
            System.IO.Directory.CreateDirectory(AppPath & "Output")
        End If

        Dim i As Integer = 0

        ' When the queue is empty, AddQueryToBatch(True) runs before the loop. A single queued
        ' item skips this prompt and is confirmed later with its tile count instead.
        If BatchQuery.Count = 0 Then
            AddQueryToBatch(True)
        ElseIf (BatchQuery.Count <> 1) Then
            Dim answer As Integer
            answer = MessageBox.Show("A total of " & BatchQuery.Count.ToString & " items will be batch-processed. Continue?", "BatchQuery", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
            ' No and Cancel keep BatchQuery as it is, unlike the single-item prompt further down,
            ' which clears it.
            If answer = DialogResult.No Or answer = DialogResult.Cancel Then
                Outputtextbox.Text &= "Query aborted. Batch List NOT cleared (clear if necessary)." & vbNewLine
                Exit Sub
            End If
        End If

        ' Each item overwrites the form's controls, and the code below reads its settings back
        ' from those controls rather than from BLine. Dates, accuracy, safe search, content type,
        ' tags, per-page and maximum results are not copied from BLine here.
        For Each BLine As SearchCriteria In BatchQuery
            i += 1
            ' With several items the output box is cleared per item, so log.txt, which copies this
            ' box, holds only the current item's messages.
            If Not BatchQuery.Count = 1 Then
                Outputtextbox.Clear()
                Outputtextbox.Text = "Processing item " & i & " of " & BatchQuery.Count.ToString & vbNewLine
            End If
            ' The checkbox is set to the opposite of WidthHeightUnchecked and is only written when
            ' it differs.
            If BLine.WidthHeightUnchecked = True Then
                If CheckBox23.Checked = True Then CheckBox23.Checked = False
            Else
                If CheckBox23.Checked = False Then CheckBox23.Checked = True
            End If
            TextBox10.Text = BLine.tilesize.ToString
            TextBox11.Text = BLine.startwith.ToString
            TextBox7.Text = BLine.bboxheight
            TextBox8.Text = BLine.bboxwidth
            TextBox3.Text = BLine.area.leftlong.ToString
            TextBox2.Text = BLine.area.rightlong.ToString
            TextBox5.Text = BLine.area.toplat.ToString
            TextBox6.Text = BLine.area.bottomlat.ToString
            TextBox1.Text = BLine.queryname

            ' The map centre is the midpoint of the item's box; for example, leftlong 10 and
            ' rightlong 11 give 10.5. Math.Min only caps the upper end at 180 and 90. Option
            ' Strict Off lets the Double be assigned to Text implicitly.
            longtitude.Text = Math.Min((BLine.area.leftlong + ((BLine.area.rightlong - BLine.area.leftlong) / 2)), 180)
            latitude.Text = Math.Min((BLine.area.bottomlat + ((BLine.area.toplat - BLine.area.bottomlat) / 2)), 90)
            ' updatemap is raised with Button4 as sender once latitude and longitude hold the new
            ' centre.
            RaiseEvent updatemap(Button4, EventArgs.Empty)

            TextBox12.Text = BLine.endwith.ToString
            Dim searchOptions As New PhotoSearchOptions()
            Dim _maxdate As DateTime
            Dim _mindate As DateTime
            ' RadioButton3 selects the taken-date window and newest-taken-first ordering;
            ' otherwise the upload-date window is used with newest-uploaded-first ordering.
            ' _maxdate and _mindate mirror whichever window is active.
            If RadioButton3.Checked = True Then
                searchOptions.MinTakenDate = min_taken_date.Value
                searchOptions.MaxTakenDate = max_taken_date.Value
                _maxdate = max_taken_date.Value
                _mindate = min_taken_date.Value
                searchOptions.SortOrder = PhotoSearchSortOrder.DateTakenDescending
            Else
                searchOptions.MinUploadDate = min_upload_date.Value
                searchOptions.MaxUploadDate = max_upload_date.Value
                _maxdate = max_upload_date.Value
                _mindate = min_upload_date.Value
                searchOptions.SortOrder = PhotoSearchSortOrder.DatePostedDescending
            End If
            ' CInt yields Integers that Option Strict Off converts implicitly to the FlickrNet
            ' enum properties.
            searchOptions.Accuracy = CInt(accuracy.Text)
            searchOptions.SafeSearch = CInt(safe_search.Text)
            searchOptions.ContentType = CInt(content_type.Text)

            '# Filters by geolocation:
            If RadioButton1.Checked = True Then
                searchOptions.Latitude = latitude.Text
                searchOptions.Longitude = longtitude.Text
                searchOptions.Radius = Val(radius.Text)
            Else
                ' Val reads only a period as the decimal separator and stops at any other
                ' character, so commas are swapped first. For example, Val("47,5") gives 47, but
                ' after Replace it gives 47.5. The boxes are then rewritten with the parsed
                ' values.
                searchOptions.BoundaryBox.MaximumLatitude = Val(Replace(TextBox5.Text, ",", "."))
                searchOptions.BoundaryBox.MinimumLatitude = Val(Replace(TextBox6.Text, ",", "."))
                searchOptions.BoundaryBox.MaximumLongitude = Val(Replace(TextBox2.Text, ",", "."))
                searchOptions.BoundaryBox.MinimumLongitude = Val(Replace(TextBox3.Text, ",", "."))
                TextBox5.Text = searchOptions.BoundaryBox.MaximumLatitude
                TextBox6.Text = searchOptions.BoundaryBox.MinimumLatitude
                TextBox2.Text = searchOptions.BoundaryBox.MaximumLongitude
                TextBox3.Text = searchOptions.BoundaryBox.MinimumLongitude
            End If

            '# Filters by tag:
            searchOptions.PerPage = Val(per_page.Text)

            searchOptions.Tags = tags_search.Text
            ' Requesting all extras makes each returned Photo carry the owner, dates, views, tags
            ' and geo fields that the part files write out.
            searchOptions.Extras = PhotoSearchExtras.All

            '#Prepare Loop-Variables:
            Dim _maxresults As Integer = Val(TextBox9.Text)
            ' _maxresults is the list size at which the collected photos are flushed to a part
            ' file. It is also used to preallocate the list's capacity.
            Dim _fileName As String = TextBox1.Text
            Dim _dateFormat As String = "M/dd/yyyy H:mm:ss"
            Dim _photoList As New List(Of Photo)
            _photoList.Capacity = _maxresults
            ' s_tile, n_tile, e_tile and w_tile keep the item's whole area (south, north, east,
            ' west). This is needed because searchOptions.BoundaryBox is overwritten for every
            ' tile and subgrid. They clamp the last row and column and are written to the log.
            Dim s_tile As Double = searchOptions.BoundaryBox.MinimumLatitude
            Dim n_tile As Double = searchOptions.BoundaryBox.MaximumLatitude
            Dim e_tile As Double = searchOptions.BoundaryBox.MaximumLongitude
            Dim w_tile As Double = searchOptions.BoundaryBox.MinimumLongitude
            ' In the tile loop, latitude_n is the current tile's north edge, stile_n its south
            ' edge, longitude_n its west edge and etile_n its east edge.
            Dim stile_n As Double = 0
            Dim etile_n As Double = 0
            Dim finished As Boolean = False
            Dim _tilesize As Single = Val(TextBox10.Text)
            ' Without a tile size the grid below cannot be counted, so the batch stops here.
            If _tilesize <= 0 Then
                Outputtextbox.Text &= "Query aborted: the tile size must be greater than 0 km. Batch List NOT cleared (clear if necessary)." & vbNewLine
                Exit Sub
            End If
            '# tile counters:
            Dim _startwith As Integer = 1
            Dim tilex As Integer = 1
            ' ctile_c and etile_c stay 0 throughout this method, so adding them in the grid
            ' arithmetic changes no result.
            Dim ctile_c As Double = 0
            Dim etile_c As Double = 0
            Dim _queryarray As New List(Of GMap.NET.PointLatLng)

            Dim _subquerycount As Integer = 0
            Dim _count_parts As Integer = 0
            Dim _photos_written As Integer = 0
            Dim _start_loop As Integer = 1
            Dim tiley As Integer = 1
            Dim _resultsnoduplicates As Integer
            Dim square As Boolean

            Dim _current_page As Integer
            Dim _pages As Integer
            Dim _count_end_counter As Integer
            Dim _results_past As Integer
            Dim _end_counter As Integer
            Dim _querycount As Integer

            Dim subgridstoadd As New List(Of SubGrid)
            Dim subgridstodelete As New List(Of SubGrid)

            Dim _subgridcount As Integer = 0
            Dim _count_writeloops As Integer
            Dim _count_maxdate As Integer = 0
            Dim _exception As Boolean = False

            Dim startDateTime As DateTime = DateTime.Now
            Dim cancelthisthread As Boolean = False

            ' Converts degree spans to kilometres with fixed factors: 60 × 1852 / 1000 = 111.12 km
            ' per degree of latitude and 48 × 1852 / 1000 = 88.896 km per degree of longitude. For
            ' example, a span of 0.5° latitude gives 55.56, rounded to 56 km, and 0.5° longitude
            ' gives 44.448, rounded to 44 km.
            Dim _calcgridx As Double = Math.Round(((searchOptions.BoundaryBox.MaximumLatitude - searchOptions.BoundaryBox.MinimumLatitude) * 60 * 1852) / 1000)
            Dim _calcgridy As Double = Math.Round(((searchOptions.BoundaryBox.MaximumLongitude - searchOptions.BoundaryBox.MinimumLongitude) * 48 * 1852) / 1000)
            Dim coltiles_n As Double
            Dim rowtiles_n As Double
            Dim totaltiles_n As Integer
            ' The north-south extent gives the number of tile rows (coltiles_n), and the west-east
            ' extent gives the tiles per row (rowtiles_n). With 10 km tiles, 56 km and 44 km give
            ' Ceiling(5.6) = 6 and Ceiling(4.4) = 5.
            If _calcgridx <= _tilesize Then
                coltiles_n = 1
            Else
                coltiles_n = Math.Ceiling(_calcgridx / _tilesize)
            End If

            If _calcgridy <= _tilesize Then
                rowtiles_n = 1
            Else
                rowtiles_n = Math.Ceiling(_calcgridy / _tilesize)
            End If

            ' In that example totaltiles_n is 30, and the label reads "30 Tiles (6x5)".
            totaltiles_n = coltiles_n * rowtiles_n

            If totaltiles_n = 1 Then
                Label6.Text = totaltiles_n & " Tile"
            Else
                Label6.Text = totaltiles_n & " Tiles (" & (coltiles_n + ctile_c) & "x" & (rowtiles_n + etile_c) & ")"
            End If

            Dim latitude_n As Double
            Dim longitude_n As Double

            ' divided is the number of query rounds allowed per tile or subgrid. For example, 4000
            ' maximum results and 250 per page give Round(16) + 1 = 17. Math.Round uses banker's
            ' rounding on a .5 quotient.
            Dim divided As Integer = (Math.Round(_maxresults / Val(per_page.Text)) + 1)
            ' Converts the 1-based start tile number into a column within a west-east row. With 5
            ' tiles per row, tile 12 gives 12 Mod 5 = 2. A remainder of 0 means the last column,
            ' so tile 10 gives column 5.
            _startwith = Val(TextBox11.Text) Mod (rowtiles_n + etile_c)
            If _startwith = 0 Then _startwith = rowtiles_n + etile_c
            If Val(TextBox11.Text) <= rowtiles_n + etile_c Then
                tiley = 1
            Else
                ' The row is counted from the north. Tile 12 gives (12 - 2) / 5 + 1 = 3, so it is
                ' column 2 of row 3.
                tiley = ((Val(TextBox11.Text) - _startwith) / (rowtiles_n + etile_c)) + 1
            End If

            ' tilex carries the row number for the label and log line, and it is incremented when
            ' a row wraps.
            tilex = tiley
            ' Both branches yield the same edges for tile 1; the general branch offsets the north
            ' edge by whole rows and the west edge by whole columns.
            If tiley = 1 And _startwith = 1 Then
                latitude_n = searchOptions.BoundaryBox.MaximumLatitude
                longitude_n = searchOptions.BoundaryBox.MinimumLongitude
                ' One tile spans _tilesize km converted with the same factors as above. For
                ' example, 10 km gives 10000 / 111120 ≈ 0.09° latitude and 10000 / 88896 ≈ 0.1125°
                ' longitude.
                stile_n = n_tile - ((_tilesize * 1000) / 111120) '#latitude
                etile_n = w_tile + ((_tilesize * 1000) / 88896) '#longitude
            Else
                latitude_n = n_tile - ((tiley - 1) * ((_tilesize * 1000) / 111120))
                longitude_n = w_tile + ((_startwith - 1) * ((_tilesize * 1000) / 88896))
                stile_n = latitude_n - ((_tilesize * 1000) / 111120) '#latitude
                etile_n = longitude_n + ((_tilesize * 1000) / 88896) '#longitude
            End If

            ' For a single item the prompt counts tiles from the start tile to the end tile, as
            ' the loop below runs. With end tile 30 and start 12 it reports 19. Aborting here also
            ' clears BatchQuery.
            If BatchQuery.Count = 1 Then
                Dim answer As Integer
                answer = MessageBox.Show(Val(TextBox12.Text) + 1 - Val(TextBox11.Text) & " Tiles will be queried. Continue?", "GridQuery", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                If answer = DialogResult.No Or answer = DialogResult.Cancel Then
                    Outputtextbox.Text &= "Query aborted." & vbNewLine
                    BatchQuery.Clear()
                    Exit Sub
                End If
            End If

            ' File.CreateText replaces existing files, so rerunning a query name overwrites part
            ' files whose names repeat.
            If Not System.IO.Directory.Exists(AppPath & "Output\" & _fileName) Then
                System.IO.Directory.CreateDirectory(AppPath & "Output\" & _fileName)
            End If
            SaveExportSettings(_fileName, True)

            ' One overlay for the current outline and one for the done tiles serve the whole item,
            ' so each tile replaces the outline instead of stacking new overlays on the map.
            Dim polyCurrentOv As New GMap.NET.WindowsForms.GMapOverlay(GMapControl1, "polyCurrentOv")
            Dim polyDoneOv As New GMap.NET.WindowsForms.GMapOverlay(GMapControl1, "polyDoneOv")
            ' Exit Try on cancel, and any exception leaving the loop, still run the Finally block,
            ' so the photos gathered so far and the log are written before control leaves.
            Try '#Whole loop must be in TRY-Catch block to allow cancelling anytime.

                ' TextBox11 and TextBox12 give the first and last tile numbers; the loop variable
                ' is the tile number used in file names and messages.
                For _start_loop = Val(TextBox11.Text) To Val(TextBox12.Text)
                    ' From the second tile on, the new tile's edges are derived from the previous
                    ' tile's box still held in searchOptions.
                    If Not _start_loop = Val(TextBox11.Text) Then
                        ' _startwith is one past the previous column, so exceeding the tiles per
                        ' row means the row is done. The next tile then starts at the area's west
                        ' edge, one row further south.
                        If _startwith > (rowtiles_n + etile_c) Then
                            '#reset west or east
                            longitude_n = w_tile
                            ' The previous tile's south edge becomes the new row's north edge.
                            ' This depends on the subgrid pass restoring the tile's box before the
                            ' loop reaches this point.
                            latitude_n = searchOptions.BoundaryBox.MinimumLatitude
                            stile_n = latitude_n - ((_tilesize * 1000) / 111120)
                            _startwith = 1
                            tilex += 1
                        Else
                            ' Within a row, the previous tile's east edge becomes the new west
                            ' edge, and the north edge stays unchanged.
                            longitude_n = searchOptions.BoundaryBox.MaximumLongitude
                        End If
                        etile_n = longitude_n + ((_tilesize * 1000) / 88896)
                    End If
                    ' After this increment, _startwith - 1 is the current column, which is the
                    ' value shown in the label and the log line.
                    _startwith += 1
                    ' The last column and row are trimmed to the area. For example, a 0.5°-wide
                    ' area with 0.1125° tiles would give a fifth tile ending at 0.5625°, which is
                    ' clamped to 0.5°.
                    If etile_n > e_tile Then etile_n = e_tile
                    If stile_n < s_tile Then stile_n = s_tile
                    Dim f1 As New List(Of GMap.NET.PointLatLng)
                    ' From here on, queryFlickr and the drawing code read the current tile from
                    ' searchOptions.BoundaryBox.
                    searchOptions.BoundaryBox.MaximumLatitude = latitude_n
                    searchOptions.BoundaryBox.MinimumLatitude = stile_n
                    searchOptions.BoundaryBox.MaximumLongitude = etile_n
                    searchOptions.BoundaryBox.MinimumLongitude = longitude_n

                    Label18.Text = "Current: " & (_startwith - 1) & ", " & tilex & " (" & _start_loop & ")"
                    Outputtextbox.Text &= "Tile Number: " & _start_loop & " (" & (_startwith - 1) & ", " & tilex & ") - bottom-left: " & searchOptions.BoundaryBox.MinimumLatitude & ", " & searchOptions.BoundaryBox.MinimumLongitude & " - top-right: " & searchOptions.BoundaryBox.MaximumLatitude & ", " & searchOptions.BoundaryBox.MaximumLongitude & vbNewLine

                    ' The date window is reset for every tile because the query rounds of the
                    ' previous tile moved _maxdate downward.
                    If RadioButton3.Checked Then
                        _maxdate = max_taken_date.Value
                        _mindate = min_taken_date.Value
                    Else
                        _maxdate = max_upload_date.Value
                        _mindate = min_upload_date.Value
                    End If

                    f1.Clear()
                    f1.Add(New GMap.NET.PointLatLng(searchOptions.BoundaryBox.MinimumLatitude, searchOptions.BoundaryBox.MinimumLongitude))
                    f1.Add(New GMap.NET.PointLatLng(searchOptions.BoundaryBox.MinimumLatitude, searchOptions.BoundaryBox.MaximumLongitude))
                    f1.Add(New GMap.NET.PointLatLng(searchOptions.BoundaryBox.MaximumLatitude, searchOptions.BoundaryBox.MaximumLongitude))
                    f1.Add(New GMap.NET.PointLatLng(searchOptions.BoundaryBox.MaximumLatitude, searchOptions.BoundaryBox.MinimumLongitude))
                    polyCurrentOv.Polygons.Clear()
                    Dim polyseg As New GMap.NET.WindowsForms.GMapPolygon(f1, "polyCurrent")
                    polyCurrentOv.Polygons.Remove(polyseg)
                    GMapControl1.Overlays.Remove(polyCurrentOv)
                    ' An alpha of 0 makes the fill invisible, so only the black outline marks the
                    ' tile being searched.
                    polyseg.Fill = New SolidBrush(Color.FromArgb(0, Color.White))
                    polyseg.Stroke = New Pen(Color.Black, 1)
                    polyCurrentOv.Polygons.Add(polyseg)
                    GMapControl1.Overlays.Add(polyCurrentOv)

                    ' Each tile adds a closed five-point ring, with the first corner repeated, to
                    ' the list written to GridCoordinates.txt.
                    _queryarray.Add(New GMap.NET.PointLatLng(searchOptions.BoundaryBox.MinimumLatitude, searchOptions.BoundaryBox.MinimumLongitude))
                    _queryarray.Add(New GMap.NET.PointLatLng(searchOptions.BoundaryBox.MinimumLatitude, searchOptions.BoundaryBox.MaximumLongitude))
                    _queryarray.Add(New GMap.NET.PointLatLng(searchOptions.BoundaryBox.MaximumLatitude, searchOptions.BoundaryBox.MaximumLongitude))
                    _queryarray.Add(New GMap.NET.PointLatLng(searchOptions.BoundaryBox.MaximumLatitude, searchOptions.BoundaryBox.MinimumLongitude))
                    _queryarray.Add(New GMap.NET.PointLatLng(searchOptions.BoundaryBox.MinimumLatitude, searchOptions.BoundaryBox.MinimumLongitude))

                    ' square and cancelthisthread are reset per tile; each round's result is read
                    ' from them after queryFlickr returns.
                    square = False
                    cancelthisthread = False
                    '#Process tile=searchOptions:

                    For _querycount = 1 To divided
                        _resultsnoduplicates = 0 '##??? New! Somehow _resultsnoduplicates was not always resettet to zero...?

                        If countqueries(_querycount, divided) = False Then
                            MsgBox("Exit")
                            Exit For
                        End If

                        ' The flush check runs before a query, so it acts on photos gathered in
                        ' earlier rounds or tiles. _count_parts runs across the whole item, so
                        ' part numbers never repeat. For example, query "lake", 4000 maximum
                        ' results, part 3 in tile 7 gives lake_Part3_4000_Grid7.txt.
                        If _photoList.Count >= _maxresults Then
                            _count_writeloops = 0
                            _subquerycount = 0
                            _count_parts += 1 '# Part of full searchOptions
                            Outputtextbox.Text &= "Writing " & _fileName & "_Part" & _count_parts & "_" & _maxresults & "_Grid" & _start_loop & ".txt ..." & vbNewLine
                            Dim _textEventFile As TextWriter = File.CreateText(AppPath & "Output\" & _fileName & "\" & _fileName & "_Part" & _count_parts & "_" & _maxresults & "_Grid" & _start_loop & ".txt")
                            _textEventFile.WriteLine("ID,Latitude,Longitude,NAME,URL,PhotoID,Owner,UserID,DateTaken,UploadDate,Views,Tags,MTags")
                            For Each x As Photo In _photoList
                                _count_writeloops += 1
                                ' Tags are joined with a leading and trailing separator. For
                                ' example, tags sea and sun become ";sea;sun;", and any commas
                                ' inside them are removed.
                                Dim temptags As String = ";"
                                For Each y As String In x.Tags
                                    temptags &= y & ";"
                                Next
                                ' Commas in title and owner name become semicolons, so each row
                                ' keeps the 13 columns of the header; the running ID restarts at 1
                                ' in every file.
                                _textEventFile.WriteLine(_count_writeloops & "," & x.Latitude & "," & x.Longitude & "," & Replace(x.Title, ",", ";") & "," & x.SmallUrl & "," & x.PhotoId & "," & Replace(x.OwnerName, ",", ";") & "," & x.UserId & "," & x.DateTaken.ToString(_dateFormat) & "," & x.DateUploaded.ToString(_dateFormat) & "," & x.Views.Value & "," & Replace(temptags, ",", "") & "," & Replace(x.MachineTags.ToString(), ",", ";"))
                            Next
                            _textEventFile.Flush()
                            _textEventFile.Close()
                            _photos_written += _photoList.Count
                            _photoList.Clear()
                        End If

                        ' From the second round on, an unchanged _maxdate would repeat last
                        ' round's window, so it is moved one day earlier before being sent.
                        If RadioButton3.Checked Then
                            If _maxdate = searchOptions.MaxTakenDate And _querycount > 1 Then '##New! Crazy hack. Avoid search cut when more than max results with same date. Get last set again, then export duplicate items
                                _maxdate = _maxdate.AddDays(-1)

                                Outputtextbox.Text &= "Maxdate adjusted:" & _maxdate.ToString(_dateFormat) & vbNewLine
                            End If
                        Else
                            If _maxdate = searchOptions.MaxUploadDate And _querycount > 1 Then '##New! Crazy hack. Avoid search cut when more than max results with same date. Get last set again, then export duplicate items
                                _maxdate = _maxdate.AddDays(-1)

                                Outputtextbox.Text &= "Maxdate adjusted:" & _maxdate.ToString(_dateFormat) & vbNewLine
                            End If
                        End If

                        ' Writing _maxdate into the active date field is what narrows each round's
                        ' window from the top.
                        If RadioButton3.Checked Then
                            searchOptions.MaxTakenDate = _maxdate
                        Else
                            searchOptions.MaxUploadDate = _maxdate
                        End If

                        ' queryFlickr receives the options together with all loop counters and
                        ' flags. Afterwards, cancel ends the whole item through the Finally block,
                        ' while finished or a square tile ends the rounds for this tile.
                        queryFlickr(f, searchOptions, _querycount, _maxdate, _mindate, _dateFormat, _maxresults, _current_page, _pages, _count_end_counter, _results_past, _end_counter, _resultsnoduplicates, _photoList, finished, searchOptions.PerPage, _subquerycount, square, _count_maxdate, _exception, cancelthisthread)
                        If cancel = True Then Exit Try

                        If finished Or square Then Exit For

                        ' In test mode only the first round of each tile is run.
                        If test = True And _querycount = 1 Then Exit For

                    Next
                    _exception = False
                    ' A tile flagged square is searched again as smaller subgrids, each with the
                    ' full date range.
                    If square = True Then '#Create subgrids, must bemoved to first if-loop

                        '#Create copy of original searchOptions to allow a single subgrid search if exceptions occur, etc.
                        Dim _searchMinLat As Double = searchOptions.BoundaryBox.MinimumLatitude
                        Dim _searchMaxLat As Double = searchOptions.BoundaryBox.MaximumLatitude
                        Dim _searchMaxLong As Double = searchOptions.BoundaryBox.MaximumLongitude
                        Dim _searchMinLong As Double = searchOptions.BoundaryBox.MinimumLongitude

                        subgridstoadd.Clear()
                        subgridstodelete.Clear()
                        ' SubGridCalc takes the bounds in the order top, bottom, right, left,
                        ' matching the SubGrid fields read below.
                        subgridstoadd.AddRange(SubGridCalc(searchOptions.BoundaryBox.MaximumLatitude, searchOptions.BoundaryBox.MinimumLatitude, searchOptions.BoundaryBox.MaximumLongitude, searchOptions.BoundaryBox.MinimumLongitude))
                        Dim countbreak As Boolean
                        ' Each pass searches every subgrid in subgridstoadd. Only those flagged
                        ' square are split for the next pass, so subgrids finished in a pass are
                        ' not searched again, and the loop ends once a pass flags none.
                        Do
                            _subgridcount = 0
                            countbreak = False
                            For Each Aritem As SubGrid In subgridstoadd
                                square = False
                                ' _subgridcount restarts at 1 on each pass; file names stay
                                ' distinct because the part number in them keeps rising.
                                _subgridcount += 1
                                '#Set area to this subgrid:
                                searchOptions.BoundaryBox.MaximumLatitude = Aritem.toplat
                                searchOptions.BoundaryBox.MinimumLatitude = Aritem.bottomlat
                                searchOptions.BoundaryBox.MaximumLongitude = Aritem.rightlong
                                searchOptions.BoundaryBox.MinimumLongitude = Aritem.leftlong

                                ' Every subgrid starts again from the form's full date window,
                                ' since the rounds before it moved _maxdate down.
                                If RadioButton3.Checked Then
                                    _maxdate = max_taken_date.Value
                                    _mindate = min_taken_date.Value
                                Else
                                    _maxdate = max_upload_date.Value
                                    _mindate = min_upload_date.Value
                                End If

                                Outputtextbox.Text &= "Processing subgrid (" & _subgridcount & ").. - bottom-left: " & searchOptions.BoundaryBox.MinimumLatitude & ", " & searchOptions.BoundaryBox.MinimumLongitude & " - top-right: " & searchOptions.BoundaryBox.MaximumLatitude & ", " & searchOptions.BoundaryBox.MaximumLongitude & vbNewLine
                                Outputtextbox.SelectionStart = Outputtextbox.Text.Length
                                Outputtextbox.ScrollToCaret()
                                Outputtextbox.Invalidate()
                                Me.Refresh()

                                f1.Clear()
                                f1.Add(New GMap.NET.PointLatLng(searchOptions.BoundaryBox.MinimumLatitude, searchOptions.BoundaryBox.MinimumLongitude))
                                f1.Add(New GMap.NET.PointLatLng(searchOptions.BoundaryBox.MinimumLatitude, searchOptions.BoundaryBox.MaximumLongitude))
                                f1.Add(New GMap.NET.PointLatLng(searchOptions.BoundaryBox.MaximumLatitude, searchOptions.BoundaryBox.MaximumLongitude))
                                f1.Add(New GMap.NET.PointLatLng(searchOptions.BoundaryBox.MaximumLatitude, searchOptions.BoundaryBox.MinimumLongitude))
                                polyCurrentOv.Polygons.Clear()
                                Dim polysegSub As New GMap.NET.WindowsForms.GMapPolygon(f1, "polyCurrent")
                                polyCurrentOv.Polygons.Remove(polysegSub)
                                GMapControl1.Overlays.Remove(polyCurrentOv)
                                polysegSub.Fill = New SolidBrush(Color.FromArgb(0, Color.White))
                                polysegSub.Stroke = New Pen(Color.Black, 1)
                                polyCurrentOv.Polygons.Add(polysegSub)
                                GMapControl1.Overlays.Add(polyCurrentOv)

                                _queryarray.Add(New GMap.NET.PointLatLng(searchOptions.BoundaryBox.MinimumLatitude, searchOptions.BoundaryBox.MinimumLongitude))
                                _queryarray.Add(New GMap.NET.PointLatLng(searchOptions.BoundaryBox.MinimumLatitude, searchOptions.BoundaryBox.MaximumLongitude))
                                _queryarray.Add(New GMap.NET.PointLatLng(searchOptions.BoundaryBox.MaximumLatitude, searchOptions.BoundaryBox.MaximumLongitude))
                                _queryarray.Add(New GMap.NET.PointLatLng(searchOptions.BoundaryBox.MaximumLatitude, searchOptions.BoundaryBox.MinimumLongitude))
                                _queryarray.Add(New GMap.NET.PointLatLng(searchOptions.BoundaryBox.MinimumLatitude, searchOptions.BoundaryBox.MinimumLongitude))

                                For _querycount = 1 To divided
                                    _resultsnoduplicates = 0 '##??? New! Somehow _resultsnoduplicates was not always resettet to zero...?
                                    If countqueries(_querycount, divided) = False Then
                                        MsgBox("Exit")
                                        Exit For
                                    End If

                                    If _photoList.Count >= _maxresults Then
                                        _count_writeloops = 0
                                        _subquerycount = 0
                                        _count_parts += 1 '# Part of full searchOptions
                                        ' Subgrid part files add the subgrid number. For example,
                                        ' part 4 of subgrid 2 in tile 7 gives
                                        ' lake_Part4_4000_Tile7Sub2.txt.
                                        Outputtextbox.Text &= "Writing " & _fileName & "_Part" & _count_parts & "_" & _maxresults & "_Tile" & _start_loop & "Sub" & _subgridcount & ".txt ..." & vbNewLine
                                        Dim _textEventFile As TextWriter = File.CreateText(AppPath & "Output\" & _fileName & "\" & _fileName & "_Part" & _count_parts & "_" & _maxresults & "_Tile" & _start_loop & "Sub" & _subgridcount & ".txt")
                                        _textEventFile.WriteLine("ID,Latitude,Longitude,NAME,URL,PhotoID,Owner,UserID,DateTaken,UploadDate,Views,Tags,MTags")
                                        For Each x As Photo In _photoList
                                            _count_writeloops += 1
                                            Dim temptags As String = ";"
                                            For Each y As String In x.Tags
                                                temptags &= y & ";"
                                            Next
                                            _textEventFile.WriteLine(_count_writeloops & "," & x.Latitude & "," & x.Longitude & "," & Replace(x.Title, ",", ";") & "," & x.SmallUrl & "," & x.PhotoId & "," & Replace(x.OwnerName, ",", ";") & "," & x.UserId & "," & x.DateTaken.ToString(_dateFormat) & "," & x.DateUploaded.ToString(_dateFormat) & "," & x.Views.Value & "," & Replace(temptags, ",", "") & "," & Replace(x.MachineTags.ToString, ",", ";"))
                                        Next
                                        _textEventFile.Flush()
                                        _textEventFile.Close()
                                        _photos_written += _photoList.Count
                                        _photoList.Clear()
                                    End If

                                    If RadioButton3.Checked Then
                                        If _maxdate = searchOptions.MaxTakenDate And _querycount > 1 Then '##New! Crazy hack. Avoid search cut when more than max results with same date. Get last set again, then export duplicate items
                                            _maxdate = _maxdate.AddDays(-1)

                                            Outputtextbox.Text &= "Maxdate adjusted:" & _maxdate.ToString(_dateFormat) & vbNewLine
                                        End If
                                    Else
                                        If _maxdate = searchOptions.MaxUploadDate And _querycount > 1 Then '##New! Crazy hack. Avoid search cut when more than max results with same date. Get last set again, then export duplicate items
                                            _maxdate = _maxdate.AddDays(-1)
                                            Outputtextbox.Text &= "Maxdate adjusted:" & _maxdate.ToString(_dateFormat) & vbNewLine
                                        End If
                                    End If

                                    If RadioButton3.Checked Then
                                        searchOptions.MaxTakenDate = _maxdate
                                    Else
                                        searchOptions.MaxUploadDate = _maxdate
                                    End If

                                    queryFlickr(f, searchOptions, _querycount, _maxdate, _mindate, _dateFormat, _maxresults, _current_page, _pages, _count_end_counter, _results_past, _end_counter, _resultsnoduplicates, _photoList, finished, searchOptions.PerPage, _subquerycount, square, _count_maxdate, _exception, cancelthisthread)
                                    ' A cancel inside a subgrid leaves through the Finally block
                                    ' as well, without restoring the tile's box.
                                    If cancel = True Then Exit Try

                                    If finished Or square Then Exit For

                                    If test = True And _querycount = 1 Then Exit For
                                Next
                                _exception = False

                                ' A subgrid flagged square again is queued for splitting; any
                                ' other subgrid is drawn as done, in red at alpha 50 out of 255.
                                If square Then
                                    countbreak = True
                                    subgridstodelete.Add(Aritem)
                                Else
                                    Dim polyDone As New GMap.NET.WindowsForms.GMapPolygon(f1, "polyDone")
                                    polyDoneOv.Polygons.Remove(polyDone)
                                    GMapControl1.Overlays.Remove(polyDoneOv)
                                    polyDone.Fill = New SolidBrush(Color.FromArgb(50, 238, 55, 55))
                                    polyDone.Stroke = New Pen(Color.DarkGray, 0.25)
                                    polyDoneOv.Polygons.Add(polyDone)
                                    GMapControl1.Overlays.Add(polyDoneOv)
                                End If

                            Next

                            ' Changing subgridstoadd inside its own For Each would break the
                            ' enumerator, so flagged subgrids are gathered in subgridstodelete
                            ' first and the list is rebuilt only after the pass.
                            If countbreak = True Then '# Delete the square subgrids from the addlist, then move square subgrids' parts to addlist and loop again
                                subgridstoadd.Clear()
                                For Each Adelitem As SubGrid In subgridstodelete
                                    subgridstoadd.AddRange(SubGridCalc(Adelitem.toplat, Adelitem.bottomlat, Adelitem.rightlong, Adelitem.leftlong))
                                Next
                                subgridstodelete.Clear()
                            End If

                        Loop While countbreak = True

                        ' The tile's box is restored so that the done polygon covers the whole
                        ' tile and the next tile continues from its edges.
                        square = False
                        searchOptions.BoundaryBox.MinimumLatitude = _searchMinLat
                        searchOptions.BoundaryBox.MaximumLatitude = _searchMaxLat
                        searchOptions.BoundaryBox.MaximumLongitude = _searchMaxLong
                        searchOptions.BoundaryBox.MinimumLongitude = _searchMinLong
                    End If

                    ' The whole tile is drawn in the same translucent red as finished subgrids.
                    f1.Clear()
                    f1.Add(New GMap.NET.PointLatLng(searchOptions.BoundaryBox.MinimumLatitude, searchOptions.BoundaryBox.MinimumLongitude))
                    f1.Add(New GMap.NET.PointLatLng(searchOptions.BoundaryBox.MinimumLatitude, searchOptions.BoundaryBox.MaximumLongitude))
                    f1.Add(New GMap.NET.PointLatLng(searchOptions.BoundaryBox.MaximumLatitude, searchOptions.BoundaryBox.MaximumLongitude))
                    f1.Add(New GMap.NET.PointLatLng(searchOptions.BoundaryBox.MaximumLatitude, searchOptions.BoundaryBox.MinimumLongitude))

                    Dim polyDone_col As New GMap.NET.WindowsForms.GMapPolygon(f1, "polyDone")
                    polyDoneOv.Polygons.Remove(polyDone_col)
                    GMapControl1.Overlays.Remove(polyDoneOv)
                    polyDone_col.Fill = New SolidBrush(Color.FromArgb(50, 238, 55, 55))
                    polyDone_col.Stroke = New Pen(Color.DarkGray, 0.25)
                    polyDoneOv.Polygons.Add(polyDone_col)
                    GMapControl1.Overlays.Add(polyDoneOv)

                    ' After each tile one extra point is appended: the tile's south edge latitude
                    ' at the area's west longitude.
                    _queryarray.Add(New GMap.NET.PointLatLng(searchOptions.BoundaryBox.MinimumLatitude, w_tile))
                Next
            Finally
                '# Write any remaining photos:
                _results_past = _end_counter
                ' The final part is written even when the list is empty, in which case it contains
                ' only the header. Its name uses the actual photo count instead of the maximum.
                _count_parts += 1
                ' After a completed For loop, _start_loop is one past the end value, so minus 1
                ' names the last tile. After an Exit Try it names the tile before the one in
                ' progress.
                Outputtextbox.Text &= "Writing " & _fileName & "_Part" & _count_parts & "_" & _photoList.Count & "_Tile" & _start_loop - 1 & ".txt ..." & vbNewLine
                _count_writeloops = 0
                Dim _textEventFile As TextWriter = File.CreateText(AppPath & "Output\" & _fileName & "\" & _fileName & "_Part" & _count_parts & "_" & _photoList.Count & "_Tile" & _start_loop - 1 & ".txt")
                _textEventFile.WriteLine("ID,Latitude,Longitude,NAME,URL,PhotoID,Owner,UserID,DateTaken,UploadDate,Views,Tags,MTags")
                For Each x As Photo In _photoList
                    _count_writeloops += 1
                    Dim temptags As String = ";"
                    For Each y As String In x.Tags
                        temptags &= y & ";"
                    Next
                    _textEventFile.WriteLine(_count_writeloops & "," & x.Latitude & "," & x.Longitude & "," & Replace(x.Title, ",", ";") & "," & x.SmallUrl & "," & x.PhotoId & "," & Replace(x.OwnerName, ",", ";") & "," & x.UserId & "," & x.DateTaken.ToString(_dateFormat) & "," & x.DateUploaded.ToString(_dateFormat) & "," & x.Views.Value & "," & Replace(temptags, ",", "") & "," & Replace(x.MachineTags.ToString(), ",", ";"))
                Next
                _textEventFile.Flush()
                _textEventFile.Close()

                ' These counters are the values left by the last queryFlickr call; the adjustment
                ' applies only when _count_end_counter exceeds the maximum results.
                If _maxresults < _count_end_counter Then
                    _count_end_counter += _maxresults
                End If

                ' The reported figure is per-page plus _count_end_counter minus _results_past,
                ' minus per-page times the last round number reached.
                Outputtextbox.Text &= Val(per_page.Text) + _count_end_counter - _results_past - (Val(per_page.Text) * _querycount) & " Photos off." & vbNewLine

                Outputtextbox.Text &= "Writing GridCoordinates.txt" & vbNewLine
                _count_writeloops = 0
                ' Lists every ring point collected for tiles and subgrids, with a running ID and
                ' in the order they were searched.
                Dim _gridCoordinates As TextWriter = File.CreateText(AppPath & "Output\" & _fileName & "\GridCoordinates.txt")
                _gridCoordinates.WriteLine("ID,Latitude,Longitude")
                For Each z As GMap.NET.PointLatLng In _queryarray
                    _count_writeloops += 1
                    _gridCoordinates.WriteLine(_count_writeloops & "," & z.Lat & "," & z.Lng)
                Next
                _gridCoordinates.Flush()
                _gridCoordinates.Close()

                ' The hours are the whole hours of the elapsed span, days included; Minutes and
                ' Seconds are its components.
                Outputtextbox.Text &= "Finished at " & DateTime.Now.ToString & " (" & Math.Floor(DateTime.Now.Subtract(startDateTime).TotalHours).ToString & " hours, " & DateTime.Now.Subtract(startDateTime).Minutes.ToString & " minutes and " & DateTime.Now.Subtract(startDateTime).Seconds.ToString & " seconds)" & vbNewLine

                Outputtextbox.Text &= "Writing log.txt" & vbNewLine
                ' log.txt records the settings as they stood in the controls, followed by a copy
                ' of the output box.
                Dim _ProfileEventFile As TextWriter = File.CreateText(AppPath & "Output\" & _fileName & "\log.txt")
                _ProfileEventFile.WriteLine("profilename " & ComboBox5.Text)
                _ProfileEventFile.WriteLine("profilesave " & TextBox4.Text)

                ' The unused date mode still gets its two keys with empty values, so the log keeps
                ' the same line layout in both modes.
                If RadioButton3.Checked Then
                    _ProfileEventFile.WriteLine("mintakendate " & min_taken_date.Value)
                    _ProfileEventFile.WriteLine("maxtakendate " & max_taken_date.Value)
                    _ProfileEventFile.WriteLine("minuploaddate ")
                    _ProfileEventFile.WriteLine("maxuploaddate ")
                Else
                    _ProfileEventFile.WriteLine("mintakendate ")
                    _ProfileEventFile.WriteLine("maxtakendate ")
                    _ProfileEventFile.WriteLine("minuploaddate " & min_upload_date.Value)
                    _ProfileEventFile.WriteLine("maxuploaddate " & max_upload_date.Value)
                End If

                _ProfileEventFile.WriteLine("accuracy " & accuracy.Text)
                _ProfileEventFile.WriteLine("safesearch " & safe_search.Text)
                _ProfileEventFile.WriteLine("contenttype " & content_type.Text)
                _ProfileEventFile.WriteLine("lat " & latitude.Text)
                _ProfileEventFile.WriteLine("lng " & longtitude.Text)
                _ProfileEventFile.WriteLine("perpage " & per_page.Text)

                _ProfileEventFile.WriteLine("sort " & searchOptions.SortOrder)
                _ProfileEventFile.WriteLine("maxquery " & TextBox9.Text)
                If RadioButton1.Checked Then
                    _ProfileEventFile.WriteLine("geoquery radial")
                    _ProfileEventFile.WriteLine("radius " & radius.Text)
                Else
                    _ProfileEventFile.WriteLine("geoquery bbox")
                    _ProfileEventFile.WriteLine("bboxwidth " & TextBox7.Text)
                    _ProfileEventFile.WriteLine("bboxlength " & TextBox8.Text)
                End If

                ' The item's whole area is logged from the saved bounds, since searchOptions now
                ' holds only the last tile or subgrid.
                _ProfileEventFile.WriteLine("bottom-left: " & s_tile & ", " & w_tile)
                _ProfileEventFile.WriteLine("top-right: " & n_tile & ", " & e_tile)
                _ProfileEventFile.WriteLine("Tilesize: " & _tilesize)
                _ProfileEventFile.WriteLine("Total number of tiles: " & totaltiles_n)
                _ProfileEventFile.WriteLine("Processed number of tiles: " & _start_loop - Val(TextBox11.Text))
                _ProfileEventFile.WriteLine("")
                _ProfileEventFile.WriteLine("Search log")
                ' Earlier parts were cleared after writing, so their photos are counted in
                ' _photos_written.
                _ProfileEventFile.WriteLine("Total photos found: " & _photos_written + _photoList.Count)
                Dim lines() As String = Split(Outputtextbox.Text, vbLf)
                For q As Integer = 0 To UBound(lines)
                    _ProfileEventFile.WriteLine(lines(q))
                Next
                _ProfileEventFile.Flush()
                _ProfileEventFile.Close()
            End Try

            Outputtextbox.SelectionStart = Outputtextbox.Text.Length
            Outputtextbox.ScrollToCaret()
            Outputtextbox.Invalidate()
            Me.Refresh()

            ' A cancel ends the whole batch. Later items are skipped, BatchQuery is not cleared,
            ' and the flag is reset for the next run.
            If cancel = True Then
                cancel = False
                Exit Sub
            End If
        Next

        ' The queue is emptied only after every item has run to completion.
        BatchQuery.Clear()
        Outputtextbox.Text &= "All done." & vbNewLine

        ' The ShutdownForm is shown only when the ShutdownComputer setting is on, after all items
        ' have finished.
        If My.Settings.ShutdownComputer = True Then
            ShutdownForm.Show()
        End If


    End Sub

End Class
