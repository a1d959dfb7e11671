Imports Lordaren.Core.Data
Imports Lordaren.Data
Imports Microsoft.Data.SqlClient

Namespace Elevage.Objets.Arsoe

    ''' <summary>A herd of the EDE database (table Cheptel).</summary>
    Public Class Cheptel
        Inherits InterServices.Objets.Tiers

        Public Property NumeroCheptel As String

        Protected Overrides ReadOnly Property Numero As String
            Get
                Return NumeroCheptel
            End Get
        End Property

        ''' <summary>
        ''' The herd numbered <paramref name="numero"/>, given whole ("FR68001001") or without its
        ''' country code ("68001001"); Nothing when there is none.
        ''' </summary>
        Public Shared Function Load(numero As String) As Cheptel
            If String.IsNullOrWhiteSpace(numero) Then Return Nothing
            Using worker As NewLordarenDataWorker = NewEdeDataWorker.NewInstance
                Dim dt As DataTable = worker.GetDataTable(Nothing, CommandType.Text,
                    "SELECT NumCheptel, Nom FROM Cheptel WHERE NumCheptel = @Num OR NumCheptel = CONCAT('FR', @Num)",
                    New SqlParameter("@Num", numero.Trim()))
                If dt.Rows.Count = 0 Then Return Nothing
                Return New Cheptel With {.NumeroCheptel = CStr(dt.Rows(0)("NumCheptel")), .Denomination = CStr(dt.Rows(0)("Nom")),
                                         .NumeroTiers = New InterServices.Objets.NumeroTiers(CStr(dt.Rows(0)("NumCheptel")), Core.Entities.TypeTiersEnum.Cheptel)}
            End Using
        End Function

    End Class

End Namespace
