Imports Lordaren.Core.Data
Imports Microsoft.Data.SqlClient

Namespace Facturation.Objets

    ''' <summary>What a fee's form asks of the invoice that bills the fee: payments and editions.</summary>
    Partial Public Class Facture

        Private _Editions As List(Of EditHistoViewFact)

        ''' <summary>The invoice of the fee <paramref name="idCotisation"/>, or Nothing before it is billed.</summary>
        Public Shared Function LoadCotisation(idCotisation As Integer) As Facture
            Using w = NewLordarenDataWorker.NewInstance
                Dim t As DataTable = w.GetDataTable(Nothing, CommandType.Text,
                    "SELECT f.*, o.LibelleCourt AS LibelleOrganisme FROM Facture f LEFT JOIN Organisme o ON o.IdOrganisme = f.IdOrganisme WHERE f.IdCotisation = @Id",
                    New SqlParameter("@Id", idCotisation))
                Return If(t.Rows.Count = 0, Nothing, FromRow(t.Rows(0)))
            End Using
        End Function

        ''' <summary>Reads the invoice's amounts, state and billing dates again.</summary>
        Public Sub Reload()
            Dim f As Facture = LoadCotisation(IdCotisation)
            If f Is Nothing Then Return
            MontantTotal = f.MontantTotal
            TotalPaye = f.TotalPaye
            Annule = f.Annule
            Statut = f.Statut
            NumeroTitre = f.NumeroTitre
            DateTitre = f.DateTitre
            DateMiseFacturation = f.DateMiseFacturation
            DateLimitePaiement = f.DateLimitePaiement
            InvalidateRelatedEditions()
        End Sub

        Public ReadOnly Property CodeOrganisme As String
            Get
                Return IdOrganisme
            End Get
        End Property

        ''' <summary>Some of the invoice was paid (reductions are not payments here).</summary>
        Public Function HasPaiementsWithoutDiminutions() As Boolean
            Return TotalPaye > 0
        End Function

        ''' <summary>A payment of the invoice failed (a cheque came back...).</summary>
        Public ReadOnly Property HasIncidentPaiement As Boolean
            Get
                Return Statut = "Incident"
            End Get
        End Property

        ''' <summary>The public accountant has issued the title of the invoice.</summary>
        Public ReadOnly Property HasTitre As Boolean
            Get
                Return Not String.IsNullOrEmpty(NumeroTitre)
            End Get
        End Property

        ''' <summary>The documents printed for the invoice (loaded on first use).</summary>
        Public ReadOnly Property Editions As List(Of EditHistoViewFact)
            Get
                If _Editions Is Nothing Then _Editions = EditHistoViewFact.Load(Me)
                Return _Editions
            End Get
        End Property

        ''' <summary>The next use of Editions reads them again.</summary>
        Public Sub InvalidateRelatedEditions()
            _Editions = Nothing
        End Sub

        Private Function DerniereEdition(modele As String) As EditHistoViewFact
            Return Editions.LastOrDefault(Function(e) e.CodeModele = modele)
        End Function

        Public ReadOnly Property EditionLettreAnomalie As EditHistoViewFact
            Get
                Return DerniereEdition(ModeleEdition.LettreAnomalieCheque)
            End Get
        End Property

        Public ReadOnly Property EditionCopieTitre As EditHistoViewFact
            Get
                Return DerniereEdition(ModeleEdition.DetailTitre)
            End Get
        End Property

        Public ReadOnly Property HasEditionCopieTitre As Boolean
            Get
                Return EditionCopieTitre IsNot Nothing
            End Get
        End Property

    End Class

End Namespace
