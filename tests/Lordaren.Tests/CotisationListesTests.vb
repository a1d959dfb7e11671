Imports GallaTor.Objets.References
Imports GallaTor.UI.Core
Imports GallaTor.Winforms.KryptonToolkit.Controls
Imports Lordaren.Facturation.Winforms.KryptonToolkit.Forms.Compta
Imports Lordaren.Facturation.Winforms.KryptonToolkit.Forms.GestionCotisation
Imports Lordaren.InterServices.Objets
Imports Lordaren.Winforms.KryptonToolkit.Controls
Imports NPOI.HSSF.UserModel
Imports NPOI.XSSF.UserModel

''' <summary>
''' Checks the fee screens: the bilan, the bilan by period, the printed lists and the accounting
''' list. Each test reseeds one bovine fee type with four invoices, opens a screen from the menu and
''' sets organisme, year and species. It clicks through, reading the modal detail dialog with a
''' timer, the recorded messages, the printed PDF text or the exported workbook. Helpers that answer
''' a modal dialog must be armed before the click that opens it, because that click blocks until the
''' dialog closes.
''' </summary>
Public Class CotisationListesTests

    ''' <summary>
    ''' The invoices and the fee type carry this year, and the screens are then set to the same
    ''' year.
    ''' </summary>
    Private Shared ReadOnly Annee As Integer = Date.Today.Year
    ''' <summary>A day of last month, the default period of the bilan by period.</summary>
    Private Shared ReadOnly MoisDernier As Date = New Mois(New Mois(Date.Today).PremierJour.AddDays(-1)).PremierJour

    ''' <summary>
    ''' A bovine type of the CRAEL this year with four fees: GAEC A (68, paid last month), EARL B (68,
    ''' unpaid), FERME C (67, partly paid last month) and a cancelled one of GAEC A (68, no title).
    ''' </summary>
    Private Shared Sub Cotisations()
        ' Turns a date into a quoted SQL literal; for example, 5 March 2025 gives '2025-03-05'.
        Dim jour = Function(d As Date) "'" & d.ToString("yyyy-MM-dd") & "'"
        ' Rows are deleted children first and reinserted with fixed ids, so each test starts from
        ' the same four invoices whatever ran before. INSERT IGNORE keeps an organisme or
        ' department already present. Active invoices: 48 + 62.4 + 55.2 = 165.6 billed and 48 + 30
        ' = 78 paid. Invoice 104 is cancelled and has no title.
        Sql("Lordaren", "DELETE FROM VersionListeCompta; DELETE FROM Facture WHERE IdCotisation IS NOT NULL; DELETE FROM Cotisation;
            DELETE FROM TypeCotisation WHERE IdTypeCotisation = 60; DELETE FROM OrganismeDepartement; DELETE FROM Tiers WHERE IdTiers IN (61, 62, 63) OR NumeroTiers IN ('FR68061061', 'FR68062062', 'FR67063063');
            INSERT IGNORE INTO Organisme VALUES ('CRAEL', 'CRA');
            INSERT IGNORE INTO Departement VALUES (67, 'Bas-Rhin'), (68, 'Haut-Rhin');
            INSERT INTO OrganismeDepartement VALUES ('CRAEL', 67), ('CRAEL', 68);
            INSERT INTO Tiers (IdTiers, NumeroTiers, Denomination, Commune) VALUES (61, 'FR68061061', 'GAEC A', 'COLMAR'), (62, 'FR68062062', 'EARL B', 'MULHOUSE'), (63, 'FR67063063', 'FERME C', 'SELESTAT');
            INSERT INTO TypeCotisation (IdTypeCotisation, Annee, CodeOrganisme, CodeEspece, Libelle, CodeDepartementSelection) VALUES (60, " & Annee & ", 'CRAEL', 'BO', 'Cotisation bovine', '68');
            INSERT INTO Cotisation (IdCotisation, IdTypeCotisation, Departement, CategorieEleveur) VALUES (61, 60, 68, 'HCP'), (62, 60, 68, 'CPL'), (63, 60, 67, 'CPV'), (64, 60, 68, 'HCP');
            INSERT INTO Facture (IdFacture, IdTiers, IdOrganisme, TypeFacture, NumeroOrdre, Annee, TypePrestation, Statut, MontantTotal, TotalPaye, DateDernierPaiement, Annule, NumeroTitre, DateTitre, IdCotisation) VALUES
              (61, 61, 'CRAEL', 'COT', 101, " & Annee & ", 'Cotisation bovine', 'Titrée', 48, 48, " & jour(MoisDernier.AddDays(9)) & ", 0, 'T-101', " & jour(Date.Today) & ", 61),
              (62, 62, 'CRAEL', 'COT', 102, " & Annee & ", 'Cotisation bovine', 'Titrée', 62.4, 0, NULL, 0, 'T-102', " & jour(Date.Today) & ", 62),
              (63, 63, 'CRAEL', 'COT', 103, " & Annee & ", 'Cotisation bovine', 'Titrée', 55.2, 30, " & jour(MoisDernier.AddDays(4)) & ", 0, 'T-103', " & jour(Date.Today) & ", 63),
              (64, 61, 'CRAEL', 'COT', 104, " & Annee & ", 'Cotisation bovine', 'Annulée', 25, 0, NULL, 1, NULL, NULL, 64);")
    End Sub

    ''' <summary>Opens <paramref name="entree"/> and chooses the CRAEL, this year and the bovines (the type follows).</summary>
    Private Shared Function Ecran(Of T As Form)(entree As String) As T
        Dim f = Ouvrir(Of T)(entree)
        Ctl(Of OrganismeSelector)(f, "ctlOrganisme").Organisme = New Organisme With {.IdOrganisme = "CRAEL"}
        Ctl(Of AnneeSelector)(f, "ctlAnnee").Annee = New Annee(Annee)
        Ctl(Of LabeledComboBox)(f, "cmbEspece").SelectedValue = "BO"
        ' Lets the selectors' change handlers run, so the fee type that follows them is loaded
        ' before the caller acts.
        Application.DoEvents()
        Return f
    End Function

    Private Shared Sub Cliquer(f As Form, bouton As String)
        Ctl(Of Button)(f, bouton).PerformClick()
        ' Lets queued events run, such as a dialog timer or the screen's refresh after the click.
        Application.DoEvents()
    End Sub

    ''' <summary>The invoice numbers and the totals that DetailLot shows when <paramref name="bouton"/> opens it.</summary>
    Private Shared Function Bilan(f As Form, bouton As String) As String
        Dim vu As String = Nothing
        ' Registered before the click: DetailLot is modal, so the click only returns once this
        ' action has read the grid and closed the dialog.
        QuandOuvert(Of DetailLot)(Sub(d)
                                      ' Joins one order number per grid row, in grid order, then
                                      ' adds the totals label after a bar.
                                      vu = String.Join(" ", Ctl(Of DataGridView)(d, "dGrid_Factures").Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("LibelleNumeroOrdre").Value))) &
                                           " | " & Ctl(Of Label)(d, "lblTotaux").Text
                                      d.Close()
                                  End Sub)
        Cliquer(f, bouton)
        Return vu
    End Function

    Private Shared Function Cellules(feuille As NPOI.SS.UserModel.ISheet, ligne As Integer) As String()
        Dim r = feuille.GetRow(ligne)
        ' LastCellNum runs to the last cell used, so an empty cell comes back as Nothing in its
        ' own slot instead of shifting later columns.
        Return Enumerable.Range(0, r.LastCellNum).Select(Function(c) r.GetCell(c)?.ToString()).ToArray()
    End Function

    <Fact>
    Public Sub CotisationBilan_ShowsTheActiveInvoicesOfTheType_AndExportsThemToXlsx()
        Cotisations()
        Dim msgs = Messages()
        Dim fichier As String = Path.Combine(Path.GetTempPath(), "bilan-cotisations.xlsx")
        ' Removed first, so the assertions read a file written by this run.
        File.Delete(fichier)
        Using f = Ecran(Of CotisationBilan)("CotisationBilan")
            ' Cancelled invoice 104 is left out: 165,60 billed, 78,00 paid, and 165,60 − 78,00 =
            ' 87,60 left to pay.
            Assert.Equal("000101 000102 000103 | Nb factures : 3 - Total : 165,60 - Payé : 78,00 - Reste à payer : 87,60", Bilan(f, "btnBilan"))
            ' Armed before the click, since the save dialog is modal and blocks the click.
            RepondreFichier(fichier)
            Cliquer(f, "btnExportExcel")
        End Using
        ' U+FFFD replacement characters are mapped back to é, so the message compares whatever
        ' decoding it went through.
        Assert.Equal({"Export vers Excel terminé !|L'export des factures vers le fichier '" & fichier & "' est terminé."}, msgs.Select(Function(m) m.Replace(ChrW(&HFFFD), "é")))
        Using s As New FileStream(fichier, FileMode.Open, FileAccess.Read)
            Dim feuille = New XSSFWorkbook(s).GetSheetAt(0)
            ' Zero-based: one header row and three invoice rows.
            Assert.Equal(3, feuille.LastRowNum)
            ' The third row holds the unpaid invoice: billed 62,4, paid 0, rest 62,4, with its
            ' title and today's title date.
            Assert.Equal({"000102", Annee.ToString(), "CRAEL", "FR68062062", "EARL B", "MULHOUSE", "Cotisation bovine", "62,4", "0", "62,4", "T-102", Date.Today.ToShortDateString(), "Non"},
                         Cellules(feuille, 2))
        End Using
    End Sub

    <Fact>
    Public Sub CotisationBilan_Filters_AllPaidUnpaidAndCancelled()
        Cotisations()
        Using f = Ecran(Of CotisationBilan)("CotisationBilan")
            Dim filtre = Ctl(Of LabeledComboBox)(f, "cmbTypeSelection")
            Dim vus As New List(Of String)
            For Each cle As String In {"TOUT", "PAYE", "IMPAYE", "ANNULE"}
                filtre.SelectedValue = cle
                ' Only the order numbers before the bar are kept.
                vus.Add(Bilan(f, "btnBilan").Split("|"c)(0).Trim())
            Next
            ' Paid keeps only the fully paid 101. Unpaid also keeps 103, which is only partly
            ' paid. Cancelled keeps 104 alone, and all keeps all four.
            Assert.Equal({"000101 000102 000103 000104", "000101", "000102 000103", "000104"}, vus)
        End Using
    End Sub

    <Fact>
    Public Sub CotisationBilan_ACancelledInvoiceHasNothingLeftToPay()
        Cotisations()
        Using f = Ecran(Of CotisationBilan)("CotisationBilan")
            Ctl(Of LabeledComboBox)(f, "cmbTypeSelection").SelectedValue = "ANNULE"
            Dim reste As Object = Nothing
            QuandOuvert(Of DetailLot)(Sub(d)
                                          ' Under the cancelled filter, the only row is invoice
                                          ' 104, billed 25 and paid 0.
                                          reste = Ctl(Of DataGridView)(d, "dGrid_Factures").Rows(0).Cells("RestePayer").Value
                                          d.Close()
                                      End Sub)
            Cliquer(f, "btnBilan")
            ' Decimal zero, not 25: a cancelled invoice leaves nothing to pay, and the boxed cell
            ' must hold a Decimal to compare equal.
            Assert.Equal(0D, reste)
        End Using
    End Sub

    <Fact>
    Public Sub CotisationBilanPeriode_ShowsTheFeesPaidLastMonth_AndExportsThemToXlsx()
        Cotisations()
        Dim msgs = Messages()
        Dim fichier As String = Path.Combine(Path.GetTempPath(), "bilan-periode.xlsx")
        File.Delete(fichier)
        ' The period is left at its default, last month.
        Using f = Ouvrir(Of CotisationBilanPeriode)("CotisationBilanPeriode")
            Ctl(Of OrganismeSelector)(f, "ctlOrganisme").Organisme = New Organisme With {.IdOrganisme = "CRAEL"}
            Ctl(Of AnneeSelector)(f, "ctlAnnee").Annee = New Annee(Annee)
            ' Only invoices paid last month appear: 103 on its 5th day, then 101 on its 10th. That
            ' gives 55,20 + 48,00 = 103,20 billed, 30 + 48 = 78,00 paid and 25,20 left.
            Assert.Equal("000103 000101 | Nb factures : 2 - Total : 103,20 - Payé : 78,00 - Reste à payer : 25,20", Bilan(f, "btnBilan"))
            RepondreFichier(fichier)
            Cliquer(f, "btnExportExcel")
        End Using
        ' Only the export confirmation is shown.
        Assert.Single(msgs)
        Using s As New FileStream(fichier, FileMode.Open, FileAccess.Read)
            Dim feuille = New XSSFWorkbook(s).GetSheetAt(0)
            ' Rows 1 and 2 follow the header and keep the bilan's order.
            Assert.Equal({"000103", "000101"}, {Cellules(feuille, 1)(0), Cellules(feuille, 2)(0)})
        End Using
    End Sub

    <Fact>
    Public Sub CotisationBilanPeriode_RefusesAMissingOrganismeOrAnEndNotAfterTheStart()
        Cotisations()
        Dim msgs = Messages()
        Using f = Ouvrir(Of CotisationBilanPeriode)("CotisationBilanPeriode")
            Dim organisme = Ctl(Of OrganismeSelector)(f, "ctlOrganisme")
            ' With no organisme, the bilan is refused with the first message.
            organisme.Organisme = Nothing
            Cliquer(f, "btnBilan")
            organisme.Organisme = New Organisme With {.IdOrganisme = "CRAEL"}
            ' An end equal to the start is refused too, and the export button checks the same rule
            ' as the bilan button.
            Ctl(Of LabeledDateSelector)(f, "dtRechFin").Value = Ctl(Of LabeledDateSelector)(f, "dtRechDebut").Value
            Cliquer(f, "btnExportExcel")
        End Using
        ' Exactly these two messages, so neither click got past its check.
        Assert.Equal({"Paramètres d'extraction non valides !|Veuiller sélectionner une valeur d'organisme pour ce bilan.",
                      "Paramètres d'extraction non valides !|La date de fin de période ne peut être inférieur ou égale à la date de début de période pour ce bilan."}, msgs)
    End Sub

    <Fact>
    Public Sub CotisationPrintListe_PrintsTheBilledFeesOfTheDepartment()
        Cotisations()
        ' Amounts in the thousands check that grouped numbers print whole.
        Sql("Lordaren", "UPDATE Facture SET MontantTotal = 1234.5 WHERE IdFacture = 61; UPDATE Facture SET MontantTotal = 12345.6 WHERE IdFacture = 62")
        Dim msgs = Messages()
        Dim avant As String() = BordereauAtmTests.PdfAvant()
        Using f = Ecran(Of CotisationPrintListe)("CotisationPrintListe")
            ' Department 68 leaves out the third herd's fee, which belongs to 67.
            Ctl(Of DepartementSelector)(f, "ctlDepartement").SelectedValue = 68
            Ctl(Of PrinterSelector)(f, "ctlPrinter").SelectedValue = "PDF"
            Assert.Equal("Cotisation bovine - Liste complète des cotisations facturées", Ctl(Of Label)(f, "lblTypeImpression").Text)
            Cliquer(f, "Btn_Print")
        End Using
        ' French formatting may group thousands with a no-break or narrow no-break space; both
        ' become plain spaces so the amounts match.
        Dim texte As String = BordereauAtmTests.PdfImprime(avant, "Liste des cotisations factur").Replace(ChrW(&HA0), " ").Replace(ChrW(&H202F), " ")
        Assert.Contains("GAEC A", texte)
        Assert.Contains("EARL B", texte)
        Assert.DoesNotContain("FERME C", texte)
        ' Amounts of thousands and the headings print whole.
        Dim attendus As String() = {"Montant", "Payé", "Reste", "1 234,50", "12 345,60", "13 580,10", "13 532,10"}
        ' Filtering the expected list keeps its order, so a failure shows which strings are
        ' missing. Billed 1 234,50 + 12 345,60 = 13 580,10; with 48,00 paid, 13 532,10 is left.
        Assert.Equal(attendus, attendus.Where(Function(t) texte.Contains(t)))
        Assert.Empty(msgs)
    End Sub

    <Fact>
    Public Sub CotisationPrintListe_Impayes_PrintsTheTitledUnpaidInvoices()
        Cotisations()
        Dim msgs = Messages()
        Dim avant As String() = BordereauAtmTests.PdfAvant()
        ' A second menu entry opens the same form type in its unpaid-list mode.
        Using f = Ecran(Of CotisationPrintListe)("CotisationPrintListeImpayes")
            Ctl(Of PrinterSelector)(f, "ctlPrinter").SelectedValue = "PDF"
            Assert.Equal("Cotisation bovine - Liste des impayés", Ctl(Of Label)(f, "lblTypeImpression").Text)
            Cliquer(f, "Btn_Print")
        End Using
        Dim texte As String = BordereauAtmTests.PdfImprime(avant, "Liste des cotisations factur")
        Assert.Contains("EARL B", texte)
        ' The fully paid first herd must not appear.
        Assert.DoesNotContain("GAEC A", texte)
        ' Dots become commas, so either decimal separator matches.
        Assert.Contains("62,40", texte.Replace(".", ","))
        Assert.Empty(msgs)
    End Sub

    <Fact>
    Public Sub FactListeCompta_PrintsNumberedVersions_AndExtractsTheListToXls()
        Cotisations()
        Dim msgs = Messages()
        Dim fichier As String = Path.Combine(Path.GetTempPath(), "liste-compta.xls")
        File.Delete(fichier)
        Using f = Ecran(Of FactListeCompta)("FactListeCompta")
            Ctl(Of PrinterSelector)(f, "ctlPrinter").SelectedValue = "PDF"
            ' No version is stored yet.
            Assert.Equal("Dernière version de la liste : [Néant]", Ctl(Of Label)(f, "Lbl_DerniereVersion").Text)
            For Each version As Integer In {1, 2}
                Dim avant As String() = BordereauAtmTests.PdfAvant()
                Cliquer(f, "Btn_Print")
                ' Each print stores the next version number and prints it; the second print names
                ' the first as the previous one.
                Dim texte As String = BordereauAtmTests.PdfImprime(avant, "Version " & version & " ")
                Assert.Contains(If(version = 1, "Première version", "Version précédente : 1"), texte)
                ' The third herd's fee, of department 67, is listed as well.
                Assert.Contains("FERME C", texte)
            Next
            Assert.StartsWith("Dernière version de la liste : Version 2 éditée le ", Ctl(Of Label)(f, "Lbl_DerniereVersion").Text)

            ' With No answered, this third print stores no version, as the count below checks.
            UserMessage.ReponseEnregistree = UserMessageResponse.No
            Cliquer(f, "Btn_Print")
            ' Yes is restored for the steps that follow.
            UserMessage.ReponseEnregistree = UserMessageResponse.Yes
            Assert.Equal(2L, Valeur("Lordaren", "SELECT COUNT(*) FROM VersionListeCompta WHERE IdTypeCotisation = 60"))

            Ctl(Of LabeledSaveFileTextBox)(f, "ctlSaveFichier").NomFichier = fichier
            Cliquer(f, "Btn_ExtractXLS")
        End Using
        Assert.Equal("Export vers Excel terminé !|L'export des factures vers le fichier '" & fichier & "' est terminé.", msgs.Last())
        Using s As New FileStream(fichier, FileMode.Open, FileAccess.Read)
            Dim feuille = New HSSFWorkbook(s).GetSheetAt(0)
            Assert.StartsWith("Cotisation bovine - Campagne " & Annee & " - Organisme CRAEL - Zone : Haut-Rhin", Cellules(feuille, 0)(0))
            ' Row 0 holds the title, the three titled invoices fill rows 3 to 5 and nothing
            ' follows, so the untitled cancelled invoice is absent.
            Assert.Equal({"000101", "000102", "000103"}, Enumerable.Range(3, 3).Select(Function(i) Cellules(feuille, i)(0)))
            Assert.Equal(5, feuille.LastRowNum)
        End Using
    End Sub

    <Fact>
    Public Sub FactListeCompta_WithoutTitledFee_WarnsAndWritesNothing()
        Cotisations()
        ' With every title removed, no fee counts for the list.
        Sql("Lordaren", "UPDATE Facture SET NumeroTitre = NULL WHERE IdCotisation IS NOT NULL")
        Dim msgs = Messages()
        Dim fichier As String = Path.Combine(Path.GetTempPath(), "liste-compta-vide.xls")
        File.Delete(fichier)
        Using f = Ecran(Of FactListeCompta)("FactListeCompta")
            Ctl(Of LabeledSaveFileTextBox)(f, "ctlSaveFichier").NomFichier = fichier
            Cliquer(f, "Btn_ExtractXLS")
            ' The printer is not set to PDF here, so the advice question comes before the empty
            ' check.
            Cliquer(f, "Btn_Print")
        End Using
        Dim vide As String = "Pas de cotisation trouvée !|Il n'y a aucune cotisation pour le type de cotisation sélectionné. L'opération est annulée."
        ' The extract and the print are both refused as empty.
        Assert.Equal({vide, "CONSEIL !|Il est recommandé d'imprimer les liste pour la comptabilité sous forme de fichier PDF." & Environment.NewLine & "Voulez-vous poursuivre ?", vide}, msgs)
        Assert.False(File.Exists(fichier))
        ' Nothing was written: no file and no stored version.
        Assert.Equal(0L, Valeur("Lordaren", "SELECT COUNT(*) FROM VersionListeCompta"))
    End Sub

End Class
