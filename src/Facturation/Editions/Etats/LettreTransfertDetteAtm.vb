Imports System.Drawing.Printing
Imports Lordaren.Facturation.Objets

Namespace Facturation.Editions.Etats

    ''' <summary>
    ''' The letters that tell each farmer of a validated debt-transfer slip that the ATM now collects
    ''' the unpaid CVO of their fee: one page a fee.
    ''' </summary>
    Public NotInheritable Class LettreTransfertDetteAtm

        ''' <summary>
        ''' The constructor is private, so the letters are obtained only through the shared
        ''' CreateDocument.
        ''' </summary>
        Private Sub New()
        End Sub

        Public Shared Function CreateDocument(bord As BordereauTransDetteAtm) As PrintDocument
            Dim doc As New PrintDocument With {.DocumentName = "Lettres " & bord.LibelleNumeroBordereauTransDetteAtmComplet}
            ' The page counter is shared by both handlers. BeginPrint resets it, so a preview
            ' followed by a print starts again at the first fee.
            Dim suivante As Integer = 0
            AddHandler doc.BeginPrint, Sub(s, e) suivante = 0
            AddHandler doc.PrintPage, Sub(s, e)
                                          ' With no fees, the single page requested is left blank
                                          ' and printing stops after it.
                                          If suivante < bord.Cotisations.Count Then Dessiner(e, bord, bord.Cotisations(suivante))
                                          suivante += 1
                                          ' For example, with 3 fees, pages are drawn at 0, 1 and
                                          ' 2. After the third, the counter is 3 and no more pages
                                          ' are asked for.
                                          e.HasMorePages = suivante < bord.Cotisations.Count
                                      End Sub
            Return doc
        End Function

        Private Shared Sub Dessiner(e As PrintPageEventArgs, bord As BordereauTransDetteAtm, cot As BilanCvoCotisation)
            Dim g As Graphics = e.Graphics
            ' Drawn in points: the margins (in hundredths of an inch) are converted.
            g.PageUnit = GraphicsUnit.Point
            Dim m As Rectangle = e.MarginBounds
            ' The margins are converted from hundredths of an inch to points, and the zone is kept
            ' in Single to place text with fractional offsets.
            Dim zone As New RectangleF(m.X * 0.72F, m.Y * 0.72F, m.Width * 0.72F, m.Height * 0.72F)
            Using f As New Font("Arial", 10)
                ' The recipient block is three lines: name, commune and herd number.
                Dim adresse As String = cot.FactureDestinataire1 & vbLf & cot.FactureCommune & vbLf & "Cheptel " & cot.NumeroTiersComplet
                g.DrawString(bord.Organisme?.LibelleCourt, f, Brushes.Black, zone.Left, zone.Top)
                ' The recipient block goes in the right half of the zone, 60 points below the
                ' organisme's name at the top left.
                g.DrawString(adresse, f, Brushes.Black, zone.Left + zone.Width / 2, zone.Top + 60)
                Dim texte As String = "Objet : transfert de votre dette C.V.O à l'A.T.M" & vbLf & vbLf &
                    "Madame, Monsieur," & vbLf & vbLf &
                    "La part C.V.O de la facture " & cot.LibelleNumeroOrdreComplet & ", d'un montant de " & cot.LibelleCvoTotalTTC &
                    " € TTC, reste impayée. Sa créance est transférée à l'A.T.M (bordereau " & bord.LibelleNumeroBordereauTransDetteAtmComplet &
                    ", campagne " & bord.Campagne.AnneeNumber & "), qui vous en demandera directement le paiement." & vbLf & vbLf &
                    "Veuillez agréer, Madame, Monsieur, nos salutations distinguées."
                ' The body starts 160 points down and wraps to the zone's width. Its height is
                ' reduced by the same 160 so it ends at the bottom margin.
                g.DrawString(texte, f, Brushes.Black, New RectangleF(zone.Left, zone.Top + 160, zone.Width, zone.Height - 160))
            End Using
        End Sub

    End Class

End Namespace
