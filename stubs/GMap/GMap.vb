' Stand-in for GMap.NET (the map control for Windows Forms, not served for net48 here): a control that
' keeps its provider, position, zoom, overlays and markers, and paints the markers (Web Mercator
' projection around the position) on a blank surface. No tile server is called and nothing is cached.
Imports System.Collections.ObjectModel

Namespace GMap.NET

    ''' <summary>A point given by its latitude and longitude, in degrees.</summary>
    Public Structure PointLatLng
        Public Sub New(lat As Double, lng As Double)
            Me.Lat = lat
            Me.Lng = lng
        End Sub

        Public Property Lat As Double
        Public Property Lng As Double
    End Structure

    ''' <summary>Where map tiles would come from (kept; no tile is fetched).</summary>
    Public Enum AccessMode
        ServerOnly
        ServerAndCache
        CacheOnly
    End Enum

    Public Enum MouseWheelZoomType
        MousePositionAndCenter
        MousePositionWithoutCenter
        ViewCenter
    End Enum

End Namespace

Namespace GMap.NET.MapProviders

    ''' <summary>A kind of map; only its name is used here.</summary>
    Public MustInherit Class GMapProvider
        Public MustOverride ReadOnly Property Name As String

        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class

    Public NotInheritable Class OpenStreetMapProvider
        Inherits GMapProvider

        Public Shared ReadOnly Instance As New OpenStreetMapProvider

        Public Overrides ReadOnly Property Name As String = "OpenStreetMap"
    End Class

    Public NotInheritable Class GoogleMapProvider
        Inherits GMapProvider

        Public Shared ReadOnly Instance As New GoogleMapProvider

        Public Overrides ReadOnly Property Name As String = "GoogleMap"
    End Class

    Public NotInheritable Class GoogleSatelliteMapProvider
        Inherits GMapProvider

        Public Shared ReadOnly Instance As New GoogleSatelliteMapProvider

        Public Overrides ReadOnly Property Name As String = "GoogleSatelliteMap"
    End Class

End Namespace

Namespace GMap.NET.WindowsForms

    Public Enum HelperLineOptions
        DontShow
        ShowAlways
        ShowOnModifierKey
    End Enum

    Public Enum ScaleModes
        [Integer]
        Fractional
    End Enum

    ''' <summary>The tile manager's settings.</summary>
    Public Class GMapManager
        Public Property Mode As AccessMode
    End Class

    ''' <summary>Something drawn at a point of the map.</summary>
    Public MustInherit Class GMapMarker

        Protected Sub New(position As PointLatLng)
            Me.Position = position
        End Sub

        Public Property Position As PointLatLng
        Public Property ToolTipText As String

        ''' <summary>Draws the marker whose point falls on pixel <paramref name="p"/>.</summary>
        Public MustOverride Sub OnRender(g As Graphics, p As Point)
    End Class

    ''' <summary>A layer of markers.</summary>
    Public Class GMapOverlay

        Public Sub New()
            Me.New(String.Empty)
        End Sub

        Public Sub New(id As String)
            Me.Id = id
        End Sub

        Public ReadOnly Property Id As String
        Public ReadOnly Property Markers As New ObservableCollection(Of GMapMarker)
    End Class

    ''' <summary>The map: keeps provider, position, zoom and overlays, and draws the markers.</summary>
    Public Class GMapControl
        Inherits UserControl

        Private _Position As PointLatLng
        Private _Zoom As Double
        Private _MarkersEnabled As Boolean = True
        Private _MapProvider As MapProviders.GMapProvider

        Public Sub New()
            DoubleBuffered = True
            AddHandler Overlays.CollectionChanged, Sub(s, e)
                                                       For Each o As GMapOverlay In If(e.NewItems, New List(Of GMapOverlay))
                                                           AddHandler o.Markers.CollectionChanged, Sub() Invalidate()
                                                       Next
                                                       Invalidate()
                                                   End Sub
        End Sub

        Public ReadOnly Property Overlays As New ObservableCollection(Of GMapOverlay)
        ''' <summary>
        ''' GMap.NET hands every control the one shared GMaps.Instance manager, so its Mode holds
        ''' for all maps; here each control gets its own GMapManager, and nothing reads its Mode.
        ''' </summary>
        Public ReadOnly Property Manager As New GMapManager

        Public Property MapProvider As MapProviders.GMapProvider
            Get
                Return _MapProvider
            End Get
            Set(value As MapProviders.GMapProvider)
                _MapProvider = value
                Invalidate()
            End Set
        End Property

        Public Property Position As PointLatLng
            Get
                Return _Position
            End Get
            Set(value As PointLatLng)
                _Position = value
                Invalidate()
            End Set
        End Property

        Public Property Zoom As Double
            Get
                Return _Zoom
            End Get
            Set(value As Double)
                ' GMap.NET clamps Zoom to MinZoom and MaxZoom; this stub keeps any value, so those
                ' two limits change nothing here.
                _Zoom = value
                Invalidate()
            End Set
        End Property

        Public Property MarkersEnabled As Boolean
            Get
                Return _MarkersEnabled
            End Get
            Set(value As Boolean)
                _MarkersEnabled = value
                Invalidate()
            End Set
        End Property

        Public Property MinZoom As Integer
        Public Property MaxZoom As Integer
        Public Property ShowCenter As Boolean = True
        Public Property DragButton As MouseButtons = MouseButtons.Right
        Public Property ScaleMode As ScaleModes
        ''' <summary>
        ''' Kept only: GMap.NET rotates the map by Bearing, while this stub's painting and
        ''' FromLatLngToLocal ignore it.
        ''' </summary>
        Public Property Bearing As Single
        Public Property CanDragMap As Boolean
        Public Property EmptyTileColor As Color = Color.Navy
        Public Property GrayScaleMode As Boolean
        Public Property HelperLineOption As HelperLineOptions
        Public Property LevelsKeepInMemory As Integer
        Public Property MouseWheelZoomEnabled As Boolean
        Public Property MouseWheelZoomType As MouseWheelZoomType
        Public Property NegativeMode As Boolean
        Public Property PolygonsEnabled As Boolean
        Public Property RetryLoadTile As Integer
        Public Property RoutesEnabled As Boolean
        Public Property SelectedAreaFillColor As Color
        Public Property ShowTileGridLines As Boolean

        ''' <summary>The pixel of the control where <paramref name="p"/> falls (Web Mercator, 256-pixel tiles).</summary>
        Public Function FromLatLngToLocal(p As PointLatLng) As Point
            Dim centre As PointF = Projeter(_Position)
            Dim pt As PointF = Projeter(p)
            ' GMap.NET returns a GPoint here; this stub gives a System.Drawing.Point, rounded to
            ' whole pixels.
            Return New Point(CInt(Math.Round(Width / 2 + pt.X - centre.X)), CInt(Math.Round(Height / 2 + pt.Y - centre.Y)))
        End Function

        Private Function Projeter(p As PointLatLng) As PointF
            Dim taille As Double = 256 * Math.Pow(2, _Zoom)
            Dim sinLat As Double = Math.Sin(Math.Max(-85.05112878, Math.Min(85.05112878, p.Lat)) * Math.PI / 180)
            Return New PointF(CSng((p.Lng + 180) / 360 * taille),
                              CSng((0.5 - Math.Log((1 + sinLat) / (1 - sinLat)) / (4 * Math.PI)) * taille))
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            e.Graphics.Clear(Color.WhiteSmoke)
            e.Graphics.DrawString(String.Format("{0} - zoom {1} - {2:0.00000}, {3:0.00000}", _MapProvider, _Zoom, _Position.Lat, _Position.Lng),
                                  Font, Brushes.Gray, 4, 4)
            If ShowCenter Then e.Graphics.DrawEllipse(Pens.Gray, Width \ 2 - 3, Height \ 2 - 3, 6, 6)
            If Not _MarkersEnabled Then Return
            For Each o As GMapOverlay In Overlays
                For Each m As GMapMarker In o.Markers
                    m.OnRender(e.Graphics, FromLatLngToLocal(m.Position))
                Next
            Next
        End Sub

    End Class

End Namespace

Namespace GMap.NET.WindowsForms.Markers

    Public Enum GMarkerGoogleType
        none
        red
        green
        blue
        yellow
    End Enum

    ''' <summary>A pin of one colour, with its tooltip written beside it.</summary>
    Public Class GMarkerGoogle
        Inherits GMapMarker

        Public Sub New(p As PointLatLng, type As GMarkerGoogleType)
            MyBase.New(p)
            Me.Type = type
        End Sub

        Public ReadOnly Property Type As GMarkerGoogleType

        ''' <summary>
        ''' GMap.NET draws a pin bitmap and shows ToolTipText only as its ToolTipMode asks, on
        ''' mouse-over by default; this stub fills a triangle and a circle in the type's colour and
        ''' writes any non-empty tooltip on every paint.
        ''' </summary>
        Public Overrides Sub OnRender(g As Graphics, p As Point)
            Dim couleur As Color = If(Type = GMarkerGoogleType.none, Color.Red, Color.FromName(Type.ToString()))
            Using b As New SolidBrush(couleur)
                g.FillPolygon(b, {New Point(p.X, p.Y), New Point(p.X - 6, p.Y - 12), New Point(p.X + 6, p.Y - 12)})
                g.FillEllipse(b, p.X - 8, p.Y - 26, 16, 16)
            End Using
            If Not String.IsNullOrEmpty(ToolTipText) Then g.DrawString(ToolTipText, SystemFonts.DefaultFont, Brushes.Black, p.X + 10, p.Y - 24)
        End Sub
    End Class

End Namespace
