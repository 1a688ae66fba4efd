' Small working replacement for the FlickrNet library, whose web service can't be reached here.
' Searches and user lookups answer from the plain data files photos.csv and users.csv beside this
' assembly: a search really filters by area, dates, tags, accuracy, content type and safe search,
' sorts and pages, and an unknown user raises UserNotFoundException. The API key is not checked
' against any server; an empty one raises ApiKeyRequiredException.
Imports System.Globalization
Imports System.IO
Imports FlickrNet.Exceptions

Public Class Flickr
    Private Shared ReadOnly DataFolder As String = Path.GetDirectoryName(GetType(Flickr).Assembly.Location)
    Private Shared ReadOnly Invariant As CultureInfo = CultureInfo.InvariantCulture
    Private ReadOnly apiKey As String

    Public Sub New(apiKey As String, sharedSecret As String)
        Me.apiKey = apiKey
    End Sub

    Public Function PhotosSearch(options As PhotoSearchOptions) As PhotoCollection
        CheckApiKey()
        Dim found As IEnumerable(Of Photo) = ReadRows("photos.csv").Select(AddressOf ToPhoto).Where(AddressOf options.Matches).ToList()
        Select Case options.SortOrder
            Case PhotoSearchSortOrder.DateTakenDescending : found = found.OrderByDescending(Function(p) p.DateTaken)
            Case PhotoSearchSortOrder.DatePostedDescending : found = found.OrderByDescending(Function(p) p.DateUploaded)
        End Select
        Dim result As New PhotoCollection
        result.PerPage = If(options.PerPage > 0, options.PerPage, 100)
        result.Page = If(options.Page > 0, options.Page, 1)
        result.Total = found.Count()
        result.Pages = CInt(Math.Ceiling(result.Total / result.PerPage))
        For Each p In found.Skip((result.Page - 1) * result.PerPage).Take(result.PerPage)
            result.Add(p)
        Next
        Return result
    End Function

    Public Function PeopleFindByUserName(userName As String) As FoundUser
        CheckApiKey()
        Dim row = ReadRows("users.csv").FirstOrDefault(Function(r) String.Equals(r(1), userName, StringComparison.OrdinalIgnoreCase))
        If row Is Nothing Then Throw New UserNotFoundException("User not found: " & userName)
        Return New FoundUser With {.UserId = row(0), .UserName = row(1)}
    End Function

    Public Function PeopleGetInfo(userId As String) As Person
        CheckApiKey()
        Dim row = ReadRows("users.csv").FirstOrDefault(Function(r) r(0) = userId)
        If row Is Nothing Then Throw New UserNotFoundException("User not found: " & userId)
        Return New Person With {.UserId = row(0), .UserName = row(1), .RealName = row(2), .Gender = row(3),
            .IsPro = Boolean.Parse(row(4)), .Location = row(5).Replace(";", ","), .Description = row(6),
            .PhotosSummary = New PersonPhotosSummary With {.FirstTakenDate = Date.Parse(row(7), Invariant),
                .PhotoCount = Integer.Parse(row(8), Invariant), .Views = Integer.Parse(row(9), Invariant)}}
    End Function

    Private Sub CheckApiKey()
        If String.IsNullOrEmpty(apiKey) Then Throw New ApiKeyRequiredException()
    End Sub

    ''' <summary>The data rows of one file, split at commas; the first line holds the column names.</summary>
    Private Shared Function ReadRows(fileName As String) As IEnumerable(Of String())
        Return File.ReadAllLines(Path.Combine(DataFolder, fileName)).Skip(1).Where(Function(l) l <> "").Select(Function(l) l.Split(","c))
    End Function

    Private Shared Function ToPhoto(r As String()) As Photo
        Return New Photo With {.PhotoId = r(0), .UserId = r(1), .OwnerName = r(2), .Title = r(3),
            .Latitude = Double.Parse(r(4), Invariant), .Longitude = Double.Parse(r(5), Invariant),
            .Accuracy = CType(Integer.Parse(r(6), Invariant), GeoAccuracy),
            .DateTaken = Date.Parse(r(7), Invariant), .DateUploaded = Date.Parse(r(8), Invariant),
            .Views = Integer.Parse(r(9), Invariant), .Tags = r(10).Split({";"c}, StringSplitOptions.RemoveEmptyEntries).ToList(),
            .MachineTags = r(11), .ContentType = CType(Integer.Parse(r(12), Invariant), ContentType),
            .SafetyLevel = CType(Integer.Parse(r(13), Invariant), SafetyLevel),
            .SmallUrl = "https://photos.example/" & r(0) & "_m.jpg"}
    End Function
End Class

''' <summary>Where responses would be cached; the data files need no cache, so it is only kept.</summary>
Public NotInheritable Class Cache
    Public Shared Property CacheLocation As String
End Class

Public Class ApiKeyRequiredException
    Inherits Exception

    Public Sub New()
        MyBase.New("An API key is required for this call.")
    End Sub
End Class

Namespace Exceptions
    Public Class UserNotFoundException
        Inherits Exception

        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class
End Namespace
