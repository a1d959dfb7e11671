Imports System.Reflection
Imports GallaTor.UI.Core
Imports GallaTor.Winforms.KryptonToolkit.Controls
Imports Lordaren.Facturation.Winforms.KryptonToolkit.Forms.Compta
Imports Lordaren.Facturation.Winforms.KryptonToolkit.Forms.GestionCotisation
Imports Lordaren.Winforms.KryptonToolkit.Controls

''' <summary>
''' Drives the fee payment-slip screens through their real controls against the Lordaren database.
''' Each test rebuilds its own rows with Paiements first, because the slip and invoice counts it
''' asserts are taken over whole tables.
''' </summary>
Public Class BordereauCotisationTests

    ''' <summary>
    ''' The current year goes into the inserted fee type and invoices and into each screen's year
    ''' selector, so the screens always open on the year the data was written for.
    ''' </summary>
    Private Shared ReadOnly Annee As Integer = Date.Today.Year

    ''' <summary>
    ''' A CRAEL type of fee (710, listed after the other tests' types) with four unpaid fees: 7101 and 7102 paid by cheque and validated,
    ''' 7103 validated by transfer, 7104 not validated (7102 had a payment ten days ago); the CRAEL's accounting takes no cash.
    ''' </summary>
    Private Shared Sub Paiements()
        ' The opening statements empty Bordereau and unlink every invoice, so COUNT(*) on
        ' Bordereau and on linked invoices sees only what the test creates. INSERT IGNORE leaves
        ' an existing CRAEL row in place. The year is concatenated into the text. The cheque
        ' validations of 7101 and 7102 are 40 each, so a cheque slip holds 2 payments worth 80.
        ' For 7102, 10 already paid plus 40 validated makes 50. The 45.5 owed on 7104 is the
        ' amount the barcode tests encode.
        Sql("Lordaren", "DELETE FROM Bordereau; UPDATE Facture SET IdBordereau = NULL; DELETE FROM Facture WHERE IdFacture BETWEEN 7101 AND 7104; DELETE FROM Cotisation WHERE IdTypeCotisation = 710;
            DELETE FROM TypeCotisation WHERE IdTypeCotisation = 710; DELETE FROM Tiers WHERE IdTiers IN (71, 72);
            DELETE FROM OrganismeParametre; DELETE FROM OrganismeOptionsComptabilite; DELETE FROM Comptabilite WHERE IdComptabilite = 'QUA';
            INSERT IGNORE INTO Organisme (IdOrganisme, LibelleCourt) VALUES ('CRAEL', 'CRA');
            INSERT INTO Comptabilite (IdComptabilite, Libelle, EstComptabiliteCAQuarelia) VALUES ('QUA', 'CA Quarelia', 1);
            INSERT INTO OrganismeParametre VALUES ('CRAEL', 0, 'QUA');
            INSERT INTO OrganismeOptionsComptabilite VALUES ('CRAEL', '2011-01-01', 1, 0);
            INSERT INTO Tiers (IdTiers, NumeroTiers, Denomination, Commune) VALUES (71, 'FR68007101', 'GAEC ALPHA', 'COLMAR'), (72, 'FR68007202', 'EARL BETA', 'MULHOUSE');
            INSERT INTO TypeCotisation (IdTypeCotisation, Annee, CodeOrganisme, CodeEspece, CodeOrganismePrestation, Libelle) VALUES (710, " & Annee & ", 'CRAEL', 'BO', 'CRAEL', 'Paiements par bordereaux');
            INSERT INTO Cotisation (IdCotisation, IdTypeCotisation) VALUES (7101, 710), (7102, 710), (7103, 710), (7104, 710);
            INSERT INTO Facture (IdFacture, IdTiers, IdOrganisme, TypeFacture, NumeroOrdre, Annee, TypePrestation, Statut, MontantTotal, TotalPaye, IdCotisation,
                                 PaiementCodeTypeValidation, PaiementDateValidation, PaiementMontantPayeValidation, DateDernierPaiement) VALUES
              (7101, 71, 'CRAEL', 'COT', 101, " & Annee & ", 'Cotisation', 'Emise', 40, 0, 7101, 'C', CURDATE(), 40, NULL),
              (7102, 72, 'CRAEL', 'COT', 102, " & Annee & ", 'Cotisation', 'Emise', 50, 10, 7102, 'C', CURDATE(), 40, CURDATE() - INTERVAL 10 DAY),
              (7103, 72, 'CRAEL', 'COT', 103, " & Annee & ", 'Cotisation', 'Emise', 30, 0, 7103, 'V', CURDATE(), 30, NULL),
              (7104, 71, 'CRAEL', 'COT', 124, " & Annee & ", 'Cotisation', 'Emise', 45.5, 0, 7104, NULL, NULL, 0, NULL);")
    End Sub

    ''' <summary>
    ''' Application.DoEvents after PerformClick lets the messages queued by the click handlers run
    ''' before the caller asserts on the grid or the database.
    ''' </summary>
    Private Shared Sub Cliquer(f As Form, bouton As String)
        Ctl(Of Button)(f, bouton).PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' OnDoubleClick is protected, so reflection is the only way to raise the grid's DoubleClick
    ''' event from outside. The handlers act on the current row: the first row by default, or the
    ''' row set through the BindingSource.
    ''' </summary>
    Private Shared Sub DoubleClic(grille As DataGridView)
        GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grille, {EventArgs.Empty})
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The year and organism are set through the selectors so the list is limited to CRAEL's slips
    ''' for the year. DoEvents then lets the selection handlers run before the form is returned.
    ''' </summary>
    Private Shared Function GestBordereaux() As GestBordereaux
        Dim f = Ouvrir(Of GestBordereaux)("GestBordereaux")
        Ctl(Of AnneeSelector)(f, "ctlAnnee").Annee = New GallaTor.Objets.References.Annee(Annee)
        Ctl(Of OrganismeSelector)(f, "ctlOrganisme").Organisme = New InterServices.Objets.Organisme With {.IdOrganisme = "CRAEL"}
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>
    ''' Type 710 is the only fee type inserted by Paiements. The mode code picks which validated
    ''' payments go on the slip: "C" gathers 7101 and 7102, the only invoices validated with C.
    ''' </summary>
    Private Shared Sub Creer(f As Form, mode As String)
        Cliquer(f, "Btn_New")
        Ctl(Of LabeledComboBox)(f, "cmbTypeCotisation").SelectedValue = 710
        Ctl(Of LabeledComboBox)(f, "cmbModePaiement").SelectedValue = mode
        Cliquer(f, "Btn_Creer")
    End Sub

    <Fact>
    Public Sub GestBordereaux_CreerModifierTitresValiderSupprimer_FromTheMenu()
        Paiements()
        Dim msgs = Messages()
        Using f = GestBordereaux()
            Dim grille = Ctl(Of DataGridView)(f, "dGrid_Bordereaux")
            ' Paiements deleted every slip, so the list starts empty for CRAEL.
            Assert.Equal(0, grille.Rows.Count)
            Assert.True(grille.Columns("colNombreTitresRenseignes").Visible)
            ' Msgs must stay empty through creation; any message shown would fail the next
            ' assertion.
            Creer(f, "C")
            Assert.Empty(msgs)
            Assert.Equal(1, grille.Rows.Count)
            Assert.Equal("001", grille.Rows(0).Cells("colLibNumOrdre").Value)
            Assert.Equal("Chèque", grille.Rows(0).Cells("colLibTypeValidation").Value)
            ' Only 7101 and 7102 carry the C validation code; 7103 is V and 7104 has none.
            Assert.Equal(2D, Ctl(Of LabeledDecimalTextBox)(f, "txtNbPaiements").Value)
            ' The total adds the validated amounts, not the invoice totals: 40 + 40 = 80, even
            ' though 7102 totals 50. Formatting with "C2" on the test side keeps the comparison
            ' independent of the current culture.
            Assert.Equal(80D.ToString("C2"), Ctl(Of LabeledTextBox)(f, "txtSommeTotale").Text)
            Assert.Equal(2L, Valeur("Lordaren", "SELECT COUNT(*) FROM Facture WHERE IdBordereau IS NOT NULL"))

            ' Changed from the list: the description is saved.
            DoubleClic(grille)
            ' The double-click loaded the row into the edit fields, so Btn_Enregistrer writes this
            ' text onto the existing slip rather than creating a new one.
            Ctl(Of LabeledTextBox)(f, "txtDescription").Text = "Chèques de décembre"
            Cliquer(f, "Btn_Enregistrer")
            ' Bordereau holds a single row here, so the query without a filter reads this slip.
            Assert.Equal("Chèques de décembre", Valeur("Lordaren", "SELECT Description FROM Bordereau"))

            ' The slip's invoices, then their titles entered.
            Dim lot As Integer = -1
            ' The handler is registered before the click that opens DetailLot. It reads the number
            ' of invoice rows and closes the form so the click can return. Lot starts at -1, so an
            ' assertion of 2 also proves the form was opened.
            QuandOuvert(Of DetailLot)(Sub(d)
                                          lot = Ctl(Of DataGridView)(d, "dGrid_Factures").Rows.Count
                                          d.Close()
                                      End Sub)
            Cliquer(f, "Btn_Lot")
            Assert.Equal(2, lot)
            QuandOuvert(Of DetailTitres)(Sub(d)
                                             Dim g = Ctl(Of DataGridView)(d, "dGrid_Titres")
                                             ' The first title row is invoice 7101, as the
                                             ' database check after the click shows.
                                             g.Rows(0).Cells("colNumeroTitre").Value = "T-0101"
                                             g.Rows(0).Cells("colDateTitre").Value = Date.Today
                                             Ctl(Of Button)(d, "btnEnregistrer").PerformClick()
                                             d.Close()
                                         End Sub)
            ' The row is reloaded before Btn_Titres so the titles form opens on this slip.
            DoubleClic(grille)
            Cliquer(f, "Btn_Titres")
            Assert.Equal("T-0101", Valeur("Lordaren", "SELECT NumeroTitre FROM Facture WHERE IdFacture = 7101"))
            ' Only one of the slip's two invoices received a title, so the count is 1.
            Assert.Equal(1, grille.Rows(0).Cells("colNombreTitresRenseignes").Value)

            ' Validated: the payments are booked, paid today; a validated slip can't be deleted; unvalidated, unbooked,
            ' each invoice paid last when it was before.
            DoubleClic(grille)
            Cliquer(f, "Btn_Valider")
            ' Validation books the 40 paid by cheque on top of the 10 already paid: 10 + 40 = 50.
            Assert.Equal(50D, CDec(Valeur("Lordaren", "SELECT TotalPaye FROM Facture WHERE IdFacture = 7102")))
            Assert.Equal(Date.Today, Valeur("Lordaren", "SELECT DateDernierPaiement FROM Facture WHERE IdFacture = 7102"))
            Assert.NotNull(grille.Rows(0).Cells("colDtValidation").Value)
            Assert.False(Ctl(Of Button)(f, "Btn_Supprimer").Enabled)
            Cliquer(f, "Btn_OterValidation")
            ' Removing the validation gives back the earlier 10 and the date from ten days before,
            ' while 7101, which had no payment, returns to NULL.
            Assert.Equal(10D, CDec(Valeur("Lordaren", "SELECT TotalPaye FROM Facture WHERE IdFacture = 7102")))
            Assert.Equal(Date.Today.AddDays(-10), Valeur("Lordaren", "SELECT DateDernierPaiement FROM Facture WHERE IdFacture = 7102"))
            Assert.Null(Valeur("Lordaren", "SELECT DateDernierPaiement FROM Facture WHERE IdFacture = 7101"))

            ' Deleted: its payments wait for another slip.
            Cliquer(f, "Btn_Supprimer")
            ' The slip was validated and then unvalidated, so Btn_Supprimer is enabled again here.
            Assert.Equal(0, grille.Rows.Count)
            Assert.Equal(0L, Valeur("Lordaren", "SELECT COUNT(*) FROM Bordereau"))
            Assert.Equal(0L, Valeur("Lordaren", "SELECT COUNT(*) FROM Facture WHERE IdBordereau IS NOT NULL"))
        End Using
    End Sub

    <Fact>
    Public Sub GestBordereaux_ASlipWithoutPaymentIsRefused()
        Paiements()
        Dim msgs = Messages()
        Using f = GestBordereaux()
            ' No invoice carries the validation code M (the codes are C, C, V and none), so the
            ' slip has nothing to collect and is refused.
            Creer(f, "M")
            Assert.Contains(msgs, Function(m) m.Contains("Aucun paiement validé"))
            Assert.Equal(0, Ctl(Of DataGridView)(f, "dGrid_Bordereaux").Rows.Count)
            Assert.Equal(0L, Valeur("Lordaren", "SELECT COUNT(*) FROM Bordereau"))
        End Using
    End Sub

    ''' <summary>ValidePaiementBordereau on the CRAEL's type 710, its mode <paramref name="mode"/> locked.</summary>
    Private Shared Function ValidePaiement(mode As String) As ValidePaiementBordereau
        ' BO is the species code of type 710, so the type combo can offer it. Btn_ValiderMode
        ' fixes the chosen mode before the fee grid is used.
        Dim f = Ouvrir(Of ValidePaiementBordereau)("ValidePaiementBordereau")
        Ctl(Of AnneeSelector)(f, "ctlAnnee").Annee = New GallaTor.Objets.References.Annee(Annee)
        Ctl(Of OrganismeSelector)(f, "ctlOrganisme").Organisme = New InterServices.Objets.Organisme With {.IdOrganisme = "CRAEL"}
        Ctl(Of LabeledComboBox)(f, "cmbEspece").SelectedValue = "BO"
        Ctl(Of LabeledComboBox)(f, "cmbTypeCotisation").SelectedValue = 710
        Ctl(Of LabeledComboBox)(f, "cmbModePaiement").SelectedValue = mode
        Cliquer(f, "Btn_ValiderMode")
        Return f
    End Function

    ''' <summary>
    ''' The code is written into the box first. The protected OnKeyDown is then raised with Enter
    ''' through reflection, so the box's KeyDown handlers read the whole code in one go.
    ''' </summary>
    Private Shared Sub Scanner(f As Form, code As String)
        Dim txt = Ctl(Of LabeledTextBox)(f, "txtLectureCodeBarre")
        txt.Text = code
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(txt, {New KeyEventArgs(Keys.Enter)})
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Reads the stored validation code of one invoice; the tests expect Nothing for an invoice
    ''' with no validation.
    ''' </summary>
    Private Shared Function Mode(idFacture As Integer) As Object
        Return Valeur("Lordaren", "SELECT PaiementCodeTypeValidation FROM Facture WHERE IdFacture = " & idFacture)
    End Function

    <Fact>
    Public Sub ValidePaiementBordereau_ParCodeBarreEtDoubleClic_FromTheMenu()
        Paiements()
        Dim msgs = Messages()
        Using f = ValidePaiement("C")
            Dim grille = Ctl(Of DataGridView)(f, "dGrid_Cotisations")
            ' All four fees of type 710 are listed, whatever their validation state.
            Assert.Equal(4, grille.Rows.Count)
            ' The count 2 matches the cheque validations of 7101 and 7102; the transfer on 7103 is
            ' not counted in cheque mode.
            Assert.Equal("2", Ctl(Of LabeledTextBox)(f, "txtNbValides").Text)

            ' The name search goes from row to row holding the name, and stops at the end of the list. Its box,
            ' beside its long caption, is wide enough to read a name whole.
            Dim bind = DirectCast(grille.DataSource, BindingSource)
            Ctl(Of LabeledTextBox)(f, "txtRechercheNom").Text = "beta"
            ' LabeledTextBox wraps exactly one TextBox, and Single fails if there is none or more
            ' than one. The width is measured on that inner box with its own font.
            Dim saisie As TextBox = Ctl(Of LabeledTextBox)(f, "txtRechercheNom").Controls.OfType(Of TextBox)().Single()
            ' The measured width of the longest test name must be at least 1 and no wider than the
            ' box's client area.
            Assert.InRange(TextRenderer.MeasureText("EARL BETA", saisie.Font).Width, 1, saisie.ClientSize.Width)
            Cliquer(f, "btnRechNomDown")
            Assert.Equal(1, bind.Position)
            Cliquer(f, "btnRechNomDown")
            Assert.Equal(2, bind.Position)
            Cliquer(f, "btnRechNomDown")
            Assert.Equal(3, bind.Position)
            Assert.Contains(msgs, Function(m) m.Contains("Fin de liste") AndAlso m.Contains("BETA"))
            msgs.Clear()

            ' Fee 124 scanned (45.50 to pay): validated by cheque for its rest.
            Scanner(f, "00000" & "0000000124" & "710" & "004550")
            Assert.Empty(msgs)
            Assert.Equal("C", Mode(7104))
            Assert.Equal(45.5D, CDec(Valeur("Lordaren", "SELECT PaiementMontantPayeValidation FROM Facture WHERE IdFacture = 7104")))
            ' The scan adds 7104 to the two earlier cheque validations: 2 + 1 = 3.
            Assert.Equal("3", Ctl(Of LabeledTextBox)(f, "txtNbValides").Text)

            ' A double-click takes the validation of fee 101 off; fee 103, validated by transfer, is greyed and left alone.
            bind.Position = 0
            DoubleClic(grille)
            Assert.Null(Mode(7101))
            bind.Position = 2
            DoubleClic(grille)
            Assert.Equal("V", Mode(7103))
            Dim fond As Drawing.Color
            ' The lambda keeps the background colour of the last cell formatted. Reading
            ' FormattedValue on the next line raises CellFormatting for that cell, which is what
            ' sets the value of fond.
            AddHandler grille.CellFormatting, Sub(sender, e) fond = e.CellStyle.BackColor
            Dim texte = grille.Rows(2).Cells(0).FormattedValue
            ' Light grey, 220 on each channel, marks the transfer-validated row.
            Assert.Equal(Drawing.Color.FromArgb(220, 220, 220), fond)
        End Using
    End Sub

    <Fact>
    Public Sub ValidePaiementBordereau_BadBarcodesAndCashAreRefused()
        Paiements()
        Dim msgs = Messages()
        Using f = ValidePaiement("C")
            ' Each bad scan must add exactly one message, which makes the four-message count below
            ' hold. "12AB" fails on its non-digit characters.
            Scanner(f, "12AB")
            ' Order 124 with 004000 encodes 40.00 against the 45.50 owed, so the amount check
            ' fails.
            Scanner(f, "00000" & "0000000124" & "710" & "004000")
            ' No fee of type 710 has order number 999.
            Scanner(f, "00000" & "0000000999" & "710" & "004550")
            ' Fee 101 is already validated by cheque, so scanning it again is refused with a
            ' message naming the cheque mode.
            Scanner(f, "00000" & "0000000101" & "710" & "004000")
            Assert.Equal(4, msgs.Count)
            Assert.All(msgs, Sub(m) Assert.StartsWith("Lecture Code Barre non valide !|", m))
            Assert.Contains("chiffres", msgs(0))
            Assert.Contains("ne correspond pas au montant", msgs(1))
            Assert.Contains("aucune cotisation en attente", msgs(2))
            Assert.Contains("en mode <Chèque>", msgs(3))
            ' None of the refused scans may validate 7104.
            Assert.Null(Mode(7104))
        End Using
        msgs.Clear()
        ' Mode "E" is refused as soon as it is fixed, with a message about validating cash, and
        ' the grid stays empty.
        Using f = ValidePaiement("E")
            Assert.Contains(msgs, Function(m) m.StartsWith("Validation d'esp"))
            Assert.Equal(0, Ctl(Of DataGridView)(f, "dGrid_Cotisations").Rows.Count)
        End Using
    End Sub

End Class
