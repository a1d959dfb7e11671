Imports GallaTor.Objets.Core
Imports Lordaren.Core.Data
Imports Lordaren.InterServices.Objets
Imports Microsoft.Data.SqlClient

Namespace Facturation.Objets

    ''' <summary>A price (excluding tax) of an organisme's article, valid over a period (table TarifArticle).</summary>
    Public Class TarifArticle

        Public Property IdTarifArticle As Integer
        Public Property LibelleReference As String
        Public Property PrixHT As Decimal

        ''' <summary>The label followed by the price, as the lists show it.</summary>
        Public ReadOnly Property LibelleReferencePrixHT As String
            Get
                Return String.Format("{0} ({1:C2} HT)", LibelleReference, PrixHT)
            End Get
        End Property

    End Class

    Public Class TarifArticleCollection
        Inherits List(Of TarifArticle)

        ''' <summary>
        ''' The prices of <paramref name="organisme"/> valid on <paramref name="dateTarif"/>; <paramref name="actifs"/>
        ''' keeps the active ones (True), the inactive ones (False) or all.
        ''' </summary>
        Public Shared Function Load(dateTarif As DateOnly, organisme As Organisme, actifs As TriState) As TarifArticleCollection
            Dim result As New TarifArticleCollection
            Dim d As New Date(dateTarif.Year, dateTarif.Month, dateTarif.Day)
            Using worker As NewLordarenDataWorker = NewLordarenDataWorker.NewInstance
                For Each r As DataRow In worker.GetDataTable(Nothing, CommandType.Text,
                        "SELECT IdTarifArticle, LibelleReference, PrixHT FROM TarifArticle WHERE CodeOrganisme = @Organisme " &
                        "AND DateDebut <= @Date AND (DateFin IS NULL OR DateFin >= @Date) AND (@Actif IS NULL OR Actif = @Actif) " &
                        "ORDER BY LibelleReference",
                        New SqlParameter("@Organisme", organisme?.IdOrganisme), New SqlParameter("@Date", d),
                        New SqlParameter("@Actif", If(actifs = TriState.Null, CObj(DBNull.Value), actifs = TriState.True))).Rows
                    result.Add(New TarifArticle With {.IdTarifArticle = CInt(r("IdTarifArticle")), .LibelleReference = CStr(r("LibelleReference")),
                                                      .PrixHT = CDec(r("PrixHT"))})
                Next
            End Using
            Return result
        End Function

    End Class

End Namespace
