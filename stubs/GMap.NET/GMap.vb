' Plain stand-in for the GMap.NET map control, which is a map renderer with online tiles and is not
' rebuilt here. It keeps the position, zoom and overlays that GetGeoForm sets, and paints the
' overlays' polygons as lines and their markers as dots on a blank background, by a linear mapping
' of the current view. No tiles, no network.
Imports System.Collections.ObjectModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace GMap.NET

    Public Structure PointLatLng
        Public Property Lat As Double
        Public Property Lng As Double

        Public Sub New(lat As Double, lng As Double)
            Me.Lat = lat
            Me.Lng = lng
        End Sub
    End Structure

    Public Enum MapType
        BingMap
    End Enum

    Public Enum AccessMode
        ServerAndCache
    End Enum

    ''' <summary>The map manager; it only keeps the tile access mode, as no tiles are loaded.</summary>
    Public Class GMaps
        Public Property Mode As AccessMode
    End Class

End Namespace

Namespace GMap.NET.WindowsForms

    Public Class GMapControl
        Inherits UserControl

        Public Property MapType As GMap.NET.MapType
        Public Property MinZoom As Integer
        Public Property MaxZoom As Integer
        Public Property Zoom As Double
        Public Property Position As GMap.NET.PointLatLng
        Public Property DragButton As MouseButtons
        Public Property CanDragMap As Boolean
        Public ReadOnly Property Manager As New GMap.NET.GMaps
        Public ReadOnly Property Overlays As New Collection(Of GMapOverlay)

        ''' <summary>Centres the view on the markers of the overlay with this id.</summary>
        Public Function ZoomAndCenterMarkers(overlayId As String) As Boolean
            Dim points = Overlays.Where(Function(o) o.Id = overlayId).SelectMany(Function(o) o.Markers).Select(Function(m) m.Position).ToList()
            If points.Count = 0 Then Return False
            Position = New GMap.NET.PointLatLng((points.Min(Function(p) p.Lat) + points.Max(Function(p) p.Lat)) / 2, (points.Min(Function(p) p.Lng) + points.Max(Function(p) p.Lng)) / 2)
            Invalidate()
            Return True
        End Function

        ''' <summary>Screen point of a coordinate: 256 pixels span the world at zoom 0, as on a tile map.</summary>
        Private Function ToLocal(p As GMap.NET.PointLatLng) As PointF
            Dim scale As Double = 256 * Math.Pow(2, Zoom) / 360
            Return New PointF(CSng(Width / 2 + (p.Lng - Position.Lng) * scale), CSng(Height / 2 - (p.Lat - Position.Lat) * scale))
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            For Each overlay In Overlays
                For Each polygon In overlay.Polygons
                    If polygon.Points.Count > 1 Then e.Graphics.DrawPolygon(If(polygon.Stroke, Pens.Black), polygon.Points.Select(AddressOf ToLocal).ToArray())
                Next
                For Each marker In overlay.Markers
                    Dim p = ToLocal(marker.Position)
                    e.Graphics.FillEllipse(If(TypeOf marker Is Markers.GMapMarkerGoogleRed, Brushes.Red, Brushes.Black), p.X - 3, p.Y - 3, 6, 6)
                Next
            Next
        End Sub
    End Class

    Public Class GMapOverlay
        Public ReadOnly Property Control As GMapControl
        Public ReadOnly Property Id As String
        Public ReadOnly Property Markers As New Collection(Of GMapMarker)
        Public ReadOnly Property Polygons As New Collection(Of GMapPolygon)

        Public Sub New(control As GMapControl, id As String)
            Me.Control = control
            Me.Id = id
        End Sub
    End Class

    Public Class GMapPolygon
        Public ReadOnly Property Points As List(Of GMap.NET.PointLatLng)
        Public ReadOnly Property Name As String
        Public Property Fill As Brush
        Public Property Stroke As Pen

        Public Sub New(points As List(Of GMap.NET.PointLatLng), name As String)
            Me.Points = New List(Of GMap.NET.PointLatLng)(points)
            Me.Name = name
        End Sub
    End Class

    Public MustInherit Class GMapMarker
        Public Property Position As GMap.NET.PointLatLng

        Protected Sub New(position As GMap.NET.PointLatLng)
            Me.Position = position
        End Sub
    End Class

End Namespace

Namespace GMap.NET.WindowsForms.Markers

    Public Class GMapMarkerGoogleRed
        Inherits GMapMarker

        Public Sub New(position As GMap.NET.PointLatLng)
            MyBase.New(position)
        End Sub
    End Class

    Public Class GMapMarkerCross
        Inherits GMapMarker

        Public Sub New(position As GMap.NET.PointLatLng)
            MyBase.New(position)
        End Sub
    End Class

End Namespace
