Imports Lordaren.Facturation.Objets

Namespace Facturation.Editions.Etats

    ''' <summary>The reports of an ATM remittance slip.</summary>
    Public Enum ModeleBordereauAtm
        ''' <summary>The accounting pieces (payment slips and titles) and their CVO.</summary>
        BordaxPiecesComptables
        ''' <summary>The herds of the pieces and their CVO.</summary>
        ListeCheptels
    End Enum

    ''' <summary>Builds the printed list of an ATM remittance slip in the model chosen.</summary>
    Public NotInheritable Class EtatBordereauAtm

        ''' <summary>
        ''' The constructor is private, so the list is obtained only through the shared Creer.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary>
        ''' Creer fills three heading lines, then the columns, lines and total of the chosen model.
        ''' ListeCheptels aggregates by holder, and any other value, BordaxPiecesComptables
        ''' included, gives one line per piece.
        ''' </summary>
        Public Shared Function Creer(bord As BordereauAtm, modele As ModeleBordereauAtm, titre As String) As EtatListe
            Dim etat As New EtatListe(titre)
            etat.Entetes.Add("Bordereau de reversement A.T.M n° " & bord.LibelleNumeroBordereauAtmComplet & " - " & bord.Description)
            ' When Organisme is Nothing, the ?. yields Nothing, which the & concatenation treats
            ' as empty text.
            etat.Entetes.Add("Organisme : " & bord.Organisme?.LibelleCourt & " - Exercice comptable : " & bord.AnneeComptable.AnneeNumber)
            etat.Entetes.Add("Créé le " & bord.DateCreation.ToShortDateString() &
                             If(bord.HasValidation, " - Validé le " & bord.DateValidation.ToShortDateString(), " - Non validé"))
            ' The elements are read into a list once, because they are grouped, counted and summed
            ' several times below.
            Dim elements As List(Of BaseBilanCvoElementAtm) = bord.Elements.ToList()
            Select Case modele
                Case ModeleBordereauAtm.ListeCheptels
                    etat.AjouterColonne("Cheptel", 130)
                    etat.AjouterColonne("Nom", 240)
                    etat.AjouterColonne("Nb pièces", 80, True)
                    etat.AjouterColonne("UBE", 80, True)
                    etat.AjouterColonne("CVO HT", 90, True)
                    ' Pieces are grouped by NumeroTiers and sorted by that key, and the name comes
                    ' from the group's first piece. For example, three pieces of one holder give a
                    ' single line with "3" in the "Nb pièces" column.
                    For Each g In elements.GroupBy(Function(e) e.NumeroTiers).OrderBy(Function(x) x.Key)
                        etat.Lignes.Add({g.Key, g.First().NomTiers, g.Count().ToString(), Libelle(g.Sum(Function(e) e.CvoTotalUbe)), Libelle(g.Sum(Function(e) e.CvoTotalHT))})
                    Next
                    ' The count in the total is the number of pieces, not of herds. The UBE and HT
                    ' totals are the slip's own labels, not sums of the lines above.
                    etat.Total = {"Total", "", elements.Count.ToString(), bord.LibelleCvoTotalUbe, bord.LibelleCvoTotalHT}
                Case Else
                    etat.AjouterColonne("Date", 90)
                    etat.AjouterColonne("Pièce", 180)
                    etat.AjouterColonne("Campagne", 80)
                    etat.AjouterColonne("UBE", 70, True)
                    etat.AjouterColonne("CVO HT", 80, True)
                    etat.AjouterColonne("CVO TTC", 80, True)
                    For Each e As BaseBilanCvoElementAtm In elements
                        etat.Lignes.Add({e.DatePiece.ToShortDateString(), e.LibellePiece, e.Campagne.ToString(), e.LibelleCvoTotalUBE, e.LibelleCvoTotalHT, e.LibelleCvoTotalTTC})
                    Next
                    ' Only the TTC total is computed here, as each piece's HT plus TVA summed over
                    ' the slip. The empty third cell keeps the amounts under the UBE and CVO
                    ' columns.
                    etat.Total = {"Total", elements.Count & " pièces", "", bord.LibelleCvoTotalUbe, bord.LibelleCvoTotalHT,
                                  Libelle(elements.Sum(Function(e) e.CvoTotalHT + e.CvoTotalTVA))}
            End Select
            Return etat
        End Function

    End Class

End Namespace
