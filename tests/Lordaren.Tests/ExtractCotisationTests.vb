Imports GallaTor.Objets.References
Imports GallaTor.UI.Core
Imports GallaTor.Winforms.KryptonToolkit.Controls
Imports Krypton.Toolkit
Imports Lordaren.Facturation.Winforms.KryptonToolkit.Forms.GestionCotisation
Imports Lordaren.InterServices.Objets
Imports Lordaren.Winforms.KryptonToolkit.Controls

''' <summary>
''' UI tests of the ExtractCotisation screen. Each test reseeds the Ede and Lordaren databases
''' through Donnees, drives the form's controls the way a user would, then checks the grid and the
''' rows written to Lordaren.
''' </summary>
Public Class ExtractCotisationTests

    ''' <summary>
    ''' A bovine type of EDE67 for 2026 (departments 67 and 68) billing the cattle at 1.50 and the
    ''' movements at 0.40; three member herds: two without a dairy category (HCP), one CPL.
    ''' </summary>
    Private Shared Sub Donnees()
        ' The list Messages returns is not kept here; tests that check messages call it again
        ' themselves. Yes is preset as the stored answer to UserMessage questions, so
        ' confirmations go through without a dialog.
        Messages()
        UserMessage.ReponseEnregistree = UserMessageResponse.Yes
        ' All three herds have open memberships, and only FR67011011 has cattle and addresses. Its
        ' bovine born in 2021 left on 2025-06-01. Of its two addresses the grid shows STRASBOURG
        ' (type F), not ILLKIRCH (type C). FR68013013 has no address, so its commune comes out
        ' empty. INSERT IGNORE lets herds and bovines from earlier runs stand.
        Sql("Ede", "DELETE FROM Presence WHERE NumCheptel IN ('FR67011011', 'FR67012012', 'FR68013013');
            DELETE FROM Adhesion; DELETE FROM CategorieCheptel; DELETE FROM AdresseCheptel;
            INSERT IGNORE INTO Cheptel VALUES ('FR67011011', 'GAEC A'), ('FR67012012', 'EARL B'), ('FR68013013', 'SCEA C');
            INSERT IGNORE INTO Bovin (NumBovin, Sexe, Race, DateNaissance) VALUES ('FR6701101101', 'F', '56', '2020-01-01'), ('FR6701101102', 'F', '56', '2021-01-01');
            INSERT INTO Adhesion (NumCheptel, DateDebut, DateFin, DateCloture) VALUES
              ('FR67011011', '2010-01-01', NULL, '2000-12-31'), ('FR67012012', '2010-01-01', NULL, '2000-12-31'), ('FR68013013', '2010-01-01', NULL, '2000-12-31');
            INSERT INTO Presence (NumCheptel, NumBovin, DateEntree, CauseEntree, DateSortie, CauseSortie) VALUES
              ('FR67011011', 'FR6701101101', '2020-01-01', 'N', NULL, NULL), ('FR67011011', 'FR6701101102', '2021-01-01', 'N', '2025-06-01', 'B');
            INSERT INTO CategorieCheptel VALUES ('FR67012012', 'CPL');
            INSERT INTO AdresseCheptel (NumCheptel, TypeAdresse, Destinataire1, AdresseVoie, CodePostal, Commune) VALUES
              ('FR67011011', 'F', 'GAEC A', '1 rue Haute', '67100', 'STRASBOURG'), ('FR67011011', 'C', 'GAEC A', '2 rue Basse', '67200', 'ILLKIRCH');")
        ' Articles, editions and invoices are deleted before the fees and types they refer to.
        ' Type 1 counts the LB mode at tariff 901 and the SMVT mode at tariff 902. Its department
        ' selection is AL, and that takes in herds of both 67 and 68.
        Sql("Lordaren", "DELETE FROM CotisationArticle; DELETE FROM EditionFacture; DELETE FROM Facture WHERE IdCotisation IS NOT NULL; DELETE FROM Cotisation;
            DELETE FROM TypeCotisationArticle; DELETE FROM TypeCotisation; DELETE FROM TarifArticle WHERE CodeOrganisme = 'EDE67';
            INSERT IGNORE INTO Organisme (IdOrganisme, LibelleCourt) VALUES ('EDE67', 'CA67');
            INSERT INTO TarifArticle (IdTarifArticle, CodeOrganisme, LibelleReference, PrixHT, DateDebut) VALUES (901, 'EDE67', 'Bovin', 1.50, '2020-01-01'), (902, 'EDE67', 'Mouvement', 0.40, '2020-01-01');
            INSERT INTO TypeCotisation (IdTypeCotisation, Annee, CodeOrganisme, CodeEspece, Libelle, CodeModeSelection, CodeDepartementSelection) VALUES
              (1, 2026, 'EDE67', 'BO', 'Cotisation IPG bovins', 'LB', 'AL');
            INSERT INTO TypeCotisationArticle (IdTypeCotisation, CodeModeDecompte, CodeTarifArticle) VALUES (1, 'LB', 901), (1, 'SMVT', 902);")
    End Sub

    ''' <summary>
    ''' Opens the screen on the filters of the seeded types (2026, EDE67, bovines). DoEvents lets
    ''' the handlers queued by these changes run before the test acts on the form.
    ''' </summary>
    Private Shared Function Ecran() As ExtractCotisation
        Dim f = Ouvrir(Of ExtractCotisation)("ExtractCotisation")
        Ctl(Of AnneeSelector)(f, "ctlAnnee").Annee = New Annee(2026)
        Ctl(Of OrganismeSelector)(f, "ctlOrganisme").Organisme = Organisme.GetOrganisme("EDE67")
        Ctl(Of LabeledComboBox)(f, "cmbEspece").SelectedValue = "BO"
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>
    ''' Builds one "NumTiers Commune" string per grid row. An empty commune cell gives an empty
    ''' string, which is why expected values such as "FR68013013 " end in a space.
    ''' </summary>
    Private Shared Function Lignes(f As Form) As String()
        Return Ctl(Of DataGridView)(f, "dGrid_Cotisations").Rows.Cast(Of DataGridViewRow).
            Select(Function(r) CStr(r.Cells("NumTiers").Value) & " " & CStr(r.Cells("CommuneDataGridViewTextBoxColumn").Value)).ToArray()
    End Function

    <Fact>
    Public Sub Extraire_Supprimer_FromTheMenu()
        Donnees()
        Using f = Ecran()
            ' Only the HCP category is ticked. EARL B (CPL) is therefore left out, while GAEC A
            ' and SCEA C, one in each department, are extracted.
            Ctl(Of KryptonCheckBox)(f, "Ck_ElevHCP").Checked = True
            Ctl(Of LabeledComboBox)(f, "cmbDepartement").SelectedValue = "AL"
            Ctl(Of KryptonButton)(f, "btnExtract").PerformClick()
            Assert.Equal({"FR67011011 STRASBOURG", "FR68013013 "}, Lignes(f))
            ' 1.8 is 1.50 HT at the cattle tariff plus 20 % VAT, with no movement billed.
            Assert.Equal(1.8D, CDec(Valeur("Lordaren", "SELECT MontantTotal FROM Facture f JOIN Cotisation c ON c.IdCotisation = f.IdCotisation WHERE c.NumeroTiers = 'FR67011011'")))

            ' Every fee invoice is marked as edited, so the deletion must also remove
            ' EditionFacture rows, as the final count checks.
            Sql("Lordaren", "INSERT INTO EditionFacture (IdFacture, CodeModele, Rang, DateHeureEdition) SELECT IdFacture, 'BONC', 1, NOW() FROM Facture WHERE IdCotisation IS NOT NULL")

            ' Rows ticked, then a species with no type: the grid empties and nothing can be deleted.
            Ctl(Of MultiSelect)(f, "MultiSelectCheptels").PerformSelectAll()
            ' OC has no seeded type. The reload drops the rows ticked just before, and the delete
            ' button stays disabled.
            Ctl(Of LabeledComboBox)(f, "cmbEspece").SelectedValue = "OC"
            Assert.Empty(Lignes(f))
            Assert.False(Ctl(Of KryptonButton)(f, "btnSupprimer").Enabled)
            ' Switching back to BO reloads the two fees from the database, so they are ticked
            ' again before deleting.
            Ctl(Of LabeledComboBox)(f, "cmbEspece").SelectedValue = "BO"
            Assert.Equal(2, Lignes(f).Length)

            Ctl(Of MultiSelect)(f, "MultiSelectCheptels").PerformSelectAll()
            Ctl(Of KryptonButton)(f, "btnSupprimer").PerformClick()
            Assert.Empty(Lignes(f))
        End Using
        ' These checks run after the form is disposed. They show that the deletion removed the
        ' fees, their invoices and the edition rows alike.
        Assert.Equal(0L, Valeur("Lordaren", "SELECT COUNT(*) FROM Cotisation"))
        Assert.Equal(0L, Valeur("Lordaren", "SELECT COUNT(*) FROM Facture WHERE IdCotisation IS NOT NULL"))
        Assert.Equal(0L, Valeur("Lordaren", "SELECT COUNT(*) FROM EditionFacture"))
    End Sub

    <Fact>
    Public Sub ExtraireCheptel_TheAmountIsTheTariffTimesTheHerdsFigures()
        Donnees()
        ' Two bovines present since 2022 and 2023 are added. With the one born in 2020 that makes
        ' three present, and the one that left in 2025 is not counted. The StatTypeNotif row
        ' supplies the 40 paper movements. Of the three tags, the two delivered in 2025 count and
        ' the one of December 2024 does not.
        Sql("Ede", "DELETE FROM StatTypeNotif WHERE NumCheptel = 'FR67011011'; DELETE FROM Boucle WHERE NumCheptel = 'FR67011011';
            INSERT IGNORE INTO Bovin (NumBovin, Sexe, Race, DateNaissance) VALUES ('FR6701101103', 'F', '56', '2022-01-01'), ('FR6701101104', 'M', '56', '2023-01-01');
            INSERT INTO Presence (NumCheptel, NumBovin, DateEntree, CauseEntree) VALUES ('FR67011011', 'FR6701101103', '2022-01-01', 'N'), ('FR67011011', 'FR6701101104', '2023-01-01', 'N');
            INSERT INTO StatTypeNotif VALUES ('FR67011011', 2025, 40, 10, 0);
            INSERT INTO Boucle (NumBoucle, NumCheptel, TypeBoucle, Technologie, DateLivraison) VALUES
              ('FR6701101191', 'FR67011011', '4', 'CONV', '2025-03-01'), ('FR6701101192', 'FR67011011', '4', 'HDX', '2025-05-01'), ('FR6701101193', 'FR67011011', '4', 'CONV', '2024-12-01');")
        ' Type 2 adds movement billing and the electronic notification discount. FIXE takes its
        ' quantity from QuantiteFixe (2). The other modes have QuantiteFixe 0 and take their
        ' quantities from the herd's figures.
        Sql("Lordaren", "INSERT INTO TarifArticle (IdTarifArticle, CodeOrganisme, LibelleReference, PrixHT, DateDebut) VALUES
              (903, 'EDE67', 'Forfait', 12.50, '2020-01-01'), (904, 'EDE67', 'Bovin', 1.20, '2020-01-01'), (905, 'EDE67', 'Mouvement', 0.50, '2020-01-01'), (906, 'EDE67', 'Boucle', 0.25, '2020-01-01'),
              (907, 'EDE67', 'Remise notification électronique', -0.20, '2020-01-01');
            INSERT INTO TypeCotisation (IdTypeCotisation, Annee, CodeOrganisme, CodeEspece, Libelle, CodeModeSelection, CodeDepartementSelection, AvecFactMouvements, AvecRemiseNotifElectronique) VALUES
              (2, 2026, 'EDE67', 'BO', 'Cotisation GDS bovins', 'LB', 'AL', 1, 1);
            INSERT INTO TypeCotisationArticle (IdTypeCotisation, CodeModeDecompte, CodeTarifArticle, QuantiteFixe) VALUES (2, 'FIXE', 903, 2), (2, 'NBBO', 904, 0), (2, 'SMVT', 905, 0), (2, 'BNAI', 906, 0), (2, 'LBRE', 907, 0);")
        Using f = Ecran()
            ' Two types now share 2026, EDE67 and BO, so type 2 is chosen explicitly.
            Ctl(Of LabeledComboBox)(f, "cmbTypeCotisation").SelectedValue = 2
            ' The herd number is typed into the TextBox inside the TiersSelector. Single throws if
            ' that control holds anything other than exactly one TextBox.
            Ctl(Of TiersSelector)(f, "ctlSaisieCheptel").Controls.OfType(Of TextBox).Single().Text = "FR67011011"
            Ctl(Of KryptonButton)(f, "btnExtractCheptel").PerformClick()
            Assert.Equal({"FR67011011 STRASBOURG"}, Lignes(f))
        End Using
        ' 2 x 12.50 + 3 bovines x 1.20 + 40 paper movements x 0.50 + 2 tags delivered in 2025 x 0.25 - the type's discount 3 x 0.20 = 48.50 HT, with 20 % VAT
        Assert.Equal(58.2D, CDec(Valeur("Lordaren", "SELECT MontantTotal FROM Facture f JOIN Cotisation c ON c.IdCotisation = f.IdCotisation WHERE c.IdTypeCotisation = 2")))
    End Sub

    <Fact>
    Public Sub Visualiser_TheChangeKeptOnClosingComesBackToTheList()
        Donnees()
        ' Messages are collected from here on and checked after the form closes.
        Dim msgs = Messages()
        Using f = Ecran()
            Ctl(Of KryptonCheckBox)(f, "Ck_ElevHCP").Checked = True
            Ctl(Of LabeledComboBox)(f, "cmbDepartement").SelectedValue = "AL"
            Ctl(Of KryptonButton)(f, "btnExtract").PerformClick()
            ' The callback is registered before the btnVisualiser click that opens MajCotisation.
            ' It edits the commune, and ValidateChildren pushes the text into the binding. Closing
            ' then asks to save, and the preset Yes accepts.
            QuandOuvert(Of MajCotisation)(Sub(m)
                                               Ctl(Of LabeledTextBox)(m, "txtCommune").Text = "COLMAR"
                                               m.ValidateChildren()
                                               Ctl(Of KryptonButton)(m, "btnFermer").PerformClick()
                                           End Sub)
            Ctl(Of KryptonButton)(f, "btnVisualiser").PerformClick()
            Assert.Empty(Application.OpenForms.OfType(Of MajCotisation)())
            Assert.Equal({"FR67011011 COLMAR", "FR68013013 "}, Lignes(f))
        End Using
        ' The save question is the only message raised; the split keeps the part before "|".
        Assert.Equal({"Valider les modifications ?"}, msgs.Select(Function(m) m.Split("|"c)(0)))
        Assert.Equal("COLMAR", Valeur("Lordaren", "SELECT FactureCommune FROM Cotisation WHERE NumeroTiers = 'FR67011011'"))
    End Sub

    <Fact>
    Public Sub Extraire_OnlyTheCategoriesTicked_AndEachHerdOnce()
        Donnees()
        Using f = Ecran()
            ' CPL in department 67 selects EARL B alone. Its fee records both the department and
            ' the category.
            Ctl(Of KryptonCheckBox)(f, "Ck_ElevCPL").Checked = True
            Ctl(Of LabeledComboBox)(f, "cmbDepartement").SelectedValue = "67"
            Ctl(Of KryptonButton)(f, "btnExtract").PerformClick()
            Assert.Equal({"FR67012012 "}, Lignes(f))
            Assert.Equal("67 CPL", Valeur("Lordaren", "SELECT CONCAT(Departement, ' ', CategorieEleveur) FROM Cotisation WHERE NumeroTiers = 'FR67012012'"))
            ' A second mass extraction finds that EARL B already has a fee and adds nothing.
            Ctl(Of KryptonButton)(f, "btnExtract").PerformClick()
            Assert.Equal(1, Lignes(f).Length)
            ' The single-herd extraction also skips a herd that already has a fee. Once
            ' ckAllowDoublon is ticked, a second fee is created, giving two rows.
            Ctl(Of TiersSelector)(f, "ctlSaisieCheptel").Controls.OfType(Of TextBox).Single().Text = "FR67012012"
            Ctl(Of KryptonButton)(f, "btnExtractCheptel").PerformClick()
            Assert.Equal(1, Lignes(f).Length)
            Ctl(Of KryptonCheckBox)(f, "ckAllowDoublon").Checked = True
            Ctl(Of KryptonButton)(f, "btnExtractCheptel").PerformClick()
            Assert.Equal(2, Lignes(f).Length)
        End Using
    End Sub

    <Fact>
    Public Sub Extraire_ForBovines_NeedsACategory()
        Donnees()
        Using f = Ecran()
            ' For bovines the category panel is shown, and extraction stays disabled until a
            ' category is ticked. Here the category is CPV, which no seeded herd has.
            Assert.True(Ctl(Of KryptonPanel)(f, "panCategorieBovin").Visible)
            Assert.False(Ctl(Of KryptonButton)(f, "btnExtract").Enabled)
            Ctl(Of KryptonCheckBox)(f, "Ck_ElevCPV").Checked = True
            Assert.True(Ctl(Of KryptonButton)(f, "btnExtract").Enabled)
        End Using
    End Sub

End Class
