Imports GallaTor.UI.Core
Imports GallaTor.Winforms.KryptonToolkit.Controls
Imports Lordaren.Facturation.Winforms.KryptonToolkit.Forms.Compta
Imports Lordaren.Facturation.Winforms.KryptonToolkit.Forms.Editions

Public Class BordereauAtmTests

    ''' <summary>
    ''' Taken from today so that the data from Pieces, the year selector in Ecran and the dates the
    ''' asserts expect all fall in the current year; Pieces also builds one piece dated a year
    ''' earlier, which must never be offered.
    ''' </summary>
    Private Shared ReadOnly Annee As Integer = Date.Today.Year

    ''' <summary>
    ''' An organisme with two payment slips (their invoices 51, then 52) and one invoice to remit this year, and one slip of
    ''' last year.
    ''' </summary>
    Private Shared Sub Pieces()
        ' Each table is emptied before the rows it points to: lines before their BilanCvo,
        ' BilanCvo before BordereauAtm, invoices before slips and parties. The party is deleted by
        ' id or by number, so a row left by another run with either one cannot clash with the
        ' insert.
        Sql("Lordaren", "DELETE FROM BilanCvoLigne; DELETE FROM BilanCvo; DELETE FROM BordereauAtm; DELETE FROM DemandeFacturation; DELETE FROM Organisme;
            INSERT INTO Organisme VALUES ('GDS68', 'GDS du Haut-Rhin');
            INSERT INTO DemandeFacturation VALUES (7, 'GDS68', " & Annee & ", 1, 'Cotisations', 'Cotisation'), (8, 'GDS68', " & Annee & ", 2, 'Analyses', 'Prestation');
            DELETE FROM Facture WHERE IdFacture IN (50, 51, 52); DELETE FROM Bordereau WHERE IdBordereau IN (61, 62); DELETE FROM Tiers WHERE IdTiers = 50 OR NumeroTiers = 'FR68002002';
            INSERT INTO Tiers (IdTiers, NumeroTiers, Denomination) VALUES (50, 'FR68002002', 'EARL B');
            INSERT INTO Facture (IdFacture, IdTiers, IdOrganisme, TypeFacture, NumeroOrdre, Annee, TypePrestation, Statut, MontantTotal, TotalPaye, IdBordereau) VALUES
              (50, 50, 'GDS68', 'CPB', 13, " & Annee & ", 'Analyses', 'Titrée', 90, 40, NULL),
              (51, 50, 'GDS68', 'COT', 21, " & Annee & ", 'CVO', 'Emise', 54, 54, 61), (52, 50, 'GDS68', 'COT', 22, " & Annee & ", 'CVO', 'Emise', 36, 30, 62);
            INSERT INTO Bordereau (IdBordereau, CodeOrganisme, AnneeComptable, NumeroOrdre, DateEmission, IdTypeCotisation, CodeTypeBordereau, DateValidation) VALUES
              (61, 'GDS68', " & Annee & ", 1, '" & Annee & "-01-10', 1, 'C', '" & Annee & "-01-10'), (62, 'GDS68', " & Annee & ", 2, '" & Annee & "-01-20', 1, 'V', '" & Annee & "-01-20');
            INSERT INTO BilanCvo (IdBilanCvo, TypePiece, CodeOrganisme, AnneeComptable, DatePiece, LibellePiece, Campagne, IdDemandeFacturation, NumeroTiers, NomTiers, IdFacture, IdBordereau) VALUES
              (1, 'B', 'GDS68', " & Annee & ", '" & Annee & "-01-10', 'Bordereau 001', " & Annee & ", NULL, 'FR68001001', 'GAEC A', NULL, 61),
              (2, 'B', 'GDS68', " & Annee & ", '" & Annee & "-01-20', 'Bordereau 002', " & Annee & ", NULL, 'FR68002002', 'EARL B', NULL, 62),
              (3, 'F', 'GDS68', " & Annee & ", '" & Annee & "-01-15', 'Facture 00012', " & Annee & ", 7, 'FR68001001', 'GAEC A', NULL, NULL),
              (5, 'F', 'GDS68', " & Annee & ", '" & Annee & "-01-16', 'Facture 00013', " & Annee & ", 8, 'FR68002002', 'EARL B', 50, NULL),
              (4, 'B', 'GDS68', " & Annee - 1 & ", '" & Annee - 1 & "-03-01', 'Bordereau ancien', " & Annee - 1 & ", NULL, 'FR68001001', 'GAEC A', NULL, NULL);
            INSERT INTO BilanCvoLigne VALUES (1, 'Bovin', 3, 12.5, 45, 9), (1, 'Ovin', 1, 0.8, 6, 1.2), (2, 'Bovin', 2, 8, 30, 6), (3, 'Caprin', 1, 1.5, 10, 2), (4, 'Bovin', 1, 1, 1, 0);")
    End Sub

    Private Shared Function Ecran() As GestBordereauxAtm
        Dim f = Ouvrir(Of GestBordereauxAtm)("GestBordereauxAtm")
        ' The screen lists only the slips of the chosen organisme and year, so both must be set
        ' before any button is clicked.
        Ctl(Of LabeledComboBox)(f, "cmbOrganisme").SelectedValue = "GDS68"
        Ctl(Of AnneeSelector)(f, "ctlAnnee").Annee = New GallaTor.Objets.References.Annee(Annee)
        Return f
    End Function

    Private Shared Sub Cliquer(f As Form, bouton As String)
        Ctl(Of Button)(f, bouton).PerformClick()
        ' Lets the window messages queued by the click run before the caller reads the form or the
        ' database.
        Application.DoEvents()
    End Sub

    ''' <summary>Creates a slip described as <paramref name="description"/> and composes it with what <paramref name="composer"/> does in DetailBodereauAtm.</summary>
    Private Shared Sub Creer(f As Form, description As String, composer As Action(Of DetailBodereauAtm))
        Cliquer(f, "Btn_New")
        Dim txt = Ctl(Of LabeledTextBox)(f, "txtDescription")
        txt.Text = description
        ' Pushes the typed text into the bound entity at once, whatever the binding's update mode,
        ' since setting Text in code does not validate the control.
        txt.DataBindings("Text").WriteValue()
        ' Registered before the click that opens the composition form, so composer runs while that
        ' form is open.
        QuandOuvert(composer)
        Cliquer(f, "Btn_Creer")
    End Sub

    Private Shared Function Lignes(f As Form, grille As String) As String()
        ' One entry per grid row, read from the LibellePiece column; a null cell gives Nothing
        ' through CStr.
        Return Ctl(Of DataGridView)(f, grille).Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("LibellePiece").Value)).ToArray()
    End Function

    ''' <summary>The text of the PDF printed since <paramref name="avant"/> that holds <paramref name="marque"/> (other runs print to the same folder).</summary>
    Friend Shared Function PdfImprime(avant As String(), marque As String) As String
        ' Polls up to 100 times at 200 ms, about 20 seconds in all. Only files absent from the
        ' avant snapshot are read, through pdftotext writing to standard output ("-"). A file
        ' still being written may lack the marker and is read again on the next pass.
        Dim pdf As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        For i As Integer = 1 To 100
            For Each fichier As String In If(Directory.Exists(pdf), Directory.GetFiles(pdf), {}).Except(avant)
                Dim texte As String = Process.Start(New ProcessStartInfo("pdftotext", """" & fichier & """ -") With {.RedirectStandardOutput = True, .UseShellExecute = False, .StandardOutputEncoding = Text.Encoding.UTF8}).StandardOutput.ReadToEnd()
                If texte.Contains(marque) Then Return texte
            Next
            Threading.Thread.Sleep(200)
        Next
        ' When no new PDF holds the marker in time, the empty text makes the caller's
        ' Assert.Contains fail and show what was missing.
        Return String.Empty
    End Function

    ''' <summary>
    ''' Taken before anything is printed, so PdfImprime can tell this run's files from those already
    ''' in the folder.
    ''' </summary>
    Friend Shared Function PdfAvant() As String()
        Dim pdf As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        Return If(Directory.Exists(pdf), Directory.GetFiles(pdf), {})
    End Function

    <Fact>
    Public Sub CreerComposerValiderImprimerSupprimer_FromTheMenu()
        Pieces()
        Dim msgs = Messages()
        Dim avant As String() = PdfAvant()
        Using f = Ecran()
            ' Set to -1 so that the assert fails if the composer never ran.
            Dim dispo As Integer = -1
            Creer(f, "Reversement janvier", Sub(d)
                                                dispo = Ctl(Of DataGridView)(d, "dGrid_ElementsDispo").Rows.Count
                                                Cliquer(d, "btnAjouterTout")
                                                Cliquer(d, "Btn_Enregistrer")
                                            End Sub)
            ' 2 is the pieces of type B of this year, rows 1 and 2. Row 4 is from last year, and
            ' the F rows 3 and 5 are left to the composition of titres.
            Assert.Equal(2, dispo)
            ' The first slip created for this organisme and year is expected to get order number
            ' 1.
            Dim id As Integer = CInt(Valeur("Lordaren", "SELECT IdBordereauAtm FROM BordereauAtm WHERE Description = 'Reversement janvier' AND NumeroOrdre = 1"))
            Assert.Equal(2L, Valeur("Lordaren", "SELECT COUNT(*) FROM BilanCvo WHERE IdBordereauAtm = " & id))
            Assert.Equal("2", Ctl(Of LabeledTextBox)(f, "txtNbBordereaux").Text)
            Assert.Equal(1, Ctl(Of DataGridView)(f, "dGrid_Bordereaux").Rows.Count)
            ' Before validation, the DateValidation cell of the list is expected to be empty.
            Assert.Equal("", Ctl(Of DataGridView)(f, "dGrid_Bordereaux").Rows(0).Cells("DateValidation").FormattedValue)

            ' The bilan of a slip of payment slips: the invoices whose payments they hold.
            Dim bilan As String() = Nothing
            QuandOuvert(Of DetailLot)(Sub(d)
                                          bilan = Ctl(Of DataGridView)(d, "dGrid_Factures").Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("LibelleNumeroOrdre").Value.ToString()).
                                              Append(Ctl(Of Label)(d, "lblTotaux").Text).ToArray()
                                          d.Close()
                                      End Sub)
            Cliquer(f, "Btn_Bilan")
            ' The invoices of slips 61 and 62 are 21 and 22. Total 54 + 36 = 90, paid 54 + 30 =
            ' 84, so 90 - 84 = 6 is left to pay.
            Assert.Equal({"000021", "000022", "Nb factures : 2 - Total : 90,00 - Payé : 84,00 - Reste à payer : 6,00"}, bilan)

            ' Validated: the date shows at once in the slip's field and in the list; removed, the field is emptied.
            Dim dtValidation = Ctl(Of LabeledDateSelector)(f, "txtDtValidation")
            Cliquer(f, "Btn_Valider")
            Assert.Equal(Date.Today, Valeur("Lordaren", "SELECT DateValidation FROM BordereauAtm WHERE IdBordereauAtm = " & id))
            Assert.Equal(Date.Today, dtValidation.Value)
            Assert.Equal(Date.Today.ToString("d"), Ctl(Of DataGridView)(f, "dGrid_Bordereaux").Rows(0).Cells("DateValidation").FormattedValue)
            ' Once the slip is validated, it can no longer be deleted.
            Assert.False(Ctl(Of Button)(f, "Btn_Supprimer").Enabled)

            QuandOuvert(Of PrintEtatBordereauAtm)(Sub(p)
                                                      Ctl(Of LabeledComboBox)(p, "cmbImprimante").SelectedValue = "PDF"
                                                      Cliquer(p, "btnImprimer")
                                                      p.Close()
                                                  End Sub)
            Cliquer(f, "Btn_Imprimer")
            ' The marker tells this run's PDF apart from other PDFs printed to the same folder.
            Dim texte As String = PdfImprime(avant, "GDS68-" & Annee & "-001")
            Assert.Contains("GDS68-" & Annee & "-001", texte)
            Assert.Contains("Bordereau 002", texte)
            ' 97.20 matches 45 + 6 + 30 plus 9 + 1.2 + 6, the last two values of the lines of
            ' pieces 1 and 2. The Replace makes the check hold whichever decimal separator the PDF
            ' uses.
            Assert.Contains("97,20", texte.Replace(".", ","))

            ' Removing the validation empties the date and makes deleting possible again.
            Cliquer(f, "Btn_OterValidation")
            Assert.Null(Valeur("Lordaren", "SELECT DateValidation FROM BordereauAtm WHERE IdBordereauAtm = " & id))
            Assert.False(dtValidation.Checked)
            Cliquer(f, "Btn_Supprimer")
            Assert.Equal(0L, Valeur("Lordaren", "SELECT COUNT(*) FROM BordereauAtm"))
            ' Deleting the slip must also free every piece it held.
            Assert.Equal(0L, Valeur("Lordaren", "SELECT COUNT(*) FROM BilanCvo WHERE IdBordereauAtm IS NOT NULL"))
            Assert.Equal(0, Ctl(Of DataGridView)(f, "dGrid_Bordereaux").Rows.Count)
        End Using
        ' The whole path, from creation to deletion, must run without showing any message.
        Assert.Empty(msgs)
    End Sub

    <Fact>
    Public Sub CompositionTitres_FiltersByBillingRequest_ThenBilan_AndLeavingWithoutSavingAsksFirst()
        Pieces()
        Dim msgs = Messages()
        Using f = Ecran()
            Dim questions As Integer
            Creer(f, "Titres", Sub(d)
                                   ' The answer given to the next question; it is set before the
                                   ' first Annuler, so that click is refused.
                                   UserMessage.ReponseEnregistree = UserMessageResponse.No
                                   Cliquer(d, "btnAjouterTout")
                                   Cliquer(d, "Btn_Annuler")
                                   questions = msgs.Count
                                   ' Answered No, the quit question leaves the composition form
                                   ' open.
                                   Assert.True(d.Visible)
                                   UserMessage.ReponseEnregistree = UserMessageResponse.Yes
                                   Cliquer(d, "Btn_Annuler")
                               End Sub)
            ' Only one question had been asked when the first Annuler returned.
            Assert.Equal(1, questions)
            ' Leaving without saving links no piece to the slip.
            Assert.Equal(0L, Valeur("Lordaren", "SELECT COUNT(*) FROM BilanCvo WHERE IdBordereauAtm IS NOT NULL"))

            Dim filtre As String() = Nothing, dispo As String() = Nothing
            QuandOuvert(Of DetailBodereauAtm)(Sub(d)
                                                  Dim cmb = Ctl(Of LabeledComboBox)(d, "cmbFilterDemFact")
                                                  filtre = {cmb.Visible.ToString(), cmb.Count.ToString()}
                                                  ' Keeps only the pieces of billing request 8.
                                                  cmb.SelectedValue = "8"
                                                  dispo = Lignes(d, "dGrid_ElementsDispo")
                                                  Cliquer(d, "Btn_AjouterLot")
                                                  Cliquer(d, "Btn_Enregistrer")
                                              End Sub)
            Cliquer(f, "btnCompositionTitres")
            Assert.Equal({"True", "3"}, filtre)
            ' Row 5 is the only piece of request 8; row 3 belongs to request 7.
            Assert.Equal({"Facture 00013"}, dispo)
            Assert.Equal("1", Ctl(Of LabeledTextBox)(f, "txtNbTitres").Text)
            ' The piece saved to the slip is row 5.
            Assert.Equal(5, Valeur("Lordaren", "SELECT IdBilanCvo FROM BilanCvo WHERE IdBordereauAtm IS NOT NULL"))

            Dim bilan As String() = Nothing
            QuandOuvert(Of DetailLot)(Sub(d)
                                          bilan = {Ctl(Of DataGridView)(d, "dGrid_Factures").Rows(0).Cells("LibelleNumeroOrdre").Value.ToString(), Ctl(Of Label)(d, "lblTotaux").Text}
                                          d.Close()
                                      End Sub)
            Cliquer(f, "Btn_Bilan")
            ' Row 5's invoice 50 has order number 13, total 90 and paid 40, so 90 - 40 = 50 is
            ' left to pay.
            Assert.Equal({"000013", "Nb factures : 1 - Total : 90,00 - Payé : 40,00 - Reste à payer : 50,00"}, bilan)
        End Using
        ' Both Annuler clicks asked the quit question, answered No then Yes; saving the titres
        ' composition adds no message.
        Assert.Equal({"Quitter sans sauvegarder les modifications ?|Etes-vous sûr de vouloir quitter cette fenêtre sans sauvegarder les modifications de la composition de ce bordereau de reversement ?",
                      "Quitter sans sauvegarder les modifications ?|Etes-vous sûr de vouloir quitter cette fenêtre sans sauvegarder les modifications de la composition de ce bordereau de reversement ?"}, msgs)
    End Sub

    <Fact>
    Public Sub Modifier_SavesDescriptionAndClosingDate_WhichBoundsTheSlipsOffered()
        Pieces()
        ' A slip already present, with id 9 and order number 4, for the test to open and change.
        Sql("Lordaren", "INSERT INTO BordereauAtm VALUES (9, 'GDS68', " & Annee & ", 4, 'Avant', '" & Annee & "-02-01', NULL, NULL)")
        Dim msgs = Messages()
        Using f = Ecran()
            Dim grille = Ctl(Of DataGridView)(f, "dGrid_Bordereaux")
            ' OnDoubleClick is protected on Control, so reflection raises it; slip 9 is the only
            ' row, so it is the one opened.
            GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grille, {EventArgs.Empty})
            Dim txt = Ctl(Of LabeledTextBox)(f, "txtDescription")
            txt.Text = "Après"
            txt.DataBindings("Text").WriteValue()
            Dim cloture = Ctl(Of LabeledDateSelector)(f, "txtDtCloture")
            cloture.Value = New Date(Annee, 1, 15)
            ' Pushes the date into the bound entity at once, as WriteValue did for the description
            ' above.
            cloture.DataBindings("Value").WriteValue()
            Cliquer(f, "Btn_Modifier")
            ' Once the changes are saved, the characteristics group is hidden.
            Assert.False(Ctl(Of Control)(f, "grpBoxCaracteristique").Visible)
            Assert.Equal("Après", Valeur("Lordaren", "SELECT Description FROM BordereauAtm WHERE IdBordereauAtm = 9"))
            Assert.Equal(New Date(Annee, 1, 15), Valeur("Lordaren", "SELECT DateClotureCompte FROM BordereauAtm WHERE IdBordereauAtm = 9"))

            ' Opens slip 9 again to see which pieces its new closing date allows.
            GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grille, {EventArgs.Empty})
            Dim dispo As String() = Nothing
            QuandOuvert(Of DetailBodereauAtm)(Sub(d)
                                                  dispo = Lignes(d, "dGrid_ElementsDispo")
                                                  Cliquer(d, "Btn_Annuler")
                                              End Sub)
            Cliquer(f, "btnCompositionBord")
            ' The closing date of January 15 keeps Bordereau 001 (January 10) and leaves out
            ' Bordereau 002 (January 20).
            Assert.Equal({"Bordereau 001"}, dispo)
        End Using
        ' Exactly one message comes through during this test; which step shows it is not checked.
        Assert.Single(msgs)
    End Sub

    <Fact>
    Public Sub Enregistrer_WhenAnotherSlipTookAPiece_SavesNothingAndStaysOpen()
        Pieces()
        Dim msgs = Messages()
        Using f = Ecran()
            Dim ouvert As Boolean
            Creer(f, "Conflit", Sub(d)
                                    Cliquer(d, "btnAjouterTout")
                                    ' Written straight to the database behind the open form, so
                                    ' row 2 now belongs to another slip after it was offered here.
                                    Sql("Lordaren", "UPDATE BilanCvo SET IdBordereauAtm = 999 WHERE IdBilanCvo = 2")
                                    Cliquer(d, "Btn_Enregistrer")
                                    ' Read before Annuler, which would close the form.
                                    ouvert = d.Visible
                                    Cliquer(d, "Btn_Annuler")
                                End Sub)
            Assert.True(ouvert)
            ' Slip 999 is left out of the count. Row 1 must not be saved either: a single
            ' conflicting piece stops the whole save.
            Assert.Equal(0L, Valeur("Lordaren", "SELECT COUNT(*) FROM BilanCvo WHERE IdBordereauAtm IS NOT NULL AND IdBordereauAtm <> 999"))
        End Using
        ' The first message names the piece that was taken, row 2.
        Assert.Equal("Composition impossible|La pièce Bordereau 002 est rattachée à un autre bordereau de reversement.", msgs(0))
    End Sub

End Class
