Imports GallaTor.Data
Imports Lordaren.Core.Data
Imports Lordaren.Data
Imports Lordaren.Elevage.Objets.Arsoe
Imports Microsoft.Data.SqlClient

Namespace Elevage.Objets.GestionCheptel

    ''' <summary>A herd's membership (table Adhesion).</summary>
    Public Class AdhesionCfg
        ''' <summary>
        ''' Load fills it with only the herd number and name.
        ''' </summary>
        Public Property Cheptel As Cheptel
    End Class

    Public Class AdhesionCfgCollection
        Inherits List(Of AdhesionCfg)

        ''' <summary>The memberships running on <paramref name="dateRef"/> whose yearly closing falls on that day.</summary>
        Public Shared Function Load(dateRef As Date, handler As EventHandler(Of DataProcessingEventArgs)) As AdhesionCfgCollection
            Dim result As New AdhesionCfgCollection
            Using worker As NewLordarenDataWorker = NewEdeDataWorker.NewInstance
                ' A membership is running when it began on or before @Date and either has no end
                ' or ends on or after it. Only the month and day of DateCloture are compared, so
                ' its year doesn't matter, and a closing day that some years lack matches only in
                ' the years that have it. dateRef.Date drops any time of day first.
                Dim dt As DataTable = worker.GetDataTable(handler, CommandType.Text,
                    "SELECT a.NumCheptel, c.Nom FROM Adhesion a JOIN Cheptel c ON c.NumCheptel = a.NumCheptel " &
                    "WHERE a.DateDebut <= @Date AND (a.DateFin IS NULL OR a.DateFin >= @Date) " &
                    "  AND MONTH(a.DateCloture) = MONTH(@Date) AND DAY(a.DateCloture) = DAY(@Date) " &
                    "ORDER BY a.NumCheptel",
                    New SqlParameter("@Date", dateRef.Date))
                For Each row As DataRow In dt.Rows
                    ' One AdhesionCfg per row, in herd-number order. Nom must not be NULL, since
                    ' CStr reads it unchecked.
                    result.Add(New AdhesionCfg With {.Cheptel = New Cheptel With {.NumeroCheptel = CStr(row("NumCheptel")), .Denomination = CStr(row("Nom"))}})
                Next
            End Using
            Return result
        End Function
    End Class

End Namespace
