Imports Lordaren.Core.Data
Imports Lordaren.InterServices.Objets
Imports Microsoft.Data.SqlClient

Namespace Facturation.Objets

    ''' <summary>A service an organisme bills (table Prestation), of a kind (COBO, COOC, COVO...), over a period.</summary>
    Public Class Prestation

        ''' <summary>
        ''' The table key, and the label that Load sorts the list by.
        ''' </summary>
        Public Property IdPrestation As Integer
        Public Property LibellePrestation As String

    End Class

    Public Class PrestationCollection
        Inherits List(Of Prestation)

        ''' <summary>The services of <paramref name="organisme"/> of kind <paramref name="typePrestation"/> running on <paramref name="dateRef"/>.</summary>
        Public Shared Function Load(organisme As Organisme, dateRef As Date, typePrestation As String) As PrestationCollection
            Dim result As New PrestationCollection
            Using worker As NewLordarenDataWorker = NewLordarenDataWorker.NewInstance
                ' A service counts as running when DateDebut is on or before dateRef and DateFin
                ' is null or on or after it, so both bounds are inclusive: a service whose DateFin
                ' equals dateRef is still listed.
                For Each r As DataRow In worker.GetDataTable(Nothing, CommandType.Text,
                        "SELECT IdPrestation, LibellePrestation FROM Prestation WHERE CodeOrganisme = @Organisme AND CodeTypePrestation = @Type " &
                        "AND DateDebut <= @Date AND (DateFin IS NULL OR DateFin >= @Date) ORDER BY LibellePrestation",
                        New SqlParameter("@Organisme", organisme?.IdOrganisme), New SqlParameter("@Type", typePrestation),
                        New SqlParameter("@Date", dateRef)).Rows
                    ' Only the id and the label are read, so the other columns are never loaded
                    ' into the objects.
                    result.Add(New Prestation With {.IdPrestation = CInt(r("IdPrestation")), .LibellePrestation = CStr(r("LibellePrestation"))})
                Next
            End Using
            Return result
        End Function

    End Class

End Namespace
