Imports Lordaren.Facturation.Objets

Namespace Facturation.Editions.Etats

    ''' <summary>The list of the fees billed for a type of fee: one line per invoice, then the totals of those not cancelled.</summary>
    Public Class ListeCotisation
        Inherits EtatListeImprimante

        Private ReadOnly _TypeCotisation As TypeCotisation
        Private ReadOnly _Factures As FactureCollection

        Public Sub New(typeCotisation As TypeCotisation, factures As FactureCollection, imprimante As String, copies As Integer)
            ' The copy count is passed through, and the base class raises it to at least 1.
            MyBase.New(imprimante, copies)
            _TypeCotisation = typeCotisation
            _Factures = factures
        End Sub

        ''' <summary>
        ''' The list has a single heading line for the type of fee, followed by the columns, lines
        ''' and totals shared with the accounting list.
        ''' </summary>
        Protected Overrides Function CreerEtat() As EtatListe
            Dim etat As New EtatListe("Liste des cotisations facturées")
            etat.Entetes.Add(_TypeCotisation.Libelle & " - Campagne " & _TypeCotisation.Campagne.Notation4Chiffres & " - Organisme " & _TypeCotisation.CodeOrganisme)
            AjouterFactures(etat, _Factures)
            Return etat
        End Function

        ''' <summary>The columns and lines of <paramref name="factures"/> shared by the fee lists.</summary>
        Friend Shared Sub AjouterFactures(etat As EtatListe, factures As FactureCollection)
            ' The widths are relative: EtatListe scales them to the page width. They sum to 755
            ' here, so on a 540-point zone "Nom" gets 150 × 540 / 755, about 107 points.
            etat.AjouterColonne("N° Fact.", 70)
            etat.AjouterColonne("N° tiers", 100)
            etat.AjouterColonne("Nom", 150)
            etat.AjouterColonne("Commune", 95)
            etat.AjouterColonne("Montant", 90, True)
            etat.AjouterColonne("Payé", 90, True)
            etat.AjouterColonne("Reste", 90, True)
            etat.AjouterColonne("Titre", 70)
            For Each f As Facture In factures
                ' Every invoice is listed, cancelled ones included. For a cancelled invoice, the
                ' Titre cell shows "Annulée" instead of its title number.
                etat.Lignes.Add({f.LibelleNumeroOrdre, f.NumeroTiers, f.NomTiers, f.CommuneTiers, f.MontantTotal.ToString("N2"), f.TotalPaye.ToString("N2"),
                                 f.RestePayer.ToString("N2"), If(f.Annule, "Annulée", f.LibelleNumeroTitre)})
            Next
            ' The totals count only invoices that are not cancelled. For example, 10 invoices of
            ' which 2 are cancelled give "8 fact." and the sums of those 8.
            Dim actives As List(Of Facture) = factures.Where(Function(f) Not f.Annule).ToList()
            ' The total has 7 values for 8 columns, so the Titre column stays empty on the total
            ' line, since a row is drawn only as far as the shorter of values and columns.
            etat.Total = {"Total", actives.Count & " fact.", "", "", actives.Sum(Function(f) f.MontantTotal).ToString("N2"),
                          actives.Sum(Function(f) f.TotalPaye).ToString("N2"), actives.Sum(Function(f) f.RestePayer).ToString("N2")}
        End Sub

    End Class

End Namespace
