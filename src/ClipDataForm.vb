' The Clip Data tool that MainForm's "Clip Data" button shows. It copies the header line and the
' rows of a photo data file (comma-delimited, column names in the first line) whose Latitude lies
' between Bottom and Top and whose Longitude lies between Left and Right to
' Output\03_ClippedData\<same file name> beside the program.
Imports System.IO

''' <summary>
''' The only state kept between Button1 and Button2 is strPathName, so Button2 rereads the chosen
''' file on every click.
''' </summary>
Public Class ClipDataForm
    Private strPathName As String

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim openFileDialog1 As New OpenFileDialog()
        openFileDialog1.Title = "Select photo data file to be clipped."
        openFileDialog1.InitialDirectory = Application.StartupPath & "\Output"
        openFileDialog1.Filter = "Text Files (*.txt)|*.txt"
        If openFileDialog1.ShowDialog() = DialogResult.OK Then
            strPathName = openFileDialog1.FileName
            Label5.Text = Path.GetFileName(strPathName)
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Also true while strPathName is still Nothing, as VB compares Nothing equal to an empty
        ' string.
        If strPathName = "" Then
            MsgBox("Please select a photo data file first.")
            Exit Sub
        End If

        Dim lines() As String = File.ReadAllLines(strPathName)
        ' Names must match exactly, case included; a header of lat,lng gets the message below.
        Dim ids_s() As String = Split(lines.FirstOrDefault(), ",")
        Dim latitudeCol As Integer = Array.IndexOf(ids_s, "Latitude")
        Dim longitudeCol As Integer = Array.IndexOf(ids_s, "Longitude")
        If latitudeCol < 0 Or longitudeCol < 0 Then
            MsgBox(Path.GetFileName(strPathName) & ": No Column 'Latitude' and/or 'Longitude' found in file. Make sure first line contains column headers and data is comma-delimited.")
            Exit Sub
        End If

        ' Val takes only a period as decimal point, so "52,6" becomes "52.6" first; text that is
        ' no number gives 0.
        Dim toplat As Double = Val(Replace(TextBox1.Text, ",", "."))
        Dim bottomlat As Double = Val(Replace(TextBox2.Text, ",", "."))
        Dim leftlong As Double = Val(Replace(TextBox3.Text, ",", "."))
        Dim rightlong As Double = Val(Replace(TextBox4.Text, ",", "."))

        Dim AppPath As String = Application.StartupPath & "\"
        Directory.CreateDirectory(AppPath & "Output\03_ClippedData")
        ' Keeps the input's file name, so clipping the same file again overwrites the earlier
        ' output.
        Dim outPath As String = AppPath & "Output\03_ClippedData\" & Path.GetFileName(strPathName)
        Dim written As Integer = 0
        Using outputFile As New StreamWriter(outPath)
            outputFile.WriteLine(lines(0))
            For Each line As String In lines.Skip(1)
                Dim ids() As String = line.Split(","c)
                ' Rows too short to reach both columns are skipped but still counted in the total
                ' shown at the end.
                If ids.Length > Math.Max(latitudeCol, longitudeCol) Then
                    Dim latitude As Double = Val(ids(latitudeCol))
                    Dim longitude As Double = Val(ids(longitudeCol))
                    ' Bounds are inclusive: with top 52.6, bottom 52.4, left 13.2 and right 13.5,
                    ' a row at 52.7,13.4 fails and one at 52.5,13.4 passes.
                    If latitude >= bottomlat And latitude <= toplat And longitude >= leftlong And longitude <= rightlong Then
                        outputFile.WriteLine(line)
                        written += 1
                    End If
                End If
            Next
        End Using
        Label5.Text = written & " of " & (lines.Length - 1) & " rows written to " & outPath
    End Sub

End Class
