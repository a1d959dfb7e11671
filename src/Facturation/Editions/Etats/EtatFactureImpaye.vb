Imports System.Drawing.Printing
Imports Lordaren.Facturation.Objets
Imports Lordaren.InterServices.Objets

Namespace Facturation.Editions.Etats

    ''' <summary>The models of the unpaid-invoice statement.</summary>
    Public Enum ModeleListeFactureImpaye
        ''' <summary>For the milk recording: each holder's CL sector, and the CL month of each invoice.</summary>
        ControleLaitier = 1
        ''' <summary>For the IPG and the CPB: whether each holder's passports are flagged.</summary>
        IpgFlagPasseport
        ''' <summary>
        ''' IpgPassport is an alias with the same value as IpgFlagPasseport. Since the printing only
        ''' tests for ControleLaitier, any other value prints the passport-flag warning.
        ''' </summary>
        IpgPassport = IpgFlagPasseport
    End Enum

    ''' <summary>
    ''' The unpaid-invoice statement: for each holder, on a page of its own, the holder's address and
    ''' its unpaid invoices billed by the organismes chosen, with the total still due.
    ''' </summary>
    Public Class EtatFactureImpaye
        Inherits PrintDocument

        Private ReadOnly _Titre As String
        Private ReadOnly _LibelleOrganismes As String
        Private ReadOnly _Modele As ModeleListeFactureImpaye
        ''' <summary>
        ''' The holders to print, in the order they were added, each with its unpaid invoices.
        ''' Ajouter keeps only holders with at least one unpaid invoice, so every entry has a
        ''' non-empty list.
        ''' </summary>
        Private ReadOnly _Tiers As New List(Of KeyValuePair(Of Tiers, List(Of Facture)))
        ''' <summary>
        ''' _IndexTiers and _IndexFacture are the print position carried from one page to the next:
        ''' the current holder and its next invoice to draw.
        ''' </summary>
        Private _IndexTiers As Integer
        Private _IndexFacture As Integer

        ''' <param name="titre">The statement's title.</param>
        ''' <param name="libelleOrganismes">The organismes chosen, as shown.</param>
        ''' <param name="organismes">Only the invoices of these organismes are shown (all when empty).</param>
        Public Sub New(titre As String, libelleOrganismes As String, organismes As OrganismeCollection, modele As ModeleListeFactureImpaye)
            _Titre = titre
            _LibelleOrganismes = libelleOrganismes
            _Modele = modele
            Me.Organismes = organismes
            DocumentName = titre
        End Sub

        Public ReadOnly Property Organismes As OrganismeCollection

        ''' <summary>Adds a holder with the unpaid invoices of <paramref name="factures"/> billed by the organismes; a holder left with none is not printed.</summary>
        Public Sub Ajouter(tiers As Tiers, factures As IEnumerable(Of Facture))
            ' An invoice is kept when it is unpaid and either no organisme filter is set (Nothing
            ' or empty) or its organisme is in the filter.
            Dim impayees = factures.Where(Function(f) f.EstImpayee AndAlso
                                              (Organismes Is Nothing OrElse Organismes.Count = 0 OrElse Organismes.Contient(f.IdOrganisme))).ToList()
            ' A holder with no matching invoice is dropped, so NombreTiers counts only the holders
            ' that will actually print.
            If impayees.Count > 0 Then _Tiers.Add(New KeyValuePair(Of Tiers, List(Of Facture))(tiers, impayees))
        End Sub

        ''' <summary>The number of holders to print.</summary>
        Public ReadOnly Property NombreTiers As Integer
            Get
                Return _Tiers.Count
            End Get
        End Property

        Protected Overrides Sub OnBeginPrint(e As PrintEventArgs)
            MyBase.OnBeginPrint(e)
            ' Resetting the position here makes each print or preview start again at the first
            ' holder and its first invoice.
            _IndexTiers = 0
            _IndexFacture = 0
        End Sub

        Protected Overrides Sub OnPrintPage(e As PrintPageEventArgs)
            MyBase.OnPrintPage(e)
            Dim g As Graphics = e.Graphics
            ' Drawn in points: the margins, given in hundredths of an inch, are converted.
            g.PageUnit = GraphicsUnit.Point
            Dim m As Rectangle = e.MarginBounds
            ' The margins are converted from hundredths of an inch to points by multiplying by
            ' 0.72. For example, 100, which is one inch, becomes 72 points.
            Dim zone As New Rectangle(CInt(m.Left * 0.72), CInt(m.Top * 0.72), CInt(m.Width * 0.72), CInt(m.Height * 0.72))
            Dim y As Single = zone.Top
            Using fTitre As New Font("Arial", 13, FontStyle.Bold), fGras As New Font("Arial", 7, FontStyle.Bold), fTexte As New Font("Arial", 7)
                g.DrawString(_Titre, fTitre, Brushes.Black, zone.Left, y)
                y += fTitre.GetHeight(g) + 2
                g.DrawString("Organismes : " & _LibelleOrganismes & "   -   Edité le " & Date.Today.ToShortDateString(), fTexte, Brushes.Black, zone.Left, y)
                y += fTexte.GetHeight(g) * 2

                ' With no holders, a single page shows the message and printing stops.
                If _Tiers.Count = 0 Then
                    g.DrawString("Aucune facture impayée.", fTexte, Brushes.Black, zone.Left, y)
                    e.HasMorePages = False
                    Return
                End If

                ' Each page belongs to one holder. A holder's continuation pages repeat the title,
                ' address and warning before carrying on with its invoices.
                Dim tiers As Tiers = _Tiers(_IndexTiers).Key
                Dim factures As List(Of Facture) = _Tiers(_IndexTiers).Value
                g.DrawString(tiers.FormattedNumeroTiers & "  " & tiers.Denomination, fGras, Brushes.Black, zone.Left, y)
                y += fGras.GetHeight(g)
                Dim adresse As String = tiers.AdresseCompleteAvecPaysTelFaxFormatted
                g.DrawString(adresse, fTexte, Brushes.Black, zone.Left, y)
                ' The address may span several lines, so its measured height is used, plus half a
                ' text line of spacing.
                y += g.MeasureString(adresse, fTexte).Height + fTexte.GetHeight(g) / 2
                ' In the CL model the sector line is printed. Otherwise the red warning appears
                ' only when InfoCheptel exists and is flagged. The space below is reserved either
                ' way.
                If _Modele = ModeleListeFactureImpaye.ControleLaitier Then
                    g.DrawString("Secteur C.L : " & tiers.NomAgentCL, fTexte, Brushes.Black, zone.Left, y)
                ElseIf tiers.InfoCheptel IsNot Nothing AndAlso tiers.InfoCheptel.EstFlaguePasseport Then
                    g.DrawString("Cheptel flagué I.P.G (passeports retenus)", fGras, Brushes.DarkRed, zone.Left, y)
                End If
                y += fTexte.GetHeight(g) * 2

                ' There are 9 columns, or 10 in the CL model. Either way "Prestation" stays at
                ' index 3, the column that later takes the leftover width and wraps.
                Dim colonnes As New List(Of String) From {"Org.", "N° ordre", "Année", "Prestation", "N° titre", "Date titre"}
                If _Modele = ModeleListeFactureImpaye.ControleLaitier Then colonnes.Add("Mois CL")
                colonnes.AddRange({"Total TTC", "Payé", "Reste dû"})
                ' The values are built in the same order as colonnes, so index i of a row matches
                ' column i.
                Dim valeurs = Function(f As Facture)
                                  Dim v As New List(Of String) From {f.LibelleOrganismeNomCourt, f.LibelleNumeroOrdre, f.LibelleAnnee, f.LibelleTypePrestation, f.LibelleNumeroTitre, f.LibelleDateTitre}
                                  If _Modele = ModeleListeFactureImpaye.ControleLaitier Then v.Add(f.LibelleAnneeMoisCL)
                                  v.AddRange({f.MontantTotal.ToString("C2"), f.TotalPaye.ToString("C2"), f.RestePayer.ToString("C2")})
                                  Return v
                              End Function
                ' Each column is as wide as its widest text plus a gap; the services take what is left, wrapped if need be.
                Dim ecart As Single = fTexte.GetHeight(g) / 2
                ' Each column's width is the larger of its bold heading and its widest value among
                ' this holder's invoices, plus the gap. Ajouter guarantees at least one invoice,
                ' so Max has values. The widths are recomputed on every page from all the holder's
                ' invoices, so continuation pages keep the same columns.
                Dim largeurs As List(Of Single) = colonnes.Select(Function(c, i) Math.Max(g.MeasureString(c, fGras).Width,
                    factures.Max(Function(f) g.MeasureString(valeurs(f)(i), fTexte).Width)) + ecart).ToList()
                ' Column 3 takes whatever width the others leave. For example, with a zone of 500
                ' points and widths summing to 420, 80 of which are column 3, column 3 becomes 500
                ' - 420 + 80 = 160.
                largeurs(3) = zone.Width - largeurs.Sum() + largeurs(3)
                Dim ligne = Sub(textes As IList(Of String), police As Font)
                                Dim x As Single = zone.Left
                                ' The row height is one line, or the wrapped height of the
                                ' Prestation text at its column width if that is taller. Every
                                ' cell of the row is drawn at this height.
                                Dim hauteur As Single = Math.Max(police.GetHeight(g), g.MeasureString(textes(3), police, New SizeF(Math.Max(largeurs(3) - ecart, 0), zone.Height)).Height)
                                Using format As New StringFormat(StringFormatFlags.NoWrap) With {.Trimming = StringTrimming.EllipsisCharacter}, retour As New StringFormat()
                                    For i As Integer = 0 To textes.Count - 1
                                        ' Every cell except column 3 stays on one line and ends
                                        ' with an ellipsis if too long, while column 3 wraps.
                                        ' Math.Max keeps a rectangle's width from going negative.
                                        g.DrawString(textes(i), police, Brushes.Black, New RectangleF(x, y, Math.Max(largeurs(i) - ecart, 0), hauteur), If(i = 3, retour, format))
                                        x += largeurs(i)
                                    Next
                                End Using
                                y += hauteur + 2
                            End Sub
                ligne(colonnes, fGras)
                g.DrawLine(Pens.Black, zone.Left, y, zone.Right, y)
                y += 2

                ' Rows are drawn while at least three text lines of room remain below, leaving
                ' space for the separator and total line.
                While _IndexFacture < factures.Count AndAlso y + fTexte.GetHeight(g) * 3 < zone.Bottom
                    ligne(valeurs(factures(_IndexFacture)), fTexte)
                    _IndexFacture += 1
                End While

                ' When invoices remain, the page ends without a total and the next page resumes
                ' the same holder at _IndexFacture.
                If _IndexFacture < factures.Count Then
                    e.HasMorePages = True
                    Return
                End If
                g.DrawLine(Pens.Black, zone.Left, y, zone.Right, y)
                y += 4
                ' The total covers the remaining amount of all this holder's invoices, not only
                ' those on this last page.
                g.DrawString("Total impayé : " & factures.Sum(Function(f) f.RestePayer).ToString("C2") & " TTC", fGras, Brushes.Black, zone.Left, y)
                _IndexTiers += 1
                _IndexFacture = 0
                ' The document moves on to the next holder, and further pages are requested while
                ' holders remain.
                e.HasMorePages = _IndexTiers < _Tiers.Count
            End Using
        End Sub

    End Class

End Namespace
