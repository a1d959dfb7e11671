Imports Lordaren.Elevage.Winforms.KryptonToolkit.Forms.Ipg
Imports Lordaren.Winforms.KryptonToolkit.Controls
Imports GallaTor.Winforms.KryptonToolkit.Controls

Public Class VerifCheptelsOctagriTests

    Private Shared Sub Donnees()
        ' Only the three test holders are deleted from Tiers. Two are in 68, one in 67. Anomaly 2
        ' already has status 1.
        Sql("Lordaren", "DELETE FROM CheptelAnoOctagri; DELETE FROM Departement; DELETE FROM Tiers WHERE NumeroTiers IN ('FR68901001', 'FR68902002', 'FR67903003');
            INSERT INTO Departement VALUES (67, 'Bas-Rhin'), (68, 'Haut-Rhin');
            INSERT INTO Tiers (NumeroTiers, Denomination, Commune, CodeOctagri, LienHttpOctagri, EstActifBovins, EstActifOvins) VALUES
              ('FR68901001', 'GAEC A', 'COLMAR', 'OC1', 'https://octagri.example/OC1', 1, 0),
              ('FR68902002', 'EARL B', 'MULHOUSE', 'OC2', NULL, 0, 1),
              ('FR67903003', 'EARL C', 'SAVERNE', 'OC3', NULL, 1, 0);
            INSERT INTO CheptelAnoOctagri (IdAnomalie, NumeroCheptel, DateAnomalie, CodeAnomalie, LibelleAnomalie, Statut) VALUES
              (1, 'FR68901001', '2026-11-02', '012', 'Adresse différente', NULL),
              (2, 'FR68901001', '2026-11-03', '020', 'Espèce absente', 1),
              (3, 'FR68902002', '2026-11-04', '012', 'Adresse différente', NULL),
              (4, 'FR67903003', '2026-11-05', '012', 'Adresse différente', NULL);")
    End Sub

    Private Shared Function Statut(id As Integer) As Object
        ' Opens its own connection, so it reads what the screen actually saved. A NULL status
        ' comes back as DBNull.
        Using cn As New MySqlConnector.MySqlConnection(Configuration.ConfigurationManager.ConnectionStrings("Lordaren").ConnectionString)
            cn.Open()
            Return New MySqlConnector.MySqlCommand("SELECT Statut FROM CheptelAnoOctagri WHERE IdAnomalie = " & id, cn).ExecuteScalar()
        End Using
    End Function

    <Fact>
    Public Sub Search_ByDepartmentAndSpecies_ThenStatusSavedAndOctagriOpened()
        Donnees()
        Dim liens As New List(Of String)
        ' Links the screen opens are collected in liens; the list is detached at 344.
        GallaTor.Common.Navigateur.Enregistrement = liens
        Using f = Ouvrir(Of VerifCheptelsOctagri)("VerifCheptelsOctagri")
            Dim grille = Ctl(Of DataGridView)(f, "dGridCheptels")
            Ctl(Of DepartementSelector)(f, "ctlDepartement").SelectedValue = 68
            Ctl(Of LabeledComboBox)(f, "cmbEspece").SelectedValue = "B"
            Ctl(Of CheckBox)(f, "ckOnlyWithoutStatut").Checked = True
            Ctl(Of Button)(f, "Btn_Rechercher").PerformClick()
            ' Department 68, bovine, without status, leaves one row. Anomaly 2 has a status,
            ' anomaly 3 is on an ovine holder, and anomaly 4 is in 67. That leaves anomaly 1.
            Assert.Equal(1, grille.Rows.Count)
            Assert.Equal("FR 68 901 001", grille.Rows(0).Cells("colCheptelFormatted").Value)
            Assert.True(Ctl(Of Control)(f, "panBoutonsStatut").Visible)

            Ctl(Of Button)(f, "btnMarkExpertise").PerformClick()
            ' Expertise writes status 4 on the selected anomaly 1.
            Assert.Equal(4, Statut(1))
            ' The details, collapsed at first, are opened with their header's arrow.
            Ctl(Of Krypton.Toolkit.KryptonHeaderGroup)(f, "hdrGrDetail").ButtonSpecs(0).PerformClick()
            ' The recorded link is OC1's, the only holder with one.
            Ctl(Of Button)(f, "btnGotoOctagri").PerformClick()

            ' -1, an empty species and the unticked box remove every filter, giving all four
            ' anomalies.
            Ctl(Of DepartementSelector)(f, "ctlDepartement").SelectedValue = -1
            Ctl(Of LabeledComboBox)(f, "cmbEspece").SelectedValue = ""
            Ctl(Of CheckBox)(f, "ckOnlyWithoutStatut").Checked = False
            Ctl(Of Button)(f, "Btn_Rechercher").PerformClick()
            Assert.Equal(4, grille.Rows.Count)
            grille.CurrentCell = grille.Rows(1).Cells("colCheptelFormatted")
            ' Row 1 holds anomaly 1, and clearing sets its status back to NULL.
            Ctl(Of Button)(f, "btnOterStatut").PerformClick()
            Assert.IsType(Of DBNull)(Statut(1))
        End Using
        GallaTor.Common.Navigateur.Enregistrement = Nothing
        Assert.Equal({"https://octagri.example/OC1"}, liens)
    End Sub

    <Fact>
    Public Sub NothingFound_Warns_AndAVanishedRow_CannotTakeAStatus()
        Donnees()
        Dim msgs = Messages()
        Using f = Ouvrir(Of VerifCheptelsOctagri)("VerifCheptelsOctagri")
            Ctl(Of DepartementSelector)(f, "ctlDepartement").SelectedValue = 67
            ' No holder has species "Z". The empty result shows the first message and hides the
            ' status buttons.
            Ctl(Of LabeledComboBox)(f, "cmbEspece").SelectedValue = "Z"
            Ctl(Of Button)(f, "Btn_Rechercher").PerformClick()
            Assert.Equal(0, Ctl(Of DataGridView)(f, "dGridCheptels").Rows.Count)
            Assert.False(Ctl(Of Control)(f, "panBoutonsStatut").Visible)

            Ctl(Of LabeledComboBox)(f, "cmbEspece").SelectedValue = "B"
            Ctl(Of Button)(f, "Btn_Rechercher").PerformClick()
            ' Department 67 bovine loads only anomaly 4. It is deleted after loading, so marking
            ' it "traité" fails with the second message.
            Sql("Lordaren", "DELETE FROM CheptelAnoOctagri WHERE IdAnomalie = 4")
            Ctl(Of Button)(f, "btnMarkTraite").PerformClick()
        End Using
        Assert.Equal({"Fin d'extraction des cheptels en anomalie|Aucun cheptel en anomalie n'a été chargé sur la base des critères choisis.",
                      "Mise à jour du statut en erreur|Une erreur s'est produite lors de la mise à jour du statut de cette ligne."}, msgs)
    End Sub

End Class
