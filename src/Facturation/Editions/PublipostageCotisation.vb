Imports System.Drawing.Printing
Imports GallaTor.Extensions
Imports GallaTor.Objets.Editions
Imports Lordaren.Facturation.Objets

Namespace Facturation.Editions

    ''' <summary>
    ''' The letters of a model of edition (bill, reminder, cheque anomaly letter, title detail) for a
    ''' list of fees' invoices: one page each, printed on the default printer; each printing is kept in
    ''' the invoice's history of editions.
    ''' </summary>
    Public Class PublipostageCotisation
        Implements IBasePublipostage, IEditionRelance

        Public Event DataProcessing As EventHandler(Of GallaTor.Data.DataProcessingEventArgs) Implements GallaTor.Data.IDataProcessingSource.DataProcessing

        ''' <summary>
        ''' Template for every invoice added through AjouterElement. PrintRelance does not use it:
        ''' it always prints with the reminder model.
        ''' </summary>
        Private ReadOnly _Modele As ModeleEdition
        Private ReadOnly _Annee As Integer
        ''' <summary>
        ''' Invoices waiting for Print. The same invoice added twice gets two pages and two history
        ''' records.
        ''' </summary>
        Private ReadOnly _Elements As New List(Of Facture)
        ''' <summary>
        ''' Invoices waiting for PrintRelance. This list is kept apart from _Elements, so reminders
        ''' and ordinary letters are printed and cleared independently.
        ''' </summary>
        Private ReadOnly _Relances As New List(Of Facture)

        Public Sub New(modele As ModeleEdition, annee As Integer)
            _Modele = modele
            _Annee = annee
        End Sub

        ''' <summary>The name of the last document printed.</summary>
        Public Shared Property DernierDocument As String

        ''' <summary>
        ''' Queues one page. Nothing is printed or saved until Print is called.
        ''' </summary>
        Public Sub AjouterElement(fact As Facture)
            _Elements.Add(fact)
        End Sub

        ''' <summary>Prints the letter of each invoice added and records the editions.</summary>
        Public Sub Print()
            Print(False)
        End Sub

        ''' <summary>Prints the letter of each invoice added and records the editions, or only shows them when <paramref name="apercu"/>.</summary>
        Public Sub Print(apercu As Boolean) Implements IBasePublipostage.Print
            ' A preview is never recorded in the history (enregistrer is Not apercu). A real print
            ' always is.
            Imprimer(_Modele, _Elements, Not apercu, apercu)
            ' The list is emptied even after a preview, so invoices must be added again before the
            ' real print. Imprimer has finished enumerating the list before it is cleared here.
            _Elements.Clear()
        End Sub

        Public Sub Reedition(edition As Object) Implements IBasePublipostage.Reedition
            ' DirectCast throws InvalidCastException when the object passed is not an
            ' EditHistoViewFact.
            Dim e As EditHistoViewFact = DirectCast(edition, EditHistoViewFact)
            ' Prints again with the model stored in the history, not with _Modele. The edition is
            ' not recorded a second time.
            Imprimer(e.Modele, {e.Facture}, False, False)
        End Sub

        Public Sub AjouterElementRelance(edition As Object) Implements IEditionRelance.AjouterElementRelance
            ' Only the invoice of the history entry is kept. Its original model is dropped,
            ' because PrintRelance uses the reminder model.
            _Relances.Add(DirectCast(edition, EditHistoViewFact).Facture)
        End Sub

        Public Sub PrintRelance() Implements IBasePublipostage.PrintRelance
            ' A reminder print is always recorded, and there is no preview.
            Imprimer(ModeleEdition.GetModele(ModeleEdition.Relance), _Relances, True, False)
            _Relances.Clear()
        End Sub

        Private Sub Imprimer(modele As ModeleEdition, factures As IEnumerable(Of Facture), enregistrer As Boolean, apercu As Boolean)
            ' The queue is a copy, so the page handler can dequeue without touching the caller's
            ' list. An empty list returns at once: no document, no DernierDocument change, no
            ' events and no history records.
            Dim pages As New Queue(Of Facture)(factures)
            If pages.Count = 0 Then Return
            Using doc As New PrintDocument
                ' The name is the model label, the year, then a 14-digit timestamp, so two prints
                ' of the same model and year get different names.
                doc.DocumentName = "{0} {1} {2:yyyyMMddHHmmss}".ToFormatInvariant(modele.Libelle, _Annee, Date.Now)
                DernierDocument = doc.DocumentName
                ' Each page takes the next invoice off the queue. HasMorePages stays True while
                ' invoices remain, so three invoices give three pages.
                AddHandler doc.PrintPage, Sub(s, e)
                                              Dessiner(e.Graphics, e.MarginBounds, modele, pages.Dequeue())
                                              e.HasMorePages = pages.Count > 0
                                          End Sub
                ' Listeners are told before printing, then again once printing returns.
                RaiseEvent DataProcessing(Me, New GallaTor.Data.BeginExecQueryEventArgs(doc.DocumentName))
                If apercu Then
                    Using d As New PrintPreviewDialog With {.Document = doc}
                        d.ShowDialog()
                    End Using
                Else
                    doc.Print()
                End If
                ' pages.Count is the number of invoices still queued when printing returns.
                RaiseEvent DataProcessing(Me, New GallaTor.Data.EndLoadDataEventArgs(doc.DocumentName, pages.Count))
            End Using
            ' Recording happens after the document is disposed, one history entry per invoice
            ' given, whether or not it was printed on its own page.
            If Not enregistrer Then Return
            For Each f As Facture In factures
                ' Each entry takes its own Date.Now. The label matches the header line of the
                ' letter without upper-casing.
                Dim edition As New EditHistoViewFact With {.Facture = f, .CodeModele = modele.Code, .DateHeureEdition = Date.Now, .Libelle = modele.Libelle & " " & _Annee}
                edition.SaveToDatabase()
            Next
        End Sub

        Private Sub Dessiner(g As Graphics, m As Rectangle, modele As ModeleEdition, f As Facture)
            ' When the fee is not found, the address block and fee line are left out. The invoice
            ' number and amounts are still printed.
            Dim cot As Cotisation = Cotisation.GetCotisation(f.IdCotisation)
            Dim lignes As New List(Of String) From {modele.Libelle.ToUpperInvariant() & " - " & _Annee, String.Empty}
            If cot IsNot Nothing Then
                ' Empty address parts are dropped. The postcode and town are joined then trimmed,
                ' so when both are empty the joined line is dropped as well.
                lignes.AddRange({cot.FactureDestinataire1, cot.FactureDestinataire2, cot.FactureComplementAdresse, cot.FactureAdresseVoie,
                                 cot.FactureDistributionSpeciale, (cot.FactureCodePostal & " " & cot.FactureCommune).Trim(), cot.FacturePays}.Where(Function(l) Not String.IsNullOrWhiteSpace(l)))
                lignes.Add(String.Empty)
                lignes.Add("Cotisation n°{0} - {1} - Cheptel {2}".ToFormatInvariant(cot.IdCotisation, cot.LibelleTypeCotisation, cot.IdentifiantTiers))
            End If
            lignes.Add("Facture n°{0}".ToFormatInvariant(f.LibelleNumeroOrdre))
            ' Any other model code, such as a plain bill, adds no extra text here.
            Select Case modele.Code
                Case ModeleEdition.LettreAnomalieCheque
                    lignes.Add("Le chèque reçu pour le règlement de cette facture présente une anomalie et vous est retourné.")
                Case ModeleEdition.DetailTitre
                    lignes.Add("Titre n°{0} du {1}".ToFormatInvariant(f.LibelleNumeroTitre, f.LibelleDateTitre))
                    If cot IsNot Nothing Then
                        ' Only articles flagged for billing are listed. Without a fee, the title
                        ' line is printed with no articles.
                        For Each a As CotisationArticle In cot.ArticlesTous.Values.Where(Function(x) x.AFacturer)
                            lignes.Add("  {0}   {1:N2} HT".ToFormat(a.LibelleNombreElementPrix, a.ReelHT))
                        Next
                    End If
                Case ModeleEdition.Relance
                    lignes.Add("Sauf erreur de notre part, cette facture reste impayée à ce jour.")
            End Select
            lignes.Add("Montant : {0:C2} - Payé : {1:C2} - Reste à payer : {2:C2}".ToFormat(f.MontantTotal, f.TotalPaye, f.RestePayer))
            ' Drawn in points within the margins (in hundredths of an inch): a long line wraps.
            g.PageUnit = GraphicsUnit.Point
            ' Hundredths of an inch are turned into points (1/72 inch): 100 hundredths, one inch,
            ' gives 72 points.
            Dim zone As New RectangleF(m.X * 0.72F, m.Y * 0.72F, m.Width * 0.72F, m.Height * 0.72F)
            ' The font is created and disposed for each page.
            Using police As New Font("Sans", 11)
                Dim y As Single = zone.Top
                For Each l As String In lignes
                    ' The height is at least one line, so blank lines still leave a gap. A long
                    ' text measured at the zone width gets the height of all its wrapped lines.
                    Dim hauteur As Single = Math.Max(police.GetHeight(g), g.MeasureString(l, police, CInt(zone.Width)).Height)
                    g.DrawString(l, police, Brushes.Black, New RectangleF(zone.Left, y, zone.Width, hauteur))
                    ' Four points separate consecutive lines. Nothing stops y from running past
                    ' the bottom margin.
                    y += hauteur + 4
                Next
            End Using
        End Sub

    End Class

    ''' <summary>The mail-merges of a fee's documents: the cheque anomaly letter and the title detail.</summary>
    Public Class PublipostageBonCotisation

        ''' <summary>
        ''' Year passed on to every mail-merge this object creates.
        ''' </summary>
        Private ReadOnly _Annee As Integer

        Public Sub New(annee As Integer)
            _Annee = annee
        End Sub

        ''' <summary>The mail-merge loaded by the last Load..., Nothing after ResetPublipostage.</summary>
        Public ReadOnly Property Publipostage As PublipostageCotisation

        Public Sub LoadPublipostageRenvoiCheque(fact As Facture)
            ' Replaces any previous mail-merge, discarding the invoices it held.
            _Publipostage = New PublipostageCotisation(ModeleEdition.GetModele(ModeleEdition.LettreAnomalieCheque), _Annee)
        End Sub

        Public Sub LoadPublipostageDetailTitre(fact As Facture)
            _Publipostage = New PublipostageCotisation(ModeleEdition.GetModele(ModeleEdition.DetailTitre), _Annee)
        End Sub

        Public Sub AjouterElement(fact As Facture)
            ' Throws NullReferenceException before any Load... call or after ResetPublipostage.
            Publipostage.AjouterElement(fact)
        End Sub

        Public Sub Print()
            ' Prints for real, records the editions and empties the mail-merge's list. The
            ' mail-merge itself stays loaded.
            Publipostage.Print()
        End Sub

        Public Sub ResetPublipostage()
            _Publipostage = Nothing
        End Sub

    End Class

End Namespace
