Imports GallaTor.Data
Imports GallaTor.Objets.Core
Imports Lordaren.Core.Data
Imports Microsoft.Data.SqlClient

Namespace Facturation.Objets

    ''' <summary>A bovine fee as the checking screens list it.</summary>
    Public Class CotisationBovineForVerif
        Inherits Cotisation

        ''' <summary>The share of the movements notified electronically.</summary>
        Public ReadOnly Property TauxNotifElectronique As Decimal
            Get
                Return LibelleTauxMouvementElectronique
            End Get
        End Property

        Private _NombreBovinsCalcule As Integer?
        Private _NombreBovinsDateJour As Integer?

        ''' <summary>
        ''' The bovines present in the herd on the day the fees of the campaign are extracted on (31
        ''' December of the year before), as the extraction counts them. Read on first use.
        ''' </summary>
        Public ReadOnly Property NombreBovinsCalcule As Integer
            Get
                If _NombreBovinsCalcule Is Nothing Then _NombreBovinsCalcule = NombreBovinsPresents(IdentifiantTiers, New Date(Annee - 1, 12, 31))
                Return _NombreBovinsCalcule.Value
            End Get
        End Property

        ''' <summary>The bovines billed less those calculated.</summary>
        Public ReadOnly Property DifferenceBovins As Decimal
            Get
                Return NombreBovins - NombreBovinsCalcule
            End Get
        End Property

        ''' <summary>The bovines present in the herd today. Read on first use.</summary>
        Public ReadOnly Property NombreBovinsDateJour As Integer
            Get
                If _NombreBovinsDateJour Is Nothing Then _NombreBovinsDateJour = NombreBovinsPresents(IdentifiantTiers, Date.Today)
                Return _NombreBovinsDateJour.Value
            End Get
        End Property
    End Class

    ''' <summary>The bovine fees of a type to check by herd size.</summary>
    Public Class CotisationBovineForVerifCollection
        Inherits EntityCollection(Of CotisationBovineForVerif)

        ''' <summary>
        ''' The fees of <paramref name="type"/> not put into billing (as the screen says): with cattle and
        ''' not cancelled, or with no cattle left (cancelled or not), or billed on another number of bovines than calculated, or with the
        ''' electronic discount below the type's minimum share, or subscribed to the electronic notification
        ''' without electronic movements (else all of them).
        ''' </summary>
        Public Shared Function Load(type As TypeCotisation, cotOk As Boolean, factDiffCalc As Boolean, cheptVide As Boolean,
                                    txNotifElecNotEnough As Boolean, abonneElecSansMvtElec As Boolean,
                                    handler As EventHandler(Of DataProcessingEventArgs)) As CotisationBovineForVerifCollection
            Dim filtre As String = ""
            If cotOk Then filtre = " AND NombreBovins > 0 AND NOT FactureAnnule"
            If cheptVide Then filtre = " AND NombreBovins = 0"
            If txNotifElecNotEnough Then filtre = " AND AvecRemiseNotifElectronique AND NombreMouvementElectronique < @TauxMin * (NombreMouvementPapier + NombreMouvementElectronique)"
            If abonneElecSansMvtElec Then filtre = " AND AvecAbonnementNotifElectronique AND NombreMouvementElectronique = 0"
            Dim result As New CotisationBovineForVerifCollection
            Using w = NewLordarenDataWorker.NewInstance
                For Each r As DataRow In w.GetDataTable(handler, CommandType.Text, "SELECT * FROM Cotisation WHERE IdTypeCotisation = @Type AND " & CotisationCollection.NonMiseEnFacturation & filtre & " ORDER BY NumeroTiers, IdCotisation",
                                                        New SqlParameter("@Type", type.IdTypeCotisation), New SqlParameter("@TauxMin", type.TauxMinRemiseNotifElectronique / 100D)).Rows
                    Dim c As CotisationBovineForVerif = Cotisation.FromRow(Of CotisationBovineForVerif)(r)
                    If Not factDiffCalc OrElse c.DifferenceBovins <> 0 Then result.Add(c)
                Next
            End Using
            Return result
        End Function
    End Class

End Namespace
