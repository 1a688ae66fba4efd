' Validates and normalizes the coordinate and size fields of the query form, keeps the bounding
' box square when CheckBox23 is checked, and saves and loads query settings as "key: value" text
' lines. Each box-edge Validating handler turns commas into dots and runs the text through Val.
' When photodescA is True, the handler caps the edge distance at 5 km. Otherwise, in square mode,
' it derives the opposite edge from the typed anchor and the box size, recentres the latitude and
' longtitude fields, and raises updatemap. SaveExportSettings and LoadSettingsFile must share key
' names, because every load goes through GetSettingItem, which rescans the whole file for each
' key. AddQueryToBatch copies the current box and grid settings into a SearchCriteria that it
' appends to BatchQuery.
Imports Microsoft.VisualBasic.FileIO
Imports System.Collections.Generic
Imports System.Xml.XPath
Imports System.IO

Partial Public Class GetGeoForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Tile size check: normalizes the text, enforces a 1 km minimum, and caps it at 5 when
    ''' photodescA is True before asking the map to redraw.
    ''' </summary>
    Private Sub TextBox10_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TextBox10.Validating
        ' Val stops at the first character it cannot read, so "2,5" would become 2. Replacing the
        ' comma first makes it 2.5. Empty text becomes 0.
        TextBox10.Text = Val(Replace(TextBox10.Text, ",", "."))

        If Not IsNumeric(Val(TextBox10.Text)) Then
            MsgBox("Numeric value required.")
            TextBox10.Focus()
        ElseIf Val(TextBox10.Text) < 1 Then
            MsgBox("Number must be equal or greater than 1 (km).")
            TextBox10.Focus()
        ElseIf photodescA = True And Val(TextBox10.Text) > 5 Then
            TextBox10.Text = 5
            RaiseEvent updatemap(TextBox10, EventArgs.Empty)
        Else
            RaiseEvent updatemap(TextBox10, EventArgs.Empty)
        End If

    End Sub

    ''' <summary>
    ''' MouseMove is handled as well as MouseHover, so the highlight is applied again while the
    ''' pointer moves over the label.
    ''' </summary>
    Private Sub Label39_MouseHover(sender As Object, e As EventArgs) Handles Label39.MouseMove, Label39.MouseHover
        Label39.ForeColor = SystemColors.Highlight
    End Sub

    Private Sub Label41_MouseHover(sender As Object, e As EventArgs) Handles Label41.MouseMove, Label41.MouseHover
        Label41.ForeColor = SystemColors.Highlight
    End Sub


    ''' <summary>
    ''' Restores the dimmed colour that the hover handler replaced.
    ''' </summary>
    Private Sub Label41_MouseLeave(sender As Object, e As EventArgs) Handles Label41.MouseLeave
        Label41.ForeColor = SystemColors.ButtonShadow
    End Sub

    Private Sub Label39_MouseLeave(sender As Object, e As EventArgs) Handles Label39.MouseLeave
        Label39.ForeColor = SystemColors.ButtonShadow
    End Sub

    ''' <summary>
    ''' Left edge (leftlong) handler. When photodescA is True it checks the east-west distance to
    ''' the right edge. In square mode it treats the left edge as the anchor and recomputes the
    ''' right edge and the centre.
    ''' </summary>
    Private Sub TextBox3_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TextBox3.Validating
        Dim WidthKM As Double
        TextBox3.Text = Val(Replace(TextBox3.Text, ",", "."))
        If Not IsNumeric(Val(TextBox3.Text)) Then
            MsgBox("Numeric value required.")
            TextBox3.Focus()
        ElseIf (TextBox2.Text <> Nothing Or TextBox3.Text <> Nothing) And photodescA = True Then
            ' Degrees are converted to km with 48 * 1852 / 1000 = 88.896 km per degree. Example:
            ' left 4.0 and right 4.1 give 0.1 * 88.896 = 8.89, which rounds to 9 and exceeds 5.
            WidthKM = Math.Abs(Math.Round((Val(TextBox2.Text) - Val(TextBox3.Text)) * 48 * 1852 / 1000))
            If WidthKM > 5 Then
                MsgBox("Number must be within a maximum of 5 km distance to the other value.")
                ' 0.0562455003599712 * 88.896 = 5.0 km under the same factor, so the left edge is
                ' moved to exactly 5 km west of the right edge. With right 4.1, left becomes
                ' 4.04375.
                TextBox3.Text = Math.Min(Val(TextBox2.Text) - 0.0562455003599712, 180)
                TextBox3.Focus()
            Else
                RaiseEvent updatemap(TextBox3, EventArgs.Empty)
            End If
        ElseIf CheckBox23.Checked = True Then 'square box adjust
            Dim WidthBoxinKm As Double

            Dim horizontal As Double
            Dim vertical As Double
            Dim xlong As Double
            Dim xlat As Double

            WidthBoxinKm = Val(TextBox8.Text)
            vertical = Val(TextBox3.Text) 'anchor for the box

            ' 88896 is the same 88.896 km per degree expressed in metres. Example: width 10 km and
            ' left 4.0 give right 4.0 + 10000 / 88896 = 4.11249.
            horizontal = vertical + WidthBoxinKm * 1000 / 88896
            horizontal = Math.Min(horizontal, 180) 'due to rounding errors

            TextBox2.Text = horizontal.ToString()

            Dim latitudelow As Double
            Dim latitudeup As Double

            latitudelow = Val(TextBox6.Text)
            latitudeup = Val(TextBox5.Text)

            ' The centre longitude is the midpoint of the two edges, 4.05624 in the example. Only
            ' the upper end is clamped, to 180.
            xlong = vertical + (horizontal - vertical) / 2
            xlong = Math.Min(xlong, 180)
            ' xlat is the midpoint of the existing latitude edges, bottom (TextBox6) and top
            ' (TextBox5).
            xlat = latitudelow + (latitudeup - latitudelow) / 2
            xlat = Math.Min(xlat, 90)


            longtitude.Text = xlong.ToString()
            latitude.Text = xlat.ToString()

            RaiseEvent updatemap(TextBox3, EventArgs.Empty)


        End If

    End Sub

    ''' <summary>
    ''' Right edge (rightlong) handler, mirroring the left edge handler. Here the right edge is the
    ''' anchor, and the left edge is derived by subtracting the width.
    ''' </summary>
    Private Sub TextBox2_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TextBox2.Validating
        Dim WidthBoxinKm As Double

        Dim vertical As Double
        Dim horizontal As Double
        Dim xlong As Double
        Dim xlat As Double

        Dim WidthKM As Double

        TextBox2.Text = Val(Replace(TextBox2.Text, ",", "."))

        If Not IsNumeric(Val(TextBox2.Text)) Then
            MsgBox("Numeric value required.")
            TextBox2.Focus()
        ElseIf (TextBox2.Text <> Nothing Or TextBox3.Text <> Nothing) And photodescA = True Then
            WidthKM = Math.Abs(Math.Round((Val(TextBox2.Text) - Val(TextBox3.Text)) * 48 * 1852 / 1000))
            If WidthKM > 5 Then
                MsgBox("Number must be within a maximum of 5 km distance to the other value.")
                ' Moves the right edge to 5 km (0.0562455 degrees at 88.896 km per degree) east of
                ' the left edge. The result is capped at 180.
                TextBox2.Text = Math.Min(Val(TextBox3.Text) + 0.0562455003599712, 180)
                TextBox2.Focus()
            Else
                RaiseEvent updatemap(TextBox2, EventArgs.Empty)
            End If


        ElseIf CheckBox23.Checked = True Then 'square box adjust
            WidthBoxinKm = Val(TextBox8.Text)
            horizontal = Val(TextBox2.Text) 'anchor for the box

            ' Example: width 10 km and right 4.11249 give left 4.11249 - 0.11249 = 4.0.
            vertical = horizontal - WidthBoxinKm * 1000 / 88896
            ' Math.Min only limits the upper end, so a left edge derived below -180 is kept as is.
            vertical = Math.Min(vertical, 180) 'due to rounding errors
            TextBox3.Text = vertical.ToString()

            Dim latitudelow As Double
            Dim latitudeup As Double

            latitudelow = Val(TextBox6.Text)
            latitudeup = Val(TextBox5.Text)

            xlong = vertical + (horizontal - vertical) / 2
            xlong = Math.Min(xlong, 180)
            xlat = latitudelow + (latitudeup - latitudelow) / 2
            xlat = Math.Min(xlat, 90)


            longtitude.Text = xlong.ToString()
            latitude.Text = xlat.ToString()

            RaiseEvent updatemap(TextBox2, EventArgs.Empty)
        End If

    End Sub

    ''' <summary>
    ''' Bottom edge (bottomlat) handler. It uses 60 * 1852 / 1000 = 111.12 km per degree for
    ''' latitude and takes the square size from TextBox7 rather than TextBox8.
    ''' </summary>
    Private Sub TextBox6_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TextBox6.Validating
        Dim BoxWidthInKm As Double

        Dim vertical As Double
        Dim horizontal As Double
        Dim xlong As Double
        Dim xlat As Double

        Dim HeightKM As Double

        TextBox6.Text = Val(Replace(TextBox6.Text, ",", "."))
        If Not IsNumeric(Val(TextBox6.Text)) Then
            MsgBox("Numeric value required.")
            TextBox6.Focus()
        ElseIf (TextBox6.Text <> Nothing Or TextBox5.Text <> Nothing) And photodescA = True Then
            ' Example: bottom 52.0 and top 52.1 give 0.1 * 111.12 = 11.1, which rounds to 11 km
            ' and is rejected.
            HeightKM = Math.Abs(Math.Round((Val(Me.TextBox5.Text) - Val(Me.TextBox6.Text)) * 60 * 1852 / 1000))
            If HeightKM > 5 Then
                MsgBox("Number must be within a maximum of 5 km distance to the other value.")
                ' 0.04499640028797696 * 111.12 = 5.0 km, so the bottom edge is placed exactly 5 km
                ' south of the top edge.
                TextBox6.Text = Math.Min(Val(TextBox5.Text) - 0.04499640028797696, 180)
                TextBox6.Focus()
            Else
                RaiseEvent updatemap(TextBox6, EventArgs.Empty)
            End If
        ElseIf CheckBox23.Checked = True Then 'square box adjust
            Dim latitudeup As Double
            Dim latitudelow As Double

            BoxWidthInKm = Val(TextBox7.Text)

            latitudelow = Val(TextBox6.Text) 'box anchor, vertical
            ' Example: box size 10 km and bottom 52.0 give top 52.0 + 10000 / 111120 = 52.09. The
            ' top edge is capped at 90.
            latitudeup = latitudelow + BoxWidthInKm * 1000 / 111120
            latitudeup = Math.Min(latitudeup, 90)

            TextBox5.Text = latitudeup.ToString()

            ' The longitude edges are left untouched. They are only read to recompute the centre
            ' longitude.
            horizontal = Val(TextBox2.Text)
            vertical = Val(TextBox3.Text)
            xlong = vertical + (horizontal - vertical) / 2
            xlong = Math.Min(xlong, 180)
            xlat = latitudelow + (latitudeup - latitudelow) / 2
            xlat = Math.Min(xlat, 90)


            longtitude.Text = xlong.ToString()
            latitude.Text = xlat.ToString()

            RaiseEvent updatemap(TextBox6, EventArgs.Empty)


        End If

    End Sub

    ''' <summary>
    ''' Top edge (toplat) handler. The top edge is the anchor, and the bottom edge is derived south
    ''' of it using TextBox7 and 111.12 km per degree.
    ''' </summary>
    Private Sub TextBox5_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TextBox5.Validating
        Dim BoxWidthInKm As Double

        Dim vertical As Double
        Dim horizontal As Double
        Dim xlong As Double
        Dim xlat As Double

        Dim HeightKM As Double
        TextBox5.Text = Val(Replace(TextBox5.Text, ",", "."))
        If Not IsNumeric(Val(TextBox5.Text)) Then
            MsgBox("Numeric value required.")
            TextBox5.Focus()
        ElseIf (TextBox6.Text <> Nothing Or TextBox5.Text <> Nothing) And photodescA = True Then
            HeightKM = Math.Abs(Math.Round((Val(Me.TextBox5.Text) - Val(Me.TextBox6.Text)) * 60 * 1852 / 1000))
            If HeightKM > 5 Then
                MsgBox("Number must be within a maximum of 5 km distance to the other value.")
                TextBox5.Text = Math.Min(Val(TextBox6.Text) + 0.04499640028797696, 180)
                TextBox5.Focus()
            Else
                RaiseEvent updatemap(TextBox5, EventArgs.Empty)
            End If

        ElseIf CheckBox23.Checked = True Then 'square box adjust
            Dim latitudelow As Double
            Dim latitudeup As Double

            BoxWidthInKm = Val(TextBox7.Text)

            latitudeup = Val(TextBox5.Text)
            ' Example: top 52.09 and size 10 km give bottom 52.09 - 0.09 = 52.0.
            latitudelow = latitudeup - BoxWidthInKm * 1000 / 111120

            ' Only values above 90 are limited, so a bottom edge south of -90 passes through
            ' unchanged.
            latitudelow = Math.Min(latitudelow, 90)



            TextBox6.Text = latitudelow.ToString()


            horizontal = Val(TextBox2.Text)
            vertical = Val(TextBox3.Text)

            xlong = vertical + (horizontal - vertical) / 2
            xlong = Math.Min(xlong, 180)
            xlat = latitudelow + (latitudeup - latitudelow) / 2
            xlat = Math.Min(xlat, 90)

            longtitude.Text = xlong.ToString()
            latitude.Text = xlat.ToString()

            RaiseEvent updatemap(TextBox5, EventArgs.Empty)


        End If

    End Sub

    ''' <summary>
    ''' Runs after validation has completed. It normalizes the centre latitude and raises bboxquery
    ''' so that listeners can rebuild the box around the new centre.
    ''' </summary>
    Private Sub latitude_Validated(sender As Object, e As EventArgs) Handles latitude.Validated
        latitude.Text = Val(Replace(latitude.Text, ",", "."))
        If Not IsNumeric(Val(latitude.Text)) Then
            MsgBox("Numeric value required.")
            latitude.Focus()
        Else
            RaiseEvent bboxquery(latitude, EventArgs.Empty)
        End If
    End Sub

    ''' <summary>
    ''' Same normalization as the centre latitude, but done during Validating.
    ''' </summary>
    Private Sub longtitude_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles longtitude.Validating
        longtitude.Text = Val(Replace(longtitude.Text, ",", "."))
        If Not IsNumeric(Val(longtitude.Text)) Then
            MsgBox("Numeric value required.")
            longtitude.Focus()
        Else
            RaiseEvent bboxquery(longtitude, EventArgs.Empty)
        End If
    End Sub

    ''' <summary>
    ''' Enables the two wait-time fields only while the snooze option is on. The labels are greyed
    ''' to match, and the same state is saved as querysnooze.
    ''' </summary>
    Private Sub CheckBox25_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox25.CheckedChanged
        If CheckBox25.Checked = True Then
            TextBox14.Enabled = True
            TextBox13.Enabled = True
            Me.Label48.ForeColor = SystemColors.ControlText
            Me.Label47.ForeColor = SystemColors.ControlText
            Me.Label36.ForeColor = SystemColors.ControlText
        Else
            TextBox14.Enabled = False
            TextBox13.Enabled = False
            Me.Label48.ForeColor = SystemColors.InactiveCaptionText
            Me.Label47.ForeColor = SystemColors.InactiveCaptionText
            Me.Label36.ForeColor = SystemColors.InactiveCaptionText
        End If
    End Sub

    ''' <summary>
    ''' Only applies the photodescA cap. The text is not normalized and updatemap is not raised, so
    ''' other values pass through unchanged.
    ''' </summary>
    Private Sub radius_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles radius.Validating
        If photodescA = True And Val(radius.Text) > 5 Then
            radius.Text = 5
        End If
    End Sub

    ''' <summary>
    ''' Reads the value for one key from a settings file written by SaveExportSettings. The file is
    ''' opened and scanned in full on every call.
    ''' </summary>
    Public Function GetSettingItem(File As String, Identifier As String) As String
        Dim objReader As New System.IO.StreamReader(File)
        Dim returnString As String = ""
        Try
            ' The loop does not stop at the first hit, so if a key appears more than once the last
            ' matching line wins.
            Do While objReader.Peek() <> -1
                Dim sLine As String = objReader.ReadLine()
                ' The match needs the colon, so "lat" does not match "bottomlat:".
                ' Identifier.Length + 2 skips the colon and one space: "lat: 52.1" yields "52.1".
                ' The key match ignores case.
                If sLine.ToLower.StartsWith(Identifier.ToLower + ":") Then returnString = sLine.Substring(Identifier.Length + 2)
            Loop
            ' A key that is not found returns an empty string, not Nothing.
            Return returnString
        Finally
            If Not objReader Is Nothing Then
                objReader.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Writes the current form state as one "key: value" line per field. The keys must stay in step
    ''' with LoadSettingsFile.
    ''' </summary>
    Public Function SaveExportSettings(SaveAsName As String, regularquery As Boolean) As Boolean
        Dim AppDirectory As String
        AppDirectory = Application.StartupPath & "\"
        Dim tw As System.IO.TextWriter
        ' A regular query writes settings.txt inside a folder named after the profile, and
        ' otherwise writes "<name>_settings.txt" beside it. CreateText overwrites an existing file
        ' and needs the folder to exist.
        If regularquery = True Then tw = System.IO.File.CreateText(AppDirectory & "Output\" & SaveAsName & "\settings.txt") Else tw = System.IO.File.CreateText(AppDirectory & "Output\" & SaveAsName & "_settings.txt")

        tw.WriteLine("profilename: " & SaveAsName)
        tw.WriteLine("lat: " & latitude.Text)
        tw.WriteLine("lng: " & longtitude.Text)
        tw.WriteLine("bottomlat: " & TextBox6.Text)
        tw.WriteLine("leftlong: " & TextBox3.Text)
        tw.WriteLine("toplat: " & TextBox5.Text)
        tw.WriteLine("rightlong: " & TextBox2.Text)
        If RadioButton4.Checked = True Then
            tw.WriteLine("querytype: upload_time")
            ' Dates are turned into text using the current culture, and LoadSettingsFile parses
            ' them back with DateTime.Parse in the same culture.
            tw.WriteLine("minuploaddate: " & min_upload_date.Value)
            tw.WriteLine("maxuploaddate: " & max_upload_date.Value)
        Else
            tw.WriteLine("querytype: date_taken")
            tw.WriteLine("mintakendate: " & min_taken_date.Value)
            tw.WriteLine("maxtakendate: " & max_taken_date.Value)
        End If
        ' Only the chosen geometry's fields are written. Loading a radial profile therefore leaves
        ' TextBox7 and TextBox8 as they were.
        If RadioButton1.Checked = True Then
            tw.WriteLine("geoquery: radial")
            tw.WriteLine("radius: " & radius.Text)
        Else
            tw.WriteLine("geoquery: bbox")
            tw.WriteLine("bboxwidth: " & TextBox7.Text)
            tw.WriteLine("bboxlength: " & TextBox8.Text)
        End If
        tw.WriteLine("tags: " & tags_search.Text)
        tw.WriteLine("accuracy: " & accuracy.Text)
        tw.WriteLine("safesearch: " & safe_search.Text)
        tw.WriteLine("contenttype: " & content_type.Text)
        tw.WriteLine("perpage: " & per_page.Text)
        tw.WriteLine("sort: " & sort.Text)
        tw.WriteLine("maxquery: " & TextBox9.Text)
        tw.WriteLine("queryname: " & TextBox1.Text)
        ' Booleans are written as "True" or "False". LoadSettingsFile compares them in lower case.
        tw.WriteLine("subgrid: " & CheckBox24.Checked)
        tw.WriteLine("tilesize: " & TextBox10.Text)
        tw.WriteLine("subgridStart: " & TextBox11.Text)
        tw.WriteLine("subgridEnd: " & TextBox12.Text)
        tw.WriteLine("querysnooze: " & CheckBox25.Checked)
        tw.WriteLine("queryWaitTime: " & TextBox14.Text)
        tw.WriteLine("queryAPICallWait: " & TextBox13.Text)

        ' Profiles saved while photodescA is True carry an " LT" suffix after the version number.
        If photodescA = True Then tw.WriteLine("GetGeoVersion: " & versionnumber & " LT") Else tw.WriteLine("GetGeoVersion: " & versionnumber)


        tw.Flush()
        tw.Close()

        ' Returns True whenever the write completes. Failures from file creation propagate as
        ' exceptions instead.
        Return True
    End Function

    ''' <summary>
    ''' Restores the form from a settings file, one GetSettingItem call (and so one full file read)
    ''' per key.
    ''' </summary>
    Public Function LoadSettingsFile(FileNamePath As String) As Boolean

        ComboBox5.Text = GetSettingItem(FileNamePath, "profilename")
        TextBox1.Text = GetSettingItem(FileNamePath, "queryname")
        latitude.Text = GetSettingItem(FileNamePath, "lat")
        longtitude.Text = GetSettingItem(FileNamePath, "lng")
        TextBox6.Text = GetSettingItem(FileNamePath, "bottomlat")
        TextBox3.Text = GetSettingItem(FileNamePath, "leftlong")
        TextBox5.Text = GetSettingItem(FileNamePath, "toplat")
        TextBox2.Text = GetSettingItem(FileNamePath, "rightlong")
        ' Any value other than "radial", including a missing key, selects the bounding-box mode.
        If GetSettingItem(FileNamePath, "geoquery") = "radial" Then
            RadioButton1.Checked = True
            radius.Text = GetSettingItem(FileNamePath, "radius")
        Else
            RadioButton2.Checked = True
            RadioButton1.Checked = False
            TextBox7.Text = GetSettingItem(FileNamePath, "bboxwidth")
            TextBox8.Text = GetSettingItem(FileNamePath, "bboxlength")
            ' Raised only after the centre and box fields are filled, so listeners see the loaded
            ' values.
            RaiseEvent bboxquery(RadioButton2, EventArgs.Empty)
        End If

        If GetSettingItem(FileNamePath, "querytype") = "upload_time" Then
            RadioButton4.Checked = True
            RadioButton3.Checked = False
            ' A missing date key yields an empty string, and DateTime.Parse then raises a
            ' FormatException.
            min_upload_date.Value = DateTime.Parse(GetSettingItem(FileNamePath, "minuploaddate"))
            max_upload_date.Value = DateTime.Parse(GetSettingItem(FileNamePath, "maxuploaddate"))
            RaiseEvent querytypesel(RadioButton2, EventArgs.Empty)
        Else
            RadioButton3.Checked = True
            RadioButton4.Checked = False
            min_taken_date.Value = DateTime.Parse(GetSettingItem(FileNamePath, "mintakendate"))
            max_taken_date.Value = DateTime.Parse(GetSettingItem(FileNamePath, "maxtakendate"))
        End If

        tags_search.Text = GetSettingItem(FileNamePath, "tags")
        accuracy.Text = GetSettingItem(FileNamePath, "accuracy")

        TextBox8.Text = GetSettingItem(FileNamePath, "bboxlength")
        safe_search.Text = GetSettingItem(FileNamePath, "safesearch")
        content_type.Text = GetSettingItem(FileNamePath, "contenttype")
        per_page.Text = GetSettingItem(FileNamePath, "perpage")
        sort.Text = GetSettingItem(FileNamePath, "sort")
        TextBox9.Text = GetSettingItem(FileNamePath, "maxquery")
        TextBox1.Text = GetSettingItem(FileNamePath, "queryname")

        ' A missing key gives "" and therefore leaves the sub-grid unchecked.
        If GetSettingItem(FileNamePath, "subgrid").ToLower = "true" Then

            CheckBox24.Checked = True

        Else
            CheckBox24.Checked = False

        End If

        TextBox10.Text = GetSettingItem(FileNamePath, "tilesize")
        TextBox11.Text = GetSettingItem(FileNamePath, "subgridStart")
        TextBox12.Text = GetSettingItem(FileNamePath, "subgridEnd")
        ' The wait times are read only when snooze was saved as on. Otherwise TextBox13 and
        ' TextBox14 keep their current text.
        If GetSettingItem(FileNamePath, "querysnooze").ToLower = "true" Then
            TextBox14.Text = GetSettingItem(FileNamePath, "queryWaitTime")
            TextBox13.Text = GetSettingItem(FileNamePath, "queryAPICallWait")
            CheckBox25.Checked = True
        Else
            CheckBox25.Checked = False
        End If

    End Function
    ''' <summary>
    ''' Copies the text while keeping tab, LF, CR and the code units 32-55295 and 57344-65533, and
    ''' drops everything else.
    ''' </summary>
    Public Shared Function RemoveIllegalXMLCharacters(Content As String) As String

        Dim outText As New Text.StringBuilder
        Dim current As Char
        Dim len As Integer

        ' Both Nothing and an empty input return an empty string.
        If Content Is Nothing OrElse Content = String.Empty Then Return String.Empty

        len = Content.Length - 1
        For i As Integer = 0 To len
            current = Content(i)
            ' Each Char is a single UTF-16 unit, so surrogate halves (55296-57343) fail every
            ' test. Characters above 65535 are therefore removed along with control characters.
            If (current = ControlChars.Tab) OrElse (current = ControlChars.Lf) OrElse (current = ControlChars.Cr) OrElse _
                ((AscW(current) >= 32) AndAlso (AscW(current) <= 55295)) OrElse ((AscW(current) >= 57344) AndAlso _
                (AscW(current) <= 65533)) OrElse ((AscW(current) >= 65536) AndAlso (AscW(current) <= 1114111)) Then

                outText.Append(current)
            End If
        Next
        Return outText.ToString

    End Function
#Region "AddToList"

    ''' <summary>
    ''' Manual batch add. It is refused while photodescA is True.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As MouseEventArgs) Handles Button7.MouseClick
        If photodescA = False Then
            AddQueryToBatch(False)
        Else
            MsgBox("This function is available in the full version only.")
        End If
    End Sub

    ''' <summary>
    ''' Queues a snapshot of the current box and sub-grid settings. When AutoMode is False it also
    ''' updates the list menu and reports the size of the added area.
    ''' </summary>
    Public Sub AddQueryToBatch(AutoMode As Boolean)


        Dim myGrid As New SubGrid
        ' Commas are replaced again here because these fields may hold text that their Validating
        ' handlers have not yet normalized.
        myGrid.leftlong = Val(Replace(TextBox3.Text, ",", "."))
        myGrid.rightlong = Val(Replace(TextBox2.Text, ",", "."))
        myGrid.toplat = Val(Replace(TextBox5.Text, ",", "."))
        myGrid.bottomlat = Val(Replace(TextBox6.Text, ",", "."))

        Dim mySearchCriteria As New SearchCriteria
        mySearchCriteria.area = myGrid
        mySearchCriteria.queryname = TextBox1.Text

        ' CInt rounds halves to even, so a start of 2.5 becomes 2 and 3.5 becomes 4.
        mySearchCriteria.startwith = CInt(Val(TextBox11.Text))
        mySearchCriteria.endwith = CInt(Val(TextBox12.Text))
        mySearchCriteria.tilesize = CInt(Val(TextBox10.Text))
        ' bboxheight comes from TextBox7 and bboxwidth from TextBox8, the fields that
        ' SaveExportSettings stores as bboxwidth and bboxlength respectively.
        mySearchCriteria.bboxheight = Val(TextBox7.Text)
        mySearchCriteria.bboxwidth = Val(TextBox8.Text)
        ' WidthHeightUnchecked is the inverse of the square-box checkbox.
        If Me.CheckBox23.Checked = True Then mySearchCriteria.WidthHeightUnchecked = False Else mySearchCriteria.WidthHeightUnchecked = True

        ' The item is queued before the AutoMode check, so automatic callers enqueue it too, only
        ' without menu changes or a message.
        BatchQuery.Add(mySearchCriteria)


        If AutoMode = False Then 'Add menu item to list menubar. If it already exists, dont Add it
            Dim ExcludeList As Boolean = False
            ' "Remove Last Item" marks that the three command entries already exist, so they are
            ' added only once.
            For Each MenuItem As ToolStripMenuItem In ContextMenuStrip1.Items
                If MenuItem.Text = "Remove Last Item" Then ExcludeList = True
            Next
            If ExcludeList = False Then
                ContextMenuStrip1.Items.Add("Clear List")
                ContextMenuStrip1.Items.Add("Remove First Item")
                ContextMenuStrip1.Items.Add("Remove Last Item")
            End If

            ' Example: top 52.045 and bottom 52.0 give 0.045 * 111.12 = 5.0, which rounds to 5 km.
            ' Each side is rounded before the product, so the reported km² is built from whole
            ' kilometres.
            Dim km_lat As Double = Math.Round((BatchQuery(BatchQuery.Count - 1).area.toplat - BatchQuery(BatchQuery.Count - 1).area.bottomlat) * 60 * 1852 / 1000)
            Dim km_long As Double = Math.Round((BatchQuery(BatchQuery.Count - 1).area.rightlong - BatchQuery(BatchQuery.Count - 1).area.leftlong) * 48 * 1852 / 1000)
            Dim km_squared As Double = km_lat * km_long

            MsgBox("Added " & BatchQuery(BatchQuery.Count - 1).queryname & " (" & km_long.ToString & "x" & km_lat.ToString & " km, " & km_squared.ToString & " km²) to the batch processing list (Items in list: " & BatchQuery.Count.ToString & ")")


            ' Query names are appended after the command entries, so the menu lists queries in the
            ' order they were added.
            ContextMenuStrip1.Items.Add(mySearchCriteria.queryname)
        End If

    End Sub

#End Region

End Class
