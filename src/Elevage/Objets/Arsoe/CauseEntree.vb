Imports Lordaren.Core.Data
Imports Lordaren.Data

Namespace Elevage.Objets.Arsoe

    ''' <summary>A cause of entry of an animal into a herd (birth, purchase...), table CauseEntree.</summary>
    Public Class CauseEntree
        Public Property Code As String
        Public Property Libelle As String
    End Class

    Public Class CauseEntreeCollection
        Inherits List(Of CauseEntree)

        ''' <summary>Every entry cause, by code.</summary>
        Public Shared Function Load() As CauseEntreeCollection
            Dim result As New CauseEntreeCollection
            Using worker As NewLordarenDataWorker = NewEdeDataWorker.NewInstance
                For Each row As DataRow In worker.GetDataTable(Nothing, CommandType.Text, "SELECT Code, Libelle FROM CauseEntree ORDER BY Code").Rows
                    result.Add(New CauseEntree With {.Code = CStr(row("Code")), .Libelle = CStr(row("Libelle"))})
                Next
            End Using
            Return result
        End Function
    End Class

End Namespace
