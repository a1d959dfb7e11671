Imports Lordaren.Core.Data
Imports Microsoft.Data.SqlClient

Namespace Facturation.Objets

    ''' <summary>
    ''' An edition of the accounting list of a type of fee: the versions of a type are numbered from
    ''' 1, each with the day it was edited.
    ''' </summary>
    Public Class VersionListeCompta

        Private ReadOnly _IdTypeCotisation As Integer

        ''' <summary>The next version of <paramref name="typeCotisation"/>'s list, edited now (saved by SaveToDatabase).</summary>
        Public Sub New(typeCotisation As TypeCotisation)
            _IdTypeCotisation = typeCotisation.IdTypeCotisation
            NumeroVersion = If(LoadLast(typeCotisation)?.NumeroVersion, 0) + 1
            DateEditionVersion = Date.Now
        End Sub

        Private Sub New(r As DataRow)
            _IdTypeCotisation = CInt(r("IdTypeCotisation"))
            NumeroVersion = CInt(r("NumeroVersion"))
            DateEditionVersion = CDate(r("DateEditionVersion"))
        End Sub

        Public ReadOnly Property NumeroVersion As Integer
        Public ReadOnly Property DateEditionVersion As Date

        ''' <summary>The last version saved of <paramref name="typeCotisation"/>'s list, or Nothing.</summary>
        Public Shared Function LoadLast(typeCotisation As TypeCotisation) As VersionListeCompta
            Using w = NewLordarenDataWorker.NewInstance
                Dim dt As DataTable = w.GetDataTable(Nothing, CommandType.Text,
                    "SELECT * FROM VersionListeCompta WHERE IdTypeCotisation = @Id ORDER BY NumeroVersion DESC LIMIT 1",
                    New SqlParameter("@Id", typeCotisation.IdTypeCotisation))
                Return If(dt.Rows.Count = 0, Nothing, New VersionListeCompta(dt.Rows(0)))
            End Using
        End Function

        Public Sub SaveToDatabase()
            Using w = NewLordarenDataWorker.NewInstance
                w.ExecuteNonQuery(CommandType.Text, "INSERT INTO VersionListeCompta (IdTypeCotisation, NumeroVersion, DateEditionVersion) VALUES (@Id, @Numero, @Date)",
                                  New SqlParameter("@Id", _IdTypeCotisation), New SqlParameter("@Numero", NumeroVersion), New SqlParameter("@Date", DateEditionVersion))
            End Using
        End Sub

    End Class

End Namespace
