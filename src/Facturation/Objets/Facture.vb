Imports GallaTor.Data
Imports GallaTor.Objets.Core
Imports GallaTor.Objets.References
Imports Lordaren.Core.Data
Imports Lordaren.InterServices.Objets
Imports Microsoft.Data.SqlClient

Namespace Facturation.Objets

    ''' <summary>
    ''' An invoice of an organisme to a holder: its amounts, the title (the public accountant's
    ''' demand for payment) and what it bills: an order, a complement of cotisation, or its own lines.
    ''' </summary>
    Partial Public Class Facture

        Public Property IdFacture As Integer
        Public Property IdTiers As Integer
        Public Property IdOrganisme As String
        Public Property LibelleOrganismeNomCourt As String
        Public Property TypeFacture As String
        Public Property NumeroOrdre As Integer
        Public Property Annee As Integer
        Public Property TypePrestation As String
        Public Property Statut As String
        Public Property MontantTotal As Decimal
        Public Property TotalPaye As Decimal
        Public Property Annule As Boolean
        Public Property NumeroTitre As String
        Public Property DateTitre As Date
        Public Property AnneeMoisCL As String
        Public Property IdCommande As Integer
        Public Property IdCotisation As Integer
        ''' <summary>The holder's number, name and commune, when the load joins them (fee lists).</summary>
        Public Property NumeroTiers As String
        Public Property NomTiers As String
        Public Property CommuneTiers As String

        Private _Lignes As List(Of FactureLigne)
        Private _Commande As Commande

        ''' <summary>Nothing is left to pay on a cancelled invoice.</summary>
        Public ReadOnly Property RestePayer As Decimal
            Get
                Return If(Annule, 0D, MontantTotal - TotalPaye)
            End Get
        End Property

        ''' <summary>Not cancelled and not fully paid.</summary>
        Public ReadOnly Property EstImpayee As Boolean
            Get
                Return Not Annule AndAlso RestePayer > 0D
            End Get
        End Property

        Public ReadOnly Property LibelleNumeroOrdre As String
            Get
                Return NumeroOrdre.ToString("000000")
            End Get
        End Property

        Public ReadOnly Property LibelleAnnee As String
            Get
                Return Annee.ToString()
            End Get
        End Property

        Public ReadOnly Property LibelleTypePrestation As String
            Get
                Return TypePrestation
            End Get
        End Property

        Public ReadOnly Property LibelleStatutCourt As String
            Get
                Return Statut
            End Get
        End Property

        Public ReadOnly Property LibelleNumeroTitre As String
            Get
                Return If(NumeroTitre, String.Empty)
            End Get
        End Property

        Public ReadOnly Property LibelleDateTitre As String
            Get
                Return If(DateTitre = Date.MinValue, String.Empty, DateTitre.ToShortDateString())
            End Get
        End Property

        Public ReadOnly Property LibelleAnneeMoisCL As String
            Get
                Return If(AnneeMoisCL, String.Empty)
            End Get
        End Property

        Public ReadOnly Property HasCommande As Boolean
            Get
                Return IdCommande <> 0
            End Get
        End Property

        ''' <summary>The order that the invoice bills (loaded on first use), or Nothing.</summary>
        Public ReadOnly Property Commande As Commande
            Get
                If _Commande Is Nothing AndAlso HasCommande Then _Commande = Commande.GetCommande(IdCommande)
                Return _Commande
            End Get
        End Property

        Public ReadOnly Property HasComplementCotisation As Boolean
            Get
                Return IdCotisation <> 0
            End Get
        End Property

        ''' <summary>The cotisation that the invoice bills a complement of, or Nothing.</summary>
        Public ReadOnly Property ComplementCotisation As Cotisation
            Get
                Return If(HasComplementCotisation, Cotisation.GetCotisation(IdCotisation), Nothing)
            End Get
        End Property

        ''' <summary>The invoice's lines (loaded on first use).</summary>
        Public ReadOnly Property Lignes As List(Of FactureLigne)
            Get
                If _Lignes Is Nothing Then
                    Using w = NewLordarenDataWorker.NewInstance
                        Dim dt As DataTable = w.GetDataTable(Nothing, CommandType.Text,
                            "SELECT Libelle, Quantite, PrixUnitaire FROM FactureLigne WHERE IdFacture = @Id ORDER BY IdLigne",
                            New SqlParameter("@Id", IdFacture))
                        _Lignes = dt.Rows.Cast(Of DataRow).Select(Function(r) New FactureLigne With {
                            .Libelle = ValeurColonne(Of String)(r, "Libelle"),
                            .Quantite = ValeurColonne(Of Decimal)(r, "Quantite"),
                            .PrixUnitaire = ValeurColonne(Of Decimal)(r, "PrixUnitaire")}).ToList()
                    End Using
                End If
                Return _Lignes
            End Get
        End Property

        Friend Shared Function FromRow(r As DataRow) As Facture
            Return New Facture With {
                .IdFacture = ValeurColonne(Of Integer)(r, "IdFacture"),
                .IdTiers = ValeurColonne(Of Integer)(r, "IdTiers"),
                .IdOrganisme = ValeurColonne(Of String)(r, "IdOrganisme"),
                .LibelleOrganismeNomCourt = ValeurColonne(Of String)(r, "LibelleOrganisme"),
                .TypeFacture = ValeurColonne(Of String)(r, "TypeFacture"),
                .NumeroOrdre = ValeurColonne(Of Integer)(r, "NumeroOrdre"),
                .Annee = ValeurColonne(Of Integer)(r, "Annee"),
                .TypePrestation = ValeurColonne(Of String)(r, "TypePrestation"),
                .Statut = ValeurColonne(Of String)(r, "Statut"),
                .MontantTotal = ValeurColonne(Of Decimal)(r, "MontantTotal"),
                .TotalPaye = ValeurColonne(Of Decimal)(r, "TotalPaye"),
                .Annule = ValeurColonne(Of Boolean)(r, "Annule"),
                .NumeroTitre = ValeurColonne(Of String)(r, "NumeroTitre"),
                .DateTitre = ValeurColonne(Of Date)(r, "DateTitre"),
                .AnneeMoisCL = ValeurColonne(Of String)(r, "AnneeMoisCL"),
                .IdCommande = ValeurColonne(Of Integer)(r, "IdCommande"),
                .IdCotisation = ValeurColonne(Of Integer)(r, "IdCotisation"),
                .DateMiseFacturation = ValeurColonne(Of Date?)(r, "DateMiseFacturation"),
                .DateLimitePaiement = ValeurColonne(Of Date?)(r, "DateLimitePaiement")}
        End Function

    End Class

    ''' <summary>A line of an invoice.</summary>
    Public Class FactureLigne
        Public Property Libelle As String
        Public Property Quantite As Decimal
        Public Property PrixUnitaire As Decimal

        Public ReadOnly Property Montant As Decimal
            Get
                Return Quantite * PrixUnitaire
            End Get
        End Property
    End Class

    ''' <summary>A list of invoices.</summary>
    Public Class FactureCollection
        Inherits SelectableCollection(Of Facture)

        ''' <summary>
        ''' The unpaid invoices: not cancelled, not fully paid, titled on or before @DtMax; those of the IPG
        ''' and the CPB, and when @Ipg is 0 the others titled before @FinAutres (from 2019 on, the
        ''' milk-recording invoices are no longer followed here).
        ''' </summary>
        Friend Const CritereImpaye As String =
            "f.Annule = 0 AND f.MontantTotal > f.TotalPaye AND f.DateTitre <= @DtMax AND (f.TypeFacture IN ('IPG', 'CPB') OR @Ipg = 0 AND f.DateTitre < @FinAutres)"

        Friend Const FinAutres As Date = #1/1/2019#

        Private Const Requete As String =
            "SELECT f.*, o.LibelleCourt AS LibelleOrganisme FROM Facture f LEFT JOIN Organisme o ON o.IdOrganisme = f.IdOrganisme "

        ''' <summary>The invoices that <paramref name="suivi"/> counts as unpaid for its holder, read afresh.</summary>
        Public Shared Function Load(suivi As SuiviImpaye) As FactureCollection
            Return suivi.ChargerFactures()
        End Function

        ''' <summary>The unpaid invoices of the holder <paramref name="idTiers"/> (see CritereImpaye).</summary>
        Friend Shared Function LoadImpayes(idTiers As Integer, dtMax As Date, ipg As Boolean) As FactureCollection
            Return Charger(Requete & "WHERE f.IdTiers = @IdTiers AND " & CritereImpaye & " ORDER BY f.DateTitre, f.NumeroOrdre",
                           New SqlParameter("@IdTiers", idTiers), New SqlParameter("@DtMax", dtMax), New SqlParameter("@Ipg", If(ipg, 1, 0)),
                           New SqlParameter("@FinAutres", FinAutres))
        End Function

        ''' <summary>The invoices that the ATM remittance slip <paramref name="idBordereauAtm"/> holds: those of its BilanCvo pieces of kind "F", and those of the payment slips of its pieces "B".</summary>
        Friend Shared Function LoadBordereauAtm(idBordereauAtm As Integer) As FactureCollection
            Return Charger(Requete & "WHERE f.IdFacture IN (SELECT b.IdFacture FROM BilanCvo b WHERE b.IdBordereauAtm = @Id) " &
                           "OR f.IdBordereau IN (SELECT b.IdBordereau FROM BilanCvo b WHERE b.IdBordereauAtm = @Id) ORDER BY f.Annee, f.NumeroOrdre",
                           New SqlParameter("@Id", idBordereauAtm))
        End Function

        ''' <summary>The fee invoices whose payments the payment slip <paramref name="idBordereau"/> holds, with their holder.</summary>
        Friend Shared Function LoadBordereau(idBordereau As Integer) As FactureCollection
            Return Charger(RequeteCotisation & "WHERE f.IdBordereau = @Id ORDER BY f.NumeroOrdre", New SqlParameter("@Id", idBordereau))
        End Function

        Public Shared Function NewInstance() As FactureCollection
            Return New FactureCollection
        End Function

        Private Const RequeteCotisation As String =
            "SELECT f.*, o.LibelleCourt AS LibelleOrganisme, t.NumeroTiers, t.Denomination, t.Commune FROM Facture f " &
            "JOIN Cotisation c ON c.IdCotisation = f.IdCotisation JOIN TypeCotisation tc ON tc.IdTypeCotisation = c.IdTypeCotisation " &
            "LEFT JOIN Organisme o ON o.IdOrganisme = f.IdOrganisme LEFT JOIN Tiers t ON t.IdTiers = f.IdTiers "

        ''' <summary>
        ''' The invoices of the fees of <paramref name="typeCotisation"/>, of <paramref name="departement"/>
        ''' (all when None or AllFrance), of the breeders of the categories asked for (HCP: outside performance
        ''' recording, CPL milk, CPV meat, CPLV both), each filter taking a side only when True or False:
        ''' <paramref name="actif"/> not cancelled, <paramref name="titree"/> with its title,
        ''' <paramref name="avecPaiement"/> with some payment, <paramref name="payee"/> fully paid.
        ''' </summary>
        Public Shared Function LoadCotisations(typeCotisation As TypeCotisation, departement As Departement, actif As TriState, titree As TriState,
                                               avecPaiement As TriState, payee As TriState, hcp As Boolean, cpl As Boolean, cpv As Boolean, cplv As Boolean,
                                               handler As EventHandler(Of DataProcessingEventArgs)) As FactureCollection
            Dim categories As String() = {If(hcp, "'HCP'", Nothing), If(cpl, "'CPL'", Nothing), If(cpv, "'CPV'", Nothing), If(cplv, "'CPLV'", Nothing)}
            Dim sql As String = RequeteCotisation & "WHERE c.IdTypeCotisation = @IdType AND (@Dept <= 0 OR c.Departement = @Dept)" &
                Filtre(actif, "f.Annule = 0", "f.Annule = 1") & Filtre(titree, "f.NumeroTitre IS NOT NULL", "f.NumeroTitre IS NULL") &
                Filtre(avecPaiement, "f.TotalPaye > 0", "f.TotalPaye = 0") & Filtre(payee, "f.TotalPaye >= f.MontantTotal", "f.TotalPaye < f.MontantTotal") &
                " AND c.CategorieEleveur IN (" & String.Join(", ", categories.Where(Function(c) c IsNot Nothing).DefaultIfEmpty("''")) & ")" &
                " ORDER BY f.NumeroOrdre"
            Return Charger(handler, sql, New SqlParameter("@IdType", typeCotisation.IdTypeCotisation), New SqlParameter("@Dept", CInt(departement)))
        End Function

        ''' <summary>
        ''' The fee invoices of <paramref name="organisme"/> for <paramref name="campagne"/> and
        ''' <paramref name="espece"/> (every species for ALL), not cancelled, whose last payment fell
        ''' from <paramref name="debut"/> to <paramref name="fin"/>.
        ''' </summary>
        Public Shared Function LoadCotisationsPayeBordereauPeriode(campagne As Annee, organisme As Organisme, espece As RefFacturationDivers, debut As Date, fin As Date,
                                                                   handler As EventHandler(Of DataProcessingEventArgs)) As FactureCollection
            Return Charger(handler, RequeteCotisation & "WHERE tc.Annee = @Annee AND tc.CodeOrganisme = @Org AND (@Espece = 'ALL' OR tc.CodeEspece = @Espece) " &
                           "AND f.Annule = 0 AND f.TotalPaye > 0 AND f.DateDernierPaiement BETWEEN @Debut AND @Fin ORDER BY f.DateDernierPaiement, t.NumeroTiers",
                           New SqlParameter("@Annee", campagne.AnneeNumber), New SqlParameter("@Org", organisme.IdOrganisme), New SqlParameter("@Espece", espece.ValRef),
                           New SqlParameter("@Debut", debut.Date), New SqlParameter("@Fin", fin.Date))
        End Function

        ''' <summary>" AND <paramref name="siVrai"/>" or " AND <paramref name="siFaux"/>", nothing when the filter takes no side.</summary>
        Private Shared Function Filtre(valeur As TriState, siVrai As String, siFaux As String) As String
            Select Case valeur
                Case TriState.True : Return " AND " & siVrai
                Case TriState.False : Return " AND " & siFaux
                Case Else : Return String.Empty
            End Select
        End Function

        Private Shared Function Charger(sql As String, ParamArray parameters As SqlParameter()) As FactureCollection
            Return Charger(Nothing, sql, parameters)
        End Function

        Private Shared Function Charger(handler As EventHandler(Of DataProcessingEventArgs), sql As String, ParamArray parameters As SqlParameter()) As FactureCollection
            Dim result As New FactureCollection
            Using w = NewLordarenDataWorker.NewInstance
                Dim dt As DataTable = w.GetDataTable(handler, CommandType.Text, sql, parameters)
                For Each r As DataRow In dt.Rows
                    Dim f As Facture = Facture.FromRow(r)
                    If dt.Columns.Contains("NumeroTiers") Then
                        f.NumeroTiers = ValeurColonne(Of String)(r, "NumeroTiers")
                        f.NomTiers = ValeurColonne(Of String)(r, "Denomination")
                        f.CommuneTiers = ValeurColonne(Of String)(r, "Commune")
                    End If
                    result.Add(f)
                Next
            End Using
            Return result
        End Function

    End Class

End Namespace
