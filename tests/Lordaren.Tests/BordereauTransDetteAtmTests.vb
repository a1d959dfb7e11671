Imports GallaTor.UI.Core
Imports GallaTor.Winforms.KryptonToolkit.Controls
Imports Lordaren.Facturation.Winforms.KryptonToolkit.Forms.Compta
Imports Lordaren.Facturation.Winforms.KryptonToolkit.Forms.Editions

''' <summary>
''' Drives the screens for ATM debt-transfer slips of GDS68 against fees seeded in
''' BilanCvoCotisation, and checks the Excel export of such a slip.
''' </summary>
Public Class BordereauTransDetteAtmTests

    Private Shared ReadOnly Annee As Integer = Date.Today.Year

    ''' <summary>GDS68 bills an ATM bovine CVO fee type; three of its fees (one with a title) and one of another type are unpaid.</summary>
    Private Shared Sub Cotisations()
        ' The slips and their sends are cleared along with the fees, so Transferees and the slip
        ' counts see only this data. Including VAT, fees 1 to 3 of type 31 come to 48, 24 and
        ' 9.60, which totals 81.60. Fee 2 is the only one with a title. Fee 4 is of type 32.
        Sql("Lordaren", "DELETE FROM BilanCvoCotisation; DELETE FROM BordereauTransDetteAtmEnvoi; DELETE FROM BordereauTransDetteAtm; DELETE FROM TypeCotisation WHERE IdTypeCotisation IN (31, 32);
            DELETE FROM Organisme WHERE IdOrganisme IN ('GDS68', 'ATMRU');
            INSERT INTO Organisme VALUES ('GDS68', 'GDS du Haut-Rhin'), ('ATMRU', 'ATM Ruminants');
            INSERT INTO TypeCotisation (IdTypeCotisation, Annee, CodeOrganisme, CodeEspece, CodeOrganismePrestation, Libelle) VALUES
              (31, " & Annee & ", 'ATMRU', 'BO', 'GDS68', 'CVO bovine'), (32, " & Annee & ", 'ATMRU', 'OC', 'GDS68', 'CVO ovine');
            INSERT INTO BilanCvoCotisation (IdCotisation, IdTypeCotisation, CodeOrganisme, NumeroOrdre, NumeroTiers, Destinataire, Commune, HasTitre, CvoUbe, CvoHT, CvoTVA) VALUES
              (1, 31, 'GDS68', 101, 'FR68001001', 'GAEC A', 'MULHOUSE', 0, 10, 40, 8),
              (2, 31, 'GDS68', 102, 'FR68002002', 'EARL B', 'COLMAR', 1, 5, 20, 4),
              (3, 31, 'GDS68', 103, 'FR68003003', 'EARL C', 'COLMAR', 0, 2, 8, 1.6),
              (4, 32, 'GDS68', 104, 'FR68001001', 'GAEC A', 'MULHOUSE', 0, 1, 3, 0.6);")
    End Sub

    ''' <summary>
    ''' The organism and year are set so the screen shows GDS68's slips for the current year.
    ''' </summary>
    Private Shared Function Ecran() As GestBordereauxTransDetteAtm
        Dim f = Ouvrir(Of GestBordereauxTransDetteAtm)("GestBordereauxTransDetteAtm")
        Ctl(Of LabeledComboBox)(f, "cmbOrganisme").SelectedValue = "GDS68"
        Ctl(Of AnneeSelector)(f, "ctlAnnee").Annee = New GallaTor.Objets.References.Annee(Annee)
        Return f
    End Function

    Private Shared Sub Cliquer(f As Form, bouton As String)
        Ctl(Of Button)(f, bouton).PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Counts the fees linked to any slip. It serves as the database-side measure of what has been
    ''' transferred.
    ''' </summary>
    Private Shared Function Transferees() As Long
        Return CLng(Valeur("Lordaren", "SELECT COUNT(*) FROM BilanCvoCotisation WHERE IdBordereauTransDetteAtm IS NOT NULL"))
    End Function

    <Fact>
    Public Sub CreerComposerValiderImprimerLettresSupprimer_FromTheMenu_InOneTransaction()
        Cotisations()
        Dim msgs = Messages()
        Dim avant As String() = BordereauAtmTests.PdfAvant()
        Using f = Ecran()
            ' The -1 and Nothing sentinels let the assertions prove that the detail form actually
            ' opened.
            Dim dispo As Integer = -1, pendant As Long = -1, premiere As String = Nothing
            Cliquer(f, "Btn_New")
            ' The handler is registered before Btn_Creer, the click that opens the detail form. It
            ' reads the available fees, adds them all and saves.
            QuandOuvert(Of DetailBodereauTransDetteAtm)(Sub(d)
                                                            Dim grille = Ctl(Of DataGridView)(d, "dGrid_ElementsDispo")
                                                            dispo = grille.Rows.Count
                                                            premiere = CStr(grille.Rows(0).Cells("FactureDestinataire1").FormattedValue) & "|" & CStr(grille.Rows(0).Cells("LibelleCvoTotalTTC").FormattedValue)
                                                            Cliquer(d, "Btn_AjouterLot")
                                                            Cliquer(d, "btnAjouterTout")
                                                            ' The count is taken after every fee was added but
                                                            ' before saving.
                                                            pendant = Transferees()
                                                            Cliquer(d, "Btn_Enregistrer")
                                                        End Sub)
            Cliquer(f, "Btn_Creer")
            Assert.Equal(3, dispo)
            ' Fee 1's total including VAT is 40 + 8 = 48, formatted with a decimal comma.
            Assert.Equal("GAEC A|48,00", premiere)
            ' Nothing appears as transferred before Btn_Enregistrer, and all three fees appear
            ' after it. The composition reaches the table only when it is saved.
            Assert.Equal(0L, pendant)
            Assert.Equal(3L, Transferees())
            Assert.Equal("3", Ctl(Of LabeledTextBox)(f, "txtNbBordereaux").Text)
            Dim ligne = Ctl(Of DataGridView)(f, "dGrid_Bordereaux").Rows(0)
            ' An unvalidated slip shows an empty validation date in the list.
            Assert.Equal("", ligne.Cells("DateValidation").FormattedValue)

            ' Validated: the date shows at once in the slip's field and in the list.
            Cliquer(f, "Btn_Valider")
            Assert.Equal(Date.Today, Valeur("Lordaren", "SELECT DateValidation FROM BordereauTransDetteAtm"))
            Assert.Equal(Date.Today, Ctl(Of LabeledDateSelector)(f, "txtDtValidation").Value)
            Assert.Equal(Date.Today.ToString("d"), Ctl(Of DataGridView)(f, "dGrid_Bordereaux").Rows(0).Cells("DateValidation").FormattedValue)
            ' The printer is set to "PDF" so the slip can be read back from the produced file.
            QuandOuvert(Of PrintEtatBordereauTransDetteAtm)(Sub(p)
                                                                Ctl(Of LabeledComboBox)(p, "cmbImprimante").SelectedValue = "PDF"
                                                                Cliquer(p, "btnImprimer")
                                                                p.Close()
                                                            End Sub)
            Cliquer(f, "Btn_Imprimer")
            ' The first slip of the year for GDS68 is numbered 001.
            Dim texte As String = BordereauAtmTests.PdfImprime(avant, "transfert de dette A.T.M n° GDS68-" & Annee & "-001")
            Assert.Contains("EARL C", texte)
            ' 48 + 24 + 9.60 = 81.60. The points are turned into commas so either decimal
            ' separator matches.
            Assert.Contains("81,60", texte.Replace(".", ","))

            Cliquer(f, "btnPrintLettreAbandonCvo")
            Dim lettres As String = BordereauAtmTests.PdfImprime(avant, "Objet : transfert de votre dette")
            Assert.Contains("EARL C", lettres)
            Assert.Contains("GDS68-00101", lettres)
            Assert.False(Ctl(Of Control)(f, "grpBoxCaracteristique").Visible)

            ' The double-click on the list reloads the slip before its validation is removed.
            GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Ctl(Of DataGridView)(f, "dGrid_Bordereaux"), {EventArgs.Empty})
            Cliquer(f, "Btn_OterValidation")
            Assert.False(Ctl(Of LabeledDateSelector)(f, "txtDtValidation").Checked)
            ' Deleting the slip unlinks its fees, so Transferees drops back to 0.
            Cliquer(f, "Btn_Supprimer")
            Assert.Equal(0L, Valeur("Lordaren", "SELECT COUNT(*) FROM BordereauTransDetteAtm"))
            Assert.Equal(0L, Transferees())
        End Using
        ' The whole flow, from creating the slip to deleting it, must show no message at all.
        Assert.Empty(msgs)
    End Sub

    <Fact>
    Public Sub LeavingWithoutSaving_RollsBackTheTransfers_AndTheTitleFilterApplies()
        Cotisations()
        Dim msgs = Messages()
        Using f = Ecran()
            Dim avecTitre As Integer = -1, transfereesAvant As Long = -1
            Cliquer(f, "Btn_New")
            QuandOuvert(Of DetailBodereauTransDetteAtm)(Sub(d)
                                                            ' Fee 2 is the only one marked with a title, so the
                                                            ' filter leaves one row.
                                                            Ctl(Of LabeledComboBox)(d, "cmbAvecTitre").SelectedValue = GallaTor.Objets.Core.TriState.True
                                                            avecTitre = Ctl(Of DataGridView)(d, "dGrid_ElementsDispo").Rows.Count
                                                            Cliquer(d, "btnAjouterTout")
                                                            ' Cancelling after the add raises the
                                                            ' leave-without-saving question. The fees added are
                                                            ' then not linked, as the zero counts below show.
                                                            Cliquer(d, "Btn_Annuler")
                                                        End Sub)
            Cliquer(f, "Btn_Creer")
            Assert.Equal(1, avecTitre)
            Assert.Equal(0L, Transferees())
            Assert.Equal("0", Ctl(Of LabeledTextBox)(f, "txtNbBordereaux").Text)
        End Using
        ' The confirmation question must be the only message shown during the test.
        Assert.Equal({"Quitter sans sauvegarder les modifications ?|Etes-vous sûr de vouloir quitter cette fenêtre sans sauvegarder les modifications de la composition de ce bordereau de reversement ?"}, msgs)
    End Sub

    <Fact>
    Public Sub ExportAtm_WritesOneWorkbookPerFeeType_AndRefusesAnEmptySlip()
        Cotisations()
        ' Slip 7 is inserted directly with order number 2. Fees 1 and 2 of type 31 and fee 4 of
        ' type 32 are linked to it, which calls for one workbook per type.
        Sql("Lordaren", "INSERT INTO BordereauTransDetteAtm VALUES (7, 'GDS68', " & Annee & ", " & Annee & ", 2, 'Export', CURDATE(), CURDATE());
            UPDATE BilanCvoCotisation SET IdBordereauTransDetteAtm = 7 WHERE IdCotisation IN (1, 2, 4);")
        Dim msgs = Messages()
        Dim bord As New Lordaren.Facturation.Objets.BordereauTransDetteAtm With {.IdBordereauTransDetteAtm = 7}
        ' Reload fills the slip from the row just inserted, using only its identifier.
        bord.Reload()
        ' A new folder named with a Guid means the listing below sees only the files of this
        ' export.
        Dim dossier As New DirectoryInfo(Path.Combine(Path.GetTempPath(), "ExportAtm-" & Guid.NewGuid.ToString("N")))
        Dim export As New Lordaren.Facturation.Process.Export.ExportXlsImpayeAtmV2(Nothing, dossier, bord)
        Assert.True(export.CreateFiles())
        ' The names are sorted so the type 31 file comes before the type 32 file, whatever order
        ' they were written in.
        Assert.Equal({"ImpayesATM GDS68-" & Annee & "-002 type 31.xlsx", "ImpayesATM GDS68-" & Annee & "-002 type 32.xlsx"},
                     dossier.GetFiles().Select(Function(f) f.Name).OrderBy(Function(n) n).ToArray())
        ' The first file is the one for type 31, which holds fees 1 and 2.
        Using fs = File.OpenRead(export.Fichiers(0))
            Dim feuille = New NPOI.XSSF.UserModel.XSSFWorkbook(fs).GetSheetAt(0)
            ' LastRowNum is zero-based, so 2 means three rows: one before the data, then fees 1
            ' and 2.
            Assert.Equal(2, feuille.LastRowNum)
            Assert.Equal("EARL B", feuille.GetRow(2).GetCell(2).StringCellValue)
            Assert.Equal("Oui", feuille.GetRow(2).GetCell(4).StringCellValue)
            ' EARL B's 20 before tax plus 4 VAT gives 24, compared to three decimal places.
            Assert.Equal(24.0, feuille.GetRow(2).GetCell(7).NumericCellValue, 3)
        End Using

        ' Slip 8 is never inserted and never reloaded, so it has no fees and the export has
        ' nothing to write.
        Dim vide As New Lordaren.Facturation.Objets.BordereauTransDetteAtm With {.IdBordereauTransDetteAtm = 8, .CodeOrganisme = "GDS68", .AnneeComptable = New GallaTor.Objets.References.Annee(Annee)}
        Assert.False(New Lordaren.Facturation.Process.Export.ExportXlsImpayeAtmV2(Nothing, dossier, vide).CreateFiles())
        ' The refused export adds this single message and nothing else.
        Assert.Equal({"Aucun impayé|Le bordereau GDS68-" & Annee & "- ne contient aucune cotisation."}, msgs)
    End Sub

End Class
