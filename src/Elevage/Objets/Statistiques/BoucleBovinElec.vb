Imports GallaTor.Data
Imports Lordaren.Data
Imports Microsoft.Data.SqlClient

Namespace Elevage.Objets.Statistiques

    ''' <summary>One electronic ear tag ordered for a herd.</summary>
    Public Class BoucleBovinElec

        Public Property NumeroBoucle As String
        ''' <summary>N10 or R2.</summary>
        Public Property TypeBoucle As String
        ''' <summary>HDX or FDX.</summary>
        Public Property Technologie As String
        ''' <summary>
        ''' Converted with CDate, so the column must hold a value.
        ''' </summary>
        Public Property DateCommande As Date

        ''' <summary>The tags that the herd of <paramref name="bilan"/> ordered in its period, by kind and number.</summary>
        Public Shared Function LoadBilan(bilan As BilanBoucBovinElec, handler As EventHandler(Of DataProcessingEventArgs)) As List(Of BoucleBovinElec)
            Using wd = NewEdeDataWorker.NewInstance
                ' Uses the bilan's herd number and inclusive period bounds, as
                ' BilanBoucBovinElecCollection.Load does, so it lists the orders counted there;
                ' sorting by type then technology puts the tags in the order of the four counters.
                Dim dt As DataTable = wd.GetDataTable(handler, CommandType.Text,
                    "SELECT NumeroBoucle, TypeBoucle, Technologie, DateCommande FROM CommandeBoucleElec
                     WHERE NumCheptel = @NumCheptel AND DateCommande BETWEEN @DateDebut AND @DateFin
                     ORDER BY TypeBoucle, Technologie, NumeroBoucle",
                    New SqlParameter("NumCheptel", bilan.NumeroCheptel),
                    New SqlParameter("DateDebut", bilan.Periode.DateDebut), New SqlParameter("DateFin", bilan.Periode.DateFin))
                ' ToList builds the whole list before the worker is disposed at End Using;
                ' ToString gives an empty string for a NULL text column.
                Return dt.Rows.Cast(Of DataRow)().Select(Function(r) New BoucleBovinElec With {
                    .NumeroBoucle = r("NumeroBoucle").ToString(), .TypeBoucle = r("TypeBoucle").ToString(),
                    .Technologie = r("Technologie").ToString(), .DateCommande = CDate(r("DateCommande"))}).ToList()
            End Using
        End Function

    End Class

End Namespace
