' Part of the small working replacement for the FlickrNet library (see Flickr.vb): the search
' options, with the filter they apply, and the photo and person records.
Imports System.Collections.ObjectModel

''' <summary>Levels 1 (world) to 16 (street); a search keeps photos recorded at least this accurately.</summary>
Public Enum GeoAccuracy
    ''' <summary>
    ''' FlickrNet names the accuracy levels, World through Street; this enum names only None, so any
    ''' other level here is an integer cast.
    ''' </summary>
    None = 0
End Enum

''' <summary>1 safe, 2 moderate, 3 restricted; a search keeps photos up to the level asked for.</summary>
Public Enum SafetyLevel
    ''' <summary>
    ''' FlickrNet names Safe, Moderate and Restricted here; only None is named, so levels come in as
    ''' integer casts.
    ''' </summary>
    None = 0
End Enum

''' <summary>1 photos, 2 screenshots, 3 other; the search values 4 to 7 combine them as Flickr does.</summary>
Public Enum ContentType
    None = 0
End Enum

Public Enum PhotoSearchSortOrder
    None = 0
    DatePostedDescending = 2
    DateTakenDescending = 4
End Enum

Public Enum PhotoSearchExtras
    All = -1
End Enum

Public Class BoundaryBox
    Public Property MinimumLatitude As Double
    Public Property MaximumLatitude As Double
    Public Property MinimumLongitude As Double
    Public Property MaximumLongitude As Double

    Public ReadOnly Property IsSet As Boolean
        Get
            Return MinimumLatitude <> 0 OrElse MaximumLatitude <> 0 OrElse MinimumLongitude <> 0 OrElse MaximumLongitude <> 0
        End Get
    End Property
End Class

Public Class PhotoSearchOptions
    Public Property MinTakenDate As Date
    Public Property MaxTakenDate As Date
    Public Property MinUploadDate As Date
    Public Property MaxUploadDate As Date
    Public Property SortOrder As PhotoSearchSortOrder
    Public Property Accuracy As GeoAccuracy
    Public Property SafeSearch As SafetyLevel
    Public Property ContentType As ContentType
    Public Property Latitude As Double?
    Public Property Longitude As Double?
    ''' <summary>Kilometres around Latitude and Longitude, used when no boundary box is set.</summary>
    Public Property Radius As Single
    Public Property BoundaryBox As New BoundaryBox
    Public Property PerPage As Integer
    Public Property Page As Integer
    ''' <summary>Comma-separated; a photo matches when it carries any of them.</summary>
    Public Property Tags As String
    Public Property Extras As PhotoSearchExtras

    ''' <summary>
    ''' Matches is this stub's own filter over the rows of photos.csv; the real PhotoSearchOptions
    ''' only passes these values to the Flickr service, which does the filtering.
    ''' </summary>
    Friend Function Matches(p As Photo) As Boolean
        If BoundaryBox.IsSet Then
            If p.Latitude < BoundaryBox.MinimumLatitude OrElse p.Latitude > BoundaryBox.MaximumLatitude OrElse
               p.Longitude < BoundaryBox.MinimumLongitude OrElse p.Longitude > BoundaryBox.MaximumLongitude Then Return False
        ElseIf Latitude.HasValue AndAlso Longitude.HasValue Then
            If DistanceKm(Latitude.Value, Longitude.Value, p.Latitude, p.Longitude) > If(Radius > 0, Radius, 5) Then Return False
        End If
        If MinTakenDate <> Date.MinValue AndAlso p.DateTaken < MinTakenDate Then Return False
        If MaxTakenDate <> Date.MinValue AndAlso p.DateTaken > MaxTakenDate Then Return False
        If MinUploadDate <> Date.MinValue AndAlso p.DateUploaded < MinUploadDate Then Return False
        If MaxUploadDate <> Date.MinValue AndAlso p.DateUploaded > MaxUploadDate Then Return False
        If Accuracy > 0 AndAlso p.Accuracy < Accuracy Then Return False
        If SafeSearch > 0 AndAlso p.SafetyLevel > SafeSearch Then Return False
        If ContentType > 0 AndAlso ContentType < 7 Then
            Dim wanted As Integer() = {0, 1, 2, 4, 1 Or 2, 2 Or 4, 1 Or 4}
            ' Bit 1 photos, bit 2 screenshots, bit 4 other.
            If (wanted(ContentType) And (1 << (p.ContentType - 1))) = 0 Then Return False
        End If
        If Not String.IsNullOrWhiteSpace(Tags) Then
            Dim asked = Tags.Split(","c).Select(Function(t) t.Trim().ToLowerInvariant())
            If Not p.Tags.Any(Function(t) asked.Contains(t.ToLowerInvariant())) Then Return False
        End If
        Return True
    End Function

    Private Shared Function DistanceKm(lat1 As Double, lng1 As Double, lat2 As Double, lng2 As Double) As Double
        Dim toRad = Math.PI / 180
        Dim a = Math.Sin((lat2 - lat1) * toRad / 2) ^ 2 + Math.Cos(lat1 * toRad) * Math.Cos(lat2 * toRad) * Math.Sin((lng2 - lng1) * toRad / 2) ^ 2
        Return 6371 * 2 * Math.Asin(Math.Sqrt(a))
    End Function
End Class

Public Class Photo
    Public Property PhotoId As String
    Public Property UserId As String
    Public Property OwnerName As String
    Public Property Title As String
    Public Property Latitude As Double
    Public Property Longitude As Double
    Public Property Accuracy As GeoAccuracy
    Public Property DateTaken As Date
    Public Property DateUploaded As Date
    Public Property Views As Integer?
    Public Property Tags As List(Of String)
    Public Property MachineTags As String
    Public Property ContentType As ContentType
    Public Property SafetyLevel As SafetyLevel
    Public Property SmallUrl As String
End Class

Public Class PhotoCollection
    Inherits Collection(Of Photo)

    Public Property Total As Integer
    Public Property Pages As Integer
    Public Property Page As Integer
    Public Property PerPage As Integer
End Class

Public Class FoundUser
    Public Property UserId As String
    Public Property UserName As String
End Class

Public Class Person
    Public Property UserId As String
    Public Property UserName As String
    Public Property RealName As String
    Public Property Gender As String
    Public Property IsPro As Boolean
    Public Property Location As String
    Public Property Description As String
    Public Property PhotosSummary As PersonPhotosSummary
End Class

Public Class PersonPhotosSummary
    Public Property FirstTakenDate As Date
    Public Property PhotoCount As Integer
    Public Property Views As Integer
End Class
