Imports Lordaren.Core.Data
Imports Lordaren.Data
Imports Microsoft.Data.SqlClient

Namespace Elevage.Objets.Arsoe

    ''' <summary>A herd of the EDE database (table Cheptel).</summary>
    Public Class Cheptel
        Inherits InterServices.Objets.Tiers

        Public Property NumeroCheptel As String

        ''' <summary>The editions of the herd's cattle book.</summary>
        Public ReadOnly Property EditionsArsoe As EditionsArsoe
            Get
                Return New EditionsArsoe(NumeroCheptel)
            End Get
        End Property

        ''' <summary>How the herd's movements were notified, year by year.</summary>
        Public ReadOnly Property StatsTypeNotification As StatsTypeNotification
            Get
                Return New StatsTypeNotification(NumeroCheptel)
            End Get
        End Property

        ''' <summary>The address the herd's invoices are sent to (table AdresseCheptel, type F), or Nothing.</summary>
        Public ReadOnly Property AdresseFacturation As InterServices.Objets.IAdresse
            Get
                Return InterServices.Objets.Adresse.Load(NewEdeDataWorker.NewInstance, NumeroCheptel, "F")
            End Get
        End Property

        ''' <summary>The address the herd's mail is sent to (table AdresseCheptel, type C), or Nothing.</summary>
        Public ReadOnly Property AdresseCourrier As InterServices.Objets.IAdresse
            Get
                Return InterServices.Objets.Adresse.Load(NewEdeDataWorker.NewInstance, NumeroCheptel, "C")
            End Get
        End Property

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
