Imports GallaTor.Objets.References
Imports GallaTor.Winforms.KryptonToolkit.Controls
Imports Krypton.Toolkit
Imports Lordaren.Facturation.Winforms.KryptonToolkit.Forms.GestionCotisation
Imports Lordaren.InterServices.Objets
Imports Lordaren.Winforms.KryptonToolkit.Controls

''' <summary>
''' Tests two bovine fee screens through their real controls, against the Ede and Lordaren
''' databases: VerifCotisationMvtBovin, which bills or stops billing paper movements, and
''' VerifCotisationEffBovin, which handles empty herds, the electronic discount and bovine counts.
''' Each test first reseeds both databases with Donnees and, in some tests, adds fees 3 and 4 with
''' AnnuleeEtMiseEnFacturation. It then opens a screen with Ecran, which fixes year 2026, body EDE67
''' and species BO. A filter and Btn_Rechercher fill dGridCotisations, which the tests drive with
''' the helpers: Lignes reads back one column, Commande clicks a context menu item and DoubleClic
''' edits the current row's fee in MajCotisation. Assertions check both the grid and the saved rows,
''' some of them again after the screen is disposed.
''' </summary>
Public Class VerifCotisationBovinTests

    ''' <summary>
    ''' A bovine type of EDE67 for 2026 billing movements, with the electronic discount from 50 %; two fees:
    ''' 1 billed on 12 bovines (4 present on 2025-12-31, 3 today), 3 paper movements out of 4, the discount,
    ''' subscribed since 2024-03-01; 2 with no cattle left.
    ''' </summary>
    Private Shared Sub Donnees()
        Messages()
        ' Only the presences of the two herds are replaced, and INSERT IGNORE keeps reruns from
        ' failing on herds and bovines already stored. On 2025-12-31, bovines FR6701101101 to 03
        ' had never left, and 04 leaves on 2026-01-15, giving 4; 05 left on 2025-06-01. The only
        ' bovine of FR67012012 left in 2024, so that herd is empty.
        Sql("Ede", "DELETE FROM Presence WHERE NumCheptel IN ('FR67011011', 'FR67012012');
            INSERT IGNORE INTO Cheptel (NumCheptel, Nom) VALUES ('FR67011011', 'EARL DU CANAL'), ('FR67012012', 'GAEC DE LA LAUCH');
            INSERT IGNORE INTO Bovin (NumBovin, Sexe, Race, DateNaissance) VALUES ('FR6701101101', 'F', '66', '2020-03-01'), ('FR6701101102', 'F', '66', '2021-03-01'),
              ('FR6701101103', 'F', '66', '2022-03-01'), ('FR6701101104', 'M', '66', '2023-03-01'), ('FR6701101105', 'M', '66', '2023-03-01'), ('FR6701201201', 'M', '56', '2023-03-01');
            INSERT INTO Presence (NumCheptel, NumBovin, DateEntree, CauseEntree, DateSortie, CauseSortie) VALUES
              ('FR67011011', 'FR6701101101', '2020-03-01', 'N', NULL, NULL), ('FR67011011', 'FR6701101102', '2021-03-01', 'N', NULL, NULL),
              ('FR67011011', 'FR6701101103', '2022-03-01', 'N', NULL, NULL), ('FR67011011', 'FR6701101104', '2023-03-01', 'N', '2026-01-15', 'V'),
              ('FR67011011', 'FR6701101105', '2023-03-01', 'N', '2025-06-01', 'V'), ('FR67012012', 'FR6701201201', '2023-03-01', 'N', '2024-06-01', 'B');")
        ' Fee 1 has 3 paper and 1 electronic movements, an electronic share of 25 %, below the 50
        ' % minimum of type 1 even though it has the discount. Fee 2 has 0 bovines and no paper
        ' movement. Each fee gets an issued invoice numbered 1600 plus its id with MontantTotal 0,
        ' so a non-zero amount later shows that a command recalculated it.
        Sql("Lordaren", "DELETE FROM CotisationArticle; DELETE FROM EditionFacture; DELETE FROM Facture WHERE IdCotisation IS NOT NULL; DELETE FROM Cotisation;
            DELETE FROM TypeCotisationArticle; DELETE FROM TypeCotisation; DELETE FROM AboNotifElec;
            INSERT IGNORE INTO Organisme (IdOrganisme, LibelleCourt) VALUES ('EDE67', 'CA67');
            INSERT INTO TypeCotisation (IdTypeCotisation, Annee, CodeOrganisme, CodeEspece, Libelle, CodeModeSelection, CodeDepartementSelection, AvecFactMouvements,
                                        AvecRemiseNotifElectronique, TauxMinRemiseNotifElectronique) VALUES
              (1, 2026, 'EDE67', 'BO', 'Cotisation IPG bovins', 'LB', 'AL', 1, 1, 50);
            DELETE FROM TarifArticle WHERE IdTarifArticle = 201;
            INSERT INTO TarifArticle (IdTarifArticle, CodeOrganisme, LibelleReference, PrixHT, DateDebut) VALUES (201, 'EDE67', 'Cotisation IPG par bovin', 1.50, '2020-01-01');
            INSERT INTO TypeCotisationArticle (IdTypeCotisation, CodeModeDecompte, CodeTarifArticle) VALUES (1, 'LB', 201), (1, 'SMVT', 201);
            INSERT INTO Cotisation (IdCotisation, IdTypeCotisation, NumeroTiers, TypeTiers, CodeOrganisme, Annee, FactureCommune, NombreBovins, NombreMouvementPapier,
                                    NombreMouvementElectronique, AvecRemiseNotifElectronique) VALUES
              (1, 1, 'FR67011011', 3, 'EDE67', 2026, 'STRASBOURG', 12, 3, 1, 1), (2, 1, 'FR67012012', 3, 'EDE67', 2026, 'COLMAR', 0, 0, 5, 0);
            INSERT IGNORE INTO Tiers (NumeroTiers, TypeTiers, Denomination) VALUES ('FR67011011', 3, 'EARL DU CANAL'), ('FR67012012', 3, 'GAEC DE LA LAUCH');
            INSERT INTO Facture (IdTiers, IdOrganisme, TypeFacture, NumeroOrdre, Annee, TypePrestation, Statut, MontantTotal, IdCotisation)
              SELECT IdTiers, 'EDE67', 'COT', 1600 + c.IdCotisation, 2026, 'Cotisation IPG bovins', 'Emise', 0, c.IdCotisation FROM Tiers t JOIN Cotisation c ON c.NumeroTiers = t.NumeroTiers;
            INSERT INTO AboNotifElec VALUES ('FR67011011', 'EEB', 'Est-Elevage bovins', '2024-03-01', NULL), ('FR67011011', 'FTP', 'Logiciel', '2022-01-01', '2024-12-31');")
    End Sub

    ''' <summary>Two more fees with no cattle left: 3 cancelled, 4 whose invoice is titled and put into billing.</summary>
    Private Shared Sub AnnuleeEtMiseEnFacturation()
        ' Fee 3 and its invoice are cancelled; fee 4 is not, but its invoice gets title T-4, a
        ' title date and a billing date.
        Sql("Lordaren", "INSERT INTO Cotisation (IdCotisation, IdTypeCotisation, NumeroTiers, TypeTiers, CodeOrganisme, Annee, FactureCommune, NombreMouvementPapier, FactureAnnule) VALUES
              (3, 1, 'FR67011011', 3, 'EDE67', 2026, 'SELESTAT', 2, 1), (4, 1, 'FR67012012', 3, 'EDE67', 2026, 'HAGUENAU', 2, 0);
            INSERT INTO Facture (IdTiers, IdOrganisme, TypeFacture, NumeroOrdre, Annee, TypePrestation, Statut, MontantTotal, Annule, NumeroTitre, DateTitre, DateMiseFacturation, IdCotisation)
              SELECT IdTiers, 'EDE67', 'COT', 1600 + c.IdCotisation, 2026, 'Cotisation IPG bovins', 'Titrée', 10, c.FactureAnnule, IF(c.IdCotisation = 4, 'T-4', NULL), IF(c.IdCotisation = 4, '2026-02-01', NULL),
                     IF(c.IdCotisation = 4, '2026-02-02', NULL), c.IdCotisation FROM Tiers t JOIN Cotisation c ON c.NumeroTiers = t.NumeroTiers WHERE c.IdCotisation IN (3, 4);")
    End Sub

    ''' <summary>
    ''' Opens the screen named after T and sets the selectors every test shares;
    ''' Application.DoEvents processes the window messages queued by those changes before the form
    ''' is used.
    ''' </summary>
    Private Shared Function Ecran(Of T As Form)() As T
        Dim f = Ouvrir(Of T)(GetType(T).Name)
        Ctl(Of AnneeSelector)(f, "ctlAnnee").Annee = New Annee(2026)
        Ctl(Of OrganismeSelector)(f, "ctlOrganisme").Organisme = Organisme.GetOrganisme("EDE67")
        Ctl(Of LabeledComboBox)(f, "cmbEspece").SelectedValue = "BO"
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>
    ''' Values come back in grid order, so comparing them with an array also checks the order of the
    ''' rows.
    ''' </summary>
    Private Shared Function Lignes(f As Form, colonne As String) As String()
        Return Ctl(Of DataGridView)(f, "dGridCotisations").Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(colonne).Value)).ToArray()
    End Function

    ''' <summary>Runs the context command of the grid whose text is <paramref name="texte"/>.</summary>
    Private Shared Sub Commande(f As Form, texte As String)
        ' Single throws unless exactly one item has this text, so a missing or duplicated command
        ' fails the test.
        Ctl(Of DataGridView)(f, "dGridCotisations").ContextMenuStrip.Items.OfType(Of ToolStripMenuItem).Single(Function(i) i.Text = texte).PerformClick()
    End Sub

    ''' <summary>Double-clicks the grid's current row; <paramref name="action"/> runs in the fee opened, then closed with Fermer.</summary>
    Private Shared Sub DoubleClic(f As Form, action As Action(Of MajCotisation))
        ' Registered before the double-click is raised, so it is waiting when the fee form opens;
        ' clicking btnFermer keeps that form from staying open.
        QuandOuvert(Of MajCotisation)(Sub(m)
                                          action(m)
                                          Ctl(Of KryptonButton)(m, "btnFermer").PerformClick()
                                      End Sub)
        ' OnDoubleClick is protected on Control, so reflection raises the grid's DoubleClick as a
        ' user would, acting on the current row.
        GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Ctl(Of DataGridView)(f, "dGridCotisations"), {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub VerifMvt_PaperMovementsFilter_BillAndDontBillMovementsSaved()
        Donnees()
        ' The SMVT article starts at quantity 0, so the later 3 can only come from the billing
        ' command.
        Sql("Lordaren", "INSERT INTO CotisationArticle (IdCotisation, CodeModeDecompte, Libelle, Quantite, PrixUnitaire, TauxTva, Facultatif) VALUES (1, 'SMVT', 'Facturation mouvements', 0, 0.40, 0.20, 0)")
        Using f = Ecran(Of VerifCotisationMvtBovin)()
            Ctl(Of KryptonCheckBox)(f, "ckMvtPapier").Checked = True
            Ctl(Of KryptonRadioButton)(f, "rdMvtPapier_Yes").Checked = True
            Ctl(Of KryptonButton)(f, "Btn_Rechercher").PerformClick()
            Assert.Equal({"STRASBOURG"}, Lignes(f, "CommuneDataGridViewTextBoxColumn"))
            ' 2024-03-01 starts the subscription with no end date; the one from 2022-01-01 ended
            ' on 2024-12-31 and is not the date shown.
            Assert.Equal(New Date(2024, 3, 1), Ctl(Of DataGridView)(f, "dGridCotisations").Rows(0).Cells("Col_DateMinimumAboNotifBovin").Value)
            Commande(f, "Facturer les mouvements")
            Assert.Equal(True, Ctl(Of DataGridView)(f, "dGridCotisations").Rows(0).Cells(0).Value)
            Assert.True(CBool(Valeur("Lordaren", "SELECT AvecFactMouvements FROM Cotisation WHERE IdCotisation = 1")))
            ' The billed quantity equals the fee's 3 paper movements; its electronic movement is
            ' not counted.
            Assert.Equal(3D, CDec(Valeur("Lordaren", "SELECT Quantite FROM CotisationArticle WHERE IdCotisation = 1 AND CodeModeDecompte = 'SMVT'")))
            Commande(f, "Ne pas facturer les mouvements")
            Assert.Equal(False, Ctl(Of DataGridView)(f, "dGridCotisations").Rows(0).Cells(0).Value)
        End Using
        ' Checked after disposal, showing the change was saved and not only shown in the grid.
        Assert.False(CBool(Valeur("Lordaren", "SELECT AvecFactMouvements FROM Cotisation WHERE IdCotisation = 1")))
        Assert.Equal(0D, CDec(Valeur("Lordaren", "SELECT Quantite FROM CotisationArticle WHERE IdCotisation = 1 AND CodeModeDecompte = 'SMVT'")))
    End Sub

    <Fact>
    Public Sub VerifMvt_ListsOnlyTheActiveFeesNotPutIntoBilling()
        Donnees()
        AnnuleeEtMiseEnFacturation()
        Using f = Ecran(Of VerifCotisationMvtBovin)()
            Ctl(Of KryptonButton)(f, "Btn_Rechercher").PerformClick()
            ' Cancelled fee 3 and fee 4, whose invoice is titled and put into billing, are left
            ' out.
            Assert.Equal({"STRASBOURG", "COLMAR"}, Lignes(f, "CommuneDataGridViewTextBoxColumn"))
        End Using
    End Sub

    <Fact>
    Public Sub VerifMvt_DoubleClick_RowShowsTheSavedFee()
        Donnees()
        Using f = Ecran(Of VerifCotisationMvtBovin)()
            Ctl(Of KryptonButton)(f, "Btn_Rechercher").PerformClick()
            DoubleClic(f, Sub(m)
                              Dim txt = Ctl(Of KryptonTextBox)(m, "Txt_NbMvtPapier")
                              txt.Text = "7"
                              ' Setting Text from code skips the validation that normally writes
                              ' the binding, so WriteValue pushes the new count into the bound fee
                              ' before saving.
                              txt.DataBindings("Text").WriteValue()
                              Ctl(Of KryptonButton)(m, "Btn_Enregistrer").PerformClick()
                          End Sub)
            ' The row shows 7 once the fee form has closed, so the screen shows the saved fee
            ' rather than the seeded 3.
            Assert.Equal(7, CInt(Ctl(Of DataGridView)(f, "dGridCotisations").Rows(0).Cells("Col_NombreMouvementPapier").Value))
        End Using
        Assert.Equal(7, CInt(Valeur("Lordaren", "SELECT NombreMouvementPapier FROM Cotisation WHERE IdCotisation = 1")))
    End Sub

    <Fact>
    Public Sub VerifEff_EmptyHerds_CancelAndRestoreSaved()
        Donnees()
        Using f = Ecran(Of VerifCotisationEffBovin)()
            Ctl(Of KryptonRadioButton)(f, "rd_CheptVide").Checked = True
            Ctl(Of KryptonButton)(f, "Btn_Rechercher").PerformClick()
            Assert.Equal({"COLMAR"}, Lignes(f, "CommuneDataGridViewTextBoxColumn"))
            Commande(f, "Annuler cette cotisation")
            Assert.Equal(True, Ctl(Of DataGridView)(f, "dGridCotisations").Rows(0).Cells(0).Value)
            ' Filtering on FactureAnnule ties the reason to the cancelled state; an uncancelled
            ' fee would return no row.
            Assert.Equal("Plus de bovins.", Valeur("Lordaren", "SELECT MotifAnnulation FROM Cotisation WHERE IdCotisation = 2 AND FactureAnnule"))
            Commande(f, "Oter l'annulation de cette cotisation")
            Assert.Equal(False, Ctl(Of DataGridView)(f, "dGridCotisations").Rows(0).Cells(0).Value)
        End Using
        Assert.Equal("", Valeur("Lordaren", "SELECT MotifAnnulation FROM Cotisation WHERE IdCotisation = 2 AND NOT FactureAnnule"))
    End Sub

    <Fact>
    Public Sub VerifEff_ListsOnlyTheFeesNotPutIntoBilling()
        Donnees()
        AnnuleeEtMiseEnFacturation()
        Using f = Ecran(Of VerifCotisationEffBovin)()
            Ctl(Of KryptonRadioButton)(f, "rd_CheptVide").Checked = True
            Ctl(Of KryptonButton)(f, "Btn_Rechercher").PerformClick()
            ' Unlike the movement screen, this one still lists cancelled fee 3, first; only fee 4,
            ' titled and put into billing, is excluded.
            Assert.Equal({"SELESTAT", "COLMAR"}, Lignes(f, "CommuneDataGridViewTextBoxColumn"))
        End Using
    End Sub

    <Fact>
    Public Sub VerifEff_DiscountBelowTheMinimumShare_RemoveAndSetSaved()
        Donnees()
        Sql("Lordaren", "INSERT INTO TypeCotisationArticle (IdTypeCotisation, CodeModeDecompte, CodeTarifArticle) VALUES (1, 'LBRE', 201);
            INSERT INTO CotisationArticle (IdCotisation, CodeModeDecompte, Libelle, Quantite, PrixUnitaire, TauxTva) VALUES (1, 'LB', 'Cot. IPG', 12, 1.50, 0.20), (1, 'LBRE', 'Remise', 12, -0.50, 0.20)")
        ' A function, so each call rereads the invoice amount after the latest command.
        Dim montant = Function() CDec(Valeur("Lordaren", "SELECT MontantTotal FROM Facture WHERE IdCotisation = 1"))
        Using f = Ecran(Of VerifCotisationEffBovin)()
            Ctl(Of KryptonRadioButton)(f, "rd_TxNotifElecNotEnough").Checked = True
            Ctl(Of KryptonButton)(f, "Btn_Rechercher").PerformClick()
            ' Fee 1's electronic share, 1 of 4 movements or 25 %, is under the 50 % minimum, so
            ' only it is listed.
            Assert.Equal({"STRASBOURG"}, Lignes(f, "CommuneDataGridViewTextBoxColumn"))
            Commande(f, "Retirer la remise électronique")
            Assert.False(CBool(Valeur("Lordaren", "SELECT AvecRemiseNotifElectronique FROM Cotisation WHERE IdCotisation = 1")))
            ' 12 bovines x 1.50 HT, with 20 % VAT
            Assert.Equal(21.6D, montant())
            Commande(f, "Octroyer la remise électronique")
            ' 12 x 1.50 - 12 x 0.50 HT, with 20 % VAT
            Assert.Equal(14.4D, montant())
            Assert.Equal(True, Ctl(Of DataGridView)(f, "dGridCotisations").Rows(0).Cells("col_AvecRemiseNotifElectronique").Value)
        End Using
        Assert.True(CBool(Valeur("Lordaren", "SELECT AvecRemiseNotifElectronique FROM Cotisation WHERE IdCotisation = 1")))
    End Sub

    <Fact>
    Public Sub VerifEff_BilledOtherThanCalculated_CountsShown_DoubleClickSavesTheCount()
        Donnees()
        Using f = Ecran(Of VerifCotisationEffBovin)()
            Ctl(Of KryptonRadioButton)(f, "rd_FactDiffCalc").Checked = True
            Ctl(Of KryptonButton)(f, "Btn_Rechercher").PerformClick()
            Assert.Equal({"STRASBOURG"}, Lignes(f, "CommuneDataGridViewTextBoxColumn"))
            Dim ligne = Ctl(Of DataGridView)(f, "dGridCotisations").Rows(0)
            ' 4 bovines were present on 2025-12-31, the difference is 12 billed minus 4, and 3 are
            ' present today.
            Assert.Equal({4D, 8D, 3D}, {"Col_NbBovinsCalcule", "DifferenceBovins", "Col_NbBovinsDtJour"}.Select(Function(c) CDec(ligne.Cells(c).Value)).ToArray())
            DoubleClic(f, Sub(m)
                              Dim txt = Ctl(Of LabeledDecimalTextBox)(m, "txtNbBovins")
                              txt.Value = 4
                              ' As with the text box above, WriteValue sends the value set from
                              ' code to the bound fee.
                              txt.DataBindings("Value").WriteValue()
                              Ctl(Of KryptonButton)(m, "Btn_Enregistrer").PerformClick()
                          End Sub)
            ' With 4 saved, the billed count equals the calculated count and the difference falls
            ' to 0.
            Assert.Equal(0D, CDec(Ctl(Of DataGridView)(f, "dGridCotisations").Rows(0).Cells("DifferenceBovins").Value))
        End Using
        Assert.Equal(4D, CDec(Valeur("Lordaren", "SELECT NombreBovins FROM Cotisation WHERE IdCotisation = 1")))
    End Sub

End Class
