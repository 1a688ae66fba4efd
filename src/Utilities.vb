' Plain data holders for map searches. SubGrid keeps a bounding box as its four edge coordinates,
' and SearchCriteria bundles one named query with its area, tiling, range and box size, so the
' location tool can keep it in its batch list and later write it back into the form.
Imports FlickrNet
Imports System
Imports System.Xml.XPath
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports DotSpatial.Data
Imports DotSpatial.Topology
Imports System.Windows.Forms

#Region "GlobalSearch Class"
Public Class SubGrid

    ''' <summary>
    ''' Corners of the current search grid.
    ''' </summary>
	Public Property toplat As Double
    Public Property bottomlat As Double
    Public Property rightlong As Double
    Public Property leftlong As Double
End Class

Public Class SearchCriteria
    Public Property queryname As String
    Public Property tilesize As Integer
    Public Property startwith As Integer
    Public Property endwith As Integer
    Public Property area As SubGrid
	Public Property bboxwidth As Double
	Public Property bboxheight As Double
	''' <summary>
	''' When True, the location tool unchecks its width and height checkbox on reload; when False,
	''' it checks it.
	''' </summary>
	Public Property WidthHeightUnchecked As Boolean
End Class

#End Region
