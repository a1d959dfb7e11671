Imports Lordaren.Facturation.Objets

Namespace Facturation.Editions.Etats

    ''' <summary>Builds the printed list of an ATM debt-transfer slip: its fees and their CVO.</summary>
    Public NotInheritable Class EtatBordereauTransDetteAtm

        ''' <summary>
        ''' The constructor is private, so the list is obtained only through the shared Creer.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary>
        ''' Creer builds three heading lines and six columns, then one line per fee in the order of
        ''' bord.Cotisations.
        ''' </summary>
        Public Shared Function Creer(bord As BordereauTransDetteAtm, titre As String) As EtatListe
            Dim etat As New EtatListe(titre)
            etat.Entetes.Add("Bordereau de transfert de dette A.T.M n° " & bord.LibelleNumeroBordereauTransDetteAtmComplet & " - " & bord.Description)
            etat.Entetes.Add("Organisme : " & bord.Organisme?.LibelleCourt & " - Exercice comptable : " & bord.AnneeComptable.AnneeNumber &
                             " - Campagne C.V.O : " & bord.Campagne.AnneeNumber)
            etat.Entetes.Add("Créé le " & bord.DateCreation.ToShortDateString() &
                             If(bord.HasValidation, " - Validé le " & bord.DateValidation.ToShortDateString(), " - Non validé"))
            etat.AjouterColonne("N° Fact.", 100)
            etat.AjouterColonne("Cheptel", 90)
            etat.AjouterColonne("Nom", 180)
            etat.AjouterColonne("Commune", 120)
            etat.AjouterColonne("CVO HT", 70, True)
            etat.AjouterColonne("CVO TTC", 70, True)
            For Each c As BilanCvoCotisation In bord.Cotisations
                etat.Lignes.Add({c.LibelleNumeroOrdreComplet, c.NumeroTiersComplet, c.FactureDestinataire1, c.FactureCommune, c.LibelleCvoTotalHT, c.LibelleCvoTotalTTC})
            Next
            ' The fee count and the HT total come from the slip itself. The TTC total is summed
            ' from each fee's CvoHT plus CvoTVA. The two empty cells keep these amounts under the
            ' CVO HT and CVO TTC columns.
            etat.Total = {"Total", bord.NombreCotisations & " cotis.", "", "", bord.LibelleCvoTotalHT,
                          Libelle(bord.Cotisations.Sum(Function(c) c.CvoHT + c.CvoTVA))}
            Return etat
        End Function

    End Class

End Namespace
