' Finds older 000M and 000N geocode text files in the application's geocode output folder and
' rewrites each as a 000R file beside it. For 000M files the fields are split with SplitQ, which
' respects double quotes. For 000N files a plain comma split is used. The form's Load handler
' points the FlickrNet cache at a folder under AppPath, and two buttons move SelectedGeocodeEntry
' through LocationsToBeGeocoded, showing the current entry in Label86. FileFolderDialog drives a
' wrapped OpenFileDialog with a placeholder file name so a folder can be accepted, then derives
' the folder from the returned name.
Imports System.Data.OleDb
Imports System.Text.RegularExpressions
Imports DotSpatial.Data
Imports System.Text
Imports System.IO
Imports FlickrNet
Partial Public Class UserDataForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rewrites older versions of UserData file into newer ones.
    ''' </summary>
    ''' <param name="UseQualifier">When true, allows for commas to occur within text surrounded by qualifier marks.
    ''' When false, simply splits lines at comma characters.</param>
    Private Function rewrite_OldUserData(ByVal strPathName As String, Optional ByVal UseQualifier As Boolean = False) As Integer

        ' The first line is copied unchanged as a header; each later line is split into fields,
        ' loses one surrounding quote at each end, has embedded commas turned into semicolons and
        ' is rejoined with commas. With UseQualifier true, "Paris, France",48.85 becomes Paris;
        ' France,48.85; with false the split also breaks at the quoted comma, giving Paris,
        ' France,48.85.
        Dim UserFile As StreamReader = New StreamReader(strPathName)
        Dim headerLine As String = UserFile.ReadLine

        Dim AllTextFileValues As String
        Dim UserDataLine As String
        Dim UserStringValues() As String

        Dim strFolder As String = IO.Path.GetDirectoryName(strPathName)
        Dim outputFileTitle As String = strPathName.Substring(strPathName.LastIndexOf("\"c) + 1)
        AllTextFileValues = ""
        Dim RecordsWritten As Integer = 0

        ' The output goes in the same folder, named by turning the leading 000M or 000N of the
        ' title into 000R, so 000M_Trip.txt becomes 000R_Trip.txt.
        Dim outputFile As StreamWriter = New StreamWriter(strFolder & "\" & "000R" & IO.Path.GetFileName(outputFileTitle).Substring(4))

        outputFile.WriteLine(headerLine)

        While UserFile.Peek <> -1

            If Not UseQualifier Then
                'read complete user data lines as strings
                UserDataLine = UserFile.ReadLine
                ' A comma inside quotes also breaks the field here, so quoted text containing
                ' commas spreads over several values.
                UserStringValues = UserDataLine.Split(","c)
                ' Loop through array of string values for the user file and cleanup 

                For Each UserVal As String In UserStringValues
                    'trim out leading and trailing double-quotes
                    If UserVal.Length > 1 Then
                        ' Quotes are trimmed only from values longer than one character, and the
                        ' length is checked again between the two trims; two quote marks therefore
                        ' shrink to one quote, which the single-quote test below then empties.
                        If UserVal.Substring(0, 1) = """" Then UserVal = UserVal.Substring(1, UserVal.Length - 1)
                        If UserVal.Length > 1 Then
                            If UserVal.Substring(UserVal.Length - 1, 1) = """" Then UserVal = UserVal.Substring(0, UserVal.Length - 1)
                        End If
                    End If
                    If UserVal = """" Then UserVal = ""
                    'replace commas for separate fields with semicolons.  The user file will be read later
                    'as a comma separated file in case the user 'tweeked' some field with text within a comma separated file.
                    AllTextFileValues += Replace(UserVal, ",", ";") & ","
                Next
                'remove the comma written following the last field (and thus becoming a trailing comma)
                AllTextFileValues = AllTextFileValues.Substring(0, AllTextFileValues.Length - 1)
                'clean up the leading or trailing carriage return/linefeed sequences
                AllTextFileValues = Replace(Replace(AllTextFileValues, vbCr, ""), vbLf, "")
                'Write the complete user data line
                If AllTextFileValues <> "" Then outputFile.WriteLine(AllTextFileValues) : RecordsWritten += 1
                ' reset for the next pass
                AllTextFileValues = ""
            Else
                ' SplitQ breaks only at commas outside double-quote pairs, so a quoted field keeps
                ' its comma until it is turned into a semicolon below.
                UserStringValues = SplitQ(UserFile.ReadLine, ",", """", True)

                For Each UserVal As String In UserStringValues
                    If UserVal.Length > 1 Then
                        If UserVal.Substring(0, 1) = """" Then UserVal = UserVal.Substring(1, UserVal.Length - 1)
                        If UserVal.Length > 1 Then
                            If UserVal.Substring(UserVal.Length - 1, 1) = """" Then UserVal = UserVal.Substring(0, UserVal.Length - 1)
                        End If
                    End If
                    If UserVal = """" Then UserVal = ""
                    AllTextFileValues += Replace(UserVal, ",", ";") & ","
                Next
                ' Split always returns at least one value, so there is always a trailing comma to
                ' drop; a blank input line ends up empty here and is not written.
                AllTextFileValues = AllTextFileValues.Substring(0, AllTextFileValues.Length - 1)
                AllTextFileValues = Replace(Replace(AllTextFileValues, vbCr, ""), vbLf, "")
                If AllTextFileValues <> "" Then outputFile.WriteLine(AllTextFileValues) : RecordsWritten += 1
                AllTextFileValues = ""
            End If
        End While
        UserFile.Close()
        outputFile.Close()
        Return RecordsWritten

    End Function
    ''' <summary>
    ''' Candidate files are collected first and then converted one by one; a name starting 000M is
    ''' parsed with quote qualifiers, 000N with a plain split, and any other name is left alone.
    ''' </summary>
    Private Sub loadOldGeocodeData() Handles Button14.Click

        Dim strPathName As String
        Dim strFolder As String = AppPath & "Output\02_UserData\02_GeocodeData\"
        Dim GeoFilesLoaded As Integer = 0
        Dim strFile As String

        Label99.Visible = True
        Label99.Text = "Added: 0"
        Label100.Visible = True
        Label100.Text = "Loaded: 0"

        Dim GeocodeFileList As New List(Of String)()
        For Each strFile In Directory.GetFiles(strFolder)
            strPathName = strFile
            strFile = strFile.Substring(strFile.LastIndexOf("\"c) + 1)
            ' Like matches wildcards against the bare file name: names containing GridCoordinates,
            ' log or settings are skipped, and only names ending in .txt are kept.
            If strFile Like "*GridCoordinates*" = False And strFile Like "*log*" = False And
            strFile Like "*settings*" = False And strFile.Substring(strFile.Length - 4) = ".txt" Then
                GeocodeFileList.Add(strPathName)
            End If
        Next

        For Each geocodeFile As String In GeocodeFileList

            ' Compares the first four characters of the bare file name, so 000M_Trip.txt takes the
            ' qualifier path.
            If IO.Path.GetFileName(geocodeFile).Substring(0, 4) = "000M" Then
                rewrite_OldUserData(geocodeFile, True)
                GeoFilesLoaded += 1

            ElseIf IO.Path.GetFileName(geocodeFile).Substring(0, 4) = "000N" Then

                rewrite_OldUserData(geocodeFile, False)
                GeoFilesLoaded += 1

            End If
            Label99.Text = "Added: " & GeoFilesLoaded.ToString("N0")
            Label100.Text = "Loaded: " & LoadedUserLocations.Count.ToString("N0")
            ' The loop runs on the UI thread, so Refresh is what repaints the count labels between
            ' files.
            Me.Refresh()

        Next

    End Sub

    ''' <summary>
    ''' The delimiter matches only when the text after it holds an even number of qualifier
    ''' characters, so it lies outside any quoted run. In "a,b",c the first comma has one quote
    ''' after it and is skipped; the second has none and splits, giving "a,b" and c. Both arguments
    ''' are regex-escaped, so characters like . or | are taken literally.
    ''' </summary>
    Public Function SplitQ(ByVal expression As String, ByVal delimiter As String, ByVal qualifier As String, ByVal ignoreCase As Boolean) As String()
        '' Splits escaped CSV text but ignores commas within quotes.
        '' Code adapted from:  http://msdn.microsoft.com/en-us/library/29cd5ebt(VS.80).aspx
        Dim pattern As String
        pattern = "{0}(?=(?:[^{1}]*{1}[^{1}]*{1})*(?![^{1}]*{1}))"
        pattern = String.Format(pattern, Regex.Escape(delimiter), Regex.Escape(qualifier))
        Dim options As System.Text.RegularExpressions.RegexOptions
        ' Multiline only affects ^ and $, which the pattern does not use, and IgnoreCase matters
        ' only when the delimiter or qualifier is a letter; a new compiled Regex is built on every
        ' call.
        options = System.Text.RegularExpressions.RegexOptions.Multiline Or System.Text.RegularExpressions.RegexOptions.Compiled
        If ignoreCase Then
            options = options Or System.Text.RegularExpressions.RegexOptions.IgnoreCase
        End If
        Dim reEscapedComma As New Regex(pattern, options)
        Return reEscapedComma.Split(expression)
    End Function

    Private Sub UserDataForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Cache.CacheLocation is a shared FlickrNet setting, so this folder applies to FlickrNet
        ' caching beyond this form.
        If Directory.Exists(AppPath & "FlickrCache") = False Then Directory.CreateDirectory(AppPath & "FlickrCache")
        Cache.CacheLocation = AppPath & "FlickrCache"
        Directory.CreateDirectory(AppPath & "Output\02_UserData\01_UserData")
        Directory.CreateDirectory(AppPath & "Output\02_UserData\02_GeocodeData")

    End Sub

    
    ''' <summary>
    ''' Steps back one entry; with an empty list or at index 0 nothing changes.
    ''' </summary>
    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        If LocationsToBeGeocoded.Count <> 0 AndAlso SelectedGeocodeEntry > 0 Then
            SelectedGeocodeEntry -= 1
            Label86.Text = LocationsToBeGeocoded(SelectedGeocodeEntry)
        End If
    End Sub

    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        ' With Count 3 and index 2 the test fails, so the index and label stay as they are.
        If LocationsToBeGeocoded.Count <> 0 AndAlso SelectedGeocodeEntry < LocationsToBeGeocoded.Count - 1 Then
            SelectedGeocodeEntry += 1
            Label86.Text = LocationsToBeGeocoded(SelectedGeocodeEntry)
        End If
    End Sub

