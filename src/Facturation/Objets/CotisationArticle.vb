Imports GallaTor.Extensions
Imports Lordaren.Core.Data
Imports Microsoft.Data.SqlClient

Namespace Facturation.Objets

    ''' <summary>
    ''' An article of a fee (table CotisationArticle): what it bills (its counting mode), how many, at
    ''' which unit price, tax rate and discount, and whether it is billed.
    ''' </summary>
    Public Class CotisationArticle

        ''' <summary>
        ''' Backing value for Quantite, read directly so the setter can compare against it; it
        ''' starts at zero.
        ''' </summary>
        Private _Quantite As Decimal
        ''' <summary>
        ''' New articles start as billed; only an explicit False excludes them from ReelHT.
        ''' </summary>
        Private _AFacturer As Boolean = True

        ''' <summary>
        ''' Nothing until set, and while Nothing the Quantite and AFacturer setters change the value
        ''' without notifying any fee.
        ''' </summary>
        Friend Parent As Cotisation

        Public Property CodeModeDecompte As String
        Public Property Libelle As String
        Public Property PrixUnitaire As Decimal
        ''' <summary>
        ''' TauxTva and TauxRemise are fractions used as multipliers, so 0.2 means 20 percent.
        ''' </summary>
        Public Property TauxTva As Decimal
        Public Property TauxRemise As Decimal
        ''' <summary>
        ''' Facultatif is only stored and reloaded in the code shown and takes part in no amount.
        ''' </summary>
        Public Property Facultatif As Boolean

        ''' <summary>The number billed; a change marks the fee changed.</summary>
        Public Property Quantite As Decimal
            Get
                Return _Quantite
            End Get
            Set(value As Decimal)
                ' Setting the same value returns early, so ArticleModifie runs only on a real
                ' change.
                If value = _Quantite Then Return
                _Quantite = value
                Parent?.ArticleModifie()
            End Set
        End Property

        ''' <summary>The article is billed; a change marks the fee changed.</summary>
        Public Property AFacturer As Boolean
            Get
                Return _AFacturer
            End Get
            Set(value As Boolean)
                If value = _AFacturer Then Return
                _AFacturer = value
                Parent?.ArticleModifie()
            End Set
        End Property

        ''' <summary>A CVO article (bovine, sheep, goat or poultry levy).</summary>
        Public ReadOnly Property EstCvo As Boolean
            Get
                ' Exact, case-sensitive match of the code against the fixed list; a Nothing code
                ' gives False.
                Return {"CVOB", "CVOO", "CIOR", "CIOE", "CVOC", "CICR", "CICE", "CVOV"}.Contains(CodeModeDecompte)
            End Get
        End Property

        Public ReadOnly Property ReelHT As Decimal
            Get
                ' Unbilled articles count as zero; otherwise the discounted total is rounded to
                ' cents away from zero, e.g. 2 x 10.0025 with no discount gives 20.005, which
                ' becomes 20.01.
                Return If(AFacturer, Math.Round(Quantite * PrixUnitaire * (1D - TauxRemise), 2, MidpointRounding.AwayFromZero), 0D)
            End Get
        End Property

        Public ReadOnly Property ReelTva As Decimal
            Get
                ' Tax is taken on the already rounded HT and rounded again, e.g. 20.01 x 0.2 =
                ' 4.002 gives 4.00; an unbilled article therefore has zero tax.
                Return Math.Round(ReelHT * TauxTva, 2, MidpointRounding.AwayFromZero)
            End Get
        End Property

        Public ReadOnly Property ReelTtc As Decimal
            Get
                ' Sum of two rounded amounts, not rounded on its own, so it always equals HT plus
                ' tax exactly (20.01 + 4.00 = 24.01).
                Return ReelHT + ReelTva
            End Get
        End Property

        Public ReadOnly Property Net As Montant
            Get
                ' Passes the same rounded HT and tax values to a Montant.
                Return New Montant(ReelHT, ReelTva)
            End Get
        End Property

        Public ReadOnly Property LibelleNombreElementPrix As String
            Get
                ' Placeholders ask for the quantity with two decimals (N2) and the unit price as
                ' currency (C2).
                Return "{0} : {1:N2} x {2:C2}".ToFormat(Libelle, Quantite, PrixUnitaire)
            End Get
        End Property

        Public ReadOnly Property LibelleTauxTvaParenthese As String
            Get
                ' The P2 specifier multiplies by 100, so a rate of 0.2 appears as 20.00 with a
                ' percent sign.
                Return "({0:P2})".ToFormat(TauxTva)
            End Get
        End Property

    End Class

    ''' <summary>A fee's articles by counting mode.</summary>
    Public Class CotisationArticleCollection
        Inherits Dictionary(Of String, CotisationArticle)

        ''' <summary>The articles of <paramref name="cot"/>.</summary>
        Public Shared Function Load(cot As Cotisation) As CotisationArticleCollection
            Dim result As New CotisationArticleCollection
            Using w = NewLordarenDataWorker.NewInstance
                For Each r As DataRow In w.GetDataTable(Nothing, CommandType.Text,
                        "SELECT * FROM CotisationArticle WHERE IdCotisation = @Id ORDER BY CodeModeDecompte", New SqlParameter("@Id", cot.IdCotisation)).Rows
                    ' Parent is assigned last in the initializer, so setting Quantite and
                    ' AFacturer here finds Parent still Nothing and does not flag the fee changed.
                    Dim a As New CotisationArticle With {
                        .CodeModeDecompte = CStr(r("CodeModeDecompte")), .Libelle = CStr(r("Libelle")),
                        .Quantite = CDec(r("Quantite")), .PrixUnitaire = CDec(r("PrixUnitaire")), .TauxTva = CDec(r("TauxTva")),
                        .TauxRemise = CDec(r("TauxRemise")), .Facultatif = CBool(r("Facultatif")), .AFacturer = CBool(r("AFacturer")), .Parent = cot}
                    ' Add throws on a repeated CodeModeDecompte, so a fee must have at most one
                    ' row per code.
                    result.Add(a.CodeModeDecompte, a)
                Next
            End Using
            Return result
        End Function

        ''' <summary>Writes the articles of <paramref name="cot"/> in place of those stored.</summary>
        Public Sub SaveToDatabase(cot As Cotisation, w As GallaTor.Data.SqlServer.SqlDataWorker)
                ' The caller supplies the worker, which is not disposed here; every stored row of
                ' the fee is deleted first, so an empty collection leaves the fee with no
                ' articles.
                w.ExecuteNonQuery(CommandType.Text, "DELETE FROM CotisationArticle WHERE IdCotisation = @Id", New SqlParameter("@Id", cot.IdCotisation))
                ' Rows are keyed by the cot argument's id, not by each article's Parent.
                For Each a As CotisationArticle In Values
                    w.ExecuteNonQuery(CommandType.Text,
                        "INSERT INTO CotisationArticle (IdCotisation, CodeModeDecompte, Libelle, Quantite, PrixUnitaire, TauxTva, TauxRemise, Facultatif, AFacturer) " &
                        "VALUES (@Id, @Code, @Libelle, @Quantite, @Prix, @Tva, @Remise, @Facultatif, @AFacturer)",
                        New SqlParameter("@Id", cot.IdCotisation), New SqlParameter("@Code", a.CodeModeDecompte), New SqlParameter("@Libelle", a.Libelle),
                        New SqlParameter("@Quantite", a.Quantite), New SqlParameter("@Prix", a.PrixUnitaire), New SqlParameter("@Tva", a.TauxTva),
                        New SqlParameter("@Remise", a.TauxRemise), New SqlParameter("@Facultatif", a.Facultatif), New SqlParameter("@AFacturer", a.AFacturer))
                Next
        End Sub

    End Class

End Namespace
