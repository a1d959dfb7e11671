Imports Lordaren.Elevage.Winforms.KryptonToolkit.Forms.Ipg
Imports GallaTor.Winforms.KryptonToolkit.Controls
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms

Public Class MapElevageTests

    ''' <summary>
    ''' Fills the search box and clicks search; in this test each call names one herd and adds at
    ''' most one marker to overlay 0.
    ''' </summary>
    Private Shared Sub Chercher(f As Form, texte As String)
        Ctl(Of TextBox)(f, "txtRecherche").Text = texte
        Ctl(Of Button)(f, "btnRecherche").PerformClick()
    End Sub

    <Fact>
    Public Sub Herds_AreMarkedAtTheirCoordinates_ListedAndRemoved()
        ' Five herds: 68001 and 68002 have dot-decimal coordinates, 68003 has none, 68004 has them
        ' written with commas, and 68005 has a latitude but no longitude.
        Sql("Ede", "DELETE FROM Presence; DELETE FROM Adhesion; DELETE FROM Cheptel; DELETE FROM InfoCheptel;
            INSERT INTO Cheptel VALUES ('FR68001001', 'GAEC A'), ('FR68002002', 'EARL B'), ('FR68003003', 'EARL C'), ('FR68004004', 'EARL D'), ('FR68005005', 'EARL E');
            INSERT INTO InfoCheptel VALUES ('FR68001001', '68224', 'MULHOUSE', 68, 'Bâtiment', '7.3359', '47.7508'),
              ('FR68002002', '68066', 'COLMAR', 68, 'Entrée', '7.3585', '48.0794'),
              ('FR68003003', '68066', 'COLMAR', 68, NULL, NULL, NULL),
              ('FR68004004', '68066', 'COLMAR', 68, 'Pré', '7,3601', '48,0812'), ('FR68005005', '68066', 'COLMAR', 68, 'Cour', NULL, '48.08');")
        Using f = Ouvrir(Of MapElevage)("MapElevage")
            Dim map = Ctl(Of GMapControl)(f, "MapCtl")
            Dim liste = Ctl(Of ListBox)(f, "lboxMarks")
            Dim supprimer = Ctl(Of Button)(f, "btnRemoveAllMarks")
            ' With no marker yet, the remove-all button starts disabled; it goes back to that
            ' state once every marker is removed at the end.
            Assert.False(supprimer.Enabled)

            Chercher(f, "68001")
            Chercher(f, "68002")
            Assert.Equal(2, map.Overlays(0).Markers.Count)
            Assert.True(map.MarkersEnabled)
            ' The map centres on the herd just added, here FR68002002 at 48.0794, 7.3585.
            Assert.Equal(48.0794, map.Position.Lat)
            Assert.Equal(7.3585, map.Position.Lng)
            Assert.Equal("2", Ctl(Of LabeledTextBox)(f, "txtNbMarqueurs").Text)
            Assert.Equal({"FR68001001 - GAEC A", "FR68002002 - EARL B"}, liste.Items.Cast(Of Object).Select(Function(i) i.ToString()).ToArray())

            ' Picking a list entry recentres the map on that herd and shows its stored text, so
            ' the longitude reads 7.3359 exactly as in the table.
            liste.SelectedIndex = 0
            Assert.Equal(47.7508, map.Position.Lat)
            Assert.Equal("Bâtiment", Ctl(Of LabeledTextBox)(f, "txtPrecision").Text)
            Assert.Equal("7.3359", Ctl(Of LabeledTextBox)(f, "txtLongitude").Text)

            ' A herd without coordinates adds no marker and hides the others.
            Chercher(f, "68003")
            Assert.Equal("Non disponible", Ctl(Of LabeledTextBox)(f, "txtLatitude").Text)
            Assert.Equal(2, map.Overlays(0).Markers.Count)
            Assert.False(map.MarkersEnabled)
            ' Coordinates written with a comma are marked; a herd missing one adds no marker.
            Chercher(f, "68004")
            Assert.Equal(48.0812, map.Position.Lat)
            Chercher(f, "68005")
            Assert.Equal("Non disponible", Ctl(Of LabeledTextBox)(f, "txtLatitude").Text)
            ' The comma values of 68004 parse to 48.0812 and add a third marker; 68005, lacking a
            ' longitude, leaves the count at 3.
            Assert.Equal(3, map.Overlays(0).Markers.Count)

            ' Value 3 selects the Google satellite provider and value 1 OpenStreetMap; the
            ' provider instances are compared by reference.
            Ctl(Of LabeledComboBox)(f, "cmbTypeCarte").SelectedValue = 3
            Assert.Same(GoogleSatelliteMapProvider.Instance, map.MapProvider)
            Ctl(Of LabeledComboBox)(f, "cmbTypeCarte").SelectedValue = 1
            Assert.Same(OpenStreetMapProvider.Instance, map.MapProvider)

            ' Removing all markers clears the overlay, the list and the count, and disables the
            ' button again.
            supprimer.PerformClick()
            Assert.Equal(0, map.Overlays(0).Markers.Count)
            Assert.Equal(0, liste.Items.Count)
            Assert.Equal("0", Ctl(Of LabeledTextBox)(f, "txtNbMarqueurs").Text)
            Assert.False(supprimer.Enabled)
        End Using
    End Sub

End Class
