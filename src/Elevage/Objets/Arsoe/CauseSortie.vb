Imports Lordaren.Core.Data
Imports Lordaren.Data

Namespace Elevage.Objets.Arsoe

    ''' <summary>A cause of exit of an animal from a herd (sale, death...), table CauseSortie.</summary>
    Public Class CauseSortie
        Public Property Code As String
        Public Property Libelle As String
    End Class

    Public Class CauseSortieCollection
        Inherits List(Of CauseSortie)

        ''' <summary>Every exit cause, by code.</summary>
        Public Shared Function Load() As CauseSortieCollection
            Dim result As New CauseSortieCollection
            Using worker As NewLordarenDataWorker = NewEdeDataWorker.NewInstance
                For Each row As DataRow In worker.GetDataTable(Nothing, CommandType.Text, "SELECT Code, Libelle FROM CauseSortie ORDER BY Code").Rows
                    result.Add(New CauseSortie With {.Code = CStr(row("Code")), .Libelle = CStr(row("Libelle"))})
                Next
            End Using
            Return result
        End Function
    End Class

End Namespace
