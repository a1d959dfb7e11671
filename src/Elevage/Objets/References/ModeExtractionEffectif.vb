Imports Lordaren.Core.Data

Namespace Elevage.Objets.References

    ''' <summary>How a herd's count is made (table ModeExtractionEffectif).</summary>
    Public Class ModeExtractionEffectif
        ''' <summary>
        ''' Read with CStr, so the key is kept as text.
        ''' </summary>
        Public Property IdModeExtraction As String
        Public Property LibelleModeExtraction As String
        ''' <summary>The animals entered in pension are counted too.</summary>
        Public Property AvecPensions As Boolean
    End Class

    Public Class ModeExtractionEffectifCollection
        Inherits List(Of ModeExtractionEffectif)

        ''' <summary>
        ''' Loads every row of the table, sorted by label; an empty table gives an empty collection.
        ''' The three columns are converted directly, so none may be NULL.
        ''' </summary>
        Public Shared Function Load() As ModeExtractionEffectifCollection
            Dim result As New ModeExtractionEffectifCollection
            ' The worker is disposed at End Using once all rows are copied into the list.
            Using worker As NewLordarenDataWorker = NewLordarenDataWorker.NewInstance
                For Each row As DataRow In worker.GetDataTable(Nothing, CommandType.Text,
                        "SELECT IdModeExtraction, LibelleModeExtraction, AvecPensions FROM ModeExtractionEffectif ORDER BY LibelleModeExtraction").Rows
                    result.Add(New ModeExtractionEffectif With {.IdModeExtraction = CStr(row("IdModeExtraction")),
                        .LibelleModeExtraction = CStr(row("LibelleModeExtraction")), .AvecPensions = CBool(row("AvecPensions"))})
                Next
            End Using
            Return result
        End Function
    End Class

End Namespace
