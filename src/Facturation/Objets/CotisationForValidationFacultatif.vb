Imports GallaTor.Data
Imports GallaTor.Objets.Core
Imports Lordaren.Core.Data
Imports Microsoft.Data.SqlClient

Namespace Facturation.Objets

    ''' <summary>
    ''' A billed fee whose optional articles (those the holder chooses to pay or not) are added to or
    ''' taken off its bill; the fee's bill carries both parts in its barcode.
    ''' </summary>
    Public Class CotisationForValidationFacultatif
        Inherits Cotisation

        Private ReadOnly Property ArticlesFacultatifs As IEnumerable(Of CotisationArticle)
            Get
                Return ArticlesTous.Values.Where(Function(a) a.Facultatif)
            End Get
        End Property

        ''' <summary>The order number of the fee's invoice (0 before it is billed).</summary>
        Public ReadOnly Property FactureNumeroOrdre As Integer
            Get
                Return If(Facture Is Nothing, 0, Facture.NumeroOrdre)
            End Get
        End Property

        ''' <summary>The optional articles are billed.</summary>
        Public ReadOnly Property ArticlesFacultatifsSelectionnes As Boolean
            Get
                Return ArticlesFacultatifs.Any(Function(a) a.AFacturer)
            End Get
        End Property

        Public Sub AjouteArticlesFacultatifs()
            For Each a As CotisationArticle In ArticlesFacultatifs
                a.AFacturer = True
            Next
        End Sub

        Public Sub OterArticlesFacultatifs()
            For Each a As CotisationArticle In ArticlesFacultatifs
                a.AFacturer = False
            Next
        End Sub

        ''' <summary>The total of the articles that are not optional (tax included).</summary>
        Public ReadOnly Property TotalTtcSansFacultatif As Decimal
            Get
                Return ArticlesTous.Values.Where(Function(a) Not a.Facultatif).Sum(Function(a) a.ReelTtc)
            End Get
        End Property

        ''' <summary>What the optional articles add to the total once billed (tax included), billed or not.</summary>
        Public ReadOnly Property TotalTtcFacultatifSeul As Decimal
            Get
                Return ArticlesFacultatifs.Sum(Function(a)
                                                   Dim ht As Decimal = Math.Round(a.Quantite * a.PrixUnitaire * (1D - a.TauxRemise), 2, MidpointRounding.AwayFromZero)
                                                   Return ht + Math.Round(ht * a.TauxTva, 2, MidpointRounding.AwayFromZero)
                                               End Function)
            End Get
        End Property

        Public ReadOnly Property LibelleAjoutTtcFacultatif As Decimal
            Get
                Return TotalTtcFacultatifSeul
            End Get
        End Property

    End Class

    ''' <summary>The fees of a type with optional articles, whose bill waits for its payment.</summary>
    Public Class CotisationForValidationFacultatifCollection
        Inherits EntityCollection(Of CotisationForValidationFacultatif)

        ''' <summary>The index of the fee <paramref name="idCotisation"/>, -1 when the list does not hold it.</summary>
        Public Function FindObjectIndexByDatabasePrimaryKey(idCotisation As Integer) As Integer
            For i As Integer = 0 To Count - 1
                If Me(i).IdComplementCotisation = idCotisation Then Return i
            Next
            Return -1
        End Function

        ''' <summary>
        ''' The fees of <paramref name="typeCotisation"/> not cancelled whose invoice is not cancelled nor
        ''' fully paid, by invoice order number.
        ''' </summary>
        Public Shared Function Load(typeCotisation As TypeCotisation, handler As EventHandler(Of DataProcessingEventArgs)) As CotisationForValidationFacultatifCollection
            Dim result As New CotisationForValidationFacultatifCollection
            Using w = NewLordarenDataWorker.NewInstance
                For Each r As DataRow In w.GetDataTable(handler, CommandType.Text,
                        "SELECT c.* FROM Cotisation c JOIN Facture f ON f.IdCotisation = c.IdCotisation " &
                        "WHERE c.IdTypeCotisation = @Type AND NOT c.FactureAnnule AND NOT f.Annule AND f.TotalPaye < f.MontantTotal ORDER BY f.NumeroOrdre",
                        New SqlParameter("@Type", typeCotisation.IdTypeCotisation)).Rows
                    result.Add(Cotisation.FromRow(Of CotisationForValidationFacultatif)(r))
                Next
            End Using
            Return result
        End Function

    End Class

End Namespace
