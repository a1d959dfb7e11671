Imports GallaTor.Data
Imports GallaTor.Objets.Core
Imports Lordaren.Core.Data
Imports Lordaren.InterServices.Objets
Imports Microsoft.Data.SqlClient

Namespace Facturation.Objets

    ''' <summary>A holder with unpaid invoices: how many, how much, and the holder's herd.</summary>
    Public Class SuiviImpaye
        Inherits SelectableObject

        Private _Factures As FactureCollection
        ''' <summary>
        ''' The cutoff date this row was loaded with, so that ChargerFactures reads invoices under
        ''' the same limit as the grouped query behind NombreFactures and TotalImpayeTtc. It is set
        ''' only through FromRow.
        ''' </summary>
        Private _DtMax As Date
        ''' <summary>
        ''' The IPG flag this row was loaded with, kept for the same reason as _DtMax.
        ''' </summary>
        Private _Ipg As Boolean

        ''' <summary>
        ''' Every holder property below dereferences Cheptel, so a SuiviImpaye without a Cheptel
        ''' throws on any of them. FromRow always fills it from the same row as the totals.
        ''' </summary>
        Public Property Cheptel As Tiers
        ''' <summary>
        ''' COUNT(*) of the holder's group in Charger, so a loaded row holds at least one invoice,
        ''' because holders without a matching invoice produce no group.
        ''' </summary>
        Public Property NombreFactures As Integer
        ''' <summary>
        ''' Sum over the holder's invoices of MontantTotal minus TotalPaye. For example, invoices of
        ''' 100 with 40 paid and 50 with nothing paid give 60 + 50 = 110.
        ''' </summary>
        Public Property TotalImpayeTtc As Decimal
        ''' <summary>
        ''' The latest DateDernierPaiement among the holder's counted invoices.
        ''' </summary>
        Public Property DateDernierPaiement As Date

        Public ReadOnly Property IdentifiantTiers As String
            Get
                Return Cheptel.NumeroTiers.Numero
            End Get
        End Property

        Public ReadOnly Property DenominationTiers As String
            Get
                Return Cheptel.Denomination
            End Get
        End Property

        Public ReadOnly Property CommuneTiers As String
            Get
                Return Cheptel.Commune
            End Get
        End Property

        Public ReadOnly Property NomAgentCL As String
            Get
                Return Cheptel.NomAgentCL
            End Get
        End Property

        Public ReadOnly Property FlagPasseport As Boolean
            Get
                ' Goes through Cheptel.InfoCheptel as well as Cheptel.
                Return Cheptel.InfoCheptel.EstFlaguePasseport
            End Get
        End Property

        Public ReadOnly Property EstActifBovins As Boolean
            Get
                Return Cheptel.EstActifBovins
            End Get
        End Property

        Public ReadOnly Property EstActifOvins As Boolean
            Get
                Return Cheptel.EstActifOvins
            End Get
        End Property

        Public ReadOnly Property EstActifCaprins As Boolean
            Get
                Return Cheptel.EstActifCaprins
            End Get
        End Property

        Public ReadOnly Property EstActifPorcins As Boolean
            Get
                Return Cheptel.EstActifPorcins
            End Get
        End Property

        Public ReadOnly Property EstActifVolailleLapin As Boolean
            Get
                Return Cheptel.EstActifVolailleLapin
            End Get
        End Property

        ' The icon columns show these values through the grid's icon set.
        Public ReadOnly Property IconeFlagPasseport As Boolean
            Get
                Return FlagPasseport
            End Get
        End Property

        Public ReadOnly Property IconeEstActifBovins As Boolean
            Get
                Return EstActifBovins
            End Get
        End Property

        Public ReadOnly Property IconeEstActifOvins As Boolean
            Get
                Return EstActifOvins
            End Get
        End Property

        Public ReadOnly Property IconeEstActifCaprins As Boolean
            Get
                Return EstActifCaprins
            End Get
        End Property

        Public ReadOnly Property IconeEstActifPorcins As Boolean
            Get
                Return EstActifPorcins
            End Get
        End Property

        Public ReadOnly Property IconeEstActifVolailleLapin As Boolean
            Get
                Return EstActifVolailleLapin
            End Get
        End Property

        ''' <summary>The holder's unpaid invoices counted here (loaded on first use).</summary>
        Public ReadOnly Property Factures As FactureCollection
            Get
                ' The list is read once and then kept, so later database changes are not seen
                ' here. Call ChargerFactures for a fresh read.
                If _Factures Is Nothing Then _Factures = ChargerFactures()
                Return _Factures
            End Get
        End Property

        ''' <summary>The holder's unpaid invoices counted here, read afresh.</summary>
        Friend Function ChargerFactures() As FactureCollection
            ' Uses the holder's id with the cutoff and IPG flag stored by FromRow, so the list
            ' follows the same selection as the row's counts.
            Return FactureCollection.LoadImpayes(Cheptel.IdTiers, _DtMax, _Ipg)
        End Function

        Friend Shared Function FromRow(r As DataRow, dtMax As Date, ipg As Boolean) As SuiviImpaye
            Return New SuiviImpaye With {
                .Cheptel = Tiers.FromRow(r),
                .NombreFactures = CInt(ValeurColonne(Of Long)(r, "NombreFactures")),
                .TotalImpayeTtc = ValeurColonne(Of Decimal)(r, "TotalImpayeTtc"),
                .DateDernierPaiement = ValeurColonne(Of Date)(r, "DateDernierPaiement"),
                ._DtMax = dtMax,
                ._Ipg = ipg}
        End Function

    End Class

    ''' <summary>A list of holders with unpaid invoices, some of them ticked.</summary>
    Public Class SuiviImpayeCollection
        Inherits SelectableCollection(Of SuiviImpaye)

        ''' <summary>
        ''' Private, so lists are made only through NewInstance or the loaders.
        ''' </summary>
        Private Sub New()
        End Sub

        Public Shared Function NewInstance() As SuiviImpayeCollection
            Return New SuiviImpayeCollection
        End Function

        ''' <summary>A list holding <paramref name="items"/> (the same objects).</summary>
        Public Shared Function NewInstance(items As List(Of SuiviImpaye)) As SuiviImpayeCollection
            Dim result As New SuiviImpayeCollection
            ' Adds the given objects in list order, and they stay shared with the caller's list.
            items.ForEach(AddressOf result.Add)
            Return result
        End Function

        ''' <summary>
        ''' The holders followed by the milk recording (a CL agent) whose unpaid invoices were titled
        ''' <paramref name="nbMois"/> months ago or more.
        ''' </summary>
        Public Shared Function LoadCL(nbMois As Decimal, handler As EventHandler(Of DataProcessingEventArgs)) As SuiviImpayeCollection
            ' The cutoff is today moved back by nbMois whole months. CInt rounds a half to the
            ' even number, so 2.5 gives 2 and 3.5 gives 4. A day the target month lacks is clamped
            ' to its last day. False asks for the invoices that are not IPG, and only holders with
            ' a CL agent are kept.
            Return Charger(Date.Today.AddMonths(-CInt(nbMois)), False, "t.NomAgentCL IS NOT NULL", handler)
        End Function

        ''' <summary>The holders with unpaid IPG or CPB invoices titled on or before <paramref name="dtMax"/>.</summary>
        Public Shared Function LoadIpg(dtMax As Date, handler As EventHandler(Of DataProcessingEventArgs)) As SuiviImpayeCollection
            ' "1 = 1" leaves the holder filter empty, so every holder with matching unpaid
            ' invoices is listed.
            Return Charger(dtMax, True, "1 = 1", handler)
        End Function

        ''' <summary>
        ''' critereTiers is pasted into the SQL text as it stands, and both callers pass a constant
        ''' condition on the alias t. The unpaid rule comes from FactureCollection.CritereImpaye,
        ''' and the three parameters feed that criterion, since the text written here names none of
        ''' them.
        ''' </summary>
        Private Shared Function Charger(dtMax As Date, ipg As Boolean, critereTiers As String, handler As EventHandler(Of DataProcessingEventArgs)) As SuiviImpayeCollection
            Dim result As New SuiviImpayeCollection
            Using w = NewLordarenDataWorker.NewInstance
                ' Returns one row per holder, ordered by holder number, carrying the holder's own
                ' columns, which Tiers.FromRow reads, next to the three totals.
                Dim dt As DataTable = w.GetDataTable(handler, CommandType.Text,
                    "SELECT t.*, COUNT(*) AS NombreFactures, SUM(f.MontantTotal - f.TotalPaye) AS TotalImpayeTtc, " &
                    "MAX(f.DateDernierPaiement) AS DateDernierPaiement " &
                    "FROM Facture f JOIN Tiers t ON t.IdTiers = f.IdTiers " &
                    "WHERE " & FactureCollection.CritereImpaye & " AND " & critereTiers & " " &
                    "GROUP BY t.IdTiers ORDER BY t.NumeroTiers",
                    New SqlParameter("@DtMax", dtMax), New SqlParameter("@Ipg", If(ipg, 1, 0)), New SqlParameter("@FinAutres", FactureCollection.FinAutres))
                For Each r As DataRow In dt.Rows
                    ' Each row keeps dtMax and ipg so that its Factures list can be read later
                    ' with the same selection.
                    result.Add(SuiviImpaye.FromRow(r, dtMax, ipg))
                Next
            End Using
            Return result
        End Function

        Public ReadOnly Property NombreTotalSelectionne As Integer
            Get
                ' Recounted on every read by walking the whole list.
                Return Enumerable.Count(Me, Function(i) i.Selected)
            End Get
        End Property

    End Class

End Namespace
