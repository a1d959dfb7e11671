Imports GallaTor.Objets.References
Imports GallaTor.UI.Core
Imports GallaTor.Winforms.KryptonToolkit.Controls
Imports Lordaren.Facturation.Winforms.KryptonToolkit.Forms.GestionCotisation
Imports Lordaren.InterServices.Objets
Imports Lordaren.Winforms.KryptonToolkit.Controls

''' <summary>Billing the fees: putting invoices into billing, withdrawing the CVO, the optional articles.</summary>
Public Class FacturationCotisationTests

    Private Shared ReadOnly Annee As Integer = Date.Today.Year

    ''' <summary>
    ''' A bovine type (70) of the CRAHR in 68 with four titled invoices: 171 of GAEC A (HCP, unpaid), 172
    ''' of EARL B (CPL, unpaid, already in billing), 173 of FERME C (HCP, paid) and 174 (HCP, cancelled).
    ''' </summary>
    Private Shared Sub Factures()
        Sql("Lordaren", "DELETE FROM Facture WHERE IdCotisation IS NOT NULL; DELETE FROM Cotisation; DELETE FROM TypeCotisation WHERE IdTypeCotisation = 70;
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
        Ctl(Of OrganismeSelector)(f, "ctlOrganisme").Organisme = New Organisme With {.IdOrganisme = "CRAHR"}
        Ctl(Of AnneeSelector)(f, "ctlAnnee").Annee = New Annee(Annee)
        Ctl(Of LabeledComboBox)(f, "cmbEspece").SelectedValue = "BO"
        Application.DoEvents()
        Return f
    End Function

    Private Shared Sub Cliquer(f As Form, bouton As String)
        Ctl(Of Button)(f, bouton).PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>Ticks in the grid <paramref name="grille"/> the rows whose <paramref name="colonne"/> shows one of <paramref name="valeurs"/>, as a click on the box does.</summary>
    Private Shared Sub Cocher(f As Form, grille As String, colonne As String, ParamArray valeurs As String())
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
        Return CStr(Valeur("Lordaren", "SELECT CONCAT_WS(' ', IFNULL(DateMiseFacturation, '-'), IFNULL(DateLimitePaiement, '-')) FROM Facture WHERE IdFacture = " & idFacture))
    End Function

    <Fact>
    Public Sub MiseFacturation_PutsTheTickedInvoicesIntoBilling_WithTheirDates()
        Factures()
        Using f = Ecran(Of MiseFacturationCotisation)("MiseFacturationCotisation")
            Cliquer(f, "Btn_Rechercher")
            Dim grille = Ctl(Of DataGridView)(f, "dGridFactures")
            Assert.Equal({"000171", "000172", "000173", "000174"}, grille.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("LibNumOrdre").FormattedValue)))
            Ctl(Of LabeledDateSelector)(f, "txtDtMiseEnFact").Value = New Date(2026, 3, 2)
            Ctl(Of LabeledDateSelector)(f, "txtDtLimite").Value = New Date(2026, 4, 30)
            Cocher(f, "dGridFactures", "LibNumOrdre", "000171", "000173", "000174")
            Cliquer(f, "Btn_MettreEnFact")
            ' The paid and the cancelled invoices are refused and stay ticked; the other is saved and shown with its dates.
            Assert.Equal("2026-03-02 2026-04-30", Dates(171))
            Assert.Equal("- -", Dates(173))
            Assert.Equal("- -", Dates(174))
            Assert.Equal(New Date(2026, 3, 2), grille.Rows(0).Cells("DtMiseEnFact").Value)
            Assert.Equal({False, False, True, True}, grille.Rows.Cast(Of DataGridViewRow).Select(Function(r) CBool(r.DataBoundItem.Selected)))
        End Using
    End Sub

    <Fact>
    Public Sub MiseFacturation_Removal_TakesOutOnlyTheInvoicesInBilling()
        Factures()
        Using f = Ecran(Of MiseFacturationCotisation)("MiseFacturationCotisation")
            Cliquer(f, "Btn_Rechercher")
            Cocher(f, "dGridFactures", "LibNumOrdre", "000171", "000172")
            Cliquer(f, "Btn_OterMiseEnFact")
            Assert.Equal("- -", Dates(172))
            ' 171 was not in billing: it stays ticked.
            Assert.Equal({True, False}, Ctl(Of DataGridView)(f, "dGridFactures").Rows.Cast(Of DataGridViewRow).Take(2).Select(Function(r) CBool(r.DataBoundItem.Selected)))
        End Using
    End Sub

    <Fact>
    Public Sub RetraitCvo_SplitsTheCvoOffTheTickedFee()
        Factures()
        Sql("Lordaren", "DELETE FROM CotisationArticle WHERE IdCotisation = 171;
            UPDATE Cotisation SET NumeroTiers = 'FR68071071', CodeOrganisme = 'CRAHR', Annee = " & Annee & " WHERE IdCotisation = 171; UPDATE Facture SET NumeroTitre = NULL WHERE IdFacture = 171;
            INSERT INTO CotisationArticle (IdCotisation, CodeModeDecompte, Libelle, Quantite, PrixUnitaire, TauxTva) VALUES (171, 'FIXE', 'Forfait', 1, 30, 0.2), (171, 'CVOB', 'C.V.O Bovins', 10, 1, 0.2);")
        Dim msgs = Messages()
        UserMessage.ReponseEnregistree = UserMessageResponse.OK
        Using f = Ecran(Of RetraitCvoCotisation)("RetraitCvoCotisation")
            Cliquer(f, "Btn_Rechercher")
            Assert.Equal(1, Ctl(Of DataGridView)(f, "dGridFactures").Rows.Count)
            Cocher(f, "dGridFactures", "colNumTiers", "FR68071071")
            Cliquer(f, "Btn_RetirerCVO")
        End Using
        UserMessage.ReponseEnregistree = UserMessageResponse.Yes
        Assert.Single(msgs)
        Assert.NotNull(Valeur("Lordaren", "SELECT IdBordereauTransDetteAtm FROM Cotisation WHERE IdCotisation = 171"))
    End Sub

End Class
