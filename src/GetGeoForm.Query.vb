' Drives the photo search form. queryFlickr makes one search call each time it runs and retries on
' network failures. It reports back through ByRef arguments whether the caller should stop, split
' the tile, or continue with an earlier maximum date. SubGridCalc supplies the four quarter tiles
' used when a tile reports more than 25000 photos, and suspendsubgrid plus PreSubgridPhotosFound
' stop endless splitting when the count no longer drops. countqueries keeps a per-day API call
' count in application settings and can pause or stop the run at a user-set limit. The remaining
' handlers keep the bounding-box fields in step with the centre point, and paint handlers draw
' panel borders.
Imports System.Math
Imports System.IO.Directory
Imports FlickrNet
Imports System.Net

Partial Public Class GetGeoForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label9 As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents RadioButton2 As RadioButton
    Friend WithEvents Label27 As Label
    Friend WithEvents Label28 As Label
    Friend WithEvents Label35 As Label
    Friend WithEvents Label30 As Label
    Friend WithEvents Label34 As Label
    Friend WithEvents Label29 As Label
    Friend WithEvents TextBox8 As TextBox
    Friend WithEvents TextBox7 As TextBox
    Friend WithEvents Label38 As Label
    Friend WithEvents Label37 As Label
    Friend WithEvents Label46 As Label
    Friend WithEvents CheckBox23 As CheckBox
    Friend WithEvents CheckBox24 As CheckBox
    Friend WithEvents CheckBox25 As CheckBox
    ''' <summary>
    ''' Holds the daily API call limit that countqueries compares the stored counter against.
    ''' </summary>
    Private WithEvents TextBox13 As TextBox
    ''' <summary>
    ''' Number of minutes countqueries sleeps when the limit is reached and automatic waiting
    ''' (CheckBox25) is on.
    ''' </summary>
    Private WithEvents TextBox14 As TextBox

    ''' <summary>
    ''' Splits a tile at its midpoints into four quarters, returned in the order top-left,
    ''' top-right, bottom-left, bottom-right. For example top 10, bottom 0, left 0, right 20 gives a
    ''' middle latitude of 5 and a middle longitude of 10. Neighbouring quarters share their edge
    ''' lines, so a photo lying exactly on a midline falls inside two quarters.
    ''' </summary>
    Public Function SubGridCalc(toplat As Double, bottomlat As Double, rightlong As Double, leftlong As Double) As List(Of SubGrid)
        Dim SubgridList As New List(Of SubGrid)
        Dim lonmiddle, latmiddle As Double

        ' Relations to actual tile:
        ' longitude left and right
        ' latitude top and bottom

        Dim firstgrid As New SubGrid

        Dim secondgrid As New SubGrid

        Dim thirdgrid As New SubGrid

        Dim fourthgrid As New SubGrid

        ' Midpoints are plain arithmetic means of the edges, so the edges are taken as given with
        ' no wrapping across 180 degrees.
        lonmiddle = leftlong + ((rightlong - leftlong) / 2)
        latmiddle = bottomlat + ((toplat - bottomlat) / 2)

        ' Generate top left subtile of tile
        firstgrid.toplat = toplat
        firstgrid.bottomlat = latmiddle
        firstgrid.rightlong = lonmiddle
        firstgrid.leftlong = leftlong
        SubgridList.Add(firstgrid)

        ' Generate top right subtile of tile
        secondgrid.toplat = toplat
        secondgrid.bottomlat = latmiddle
        secondgrid.rightlong = rightlong
        secondgrid.leftlong = lonmiddle
        SubgridList.Add(secondgrid)

        ' Generate bottom left subtile of tile
        thirdgrid.toplat = latmiddle
        thirdgrid.bottomlat = bottomlat
        thirdgrid.rightlong = lonmiddle
        thirdgrid.leftlong = leftlong
        SubgridList.Add(thirdgrid)

        ' Generate bottom right subtile of tile
        fourthgrid.toplat = latmiddle
        fourthgrid.bottomlat = bottomlat
        fourthgrid.rightlong = rightlong
        fourthgrid.leftlong = lonmiddle
        SubgridList.Add(fourthgrid)

        Return SubgridList
    End Function

    ''' <summary>
    ''' Runs one search page for the current options and folds the result into the ByRef state.
    ''' ExitQuery is set when the batch ends the query, and subgrid is set when the tile must be
    ''' split first. maxdate is moved back to the oldest photo date seen that still lies within
    ''' range, so the next search can start there. total_lastquery and total_off carry counts from
    ''' one call to the next.
    ''' </summary>
    Private Sub queryFlickr(f As Flickr, options As PhotoSearchOptions, run As Integer, ByRef maxdate As Date, mindate As Date, AccessTFormat As String, MaxPhotos As Integer, ByRef total As Integer, ByRef pages As Integer, ByRef total_overall As Integer, ByRef total_lastquery As Integer, ByRef total_thisquery As Integer, ByRef total_off As Integer, ByRef allPhotos_sich As List(Of Photo), ByRef ExitQuery As Boolean, perpage As Integer, ByRef runall As Integer, ByRef subgrid As Boolean, ByRef PreSubgridPhotosFound As Integer, ByRef suspendsubgrid As Boolean, ByRef firstimageset As Boolean)
        Dim myPhotos As List(Of Photo) = New List(Of Photo)
        ' The list is sized up front for the largest expected batch; it only ever receives the
        ' first page of one search.
        myPhotos.Capacity = MaxPhotos
        myPhotos.Clear()

        ' Cleared on entry, so the caller sees True only when this particular call decides the
        ' query is finished.
        ExitQuery = False

        Dim answer As Integer
        Dim collection As PhotoCollection = Nothing
        Dim counts As Integer
        counts = 0
        ' emptycounts and counts are set before the retry label, so their values build up across
        ' every GoTo retry within one call and start again at zero on the next call.
        Dim emptycounts As Integer
        emptycounts = 0

        ' Reset so that a caller looping on this flag splits only when this call found an
        ' oversized tile.
        subgrid = False

        ' Loop as long as it takes to get to get a proper download process
