Imports System.Diagnostics
Imports GallaTor.Winforms.KryptonToolkit.Controls
Imports Lordaren.Facturation.Objets
Imports Lordaren.Facturation.Winforms.KryptonToolkit.Forms.GestionCotisation
Imports Lordaren.Facturation.Winforms.KryptonToolkit.Controls
Imports Lordaren.Facturation.Winforms.KryptonToolkit.Forms.CompteTiers
Imports Lordaren.Facturation.Winforms.KryptonToolkit.Forms.Editions

''' <summary>
''' Each test reseeds invoices, holders and accounting tables through Donnees and opens the screen
''' by one of its two menu entries, IPG/CPB or milk recording; the mode decides which invoices
''' count, and printing goes to a PDF file whose text is read back and searched.
''' </summary>
Public Class SuiviImpayeTiersTests

    ''' <summary>Three holders: 1 in milk recording, flagged, bovines; 2 bovines and ovines; 3 in milk recording, ovines.</summary>
    Private Shared Sub Donnees()
        ' The tests expect MontantTotal − TotalPaye as the amount due: 1201 leaves 480 − 100 =
        ' 380, 1302 leaves 120 − 20 = 100, 1301 leaves 62; 1402 is cancelled, 1403 settled, 1204
        ' titled today, and 1202 and 1401 are milk-recording invoices. Organisme is filled with
        ' REPLACE, so its rows are upserted rather than cleared; CAA's sync log has two rows of
        ' one software and a later row of another.
        Sql("Lordaren", "DELETE FROM FactureLigne; DELETE FROM Facture; DELETE FROM CommandeLigne; DELETE FROM Commande;
            DELETE FROM Tiers; DELETE FROM ComptabiliteSync; DELETE FROM Comptabilite;
            INSERT INTO Comptabilite (IdComptabilite, Libelle, EstComptautise, EstComptabiliteCAAlsace) VALUES ('CAA', 'CA Alsace', 1, 1), ('EDE', 'EDE', 1, 0), ('NEW', 'CA Alsace bis', 1, 1);
            INSERT INTO ComptabiliteSync (IdComptabilite, Logiciel, DateSync, Utilisateur) VALUES
              ('CAA', 'MUSE', '2026-11-02 09:15:00', 'J. MEYER'), ('CAA', 'MUSE', '2026-12-01 14:30:00', 'S. KLEIN'),
              ('CAA', 'AUTRE', '2026-12-10 08:00:00', 'X'), ('EDE', 'MUSE', '2026-12-05 08:00:00', 'Y');
            REPLACE INTO Organisme (IdOrganisme, LibelleCourt) VALUES ('CAIAE', 'CAIA'), ('CARAE', 'CARA'), ('CRAEL', 'CRA'),
              ('EDE67', 'CA67'), ('GDS67', 'GDS67');
            INSERT INTO Tiers (IdTiers, NumeroTiers, Denomination, Commune, NomAgentCL, EstFlaguePasseport, EstActifBovins, EstActifOvins, LienHttpOctagri) VALUES
              (1, 'FR67001001', 'GAEC DU RIED', 'SELESTAT', 'M. SCHMITT', 1, 1, 0, NULL),
              (2, 'FR67002002', 'EARL DES VOSGES', 'SCHIRMECK', NULL, 0, 1, 1, 'https://octagri.example/E2'),
              (3, 'FR67003003', 'FERME DU KOCHERSBERG', 'TRUCHTERSHEIM', 'Mme WEBER', 0, 0, 1, NULL);
            UPDATE Tiers SET Adresse = '3 rue des Prés', CodePostal = '67600', Pays = 'FRANCE', Telephone = '03 88 00 00 01', Fax = '03 88 00 00 02' WHERE IdTiers = 1;
            INSERT INTO Commande VALUES (1, 2, 'CDE-0042', '2026-03-10', 'Boucles');
            INSERT INTO CommandeLigne (IdCommande, Article, Quantite, PrixUnitaire) VALUES (1, 'Boucles bovines', 20, 3.10);
            INSERT INTO Facture (IdFacture, IdTiers, IdOrganisme, TypeFacture, NumeroOrdre, Annee, TypePrestation, Statut, MontantTotal,
                                 TotalPaye, DateDernierPaiement, Annule, NumeroTitre, DateTitre, AnneeMoisCL, IdCommande) VALUES
              (1, 1, 'CAIAE', 'IPG', 1201, 2025, 'Traçabilité et passeports des bovins du troupeau', 'Titrée', 480, 100, '2026-02-12', 0, 'T1', '2025-10-15', NULL, NULL),
              (2, 1, 'CRAEL', 'CL', 1202, 2025, 'Contrôle laitier', 'Titrée', 250.50, 0, NULL, 0, 'T2', '2025-11-20', '2025-10', NULL),
              (3, 2, 'EDE67', 'IPG', 1301, 2026, 'Boucles', 'Titrée', 62, 0, NULL, 0, 'T3', '2026-04-02', NULL, 1),
              (4, 2, 'GDS67', 'CPB', 1302, 2025, 'Analyses', 'Titrée', 120, 20, '2026-01-05', 0, 'T4', '2025-12-01', NULL, NULL),
              (5, 3, 'CARAE', 'CL', 1401, 2025, 'Contrôle laitier', 'Titrée', 310, 0, NULL, 0, 'T5', '2025-06-30', '2025-05', NULL),
              (6, 3, 'CAIAE', 'IPG', 1402, 2025, 'Identification', 'Annulée', 90, 0, NULL, 1, 'T6', '2025-06-30', NULL, NULL),
              (7, 3, 'CAIAE', 'IPG', 1403, 2025, 'Identification', 'Soldée', 40, 40, '2025-08-01', 0, 'T7', '2025-06-30', NULL, NULL),
              (8, 1, 'CAIAE', 'IPG', 1204, 2026, 'Identification', 'Titrée', 75, 0, NULL, 0, 'T8', '" & Date.Today.ToString("yyyy-MM-dd") & "', NULL, NULL);
            INSERT INTO FactureLigne (IdFacture, Libelle, Quantite, PrixUnitaire) VALUES (1, 'Notifications', 120, 4);")
    End Sub

    ''' <summary>The unpaid accounts screen of menu entry <paramref name="entree"/>.</summary>
    Private Shared Function Ouvert(entree As String) As SuiviImpayeTiers
        Return Ouvrir(Of SuiviImpayeTiers)(entree)
    End Function

    ''' <summary>
    ''' Herd numbers of the result grid, in display order, read from column colCheptel.
    ''' </summary>
    Private Shared Function Cheptels(f As Form) As String()
        Return Ctl(Of DataGridView)(f, "dGrid_Impayes").Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("colCheptel").Value)).ToArray()
    End Function

    ''' <summary>The text of the PDF that <paramref name="imprimer"/> prints, found by its title in ~/PDF (where cups-pdf writes).</summary>
    Private Shared Function PdfImprime(titre As String, imprimer As Action) As String
        ' Polls up to 100 times, 300 ms apart, for new PDFs; each is read with pdftotext -layout
        ' to standard output and returned if its text begins with titre, otherwise remembered so
        ' it is not read again; after the last pass it throws TimeoutException.
        Dim dossier As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        Directory.CreateDirectory(dossier)
        ' Files present before printing are ignored, so files left by earlier runs cannot match.
        Dim avant As New HashSet(Of String)(Directory.GetFiles(dossier, "*.pdf"))
        imprimer()
        For i As Integer = 1 To 100
            Threading.Thread.Sleep(300)
            For Each nouveau As String In Directory.GetFiles(dossier, "*.pdf").Where(Function(p) Not avant.Contains(p))
                Threading.Thread.Sleep(500)
                Dim p = Process.Start(New ProcessStartInfo("pdftotext", "-layout """ & nouveau & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True, .StandardOutputEncoding = Text.Encoding.UTF8})
                Dim texte As String = p.StandardOutput.ReadToEnd()
                p.WaitForExit()
                ' A new PDF with another title is skipped and added to avant.
                If texte.StartsWith(titre) Then Return texte
                avant.Add(nouveau)
            Next
        Next
        Throw New TimeoutException("no PDF printed")
    End Function

    Private Shared Sub Activer(f As Form)
        ' Raises the form's protected OnActivated by reflection, as when the window comes back to
        ' the front.
        GetType(Form).GetMethod("OnActivated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub IpgFlagPasseport_SearchesFiltersAndPrintsTheTickedHoldersStatement()
        Donnees()
        Messages()
        Using f = Ouvert("SuiviImpayeTiersIpg")
            Assert.Equal("IPG/CPB - Suivi des impayés pour flag passeports", f.Text)
            ' The chosen maximum title date leaves out invoice 1204, titled today.
            Ctl(Of LabeledDateSelector)(f, "txtDtMaxRech").Value = New Date(2026, 6, 30)
            ' Back from another window, the date chosen stays.
            Activer(f)
            Ctl(Of Button)(f, "btnRechercher").PerformClick()
            ' Holders 1 and 2 have unpaid invoices of the chosen organismes; holder 3's are milk
            ' recording, cancelled or settled.
            Assert.Equal({"FR67001001", "FR67002002"}, Cheptels(f))
            Dim noms = {"ckBovins", "ckOvins", "ckCaprins", "ckPorcins", "ckVolaille", "ckFlagPasseport"}
            ' Each image box must keep its 35 × 18 size and be the control found at its probe
            ' point.
            Assert.Equal(noms.Select(Function(n) n & " 35x18 True"), CasesImage(f, noms))
            ' A current cell on row 1 is set before filtering, so the filters run with a selection
            ' in place.
            Ctl(Of DataGridView)(f, "dGrid_Impayes").CurrentCell = Ctl(Of DataGridView)(f, "dGrid_Impayes").Rows(1).Cells("colCheptel")
            Ctl(Of CheckBox)(f, "ckOvins").Checked = True
            ' Of the two listed holders, only holder 2 is active for ovines; holder 3 has ovines
            ' but is not in the result.
            Assert.Equal({"FR67002002"}, Cheptels(f))
            Ctl(Of CheckBox)(f, "ckOvins").Checked = False
            Ctl(Of CheckBox)(f, "ckFlagPasseport").Checked = True
            ' Only holder 1 carries the passport flag.
            Assert.Equal({"FR67001001"}, Cheptels(f))
            Ctl(Of CheckBox)(f, "ckFlagPasseport").Checked = False

            Dim imprimer = Ctl(Of Button)(f, "btnPrintListeFactImpaye")
            ' Nothing is ticked yet, so printing is off.
            Assert.False(imprimer.Enabled)
            Dim grille = Ctl(Of DataGridView)(f, "dGrid_Impayes")
            grille.CurrentCell = grille.Rows(0).Cells("colSelected")
            ' The tick is set as the editing value of column 0, row 0, the same cell that the
            ' content-click arguments below name.
            grille.BeginEdit(False)
            DirectCast(grille.CurrentCell, DataGridViewCheckBoxCell).EditingCellFormattedValue = True
            ' As a click on the box does.
            GetType(DataGridView).GetMethod("OnCellContentClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                Invoke(grille, {New DataGridViewCellEventArgs(0, 0)})
            Assert.True(imprimer.Enabled)
            Assert.Equal("Nb élevages : 2 - Nb élevages sélectionnés : 1", f.Controls.OfType(Of StatusStrip).Single().Items(0).Text)
            Ctl(Of MultiSelect)(f, "MultiSel_Liste").PerformSelectNone()
            Assert.False(imprimer.Enabled)
            ' Ticking all again makes the statement cover both holders, whose names the PDF is
            ' checked for.
            Ctl(Of MultiSelect)(f, "MultiSel_Liste").PerformSelectAll()

            ' The print options form is handled by a handler set up before the click that shows
            ' it; it presses that form's print button.
            QuandOuvert(Of PrintEtatFactureImpayeGroupeTiers)(Sub(d) Ctl(Of Button)(d, "btnImprimer").PerformClick())
            Dim pdf As String = PdfImprime("Impression des listes d'impayés IPG/CPB", Sub() imprimer.PerformClick())
            Assert.Contains("Elevage uniquement (CAIA + CARA + CRA + CA67)", pdf)
            Assert.Contains("GAEC DU RIED", pdf)
            ' Order numbers print on six digits, 1201 as 001201, with 480 − 100 = 380 due.
            Assert.Contains("001201", pdf)
            Assert.Contains(380D.ToString("N2"), pdf)
            Assert.Contains("Cheptel flagué", pdf)
            Assert.Contains("EARL DES VOSGES", pdf)
            Assert.Contains("001301", pdf)
            ' Neither the CL invoice, the GDS invoice (organisme not chosen) nor the one titled after the date.
            Assert.DoesNotContain("001202", pdf)
            Assert.DoesNotContain("001302", pdf)
            Assert.DoesNotContain("001204", pdf)
        End Using
    End Sub

    <Fact>
    Public Sub ControleLaitier_SearchesTheMilkRecordingHoldersOverTheLastMonths()
        Donnees()
        Dim msgs = Messages()
        Using f = Ouvert("SuiviImpayeTiersCL")
            Assert.Equal("Contrôle laitier - Suivi des impayés", f.Text)
            ' Shown once, not again each time the window comes back to the front.
            Activer(f)
            ' The warning is the only message even after activation; its title comes before the
            ' bar.
            Assert.StartsWith("ATTENTION !|A partir du 01/01/2019", msgs.Single())
            Ctl(Of LabeledDecimalTextBox)(f, "txtNbMoisRech").Value = 4
            Ctl(Of Button)(f, "btnRechercher").PerformClick()
            ' Holder 2 has no CL agent; holder 1's invoice of today is too recent; the CL invoices of 2025, cancelled and paid ones are left out.
            Assert.Equal({"FR67001001"}, Cheptels(f))
            Dim lignes = Ctl(Of DataGridView)(f, "dGrid_Impayes").Rows
            ' The one invoice counted is IPG invoice 1201, with 480 − 100 = 380 due.
            Assert.Equal({1}, lignes.Cast(Of DataGridViewRow).Select(Function(r) CInt(r.Cells("colFactureNombre").Value)))
            Assert.Equal({380D}, lignes.Cast(Of DataGridViewRow).Select(Function(r) CDec(r.Cells("colTotalImpaye").Value)))
            Assert.Equal("M. SCHMITT", lignes(0).Cells("colNomAgentCL").Value)
        End Using
    End Sub

    <Fact>
    Public Sub ControleLaitier_CountsTheIpgInvoicesAndTheOthersOfBefore2019_InTheListTheDetailAndTheStatement()
        Donnees()
        ' Invoice 1404 is an IPG one and 1405 an old milk-recording one; both unpaid, they bring
        ' holder 3 into the list.
        Sql("Lordaren", "INSERT INTO Facture (IdFacture, IdTiers, IdOrganisme, TypeFacture, NumeroOrdre, Annee, TypePrestation, Statut, MontantTotal, Annule, DateTitre) VALUES
            (9, 3, 'CAIAE', 'IPG', 1404, 2026, 'Identification', 'Titrée', 55, 0, '2026-03-31'), (10, 3, 'CRAEL', 'CL', 1405, 2018, 'Contrôle laitier', 'Titrée', 20, 0, '2018-12-31')")
        Messages()
        Using f = Ouvert("SuiviImpayeTiersCL")
            Ctl(Of LabeledDecimalTextBox)(f, "txtNbMoisRech").Value = 4
            Ctl(Of Button)(f, "btnRechercher").PerformClick()
            Dim grille = Ctl(Of DataGridView)(f, "dGrid_Impayes")
            Assert.Equal({"FR67001001", "FR67003003"}, Cheptels(f))
            ' Holder 3 owes 55 + 20 = 75; 1401 is left out and 1402 and 1403 are cancelled or
            ' settled.
            Assert.Equal(75D, CDec(grille.Rows(1).Cells("colTotalImpaye").Value))
            ' Row 1 is holder 3, as the list order above shows.
            grille.CurrentCell = grille.Rows(1).Cells("colCheptel")
            Dim numeros As String = Nothing, pdf As String = Nothing
            ' The detail form is handled inside this handler, set before the click below that
            ' opens it; what it reads is carried out through local variables and checked
            ' afterwards.
            QuandOuvert(Of DetailImpayeTiers)(
                Sub(d)
                    numeros = String.Join(",", Ctl(Of DataGridView)(d, "dGrid_Factures").Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Col_NumOrdre").Value)))
                    QuandOuvert(Of PrintEtatFactureImpayeTiers)(Sub(p) Ctl(Of Button)(p, "btnImprimer").PerformClick())
                    pdf = PdfImprime("Impression d'une liste d'impayés d'un tiers", Sub() Ctl(Of Button)(d, "btnPrintListeFactImpaye").PerformClick())
                    d.Close()
                End Sub)
            Ctl(Of Button)(f, "btnViewDetail").PerformClick()
            ' The CL invoice of 2025 (001401) is left out.
            Assert.Equal("001405,001404", numeros)
            ' The numbers found in the PDF are sorted, so their printed order does not matter; the
            ' pattern takes six-digit numbers starting with 00.
            Assert.Equal({"001404", "001405"}, Text.RegularExpressions.Regex.Matches(pdf, "\b00\d{4}\b").Cast(Of Text.RegularExpressions.Match).Select(Function(m) m.Value).OrderBy(Function(n) n))
        End Using
    End Sub

    <Fact>
    Public Sub MuseBox_ShowsTheLastIntegrationOfTheAlsaceAccountingOnly()
        Donnees()
        Messages()
        Using f = Ouvert("SuiviImpayeTiersIpg")
            Dim ctlCompta = Ctl(Of ComptabiliteSelector)(f, "ctlComptabilite")
            Dim txtDate = Ctl(Of LabeledTextBox)(f, "txtDtDernMajRestes")
            Dim txtUser = Ctl(Of LabeledTextBox)(f, "txtUserMajRestes")
            ' All accountings are loaded once and the selector is set with each in turn.
            Dim comptas = Comptabilite.LoadAll()
            ctlCompta.Comptabilite = comptas.Single(Function(c) c.IdComptabilite = "CAA")
            Assert.True(txtDate.Visible)
            ' The expected text uses the short date and time formats, so it follows the current
            ' culture; it is the later of CAA's two rows of the same software, not the still later
            ' row of another.
            Assert.Equal(New Date(2026, 12, 1, 14, 30, 0).ToShortDateString() & " " & New Date(2026, 12, 1, 14, 30, 0).ToShortTimeString(), txtDate.Text)
            Assert.Equal("S. KLEIN", txtUser.Text)
            ctlCompta.Comptabilite = comptas.Single(Function(c) c.IdComptabilite = "NEW")
            ' NEW is also flagged as the Alsace accounting but has no sync row, hence N/A in both
            ' boxes.
            Assert.Equal({"N/A", "N/A"}, {txtDate.Text, txtUser.Text})
            ctlCompta.Comptabilite = comptas.Single(Function(c) c.IdComptabilite = "EDE")
            ' EDE is not flagged, so both boxes are hidden.
            Assert.False(txtDate.Visible)
            Assert.False(txtUser.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub Detail_ShowsTheHoldersUnpaidInvoicesPrintsItsStatementAndOpensItsOctagriPage()
        Donnees()
        Messages()
        Using f = Ouvert("SuiviImpayeTiersIpg")
            Ctl(Of LabeledDateSelector)(f, "txtDtMaxRech").Value = New Date(2026, 6, 30)
            Ctl(Of Button)(f, "btnRechercher").PerformClick()
            Dim grille = Ctl(Of DataGridView)(f, "dGrid_Impayes")
            ' Row 1 is holder 2.
            grille.CurrentCell = grille.Rows(1).Cells("colCheptel")
            Dim vu As String = Nothing
            Dim pdf As String = Nothing
            Dim liens As New List(Of String)
            QuandOuvert(Of DetailImpayeTiers)(
                Sub(d)
                    Dim factures = Ctl(Of DataGridView)(d, "dGrid_Factures").Rows.Cast(Of DataGridViewRow)
                    ' The detail's title, unpaid total, last payment date and invoice numbers are
                    ' joined with bars into one string checked after the handler.
                    vu = d.Text & "|" & Ctl(Of Label)(d, "lblMontantImpaye").Text & "|" & Ctl(Of LabeledTextBox)(d, "txtDtDernPaiement").Text & "|" &
                         String.Join(",", factures.Select(Function(r) CStr(r.Cells("Col_NumOrdre").Value)))
                    QuandOuvert(Of PrintEtatFactureImpayeTiers)(Sub(p) Ctl(Of Button)(p, "btnImprimer").PerformClick())
                    pdf = PdfImprime("Impression d'une liste d'impayés IPG/CPB d'un tiers", Sub() Ctl(Of Button)(d, "btnPrintListeFactImpaye").PerformClick())
                    ' While liens is assigned, the test expects the link opened by the label click
                    ' to be recorded there; it is reset to Nothing afterwards so the shared
                    ' setting does not reach other tests.
                    GallaTor.Common.Navigateur.Enregistrement = liens
                    ' Raises the label's protected OnClick by reflection.
                    GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                        Invoke(Ctl(Of Control)(d, "lblCodeOctagri"), {EventArgs.Empty})
                    GallaTor.Common.Navigateur.Enregistrement = Nothing
                    d.Close()
                End Sub)
            Ctl(Of Button)(f, "btnViewDetail").PerformClick()
            ' 162 = 62 + (120 − 20), holder 2's two unpaid invoices; the last payment date is that
            ' of invoice 1302.
            Assert.Equal("IPG/CPB - Détail des impayés d'un cheptel|" & 162D.ToString("C2") & " TTC|" & New Date(2026, 1, 5).ToShortDateString() & "|001302,001301", vu)
            Assert.Contains("EARL DES VOSGES", pdf)
            Assert.Contains("001301", pdf)
            ' The IPG statement lists 1301 but not the CPB invoice 1302, though the detail grid
            ' shows both.
            Assert.DoesNotContain("001302", pdf)
            Assert.Equal({"https://octagri.example/E2"}, liens)
        End Using
    End Sub

    ''' <summary>
    ''' Each box labelled by an image alone: its size, as the designer gave it (35 x 18), and whether
    ''' it is the control found under its box (a click reaches it).
    ''' </summary>
    Private Shared Function CasesImage(f As Form, ParamArray noms As String()) As String()
        ' The probe point is the box's location shifted by 6 and 9 pixels, inside a 35 × 18 box;
        ' GetChildAtPoint on the parent gives the child there, so False means another control
        ' covers that spot.
        Return noms.Select(Function(n)
                               Dim c = Ctl(Of CheckBox)(f, n)
                               Return n & " " & c.Width & "x" & c.Height & " " & (c.Parent.GetChildAtPoint(c.Location + New Drawing.Size(6, 9)) Is c)
                           End Function).ToArray()
    End Function

    ''' <summary>The red pixels that <paramref name="etiquette"/> paints.</summary>
    Private Shared Function PixelsRouges(etiquette As Label) As Integer
        ' The label is drawn into a bitmap of its own size; a pixel counts as red when its red
        ' channel exceeds 200 and its green and blue stay under 80.
        Using b As New Drawing.Bitmap(etiquette.Width, etiquette.Height)
            etiquette.DrawToBitmap(b, New Drawing.Rectangle(Drawing.Point.Empty, etiquette.Size))
            Return Enumerable.Range(0, b.Width * b.Height).Count(Function(i)
                                                                    Dim c = b.GetPixel(i Mod b.Width, i \ b.Width)
                                                                    Return c.R > 200 AndAlso c.G < 80 AndAlso c.B < 80
                                                                End Function)
        End Using
    End Function

    ''' <summary>
    ''' Both cases open the detail of row 0, holder 1; ligneModele is a pattern that one trimmed
    ''' line of the statement must match: the herd line in IPG mode, the CL sector line in CL mode.
    ''' </summary>
    <Theory>
    <InlineData("SuiviImpayeTiersIpg", "Impression d'une liste d'impayés IPG/CPB d'un tiers", "^Cheptel .+ I\.P\.G \(passeports retenus\)$")>
    <InlineData("SuiviImpayeTiersCL", "Impression d'une liste d'impayés d'un tiers", "^Secteur C\.L : M\. SCHMITT$")>
    Public Sub Detail_ShowsItsTotalAndItsStatementPrintsItsInvoicesEachLineApart(entree As String, titre As String, ligneModele As String)
        Donnees()
        Messages()
        Using f = Ouvert(entree)
            ' The IPG mode filters by a maximum title date, the CL mode by a number of months
            ' back.
            If entree = "SuiviImpayeTiersIpg" Then
                Ctl(Of LabeledDateSelector)(f, "txtDtMaxRech").Value = New Date(2026, 6, 30)
            Else
                Ctl(Of LabeledDecimalTextBox)(f, "txtNbMoisRech").Value = 4
            End If
            Ctl(Of Button)(f, "btnRechercher").PerformClick()
            Ctl(Of DataGridView)(f, "dGrid_Impayes").CurrentCell = Ctl(Of DataGridView)(f, "dGrid_Impayes").Rows(0).Cells("colCheptel")
            Dim numeros As String() = Nothing, montant As String = Nothing, rouges As Integer, pdf As String = Nothing
            Dim taille As Drawing.Size, cases As String() = Nothing
            QuandOuvert(Of DetailImpayeTiers)(
                Sub(d)
                    numeros = Ctl(Of DataGridView)(d, "dGrid_Factures").Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Col_NumOrdre").Value)).ToArray()
                    Dim lblMontant = Ctl(Of Label)(d, "lblMontantImpaye")
                    montant = lblMontant.Text
                    taille = lblMontant.Size
                    rouges = PixelsRouges(lblMontant)
                    cases = CasesImage(d, "ckBovins", "ckOvins", "ckCaprins", "ckPorcins", "ckVolaille")
                    QuandOuvert(Of PrintEtatFactureImpayeTiers)(Sub(p) Ctl(Of Button)(p, "btnImprimer").PerformClick())
                    pdf = PdfImprime(titre, Sub() Ctl(Of Button)(d, "btnPrintListeFactImpaye").PerformClick())
                    d.Close()
                End Sub)
            Ctl(Of Button)(f, "btnViewDetail").PerformClick()
            ' The amount, in a label of the designer's size, painted.
            Assert.Equal(380D.ToString("C2") & " TTC", montant)
            Assert.Equal(New Drawing.Size(300, 19), taille)
            ' More than 50 red pixels shows the amount is actually painted, not merely set as
            ' text.
            Assert.True(rouges > 50, rouges & " red pixels")
            Assert.Equal({"ckBovins", "ckOvins", "ckCaprins", "ckPorcins", "ckVolaille"}.Select(Function(n) n & " 35x18 True"), cases)
            ' The statement: the detail's invoices and total (today's invoice and the CL one of 2025 left out).
            pdf = pdf.Replace(ChrW(&HA0), " ").Replace(ChrW(&H202F), " ")
            ' The six-digit numbers in the PDF must be exactly the detail grid's, in any order.
            Assert.Equal(numeros.OrderBy(Function(n) n), Text.RegularExpressions.Regex.Matches(pdf, "\b00\d{4}\b").Cast(Of Text.RegularExpressions.Match).Select(Function(m) m.Value).OrderBy(Function(n) n))
            Assert.Contains("Total impayé : " & montant.Replace(ChrW(&HA0), " ").Replace(ChrW(&H202F), " "), pdf)
            ' Each line and column apart.
            Dim lignes = pdf.Split({vbLf}, StringSplitOptions.None).Select(Function(l) l.Trim()).ToList()
            Assert.Contains("Tél. : 03 88 00 00 01", lignes)
            Assert.Contains("Fax : 03 88 00 00 02", lignes)
            Assert.Contains(lignes, Function(l) Text.RegularExpressions.Regex.IsMatch(l, ligneModele))
            ' The Mois CL column is optional in the pattern, so one header check fits both modes.
            Assert.Matches("Org\. +N° ordre +Année +Prestation +N° titre +Date titre +(Mois CL +)?Total TTC +Payé +Reste dû", pdf)
            ' Invoice 1201's row: organisme short label, order number, year, service, title
            ' number, title date, then 480, 100 and 380 in the culture's N2 format, each followed
            ' by the euro sign.
            Assert.Matches("CAIA +001201 +2025 +\S.* +T1 +15/10/2025 +" & 480D.ToString("N2") & " € +" & 100D.ToString("N2") & " € +" & 380D.ToString("N2") & " €", pdf)
            ' The services whole, wrapped.
            Assert.Contains("troupeau", pdf)
        End Using
    End Sub

    <Fact>
    Public Sub DetailFacture_OpensTheInvoiceTheOrderAndTheFeeReadOnly()
        Donnees()
        ' Seeds another test class's fee data on top; the update moves the invoice of fee 101 to
        ' holder 2 as an IPG invoice, which the test then finds in the detail as 001501.
        MajCotisationTests.Donnees()
        Sql("Lordaren", "UPDATE Facture SET IdTiers = 2, TypeFacture = 'IPG' WHERE IdCotisation = 101")
        Messages()
        Dim vus As New List(Of String)
        Using f = Ouvert("SuiviImpayeTiersIpg")
            Ctl(Of LabeledDateSelector)(f, "txtDtMaxRech").Value = New Date(2026, 6, 30)
            Ctl(Of Button)(f, "btnRechercher").PerformClick()
            Dim grille = Ctl(Of DataGridView)(f, "dGrid_Impayes")
            ' Row 1 is holder 2, whose detail lists invoice 1302, order invoice 1301 and the moved
            ' fee invoice.
            grille.CurrentCell = grille.Rows(1).Cells("colCheptel")
            QuandOuvert(Of DetailImpayeTiers)(
                Sub(d)
                    Dim factures = Ctl(Of DataGridView)(d, "dGrid_Factures")
                    Voir(Of Facturation.Winforms.KryptonToolkit.Forms.MajFacture)(d, "001302", vus)
                    Voir(Of Facturation.Winforms.KryptonToolkit.Forms.Commandes.MajCommande)(d, "001301", vus)
                    Voir(Of MajCotisation)(d, "001501", vus)
                    d.Close()
                End Sub)
            Ctl(Of Button)(f, "btnViewDetail").PerformClick()
        End Using
        ' Each form opens read-only; the order form's caption names order CDE-0042, the one
        ' invoice 1301 is linked to; the fee form's caption is not recorded.
        Assert.Equal({"MajFacture True Facture 001302", "MajCommande True Commande CDE-0042", "MajCotisation True"}, vus)
    End Sub

    ''' <summary>Opens invoice <paramref name="numero"/> of the detail <paramref name="d"/> with "Détail facture"; notes the form shown, read-only or not, and closes it.</summary>
    Private Shared Sub Voir(Of T As Form)(d As Form, numero As String, vus As List(Of String))
        ' Single requires exactly one row with that order number.
        Dim factures = Ctl(Of DataGridView)(d, "dGrid_Factures")
        factures.CurrentCell = factures.Rows.Cast(Of DataGridViewRow).Single(Function(r) CStr(r.Cells("Col_NumOrdre").Value) = numero).Cells("Col_NumOrdre")
        ' The handler for form T is set before the click on the detail's btnViewDetail that opens
        ' it.
        QuandOuvert(Of T)(Sub(m)
                              ' LectureSeule is read by late binding because T is only known as a
                              ' Form.
                              vus.Add(m.GetType().Name & " " & CStr(CallByName(m, "LectureSeule", CallType.Get)) & If(TypeOf m Is MajCotisation, "", " " & m.Text))
                              Ctl(Of Button)(m, "btnFermer").PerformClick()
                          End Sub)
        Ctl(Of Button)(d, "btnViewDetail").PerformClick()
    End Sub

    <Fact>
    Public Sub Detail_WithoutAHolder_Refuses()
        Using detail As New DetailImpayeTiers(MainWindow.BuildServices(), Nothing)
            Assert.Throws(Of ArgumentNullException)(Sub() detail.Init(Nothing, ModeSuiviImpayeTiers.ControleLaitier))
        End Using
    End Sub

End Class
