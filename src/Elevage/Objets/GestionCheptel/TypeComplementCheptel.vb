Imports Lordaren.Core.Data
Imports Lordaren.Data
Imports Lordaren.InterServices.Objets
Imports Microsoft.Data.SqlClient

Namespace Elevage.Objets.GestionCheptel

    ''' <summary>A complement an organisme records on herds (e.g. FAIP_VXBOU, veal calves under their mother), with its periods (table ComplementCheptel).</summary>
    Public Class TypeComplementCheptel

        Public Property CodeComplement As String
        Public Property CodeOrganisme As String

        ''' <summary>
        ''' Builds the object from the two codes without reading the database. An unknown code only
        ''' shows as IsComplementActif returning False.
        ''' </summary>
        Public Shared Function Load(code As String, organisme As String) As TypeComplementCheptel
            Return New TypeComplementCheptel With {.CodeComplement = code, .CodeOrganisme = organisme}
        End Function

        ''' <summary>The complement is active for <paramref name="tiers"/> on <paramref name="dateValeur"/>.</summary>
        Public Function IsComplementActif(tiers As Tiers, dateValeur As Date) As Boolean
            ' A Nothing tiers, or a tiers with no number, gives False without opening a worker.
            If tiers?.NumeroTiers Is Nothing Then Return False
            Using w As NewLordarenDataWorker = NewEdeDataWorker.NewInstance
                ' Counts this herd's periods for this complement and organisme that contain
                ' dateValeur, with both ends included and an open end when DateFin is NULL. One
                ' such period or more gives True. dateValeur is sent with its time of day.
                Return CInt(w.GetDataTable(Nothing, CommandType.Text,
                    "SELECT COUNT(*) FROM ComplementCheptel WHERE NumCheptel = @Num AND CodeComplement = @Code AND CodeOrganisme = @Org AND DateDebut <= @Date AND (DateFin IS NULL OR DateFin >= @Date)",
                    New SqlParameter("@Num", tiers.NumeroTiers.Numero), New SqlParameter("@Code", CodeComplement), New SqlParameter("@Org", CodeOrganisme),
                    New SqlParameter("@Date", dateValeur)).Rows(0)(0)) > 0
            End Using
        End Function

    End Class

End Namespace
