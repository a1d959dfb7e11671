Imports Lordaren.Facturation.Objets

Namespace Facturation.Editions.Etats

    ''' <summary>
    ''' The list of a type of fee for the accounting service, in its new version: the invoices with
    ''' their titles and the totals, headed by the version and the one before it.
    ''' </summary>
    Public Class ListeCotisationCompta
        Inherits EtatListeImprimante

        Private ReadOnly _TypeCotisation As TypeCotisation
        Private ReadOnly _Factures As FactureCollection
        ''' <summary>
        ''' The previous version can be Nothing, which the heading shows as "Première version". The
        ''' new version is read unconditionally in the heading.
        ''' </summary>
        Private ReadOnly _DerniereVersion As VersionListeCompta
        Private ReadOnly _NouvelleVersion As VersionListeCompta

        Public Sub New(typeCotisation As TypeCotisation, factures As FactureCollection, imprimante As String,
                       derniereVersion As VersionListeCompta, nouvelleVersion As VersionListeCompta)
            ' This list is printed in exactly one copy, whatever is asked elsewhere.
            MyBase.New(imprimante, 1)
            _TypeCotisation = typeCotisation
            _Factures = factures
            _DerniereVersion = derniereVersion
            _NouvelleVersion = nouvelleVersion
        End Sub

        ''' <summary>
        ''' The accounting list adds the zone and the version lines to the heading, then reuses
        ''' ListeCotisation.AjouterFactures, so both lists have the same columns, lines and totals.
        ''' </summary>
        Protected Overrides Function CreerEtat() As EtatListe
            Dim etat As New EtatListe("Liste des cotisations pour la comptabilité")
            etat.Entetes.Add(_TypeCotisation.Libelle & " - Campagne " & _TypeCotisation.Campagne.Notation4Chiffres & " - Organisme " & _TypeCotisation.CodeOrganisme &
                             " - Zone : " & _TypeCotisation.LibelleDepartementSelection)
            ' The edition dates show the time to the minute, so two versions edited on the same
            ' day can be told apart.
            etat.Entetes.Add("Version " & _NouvelleVersion.NumeroVersion & " éditée le " & _NouvelleVersion.DateEditionVersion.ToString("dd/MM/yyyy HH:mm") &
                             If(_DerniereVersion Is Nothing, " - Première version",
                                " - Version précédente : " & _DerniereVersion.NumeroVersion & " éditée le " & _DerniereVersion.DateEditionVersion.ToString("dd/MM/yyyy HH:mm")))
            ListeCotisation.AjouterFactures(etat, _Factures)
            Return etat
        End Function

    End Class

End Namespace