Run_Loop:
        ' DoEvents on both sides of the blocking search lets the form repaint and handle input
        ' just before and after the request.
        Try
            Windows.Forms.Application.DoEvents()
            collection = f.PhotosSearch(options)
            Windows.Forms.Application.DoEvents()
        Catch x As WebException
            ' A response object means the server answered with an error status; its absence means
            ' the connection itself failed.
            If Not IsNothing(x.Response) Then
                Dim response As HttpWebResponse = CType(x.Response, HttpWebResponse)
                If response.StatusCode = HttpStatusCode.BadGateway Then
                    Outputtextbox.Text &= "WebException occured: 502 - No response from Server. Repeating query in 2 Seconds.." & vbCrLf
                    ' Thread.Sleep blocks the calling thread, so the form does not respond during
                    ' the two-second wait before the retry.
                    Threading.Thread.Sleep(2000)
                    GoTo Run_Loop
                ElseIf response.StatusCode = HttpStatusCode.GatewayTimeout Then
                    Outputtextbox.Text &= "WebException occured: 504 - Gateway Timeout. Repeating query in 2 Seconds.." & vbCrLf
                    Threading.Thread.Sleep(2000)
                    GoTo Run_Loop
                ElseIf response.StatusCode = HttpStatusCode.RequestTimeout Then
                    Outputtextbox.Text &= "WebException occured: Request Timeout. Repeating query in 2 Seconds.." & vbCrLf
                    Threading.Thread.Sleep(2000)
                    GoTo Run_Loop
                ElseIf response.StatusCode.ToString = "105" Then
                    Outputtextbox.Text &= "WebException occured: 105 - Service currently unavailable (Site Disabled). Waiting 15 Minutes.." & vbCrLf
                    Threading.Thread.Sleep(900000)
                    GoTo Run_Loop
                Else
                    ' Any other status code is retried three times, two seconds apart; then the
                    ' call returns as for any other error.
                    If counts < 3 Then
                        counts = counts + 1
                        Outputtextbox.Text &= "General WebException occured: " & response.StatusCode.ToString & " - " & x.Message & "Repeating query in 2 Seconds.." & vbCrLf
                        Threading.Thread.Sleep(2000)
                        GoTo Run_Loop
                    End If
                    Outputtextbox.Text &= "Error occured: " & x.Message & vbCrLf
                    Exit Sub
                End If
            Else
                ' Without a response, three silent retries two seconds apart are made before the
                ' user is asked.
                If counts < 3 Then
                    counts = counts + 1
                    Outputtextbox.Text &= "WebException: Lost connection.. repeating query " & (3 - counts).ToString & " more times.." & vbCrLf
                    Outputtextbox.SelectionStart = Outputtextbox.Text.Length
                    Outputtextbox.ScrollToCaret()
                    Outputtextbox.Invalidate()
                    Me.Refresh()
                    Threading.Thread.Sleep(2000)
                    GoTo Run_Loop
                ElseIf counts = 3 Then
                    answer = MessageBox.Show("Lost connection. Check your Internet connection. Do you want to repeat the query? (Cancel will abort and save results)", "Lost Connection", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                    ' OK resets the counter so three more silent retries follow.
                    If answer = DialogResult.OK Then
                        counts = 0
                        GoTo Run_Loop
                    ElseIf answer = DialogResult.Cancel Then
                        ' ExitQuery tells the caller to stop paging and keep the photos collected
                        ' so far.
                        ExitQuery = True
                        Outputtextbox.Text &= "Lost connection permanently: exiting & saving results." & vbCrLf
                        Outputtextbox.SelectionStart = Outputtextbox.Text.Length
                        Outputtextbox.ScrollToCaret()
                        Outputtextbox.Invalidate()
                        Me.Refresh()
                        Exit Sub
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any other exception is logged and the method returns with ExitQuery and subgrid both
            ' False and nothing added to allPhotos_sich.
            If Not IsNothing(ex.Message) Then
                Outputtextbox.Text &= "Error occured: " & ex.Message & vbCrLf
                Exit Sub
            Else
                Outputtextbox.Text &= "Unknown Error occured. Trying to save results.." & vbCrLf
                Exit Sub
            End If
        End Try

        ' Find out, if this is an area with more than 25000 photos
        If collection.Total > 25000 And CheckBox24.Checked And suspendsubgrid = False Then
            ' If a split tile reports the same nonzero total as the tile before it (for example
            ' 40000 then 40000 again), splitting made no difference. Splitting is then suspended
            ' and this tile is paged as it is.
            If PreSubgridPhotosFound = collection.Total And PreSubgridPhotosFound <> 0 Then
                suspendsubgrid = True
                Outputtextbox.Text &= "Duplicate answer received: Processing Tile with more than 25.000 photos now."
                Outputtextbox.SelectionStart = Outputtextbox.Text.Length
                Outputtextbox.ScrollToCaret()
                Outputtextbox.Invalidate()
                Me.Refresh()
            Else
                ' Records the total so that the next, smaller tile can be compared with it, then
                ' returns early so the caller can split via SubGridCalc.
                PreSubgridPhotosFound = collection.Total
                subgrid = True
                Outputtextbox.Text &= "Tile contains more than 25.000 Photos - found: " & collection.Total & " total. Generate subgrid.."
                Outputtextbox.SelectionStart = Outputtextbox.Text.Length
                Outputtextbox.ScrollToCaret()
                Outputtextbox.Invalidate()
                Me.Refresh()
                Exit Sub
            End If
        End If
        'END Find out, if this is an area with more than 25000 photos

        total = collection.Total
        total_thisquery = total

        ' The first run sets the baseline totals and an offset of zero.
        If run = 1 Then
            total_overall = total
            total_lastquery = total
            total_off = 0
        Else
            ' Each run moves maxdate back by about one page, so the remaining total should drop by
            ' about per_page. With a last total of 5000, per_page 250 and a new total of 4750, the
            ' offset is 0; a new total of 4000 gives -750.
            total_off = total_thisquery + Val(per_page.Text) - total_lastquery
        End If

        ' A large negative offset together with an empty result is taken as a spurious empty
        ' answer, not as the end of the data.
        If total_off < -1000 And collection.Total = 0 Then
            emptycounts = emptycounts + 1
            ' The first empty answer is simply repeated after five seconds with the options
            ' unchanged.
            If emptycounts = 1 Then
                Outputtextbox.Text &= "Zero photos Exception. Trying one more time.. " & vbCrLf
                Outputtextbox.SelectionStart = Outputtextbox.Text.Length
                Outputtextbox.ScrollToCaret()
                Outputtextbox.Invalidate()
                Threading.Thread.Sleep(5000)
                GoTo Run_Loop
            ElseIf emptycounts >= 2 And emptycounts <= 10 Then
                ' Later empty answers step maxdate back ever further: a day on attempts 2 to 4, a
                ' week on 5 and 6, a month on 7 to 9, and a year on attempt 10. A step is skipped
                ' when it would move maxdate before mindate.
                If emptycounts >= 2 And emptycounts < 5 Then
                    If DateTime.Compare(maxdate.AddDays(-1), mindate) >= 0 Then
                        If RadioButton3.Checked = True Then
                            maxdate = maxdate.AddDays(-1)
                            Outputtextbox.Text &= "Zero photos Exception. Maxdate adjusted (D):" & maxdate.ToString(AccessTFormat) & vbCrLf
                        Else
                            maxdate = maxdate.AddDays(-1)
                            Outputtextbox.Text &= "Zero photos Exception. Maxdate adjusted (D):" & maxdate.ToString(AccessTFormat) & vbCrLf
                        End If
                    End If
                ElseIf emptycounts >= 5 And emptycounts < 7 Then
                    If DateTime.Compare(maxdate.AddDays(-7), mindate) >= 0 Then
                        If RadioButton3.Checked = True Then
                            maxdate = maxdate.AddDays(-7)
                            Outputtextbox.Text &= "Zero photos Exception. Maxdate adjusted (W):" & maxdate.ToString(AccessTFormat) & vbCrLf
                        Else
                            maxdate = maxdate.AddDays(-7)
                            Outputtextbox.Text &= "Zero photos Exception. Maxdate adjusted (W):" & maxdate.ToString(AccessTFormat) & vbCrLf
                        End If
                    End If
                ElseIf emptycounts >= 7 And emptycounts < 10 Then
                    If DateTime.Compare(maxdate.AddMonths(-1), mindate) >= 0 Then
                        If RadioButton3.Checked = True Then
                            maxdate = maxdate.AddMonths(-1)
                            Outputtextbox.Text &= "Zero photos Exception. Maxdate adjusted (M):" & maxdate.ToString(AccessTFormat) & vbCrLf
                        Else
                            maxdate = maxdate.AddMonths(-1)
                            Outputtextbox.Text &= "Zero photos Exception. Maxdate adjusted (M):" & maxdate.ToString(AccessTFormat) & vbCrLf
                        End If
                    End If
                ElseIf emptycounts >= 10 And emptycounts < 12 Then
                    If DateTime.Compare(maxdate.AddMonths(-12), mindate) >= 0 Then
                        If RadioButton3.Checked = True Then
                            maxdate = maxdate.AddMonths(-12)
                            Outputtextbox.Text &= "Zero photos Exception. Maxdate adjusted (Y):" & maxdate.ToString(AccessTFormat) & vbCrLf
                        Else
                            maxdate = maxdate.AddMonths(-12)
                            Outputtextbox.Text &= "Zero photos Exception. Maxdate adjusted (Y):" & maxdate.ToString(AccessTFormat) & vbCrLf
                        End If
                    End If
                End If
                ' Once emptycounts passes 10, no branch matches any longer and the empty result is
                ' handled like a normal one below.
                Outputtextbox.SelectionStart = Outputtextbox.Text.Length
                Outputtextbox.ScrollToCaret()
                Outputtextbox.Invalidate()

                ' Adapt search option depending on checkbox selection for max date
                If RadioButton3.Checked = True Then
                    options.MaxTakenDate = maxdate
                Else
                    options.MaxUploadDate = maxdate
                End If
                Threading.Thread.Sleep(5000)
                GoTo Run_Loop
            End If
        End If

        ' runall counts successful page fetches across calls.
        runall = runall + 1
        pages = collection.Pages
        myPhotos.AddRange(collection)
        ' The progress figure is the rounded count of pages needed for MaxPhotos, for example 4000
        ' / 250 = 16.
        Outputtextbox.Text &= runall & "/" & Math.Round(MaxPhotos / perpage) & " "
        Outputtextbox.Text &= " Photos found: " & total & ", Pages: " & pages
        Outputtextbox.Text &= ", Get Page 1"
        ' firstimageset is passed by reference, so the first photo ID is logged only once over the
        ' whole run.
        If firstimageset = False AndAlso myPhotos IsNot Nothing AndAlso myPhotos.Count <> 0 Then
            Outputtextbox.Text &= ", first ID: " & myPhotos(0).PhotoId.ToString
            firstimageset = True
        End If
        Outputtextbox.SelectionStart = Outputtextbox.Text.Length
        Outputtextbox.ScrollToCaret()
        Outputtextbox.Invalidate()
        Me.Refresh()

        ' Remember the date of the oldest pulled photo in this batch. Then, the next batch will start pulling from this date
        For Each myPhoto As Photo In myPhotos
            ' Keeps the earliest date in the batch that is still before the current maxdate and
            ' not before mindate. Dates outside that window are ignored, so maxdate never moves
            ' past mindate.
            If RadioButton3.Checked = True Then
                If DateTime.Compare(myPhoto.DateTaken, maxdate) < 0 And DateTime.Compare(myPhoto.DateTaken, mindate) >= 0 Then
                    maxdate = myPhoto.DateTaken
                End If
            Else
                If DateTime.Compare(myPhoto.DateUploaded, maxdate) < 0 And DateTime.Compare(myPhoto.DateUploaded, mindate) >= 0 Then
                    maxdate = myPhoto.DateUploaded
                End If
            End If
        Next

        ' Adds the batch to the overall result even when it is empty.
        allPhotos_sich.AddRange(myPhotos)
        ' A reported total that fits on one page is treated as the final batch, so the query ends
        ' here.
        If total <= perpage Then
            ExitQuery = True
            Outputtextbox.Text &= vbCrLf
            Exit Sub
        Else
            Outputtextbox.Text &= ", Maxdate set to: " & maxdate.ToString(AccessTFormat) & ", "
            Outputtextbox.Text &= allPhotos_sich.Count & " Photos done. Off: " & total_off & vbCrLf
            ' Saves this total so that the next call's offset is measured against it.
            total_lastquery = total_thisquery
        End If

        Exit Sub
    End Sub

    ''' <summary>
    ''' Counts one API call and returns False only when the user chooses Cancel at the limit dialog.
    ''' The counter is raised and saved even in that case. The run and runs parameters are not read
    ''' here.
    ''' </summary>
    Private Function countqueries(run As Integer, runs As Integer) As Boolean
        Dim answer As Integer
        Dim go As Boolean
        go = True

        ' querytime stores today's day number (the whole OLE Automation date), so any new day,
        ' also the same day of a later month, differs from the stored one.
        If My.Settings.querytime = CInt(Date.Today.ToOADate) Then
            ' More queries today than the set limit
            If My.Settings.queries > Val(TextBox13.Text) Then
                If Not CheckBox25.Checked Then
                    answer = MessageBox.Show("Reached more than 3000 API Calls today - Set back to zero and continue or abort & save results?", "Reached High Number of API Calls", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                    ' Yes resets the counter and continues. No leaves the count as it is, so the
                    ' same question comes back on the next call; Cancel makes the method return
                    ' False.
                    If answer = MsgBoxResult.Yes Then
                        My.Settings.queries = 0
                        go = True
                    End If
                    If answer = MsgBoxResult.Cancel Then
                        go = False
                    End If
                Else
                    Outputtextbox.Text &= "Reached more than " & TextBox13.Text & " API Calls. Sleeping for " & TextBox14.Text & " Minutes.." & vbCrLf
                    Outputtextbox.SelectionStart = Outputtextbox.Text.Length
                    Outputtextbox.ScrollToCaret()
                    Outputtextbox.Invalidate()
                    Me.Refresh()
                    ' Sleeps on the calling thread for the set minutes, then starts counting
                    ' afresh.
                    Threading.Thread.Sleep(Val(TextBox14.Text) * 60000)
                    My.Settings.queries = 0
                    go = True
                End If
            End If
        Else
            ' Reset counter to 0 since we're on a new day
            My.Settings.querytime = CInt(Date.Today.ToOADate)
            My.Settings.queries = 0
            go = True
        End If

        ' Increment and save happen on every call, so the stored count includes calls made after a
        ' reset.
        My.Settings.queries = My.Settings.queries + 1
        Label46.Text = My.Settings.queries
        My.Settings.Save()

        Return go
    End Function

    ''' <summary>
    ''' Draws a gray border around the whole panel, whatever part of it is repainted. Height is
    ''' reduced by one so the bottom edge stays inside the panel. The same body is repeated for each
    ''' panel below.
    ''' </summary>
    Private Sub Panel2_Paint(sender As Object, e As PaintEventArgs) Handles Panel2.Paint
        e.Graphics.DrawRectangle(Pens.Gray, Panel2.ClientRectangle.Left, Panel2.ClientRectangle.Top, Panel2.ClientRectangle.Width, Panel2.ClientRectangle.Height - 1)
    End Sub

    Private Sub Panel3_Paint(sender As Object, e As PaintEventArgs) Handles Panel3.Paint
        e.Graphics.DrawRectangle(Pens.Gray, Panel3.ClientRectangle.Left, Panel3.ClientRectangle.Top, Panel3.ClientRectangle.Width, Panel3.ClientRectangle.Height - 1)
    End Sub

    Private Sub Panel1_Paint(sender As Object, e As PaintEventArgs) Handles Panel1.Paint
        e.Graphics.DrawRectangle(Pens.Gray, Panel1.ClientRectangle.Left, Panel1.ClientRectangle.Top, Panel1.ClientRectangle.Width, Panel1.ClientRectangle.Height - 1)
    End Sub

    Private Sub Panel4_Paint(sender As Object, e As PaintEventArgs) Handles Panel4.Paint
        e.Graphics.DrawRectangle(Pens.Gray, Panel4.ClientRectangle.Left, Panel4.ClientRectangle.Top, Panel4.ClientRectangle.Width, Panel4.ClientRectangle.Height - 1)
    End Sub

    Private Sub Panel6_Paint(sender As Object, e As PaintEventArgs) Handles Panel6.Paint
        e.Graphics.DrawRectangle(Pens.Gray, Panel6.ClientRectangle.Left, Panel6.ClientRectangle.Top, Panel6.ClientRectangle.Width, Panel6.ClientRectangle.Height - 1)
    End Sub

    Private Sub Panel5_Paint(sender As Object, e As PaintEventArgs) Handles Panel5.Paint
        e.Graphics.DrawRectangle(Pens.Gray, Panel5.ClientRectangle.Left, Panel5.ClientRectangle.Top, Panel5.ClientRectangle.Width, Panel5.ClientRectangle.Height - 1)
    End Sub

    ''' <summary>
    ''' Keeps the bounding-box fields in step with the centre point and the chosen mode. It runs on
    ''' the form's bboxquery event, on edits to the coordinate and size fields, and on clicks of the
    ''' mode buttons. Nothing happens while CheckBox23 is unticked.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(sender As Object, e As EventArgs) Handles Me.bboxquery, longtitude.TextChanged, latitude.TextChanged, RadioButton2.MouseClick, RadioButton2.CheckedChanged, TextBox8.TextChanged, TextBox7.TextChanged, RadioButton4.MouseClick
        If CheckBox23.Checked = False Then
            Exit Sub
        End If

        ' When photodescA is set, this block writes 5 into the width and length fields if its test
        ' passes.
        If GetGeoForm.photodescA = True Then
            If TextBox7.Text <> vbNullString Then
                If Val(TextBox7.Text > 5) Then
                    TextBox7.Text = 5
                End If
            End If
            If TextBox8.Text <> vbNullString Then
                If Val(TextBox8.Text > 5) Then
                    TextBox8.Text = 5
                End If
            End If
        End If

        ' Bounding-box mode: it enables the box fields, fills empty width and length fields from
        ' the saved defaults, and computes the box from the centre point.
        If RadioButton1.Checked = False Then
            Label27.ForeColor = SystemColors.ControlText
            Label28.ForeColor = SystemColors.ControlText
            Label29.ForeColor = SystemColors.ControlText
            Label30.ForeColor = SystemColors.ControlText
            Label34.ForeColor = SystemColors.ControlText
            Label35.ForeColor = SystemColors.ControlText
            Label37.ForeColor = SystemColors.ControlText
            Label38.ForeColor = SystemColors.ControlText
            RadioButton2.ForeColor = SystemColors.ControlText
            TextBox3.Enabled = True
            TextBox2.Enabled = True
            TextBox6.Enabled = True
            TextBox5.Enabled = True
            TextBox7.Enabled = True
            TextBox8.Enabled = True
            If TextBox7.Text = "" Then
                TextBox7.Text = My.Settings.bboxwidth
            End If
            If TextBox8.Text = "" Then
                TextBox8.Text = My.Settings.bboxlength
            End If
            radius.Enabled = False
            Label9.ForeColor = SystemColors.InactiveCaptionText

            Dim clat As Double
            Dim clong As Double
            Dim lowlat As Double
            Dim highlat As Double
            Dim lowlong As Double
            Dim highlong As Double
            Dim width As Double
            Dim length As Double
            ' CType on text throws InvalidCastException when a field is empty or not numeric, so
            ' the box is computed only once all four fields hold numbers.
            If Not (IsNumeric(latitude.Text) And IsNumeric(longtitude.Text) And IsNumeric(TextBox7.Text) And IsNumeric(TextBox8.Text)) Then Exit Sub
            clat = CType(latitude.Text, Double)
            clong = CType(longtitude.Text, Double)
            width = CType(TextBox7.Text, Double)
            length = CType(TextBox8.Text, Double)
            ' The width (in km) sets the north-south extent: half of it in metres is divided by
            ' 111120 metres per degree of latitude. For width 2 at latitude 50 that is 1000 /
            ' 111120 ≈ 0.009, giving 49.991 to 50.009. The results are kept within -90 to 90.
            lowlat = clat - ((width / 2) * 1000 / 111120)
            lowlat = Math.Max(lowlat, -90)
            highlat = clat + ((width / 2) * 1000 / 111120)
            highlat = Math.Min(highlat, 90)
            ' The length sets the east-west extent using a fixed 88896 metres per degree (0.8
            ' times the latitude figure), whatever the latitude. Length 2 gives 1000 / 88896 ≈
            ' 0.01125 degrees each side.
            lowlong = clong - ((length / 2) * 1000 / 88896)
            lowlong = Math.Max(lowlong, -180)
            highlong = clong + ((length / 2) * 1000 / 88896)
            highlong = Math.Min(highlong, 180)
            ' Output mapping: TextBox6 and TextBox5 get the low and high latitude, TextBox3 and
            ' TextBox2 the low and high longitude.
            TextBox6.Text = lowlat
            TextBox5.Text = highlat
            TextBox3.Text = lowlong
            TextBox2.Text = highlong
        Else
            ' Radius mode: it greys out and clears the box fields and moves the width value into
            ' the radius field before clearing the width.
            Label27.ForeColor = SystemColors.InactiveCaptionText
            Label28.ForeColor = SystemColors.InactiveCaptionText
            Label29.ForeColor = SystemColors.InactiveCaptionText
            Label30.ForeColor = SystemColors.InactiveCaptionText
            Label34.ForeColor = SystemColors.InactiveCaptionText
            Label35.ForeColor = SystemColors.InactiveCaptionText
            Label37.ForeColor = SystemColors.InactiveCaptionText
            Label38.ForeColor = SystemColors.InactiveCaptionText
            RadioButton2.ForeColor = SystemColors.InactiveCaptionText
            TextBox6.Text = ""
            TextBox5.Text = ""
            TextBox3.Text = ""
            TextBox2.Text = ""
            TextBox3.Enabled = False
            TextBox2.Enabled = False
            TextBox6.Enabled = False
            TextBox5.Enabled = False
            Label9.ForeColor = SystemColors.ControlText
            radius.Text = TextBox7.Text
            TextBox7.Enabled = False
            TextBox8.Enabled = False
            TextBox7.Text = ""
            TextBox8.Text = ""
            radius.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when photodescA is set and the string equals the stored literal. Otherwise
    ''' nothing is assigned, so the function returns its default value, False.
    ''' </summary>
    Function Password(ByVal PasswordString As String) As Boolean
        If GetGeoForm.photodescA = True Then
            If PasswordString = "PASSWORD_PLACEHOLDER" Then
                Password = True
            Else
                Password = False
            End If
        End If
    End Function

End Class
