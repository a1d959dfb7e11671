Imports System.Reflection
Imports Lordaren.Elevage.Winforms.KryptonToolkit.Forms.Ipg
Imports GallaTor.Winforms.KryptonToolkit.Controls

''' <summary>
''' Checks the screen that looks up a herd's plant. Each test seeds two herds and the plant history
''' of their communes, types a search, clicks search, and reads which plant panel, name and logos
''' the screen shows. A commune maps to plants over date ranges, and the screen must pick the range
''' that holds today. Link clicks are raised by reflection, and the opened addresses are read back
''' from a list the test installs before the screen opens.
''' </summary>
Public Class ConsultEquaTests

    Private Shared Sub Donnees()
        ' Commune 68066 had plant 1 until the end of 2019 and has plant 2 from 2020 with no end,
        ' so today falls in plant 2's range. Commune 68224, the second herd's, has no plant row at
        ' all.
        Sql("Ede", "DELETE FROM Presence; DELETE FROM Adhesion; DELETE FROM Cheptel; DELETE FROM InfoCheptel;
            DELETE FROM EquarissageCommune; DELETE FROM EquarissageEtablissement;
            INSERT INTO Cheptel VALUES ('FR68001001', 'GAEC A'), ('FR68002002', 'EARL B');
            INSERT INTO InfoCheptel (NumCheptel, CodeInsee, Commune, Departement) VALUES
              ('FR68001001', '68066', 'COLMAR', 68), ('FR68002002', '68224', 'MULHOUSE', 68);
            INSERT INTO EquarissageEtablissement (IdEtablissement, NomEtablissement, SiteWeb, MailResponsable, EstSifdda, EstAtemax) VALUES
              (1, 'ANCIEN', NULL, NULL, TRUE, FALSE), (2, 'ATEMAX EST', 'atemax.example', 'est@atemax.example', FALSE, TRUE);
            INSERT INTO EquarissageCommune VALUES ('68066', 1, '2010-01-01', '2019-12-31'), ('68066', 2, '2020-01-01', NULL);")
    End Sub

    Private Shared Sub Cliquer(link As Control)
        ' Link controls have no PerformClick, so the protected OnClick is invoked to raise Click
        ' as a user's click would.
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(link, {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub Herd_ShowsTodaysPlantOfItsCommune_AndOpensItsLinks()
        Donnees()
        Dim liens As New List(Of String)
        GallaTor.Common.Navigateur.Enregistrement = liens
        Using f = Ouvrir(Of ConsultEqua)("ConsultEqua")
            Ctl(Of TextBox)(f, "txtRecherche").Text = "68001"
            Ctl(Of Button)(f, "btnRecherche").PerformClick()
            Assert.Equal("ATEMAX EST", Ctl(Of LabeledTextBox)(f, "txtNomEquarrisseur").Text)
            Assert.True(Ctl(Of Panel)(f, "panInfoEquarrisseur").Visible)
            ' Plant 1 had the opposite flags, so the two logos also show that the current date
            ' range was chosen.
            Assert.True(Ctl(Of PictureBox)(f, "pic_Atemax").Visible)
            Assert.False(Ctl(Of PictureBox)(f, "pic_Sifdda").Visible)
            Cliquer(Ctl(Of Control)(f, "linkSiteWeb"))
            Cliquer(Ctl(Of Control)(f, "linkMailResponsable"))
        End Using
        ' Cleared before asserting, so a failing assertion here still leaves it reset.
        GallaTor.Common.Navigateur.Enregistrement = Nothing
        Assert.Equal({"http://atemax.example", "mailto:est@atemax.example"}, liens)
    End Sub

    <Fact>
    Public Sub HerdWithoutPlant_OrUnknown_HidesThePlant()
        Donnees()
        Using f = Ouvrir(Of ConsultEqua)("ConsultEqua")
            Dim panel = Ctl(Of Panel)(f, "panInfoEquarrisseur")
            Ctl(Of TextBox)(f, "txtRecherche").Text = "68001"
            Ctl(Of Button)(f, "btnRecherche").PerformClick()
            Assert.True(panel.Visible)
            Ctl(Of TextBox)(f, "txtRecherche").Text = "EARL B"
            Ctl(Of Button)(f, "btnRecherche").PerformClick()
            ' The second herd's commune has no plant, and an unknown search matches no herd. The
            ' panel is made visible again between the two so each hide starts from a shown panel.
            Assert.False(panel.Visible)
            Ctl(Of TextBox)(f, "txtRecherche").Text = "68001"
            Ctl(Of Button)(f, "btnRecherche").PerformClick()
            Ctl(Of TextBox)(f, "txtRecherche").Text = "INCONNU"
            Ctl(Of Button)(f, "btnRecherche").PerformClick()
            Assert.False(panel.Visible)
        End Using
    End Sub

End Class
