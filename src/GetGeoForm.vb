' Runs one photo search against Flickr when Button1 is clicked and reports how many photos and
' pages match. The handler reads the API key and secret from OptionsDataForm and builds a
' PhotoSearchOptions from this form's controls. It then calls PhotosSearch and writes the totals
' into Outputtextbox. Two radio buttons choose the date filter (taken or uploaded) and the area
' filter (point and radius, or bounding box).
Imports FlickrNet

Partial Public Class GetGeoForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Read only when a key or secret field is empty. When True, the search stops with a prompt;
    ''' when False, it goes ahead with the empty value.
    ''' </summary>
    Public Shared photodescA As Boolean
    ''' <summary>
    ''' Set by Button6 (Abort); the batch run leaves through its Finally block when it is True.
    ''' </summary>
    Private Shared cancel As Boolean
    ''' <summary>
    ''' In test mode the batch run sends only the first query round of each tile.
    ''' </summary>
    Private test As Boolean
    ''' <summary>
    ''' The key that Load compares MainForm.TextBox1 with in photodescA mode. None is set here.
    ''' </summary>
    Private Shared gridNumber As String
    Private Shared ReadOnly versionnumber As String = My.Application.Info.Version.ToString

    Friend WithEvents radius As System.Windows.Forms.TextBox
    Friend WithEvents longtitude As System.Windows.Forms.TextBox
    Friend WithEvents latitude As System.Windows.Forms.TextBox
    Friend WithEvents per_page As System.Windows.Forms.TextBox
    Friend WithEvents content_type As System.Windows.Forms.ComboBox
    Friend WithEvents safe_search As System.Windows.Forms.ComboBox
    Friend WithEvents accuracy As System.Windows.Forms.ComboBox
    Friend WithEvents tags_search As System.Windows.Forms.TextBox
    Friend WithEvents min_taken_date As System.Windows.Forms.DateTimePicker
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents max_taken_date As System.Windows.Forms.DateTimePicker
    Friend WithEvents min_upload_date As System.Windows.Forms.DateTimePicker
    Friend WithEvents max_upload_date As System.Windows.Forms.DateTimePicker
    ''' <summary>
    ''' TextBox2 and TextBox3 hold the bounding box's maximum and minimum longitude, and TextBox5
    ''' and TextBox6 hold its maximum and minimum latitude.
    ''' </summary>
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Outputtextbox As System.Windows.Forms.RichTextBox
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Outputtextbox.Text = ""
        Dim f As Flickr
        Dim myApiKey As String = GetGeo.OptionsDataForm.TextBox1.Text
        Dim myApiSecret As String = GetGeo.OptionsDataForm.TextBox2.Text
        If ((GetGeo.OptionsDataForm.TextBox1.Text <> String.Empty) And (GetGeo.OptionsDataForm.TextBox2.Text <> String.Empty)) = True Then
            myApiKey = GetGeo.OptionsDataForm.TextBox1.Text
            myApiSecret = GetGeo.OptionsDataForm.TextBox2.Text
        ElseIf photodescA = True Then
            MsgBox("Please enter your Flickr API key and secret in preferences (main menu).")
            Exit Sub
        End If

        f = New Flickr(myApiKey, myApiSecret)

        Dim myOptions As New PhotoSearchOptions

        ' Only one pair of dates is sent. A taken-date range is sorted by date taken, and an
        ' upload-date range by date posted, both newest first.
        If (RadioButton3.Checked = True) Then
            myOptions.MinTakenDate = min_taken_date.Value
            myOptions.MaxTakenDate = max_taken_date.Value
            myOptions.SortOrder = PhotoSearchSortOrder.DateTakenDescending
        Else
            myOptions.MinUploadDate = min_upload_date.Value
            myOptions.MaxUploadDate = max_upload_date.Value
            myOptions.SortOrder = PhotoSearchSortOrder.DatePostedDescending
        End If

        myOptions.Accuracy = accuracy.Text
        myOptions.SafeSearch = safe_search.Text
        myOptions.ContentType = content_type.Text
        If radiobutton1.checked = True Then
            myOptions.Latitude = latitude.Text
            myOptions.Longitude = longtitude.Text
            myOptions.Radius = Val(radius.Text)
        Else

            ' Val reads only a dot as the decimal separator and stops at the first character it
            ' cannot read, so commas are swapped first: "52,5" gives 52.5 instead of 52.
            myOptions.BoundaryBox.MaximumLatitude = Val(Replace(TextBox5.Text, ",", "."))
            myOptions.BoundaryBox.MinimumLatitude = Val(Replace(TextBox6.Text, ",", "."))
            myOptions.BoundaryBox.MaximumLongitude = Val(Replace(TextBox2.Text, ",", "."))
            myOptions.BoundaryBox.MinimumLongitude = Val(Replace(TextBox3.Text, ",", "."))
            ' Writing the parsed values back shows which numbers were searched; text Val cannot
            ' read, such as "abc", comes back as 0.
            TextBox5.Text = myOptions.BoundaryBox.MaximumLatitude
            TextBox6.Text = myOptions.BoundaryBox.MinimumLatitude
            TextBox2.Text = myOptions.BoundaryBox.MaximumLongitude
            TextBox3.Text = myOptions.BoundaryBox.MinimumLongitude
        End If
        ' Empty or non-numeric text gives 0 here.
        myOptions.PerPage = Val(per_page.Text)
        myOptions.Tags = tags_search.Text
        myOptions.Extras = PhotoSearchExtras.All
        Dim photos As PhotoCollection = f.PhotosSearch(myOptions)
        Dim numberOfPhotos As Integer = photos.Total
        Dim numberOfPages As Integer = photos.Pages
        ' Output reads like "1234 total Photos, 5 Pages."; the box was cleared at the start, so
        ' only the latest search shows.
        Outputtextbox.Text &= numberOfPhotos & " total Photos, "
        Outputtextbox.Text &= numberOfPages & " Pages." & vbCrLf
    End Sub
End Class
