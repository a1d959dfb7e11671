' Shows a herd's site on a map: when the herd selector reports a find, the herd's stored X/Y
' coordinates are parsed, the map is centred there and a red marker is added. Each marker also
' gets a list entry whose index keys the saved position and texts, so picking an entry re-centres
' the map and restores them. Markers, list entries and saved data grow together and are cleared
' together. Until the form has loaded, map-type changes are ignored.
Imports System.Globalization
Imports GallaTor.Winforms.KryptonToolkit.Objets
Imports Lordaren.InterServices.Objets
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports Lordaren.Elevage.Objets.Belterex
Imports Lordaren.Elevage.Objets.Belterex.InfoCheptel.CategorieInfo

Namespace Elevage.Winforms.KryptonToolkit.Forms.Ipg
Public NotInheritable Class MapElevage
    Inherits GallaTor.Winforms.KryptonToolkit.Forms.BaseForm

    ''' <summary>
    ''' Overlay that holds every marker; it is attached to the map in the Load handler.
    ''' </summary>
    Private ReadOnly _top As New GMapOverlay
    ''' <summary>
    ''' Set only at the end of Load, so any ValueChanged raised while the combo is filled leaves the
    ''' OpenStreetMap provider from Load in place.
    ''' </summary>
    Private _formLoaded As Boolean
    ''' <summary>
    ''' Keyed by the list box index that Items.Add returns, for example 0 for the first marker and 1
    ''' for the second. Keys line up with list positions only because entries are never removed one
    ''' at a time.
    ''' </summary>
    Private _dicMarks As New Dictionary(Of Integer, MarkData)

    ''' <summary>
    ''' Copy of what the fields showed when the marker was added, so a later list selection can show
    ''' it again.
    ''' </summary>
    Private Class MarkData
        Public Position As PointLatLng
        Public Precision As String
        Public Longitude As String
        Public Latitude As String
    End Class

    Public Sub New(ByVal services As IServiceProvider)
        MyBase.New(services)
        InitializeComponent()
    End Sub

    Private Sub For_Load(ByVal sender As Object, ByVal e As EventArgs) _
        Handles Me.Load
        With MapCtl
            .MapProvider = OpenStreetMapProvider.Instance
            .ShowCenter = False

            ' The zoom range is 9 to 18 and the map starts at the closest level.
            .MinZoom = 9
            .MaxZoom = 18
            .DragButton = MouseButtons.Left
            .Zoom = 18

            .Overlays.Add(_top)
            .Manager.Mode = AccessMode.ServerAndCache
            .ScaleMode = ScaleModes.Fractional
        End With

        Dim _listTypeCarte As New GallaTor.UI.Specialized.IntegerComboItemCollection
        _listTypeCarte.Add(1, "OpenStreet Map")
        _listTypeCarte.Add(2, "Google Map")
        _listTypeCarte.Add(3, "Google Map (Satellite)")
        cmbTypeCarte.Initialize(_listTypeCarte)
        cmbTypeCarte.SelectFirstItem()

        txtNbMarqueurs.Text = "0"
        ResetData()
        _formLoaded = True
    End Sub

    Private Sub Btn_Fermer_Click(sender As Object, e As EventArgs) _
        Handles Btn_Fermer.Click
        Close()
    End Sub

    ''' <summary>
    ''' ResetData runs first but leaves existing markers in place, so each herd found adds one more
    ''' marker to the map.
    ''' </summary>
    Private Sub LocateCheptel()
        ResetData()

        Dim _lon, _lat As Double
        Dim _cheptel As Cheptel = DirectCast(CheptelSelect.Tiers, Cheptel)
        ' A herd without a coordinate reference gets no marker and keeps the reset fields.
        If (_cheptel IsNot Nothing AndAlso _cheptel.InfoCheptel IsNot Nothing AndAlso
            Not String.IsNullOrEmpty(_cheptel.InfoCheptel.CoordoneesLambertReference)) Then

            With _cheptel.InfoCheptel
                ' X and Y are read with either a dot or a comma as decimal separator; if either
                ' cannot be read, the fields stay reset and no marker is added.
                If Not Double.TryParse(If(.CoordoneesLambertX, String.Empty).Replace(",", "."), NumberStyles.Float, CultureInfo.InvariantCulture, _lon) OrElse
                    Not Double.TryParse(If(.CoordoneesLambertY, String.Empty).Replace(",", "."), NumberStyles.Float, CultureInfo.InvariantCulture, _lat) Then
                    Return
                End If

                txtPrecision.Text = .CoordoneesLambertReference
                txtLongitude.Text = .CoordoneesLambertX
                txtLatitude.Text = .CoordoneesLambertY
            End With

            ' X is used as the longitude and Y as the latitude; PointLatLng takes the latitude
            ' first. For example, X "7,75" becomes 7.75 after the comma is swapped for a dot.
            Dim _p = New PointLatLng(_lat, _lon)
            MapCtl.Position = _p
            MapCtl.Zoom = 18

            Dim _tooltipt = _cheptel.NumeroCheptel.Numero + " - " + _cheptel.Denomination

            Dim s = New GMarkerGoogle(_p, GMarkerGoogleType.red) With {.ToolTipText = _tooltipt}
            _top.Markers.Add(s)


            ' Selecting the new entry raises SelectedIndexChanged before the dictionary holds this
            ' index, so that handler does nothing; the fields already show the values.
            Dim anIndex = lboxMarks.Items.Add(_tooltipt)
            lboxMarks.SelectedIndex = anIndex

            Dim aMarkData As New MarkData()
            aMarkData.Position = _p
            aMarkData.Precision = _cheptel.InfoCheptel.CoordoneesLambertReference
            aMarkData.Longitude = txtLongitude.Text
            aMarkData.Latitude = txtLatitude.Text

            ' Dictionary.Add throws on a duplicate key; that is avoided because the dictionary is
            ' emptied only together with the list.
            _dicMarks.Add(anIndex, aMarkData)

            txtNbMarqueurs.Text = _top.Markers.Count.ToString(CultureInfo.InvariantCulture)

            ' ResetData turns marker display off, so it is turned back on here.
            MapCtl.MarkersEnabled = True
            MajAffiche()
        End If
    End Sub

    ''' <summary>
    ''' Remove-all is enabled only while the overlay holds at least one marker.
    ''' </summary>
    Private Sub MajAffiche()
        btnRemoveAllMarks.Enabled = (_top.Markers.Count > 0)
    End Sub

    ''' <summary>
    ''' Clears the search text and the fields, then moves the map to a fixed default point. Markers,
    ''' the list and the saved data stay.
    ''' </summary>
    Private Sub ResetData()
        CheptelSelect.ResetText()
        txtPrecision.Text = "Non disponible"
        txtLongitude.Text = "Non disponible"
        txtLatitude.Text = "Non disponible"

        Dim _lon, _lat As Double
        _lon = 7.7115
        _lat = 48.60863

        Dim _p = New PointLatLng(_lat, _lon)
        MapCtl.Position = _p
        MapCtl.Zoom = 18
        MapCtl.MarkersEnabled = False
        CheptelSelect.Focus()

        MajAffiche()
    End Sub

    Private Sub CmbTypeCarte_ValueChanged(sender As Object, e As EventArgs) Handles cmbTypeCarte.ValueChanged
        If (_formLoaded) Then
            ' Values 1 to 3 match the items added in Load; any other value falls back to
            ' OpenStreetMap.
            Select Case CInt(cmbTypeCarte.SelectedValue)
                Case 1
                    MapCtl.MapProvider = OpenStreetMapProvider.Instance
                Case 2
                    MapCtl.MapProvider = GoogleMapProvider.Instance
                Case 3
                    MapCtl.MapProvider = GoogleSatelliteMapProvider.Instance
                Case Else
                    MapCtl.MapProvider = OpenStreetMapProvider.Instance
            End Select
        End If
    End Sub

    Private Sub CheptelSelect_NouvelleRecherche(sender As Object, e As EventArgs) Handles CheptelSelect.NouvelleRecherche
        ResetData()
    End Sub

    Private Sub CheptelSelect_RechercheNonTrouve(sender As Object, e As EventArgs) Handles CheptelSelect.RechercheNonTrouve
        ResetData()
    End Sub

    Private Sub CheptelSelect_RechercheTrouve(sender As Object, e As EventArgs) Handles CheptelSelect.RechercheTrouve
        LocateCheptel()
    End Sub

    ''' <summary>
    ''' Markers, list entries and saved data are cleared together so the list indices used as keys
    ''' start again from 0.
    ''' </summary>
    Private Sub BtnRemoveAllMarks_Click(sender As Object, e As EventArgs) Handles btnRemoveAllMarks.Click
        _top.Markers.Clear()

        txtNbMarqueurs.Text = "0"
        lboxMarks.Items.Clear()
        _dicMarks.Clear()
        MajAffiche()
    End Sub

    Private Sub LboxMarks_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lboxMarks.SelectedIndexChanged
        ' The index is -1 when nothing is selected; it is never a key, so the map and fields stay
        ' unchanged.
        Dim index = lboxMarks.SelectedIndex
        If _dicMarks.ContainsKey(index) Then
            Dim aMarkData = _dicMarks(index)

            MapCtl.Position = aMarkData.Position
            MapCtl.Zoom = 18

            txtPrecision.Text = aMarkData.Precision
            txtLongitude.Text = aMarkData.Longitude
            txtLatitude.Text = aMarkData.Latitude
        End If
    End Sub

End Class
End Namespace