End Class
''' <summary>
''' Presents an OpenFileDialog as a folder picker; the work happens in the overloaded ShowDialog and
''' in SelectedPath.
''' </summary>
Public Class FileFolderDialog
    Inherits System.Windows.Forms.CommonDialog

    Public Sub New()
        MyBase.New()
    End Sub


    ''' <summary>
    ''' Use to intercept the Dialog class
    ''' </summary>
    Private m_dialog As New OpenFileDialog()
    ''' <summary>
    ''' Callers can set options such as Title or Multiselect here; ShowDialog overwrites the
    ''' validation flags and FileName each time it runs.
    ''' </summary>
    Public Property Dialog() As OpenFileDialog
        Get
            Return m_dialog
        End Get
        Set(ByVal value As OpenFileDialog)
            m_dialog = value
        End Set
    End Property


    Public Overloads Function ShowDialog() As System.Windows.Forms.DialogResult
        Return ShowDialog(Nothing)

    End Function

    Public Overloads Function ShowDialog(ByVal owner As System.Windows.Forms.IWin32Window) As System.Windows.Forms.DialogResult
        ' With these checks off, the user can press Open on the placeholder name even though no
        ' such file exists; the folder itself must still exist.
        m_dialog.ValidateNames = False
        m_dialog.CheckFileExists = False
        m_dialog.CheckPathExists = True

        Try

            ' A FileName from an earlier run or from SelectedPath becomes the starting folder: the
            ' path itself if it is a folder, otherwise its parent. If GetDirectoryName throws, the
            ' empty Catch leaves InitialDirectory unchanged.
            If Not (m_dialog.FileName Is Nothing) AndAlso Not m_dialog.FileName = "" Then
                If IO.Directory.Exists(m_dialog.FileName) Then
                    m_dialog.InitialDirectory = m_dialog.FileName
                Else
                    m_dialog.InitialDirectory = IO.Path.GetDirectoryName(m_dialog.FileName)
                End If
            End If
        Catch ex As Exception
        End Try
        ' SelectedPath recognises this placeholder by its ending.
        m_dialog.FileName = "Folder Selection."

        If owner Is Nothing Then
            Return m_dialog.ShowDialog()
        Else
            Return m_dialog.ShowDialog(owner)
        End If
    End Function
    ''' <summary>
    ''' Property to get the selected folder.
    ''' </summary>
    Public Property SelectedPath() As String
        Get
            Try
                ' AndAlso binds tighter than OrElse, so the parent folder is returned unless the
                ' name is an existing folder, or an existing file not ending in the placeholder.
                ' C:\Photos\Folder Selection. gives C:\Photos, while an existing C:\Photos\a.jpg
                ' is returned unchanged.
                If Not m_dialog.FileName Is Nothing AndAlso Not (Not m_dialog.FileName.EndsWith("Folder Selection.") AndAlso (IO.File.Exists(m_dialog.FileName)) OrElse IO.Directory.Exists(m_dialog.FileName)) Then
                    Return IO.Path.GetDirectoryName(m_dialog.FileName)
                Else
                    Return m_dialog.FileName
                End If
            Catch ex As Exception
                Return m_dialog.FileName
            End Try
        End Get
        Set(ByVal Value As String)
            ' Nothing or an empty string is ignored, so an earlier path survives.
            If Not Value Is Nothing AndAlso Not Value = "" Then
                m_dialog.FileName = Value
            End If
        End Set
    End Property
    Public ReadOnly Property SelectedPaths() As String
        Get
            ' Used only when more than one name is selected; a single name gives Nothing. Each
            ' existing file is followed by a semicolon, the last included, so a.jpg and b.jpg give
            ' a.jpg;b.jpg;.
            If (Not (m_dialog.FileNames Is Nothing)) AndAlso m_dialog.FileNames.Length > 1 Then
                Dim ret As New Text.StringBuilder
                For Each sfile As String In m_dialog.FileNames
                    Try
                        If (IO.File.Exists(sfile)) Then
                            ret.Append(sfile & ";")
                        End If
                    Catch ex As Exception

                    End Try
                Next
                Return ret.ToString
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public Overrides Sub Reset()
        m_dialog.Reset()
    End Sub
    ''' <summary>
    ''' CommonDialog.ShowDialog calls RunDialog, so through a CommonDialog reference the overloads
    ''' above are bypassed: nothing is shown and the result is OK.
    ''' </summary>
    Protected Overrides Function RunDialog(ByVal hwndOwner As System.IntPtr) As Boolean
        Return True
    End Function
End Class
