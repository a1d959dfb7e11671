Imports GallaTor.Data
Imports GallaTor.Objets.Core
Imports GallaTor.Objets.References
Imports Lordaren.Data
Imports Microsoft.Data.SqlClient

Namespace Elevage.Objets.Statistiques

    ''' <summary>The herds that ordered electronic ear tags over a period, with their counts.</summary>
    Public Class BilanBoucBovinElecCollection
        Inherits SelectableCollection(Of BilanBoucBovinElec)

        ''' <summary>How many items are ticked.</summary>
        Public ReadOnly Property NombreTotalSelectionne As Integer
            Get
                ' Recounted on each read from every item's Selected flag.
                Return Items.Where(Function(i) i.Selected).Count()
            End Get
        End Property

        Public Shared Function NewInstance() As BilanBoucBovinElecCollection
            Return New BilanBoucBovinElecCollection()
        End Function

        ''' <summary>The herds that ordered electronic tags from DateDebut to DateFin of <paramref name="periode"/>, by herd number.</summary>
        Public Shared Function Load(periode As Periode, handler As EventHandler(Of DataProcessingEventArgs)) As BilanBoucBovinElecCollection
            Dim bilans As New BilanBoucBovinElecCollection
            Using wd = NewEdeDataWorker.NewInstance
                ' Each comparison yields 1 or 0, so each SUM counts the herd's tags of that kind:
                ' a herd with three N10 HDX rows and two R2 FDX rows gives 3, 0, 0, 2, and a tag
                ' of another type or technology adds to none of the four. BETWEEN keeps both
                ' bounds. Only herds with at least one order in the period appear, and the LEFT
                ' JOIN keeps those without an InfoCheptel row.
                Dim dt As DataTable = wd.GetDataTable(handler, CommandType.Text,
                    "SELECT c.NumCheptel, c.Nom, cc.Commune,
                            SUM(b.TypeBoucle = 'N10' AND b.Technologie = 'HDX') AS N10Hdx, SUM(b.TypeBoucle = 'N10' AND b.Technologie = 'FDX') AS N10Fdx,
                            SUM(b.TypeBoucle = 'R2' AND b.Technologie = 'HDX') AS R2Hdx, SUM(b.TypeBoucle = 'R2' AND b.Technologie = 'FDX') AS R2Fdx
                     FROM CommandeBoucleElec b JOIN Cheptel c ON c.NumCheptel = b.NumCheptel
                     LEFT JOIN InfoCheptel cc ON cc.NumCheptel = c.NumCheptel
                     WHERE b.DateCommande BETWEEN @DateDebut AND @DateFin
                     GROUP BY c.NumCheptel, c.Nom, cc.Commune
                     ORDER BY c.NumCheptel",
                    New SqlParameter("DateDebut", periode.DateDebut), New SqlParameter("DateFin", periode.DateFin))
                For Each row As DataRow In dt.Rows
                    ' ToString turns a NULL name or commune into an empty string; the four sums
                    ' are converted with CInt.
                    bilans.Add(New BilanBoucBovinElec(periode, row("NumCheptel").ToString(), row("Nom").ToString(), row("Commune").ToString()) With {
                        .NombreN10Hdx = CInt(row("N10Hdx")), .NombreN10Fdx = CInt(row("N10Fdx")),
                        .NombreR2Hdx = CInt(row("R2Hdx")), .NombreR2Fdx = CInt(row("R2Fdx"))})
                Next
            End Using
            ' Sorted by herd number by the query; empty when no tag was ordered in the period.
            Return bilans
        End Function

    End Class

End Namespace
