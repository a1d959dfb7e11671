Imports GallaTor.Objets.References
Imports GallaTor.UI.Core
Imports GallaTor.Winforms.KryptonToolkit.Controls
Imports Lordaren.Facturation.Winforms.KryptonToolkit.Forms.GestionCotisation
Imports Lordaren.InterServices.Objets
Imports Lordaren.Winforms.KryptonToolkit.Controls

''' <summary>Billing the fees: putting invoices into billing, withdrawing the CVO, the optional articles.</summary>
Public Class FacturationCotisationTests

    ''' <summary>
    ''' The fees and invoices take the current year so that the screens, opened on this year, list
    ''' them. The billing dates set in the tests are fixed 2026 values and do not depend on it.
    ''' </summary>
    Private Shared ReadOnly Annee As Integer = Date.Today.Year

    ''' <summary>
    ''' A bovine type (70) of the CRAHR in 68 with four titled invoices: 171 of GAEC A (HCP, unpaid), 172
    ''' of EARL B (CPL, unpaid, already in billing), 173 of FERME C (HCP, paid) and 174 (HCP, cancelled).
    ''' </summary>
    Private Shared Sub Factures()
        ' Tiers are removed by id and by number so that reruns do not clash. Invoice 172 already
        ' has billing and payment-limit dates, and 173's TotalPaye equals its total. 174 has
        ' Annule = 1 and also belongs to tiers 171. All four carry a title number, have CURDATE as
        ' their title date and link to the fee with the same id.
        Sql("Lordaren", "DELETE FROM Facture WHERE IdCotisation IS NOT NULL; DELETE FROM Cotisation; DELETE FROM TypeCotisation WHERE IdTypeCotisation IN (70, 730);
            DELETE FROM Tiers WHERE IdTiers IN (171, 172, 173) OR NumeroTiers IN ('FR68071071', 'FR68072072', 'FR68073073');
            INSERT IGNORE INTO Organisme VALUES ('CRAHR', 'CRA Haut-Rhin');
            INSERT INTO Tiers (IdTiers, NumeroTiers, Denomination, Commune) VALUES (171, 'FR68071071', 'GAEC A', 'COLMAR'), (172, 'FR68072072', 'EARL B', 'MULHOUSE'), (173, 'FR68073073', 'FERME C', 'THANN');
            INSERT INTO TypeCotisation (IdTypeCotisation, Annee, CodeOrganisme, CodeEspece, Libelle, CodeDepartementSelection) VALUES (70, " & Annee & ", 'CRAHR', 'BO', 'Cotisation bovine', '68');
            INSERT INTO Cotisation (IdCotisation, IdTypeCotisation, Departement, CategorieEleveur) VALUES (171, 70, 68, 'HCP'), (172, 70, 68, 'CPL'), (173, 70, 68, 'HCP'), (174, 70, 68, 'HCP');
            INSERT INTO Facture (IdFacture, IdTiers, IdOrganisme, TypeFacture, NumeroOrdre, Annee, TypePrestation, Statut, MontantTotal, TotalPaye, Annule, NumeroTitre, DateTitre, IdCotisation, DateMiseFacturation, DateLimitePaiement) VALUES
              (171, 171, 'CRAHR', 'COT', 171, " & Annee & ", 'Cotisation bovine', 'Titrée', 48, 0, 0, 'T-171', CURDATE(), 171, NULL, NULL),
              (172, 172, 'CRAHR', 'COT', 172, " & Annee & ", 'Cotisation bovine', 'Titrée', 62.4, 0, 0, 'T-172', CURDATE(), 172, '2026-01-05', '2026-02-05'),
              (173, 173, 'CRAHR', 'COT', 173, " & Annee & ", 'Cotisation bovine', 'Titrée', 55.2, 55.2, 0, 'T-173', CURDATE(), 173, NULL, NULL),
              (174, 171, 'CRAHR', 'COT', 174, " & Annee & ", 'Cotisation bovine', 'Annulée', 25, 0, 1, 'T-174', CURDATE(), 174, NULL, NULL);")
    End Sub

    ''' <summary>Opens <paramref name="entree"/> and chooses the CRAHR, this year the bovines (the type follows).</summary>
    Private Shared Function Ecran(Of T As Form)(entree As String) As T
        Dim f = Ouvrir(Of T)(entree)
        ' An Organisme carrying only its id is enough for the selector here.
        Ctl(Of OrganismeSelector)(f, "ctlOrganisme").Organisme = New Organisme With {.IdOrganisme = "CRAHR"}
        Ctl(Of AnneeSelector)(f, "ctlAnnee").Annee = New Annee(Annee)
        Ctl(Of LabeledComboBox)(f, "cmbEspece").SelectedValue = "BO"
        ' DoEvents lets the handlers queued by the three selections run before the caller uses the
        ' form.
        Application.DoEvents()
        Return f
    End Function

    Private Shared Sub Cliquer(f As Form, bouton As String)
        ' DoEvents after the click lets work posted by the click's handlers finish before the
        ' asserts.
        Ctl(Of Button)(f, bouton).PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>Ticks in the grid <paramref name="grille"/> the rows whose <paramref name="colonne"/> shows one of <paramref name="valeurs"/>, as a click on the box does.</summary>
    Private Shared Sub Cocher(f As Form, grille As String, colonne As String, ParamArray valeurs As String())
        ' For each matching row, the check box in column 0 is put into edit and given True as its
        ' editing value. The protected OnCellContentClick is then raised by reflection, since
        ' DataGridView offers no public way to raise it, so CellContentClick handlers read the new
        ' value. Column 0 must be the check box column, or the cast fails.
        Dim g = Ctl(Of DataGridView)(f, grille)
        For Each r As DataGridViewRow In g.Rows
            If Not valeurs.Contains(CStr(r.Cells(colonne).FormattedValue)) Then Continue For
            g.CurrentCell = r.Cells(0)
            g.BeginEdit(False)
            DirectCast(r.Cells(0), DataGridViewCheckBoxCell).EditingCellFormattedValue = True
            GetType(DataGridView).GetMethod("OnCellContentClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                Invoke(g, {New DataGridViewCellEventArgs(0, r.Index)})
        Next
        Application.DoEvents()
    End Sub

    Private Shared Function Dates(idFacture As Integer) As String
        ' CONCAT_WS joins the two dates and puts '-' for each missing one. "- -" therefore means
        ' neither date is set, and a set pair reads "2026-03-02 2026-04-30".
        Return CStr(Valeur("Lordaren", "SELECT CONCAT_WS(' ', IFNULL(DateMiseFacturation, '-'), IFNULL(DateLimitePaiement, '-')) FROM Facture WHERE IdFacture = " & idFacture))
    End Function

    <Fact>
    Public Sub MiseFacturation_PutsTheTickedInvoicesIntoBilling_WithTheirDates()
        Factures()
        Using f = Ecran(Of MiseFacturationCotisation)("MiseFacturationCotisation")
            Cliquer(f, "Btn_Rechercher")
            Dim grille = Ctl(Of DataGridView)(f, "dGridFactures")
            ' LibNumOrdre shows the order number padded to six digits.
            Assert.Equal({"000171", "000172", "000173", "000174"}, grille.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("LibNumOrdre").FormattedValue)))
            Ctl(Of LabeledDateSelector)(f, "txtDtMiseEnFact").Value = New Date(2026, 3, 2)
            Ctl(Of LabeledDateSelector)(f, "txtDtLimite").Value = New Date(2026, 4, 30)
            ' Three invoices are ticked: unpaid 171, paid 173 and cancelled 174. 172, already in
            ' billing, stays unticked.
            Cocher(f, "dGridFactures", "LibNumOrdre", "000171", "000173", "000174")
            Cliquer(f, "Btn_MettreEnFact")
            ' The paid and the cancelled invoices are refused and stay ticked; the other is saved and shown with its dates.
            Assert.Equal("2026-03-02 2026-04-30", Dates(171))
            Assert.Equal("- -", Dates(173))
            Assert.Equal("- -", Dates(174))
            ' The row of 171 shows the new billing date without a new search.
            Assert.Equal(New Date(2026, 3, 2), grille.Rows(0).Cells("DtMiseEnFact").Value)
            ' Selected is read late-bound on DataBoundItem. 172 was never ticked, hence its False.
            Assert.Equal({False, False, True, True}, grille.Rows.Cast(Of DataGridViewRow).Select(Function(r) CBool(r.DataBoundItem.Selected)))
        End Using
    End Sub

    <Fact>
    Public Sub MiseFacturation_ATypeOfAllFrance_ListsTheInvoicesOfEveryDepartment()
        Factures()
        ' TD makes the type cover all of France. Fee 172 is moved to department 67 to show that it
        ' is still listed.
        Sql("Lordaren", "UPDATE TypeCotisation SET CodeDepartementSelection = 'TD' WHERE IdTypeCotisation = 70; UPDATE Cotisation SET Departement = 67 WHERE IdCotisation = 172;")
        Using f = Ecran(Of MiseFacturationCotisation)("MiseFacturationCotisation")
            ' The department selector follows the type and shows AllFrance.
            Assert.Equal(Departement.AllFrance, Ctl(Of DepartementSelector)(f, "ctlDepartement").Departement)
            Cliquer(f, "Btn_Rechercher")
            Assert.Equal(4, Ctl(Of DataGridView)(f, "dGridFactures").Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub MiseFacturation_Removal_TakesOutOnlyTheInvoicesInBilling()
        Factures()
        Using f = Ecran(Of MiseFacturationCotisation)("MiseFacturationCotisation")
            Cliquer(f, "Btn_Rechercher")
            Cocher(f, "dGridFactures", "LibNumOrdre", "000171", "000172")
            ' The removal clears both dates of 172.
            Cliquer(f, "Btn_OterMiseEnFact")
            Assert.Equal("- -", Dates(172))
            ' 171 was not in billing: it stays ticked.
            Assert.Equal({True, False}, Ctl(Of DataGridView)(f, "dGridFactures").Rows.Cast(Of DataGridViewRow).Take(2).Select(Function(r) CBool(r.DataBoundItem.Selected)))
        End Using
    End Sub

    <Fact>
    Public Sub RetraitCvo_SplitsTheCvoOffTheTickedFee()
        Factures()
        ' CONCAT builds the tiers number from the id. For 171 it gives 'FR680', 71, '0', 71 =
        ' FR68071071, and for 173 FR68073073, matching the seeded tiers. Clearing their title
        ' numbers makes these the two fees the search lists, while 172 and 174 keep theirs. Fee
        ' 171 bills a flat 30 plus a CVO of 10 x 1, and fee 173 bills the CVO alone.
        Sql("Lordaren", "DELETE FROM CotisationArticle WHERE IdCotisation IN (171, 173);
            UPDATE Cotisation SET NumeroTiers = CONCAT('FR680', IdCotisation - 100, '0', IdCotisation - 100), CodeOrganisme = 'CRAHR', Annee = " & Annee & ", AvecCvoBovins = 1, UbeVache = 10 WHERE IdCotisation IN (171, 173);
            UPDATE Facture SET NumeroTitre = NULL WHERE IdFacture IN (171, 173);
            INSERT INTO CotisationArticle (IdCotisation, CodeModeDecompte, Libelle, Quantite, PrixUnitaire, TauxTva) VALUES (171, 'FIXE', 'Forfait', 1, 30, 0.2), (171, 'CVOB', 'C.V.O Bovins', 10, 1, 0.2), (173, 'CVOB', 'C.V.O Bovins', 10, 1, 0.2);")
        Dim msgs = Messages()
        ' OK is preset as the answer to this screen's messages. It is set back to Yes afterwards,
        ' the answer the other tests expect.
        UserMessage.ReponseEnregistree = UserMessageResponse.OK
        Using f = Ecran(Of RetraitCvoCotisation)("RetraitCvoCotisation")
            Cliquer(f, "Btn_Rechercher")
            Assert.Equal(2, Ctl(Of DataGridView)(f, "dGridFactures").Rows.Count)
            Cocher(f, "dGridFactures", "colNumTiers", "FR68071071", "FR68073073")
            Cliquer(f, "Btn_RetirerCVO")
        End Using
        UserMessage.ReponseEnregistree = UserMessageResponse.Yes
        ' The paid fee is refused, its reason on a line of its own.
        Assert.EndsWith("C.V.O." & Environment.NewLine & Environment.NewLine & "Motif :" & Environment.NewLine & Environment.NewLine & "La cotisation est payée.", msgs.Last())
        ' IdBordereauTransDetteAtm is filled for fee 171 once its CVO is withdrawn.
        Assert.NotNull(Valeur("Lordaren", "SELECT IdBordereauTransDetteAtm FROM Cotisation WHERE IdCotisation = 171"))
        ' The CVO (10 x 1.00 HT) is withdrawn from the fee: its invoice keeps the flat fee alone, 30.00 HT.
        Assert.Equal(10D, CDec(Valeur("Lordaren", "SELECT MontantCvoRetireHT FROM Cotisation WHERE IdCotisation = 171")))
        ' 30.00 HT with 20 % VAT gives 36.00.
        Assert.Equal(36D, CDec(Valeur("Lordaren", "SELECT MontantTotal FROM Facture WHERE IdFacture = 171")))
        ' The withdrawn CVO, 10.00 HT, appears in BilanCvoCotisation under order number 171.
        Assert.Equal(10D, CDec(Valeur("Lordaren", "SELECT CvoHT FROM BilanCvoCotisation WHERE NumeroOrdre = 171")))
    End Sub

    <Fact>
    Public Sub RetraitCvo_ListsOnlyTheFeesOfTheCategoriesTicked()
        Factures()
        ' Fee 171 stays HCP and 173 becomes CPV. Both lose their titles so that the search can
        ' list them.
        Sql("Lordaren", "UPDATE Cotisation SET NumeroTiers = CONCAT('FR680', IdCotisation - 100, '0', IdCotisation - 100), Annee = " & Annee & " WHERE IdCotisation IN (171, 173);
            UPDATE Cotisation SET CategorieEleveur = 'CPV' WHERE IdCotisation = 173; UPDATE Facture SET NumeroTitre = NULL WHERE IdFacture IN (171, 173);")
        Using f = Ecran(Of RetraitCvoCotisation)("RetraitCvoCotisation")
            ' With HCP unticked, only the CPV fee 173 remains.
            Ctl(Of CheckBox)(f, "ckElevHCP").Checked = False
            Cliquer(f, "Btn_Rechercher")
            Assert.Equal({"FR68073073"}, Ctl(Of DataGridView)(f, "dGridFactures").Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("colNumTiers").FormattedValue)))
        End Using
    End Sub

    ''' <summary>
    ''' A type (730) of the CRAHR with an optional article, and three unpaid fees billing 30.00 HT, the
    ''' optional 10.00 HT on top (tax 20 %): 731 and 732 without it, 733 with it.
    ''' </summary>
    Private Shared Sub Facultatifs()
        ' Both type articles use tariff code 0. Each invoice total follows the articles to bill.
        ' 731 and 732 come to 30 x 1.20 = 36.00. 733, whose option is billed, comes to (30 + 10) x
        ' 1.20 = 48.00.
        Sql("Lordaren", "DELETE FROM Facture WHERE IdCotisation IS NOT NULL; DELETE FROM Cotisation; DELETE FROM CotisationArticle WHERE IdCotisation BETWEEN 731 AND 733;
            DELETE FROM TypeCotisationArticle WHERE IdTypeCotisation = 730; DELETE FROM TypeCotisation WHERE IdTypeCotisation = 730;
            INSERT IGNORE INTO Organisme VALUES ('CRAHR', 'CRA Haut-Rhin'); INSERT IGNORE INTO Tiers (IdTiers, NumeroTiers, Denomination) VALUES (730, 'FR68073000', 'GAEC OPTION');
            INSERT INTO TypeCotisation (IdTypeCotisation, Annee, CodeOrganisme, CodeEspece, Libelle, AvecArticleFacultatif) VALUES (730, " & Annee & ", 'CRAHR', 'BO', 'Cotisation avec option', 1);
            INSERT INTO TypeCotisationArticle (IdTypeCotisation, CodeModeDecompte, CodeTarifArticle, Facultatif, QuantiteFixe) VALUES (730, 'FIXE', 0, 0, 1), (730, 'FIEL', 0, 1, 0);
            INSERT INTO Cotisation (IdCotisation, IdTypeCotisation, NumeroTiers, AvecAbonnementNotifElectronique) VALUES (731, 730, 'FR68073101', 1), (732, 730, 'FR68073202', 1), (733, 730, 'FR68073303', 1);
            INSERT INTO CotisationArticle (IdCotisation, CodeModeDecompte, Libelle, Quantite, PrixUnitaire, TauxTva, Facultatif, AFacturer) VALUES
              (731, 'FIXE', 'Forfait', 1, 30, 0.2, 0, 1), (731, 'FIEL', 'Option', 1, 10, 0.2, 1, 0), (732, 'FIXE', 'Forfait', 1, 30, 0.2, 0, 1),
              (732, 'FIEL', 'Option', 1, 10, 0.2, 1, 0), (733, 'FIXE', 'Forfait', 1, 30, 0.2, 0, 1), (733, 'FIEL', 'Option', 1, 10, 0.2, 1, 1);
            INSERT INTO Facture (IdFacture, IdTiers, IdOrganisme, TypeFacture, NumeroOrdre, Annee, TypePrestation, Statut, MontantTotal, TotalPaye, Annule, IdCotisation) VALUES
              (731, 730, 'CRAHR', 'COT', 731, " & Annee & ", 'Cotisation', 'Emise', 36, 0, 0, 731), (732, 730, 'CRAHR', 'COT', 732, " & Annee & ", 'Cotisation', 'Emise', 36, 0, 0, 732),
              (733, 730, 'CRAHR', 'COT', 733, " & Annee & ", 'Cotisation', 'Emise', 48, 0, 0, 733);")
    End Sub

    Private Shared Function ValideFacultatifs() As ValideArticlesFacultatifs
        ' Confirms the chosen mode so that the three fees are listed for processing.
        Dim f = Ecran(Of ValideArticlesFacultatifs)("ValideArticlesFacultatifs")
        Cliquer(f, "Btn_ValiderMode")
        Return f
    End Function

    ''' <summary>Reads <paramref name="code"/> into the barcode box, ended by Enter as a scanner does.</summary>
    Private Shared Sub Scanner(f As Form, code As String)
        ' The text is set first, and then the protected OnKeyDown is raised by reflection with
        ' Enter, the key that ends a scan.
        Dim txt = Ctl(Of LabeledTextBox)(f, "txtLectureCodeBarre")
        txt.Text = code
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(txt, {New KeyEventArgs(Keys.Enter)})
        Application.DoEvents()
    End Sub

    ''' <summary>The invoice's total and whether the optional article is billed, for fee <paramref name="id"/>.</summary>
    Private Shared Function Facturee(id As Integer) As String
        ' Returns the total and the FIEL article's AFacturer flag, e.g. "36.00 0", both from one
        ' join on the fee.
        Return CStr(Valeur("Lordaren", "SELECT CONCAT(f.MontantTotal, ' ', a.AFacturer) FROM Facture f JOIN CotisationArticle a ON a.IdCotisation = f.IdCotisation AND a.CodeModeDecompte = 'FIEL' WHERE f.IdFacture = " & id))
    End Function

    <Fact>
    Public Sub ArticlesFacultatifs_BarcodeAddsThemToTheScannedFee()
        Facultatifs()
        Dim msgs = Messages()
        Using f = ValideFacultatifs()
            Dim grille = Ctl(Of DataGridView)(f, "dGrid_Cotisations")
            Assert.Equal(3, grille.Rows.Count)
            Assert.True(Ctl(Of RadioButton)(f, "ck_ModeAjouterFacultatifs").Checked)
            ' Fee 731: 48.00 with the option, 12.00 the option alone, 36.00 without it.
            Scanner(f, "00000" & "0000000731" & "730" & "004800" & "001200" & "003600")
            Assert.Empty(msgs)
            Assert.Equal("48.00 1", Facturee(731))
            Assert.Equal("36.00 0", Facturee(732))
            ' Cell 4 of the first row shows the new total straight away, and 732 is left as it
            ' was.
            Assert.Equal(48D, CDec(grille.Rows(0).Cells(4).Value))
        End Using
    End Sub

    <Fact>
    Public Sub ArticlesFacultatifs_DoubleClickTogglesThemOnTheFee()
        Facultatifs()
        Using f = ValideFacultatifs()
            Dim bind = DirectCast(Ctl(Of DataGridView)(f, "dGrid_Cotisations").DataSource, BindingSource)
            ' Position 2 is the third fee, 733, whose option is billed, so the double click takes
            ' the option off.
            bind.Position = 2
            GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Ctl(Of DataGridView)(f, "dGrid_Cotisations"), {EventArgs.Empty})
            Assert.Equal("36.00 0", Facturee(733))
        End Using
    End Sub

    <Fact>
    Public Sub ArticlesFacultatifs_AllTheListedFeesInTheRemovalMode()
        Facultatifs()
        Dim msgs = Messages()
        Using f = ValideFacultatifs()
            ' In removal mode, treating all fees asks one question, and that question names the
            ' removal.
            Ctl(Of RadioButton)(f, "ck_ModeOterFacultatifs").Checked = True
            Cliquer(f, "btnTraiterTout")
            Assert.Contains("ôter", Assert.Single(msgs))
            ' 731 and 732 had no option and are unchanged; 733 loses its option.
            Assert.Equal({"36.00 0", "36.00 0", "36.00 0"}, {Facturee(731), Facturee(732), Facturee(733)})
        End Using
    End Sub

    <Fact>
    Public Sub ArticlesFacultatifs_BadBarcodesAreRefused()
        Facultatifs()
        Dim msgs = Messages()
        Using f = ValideFacultatifs()
            Scanner(f, "12AB")
            ' The codes are refused in this order. The first has letters among digits. The second
            ' is fee 731 with totals 49.00 and 37.00 instead of 48.00 and 36.00. The third is fee
            ' 999, which is not pending. The fourth is fee 733, whose option is already billed.
            ' The last has type 999 instead of 730.
            Scanner(f, "00000" & "0000000731" & "730" & "004900" & "001200" & "003700")
            Scanner(f, "00000" & "0000000999" & "730" & "004800" & "001200" & "003600")
            Scanner(f, "00000" & "0000000733" & "730" & "004800" & "001200" & "003600")
            Scanner(f, "00000" & "0000000731" & "999" & "004800" & "001200" & "003600")
            Assert.Equal(5, msgs.Count)
            Assert.All(msgs, Sub(m) Assert.StartsWith("Lecture Code Barre non valide !|", m))
            Assert.Contains("chiffres", msgs(0))
            Assert.Contains("montant obligatoire", msgs(1))
            Assert.Contains("aucune cotisation en attente", msgs(2))
            Assert.Contains("déjà été validés", msgs(3))
            Assert.Contains("inconnue", msgs(4))
            ' None of the refused codes changed fee 731.
            Assert.Equal("36.00 0", Facturee(731))
        End Using
    End Sub

End Class
