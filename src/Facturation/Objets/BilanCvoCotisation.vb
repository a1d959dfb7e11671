Imports GallaTor.Data
Imports GallaTor.Objets.Core
Imports Microsoft.Data.SqlClient

Namespace Facturation.Objets

    ''' <summary>
    ''' The unpaid CVO part of one fee (an invoiced cotisation), and the debt-transfer slip that hands
    ''' this debt to the ATM (table BilanCvoCotisation).
    ''' </summary>
    Public Class BilanCvoCotisation

        ''' <summary>
        ''' Identity of this instance in memory only, new on each load. It is not read from the
        ''' table.
        ''' </summary>
        Public ReadOnly Property ObjectId As Guid = Guid.NewGuid
        Public Property Tag As Object
        Public Property IdCotisation As Integer
        Public Property CodeTypeCotisation As Integer
        Public Property CodeOrganisme As String
        Public Property NumeroOrdre As Integer
        Public Property NumeroTiers As String
        Public Property FactureDestinataire1 As String
        Public Property FactureCommune As String
        ''' <summary>The fee was turned into a title (a formal demand for payment).</summary>
        Public Property HasTitre As Boolean
        ''' <summary>
        ''' CVO figures as read from the table: UBE, duty-free amount and VAT.
        ''' </summary>
        Public Property CvoUbe As Decimal
        Public Property CvoHT As Decimal
        Public Property CvoTVA As Decimal

        Public ReadOnly Property LibelleNumeroOrdreComplet As String
            Get
                ' The order number is padded to five digits: organisme "X" and number 42 give
                ' "X-00042".
                Return CodeOrganisme & "-" & NumeroOrdre.ToString("00000")
            End Get
        End Property

        Public ReadOnly Property NumeroTiersComplet As String
            Get
                ' Returned as read, with nothing added.
                Return NumeroTiers
            End Get
        End Property

        Public ReadOnly Property LibelleCvoTotalHT As String
            Get
                Return Libelle(CvoHT)
            End Get
        End Property

        Public ReadOnly Property LibelleCvoTotalTVA As String
            Get
                Return Libelle(CvoTVA)
            End Get
        End Property

        Public ReadOnly Property LibelleCvoTotalTTC As String
            Get
                ' TTC is the sum of HT and VAT before formatting, not two formatted strings put
                ' together.
                Return Libelle(CvoHT + CvoTVA)
            End Get
        End Property

    End Class

    Public Class BilanCvoCotisationCollection
        Inherits BindingList(Of BilanCvoCotisation)

        Public Shared Function NewInstance() As BilanCvoCotisationCollection
            Return New BilanCvoCotisationCollection
        End Function

        ''' <summary>
        ''' The fees of type <paramref name="type"/> whose unpaid CVO no debt-transfer slip holds yet, with
        ''' a title or not as <paramref name="avecTitre"/> asks (Null: either).
        ''' </summary>
        Public Shared Function LoadForTransfertDetteCvo(type As TypeCotisation, avecTitre As TriState, handler As EventHandler(Of DataProcessingEventArgs)) As BilanCvoCotisationCollection
            ' @Titre maps Null to -1, True to 1 and False to 0. -1 makes the title test always
            ' true, so both kinds are loaded.
            Return Load("c.IdTypeCotisation = @Type AND c.IdBordereauTransDetteAtm IS NULL AND (@Titre = -1 OR c.HasTitre = @Titre)", handler,
                        Param("@Type", type.IdTypeCotisation), Param("@Titre", If(avecTitre = TriState.Null, -1, If(avecTitre = TriState.True, 1, 0))))
        End Function

        ''' <summary>
        ''' The where text is pasted into the SQL, so callers must pass fixed text only and put
        ''' every value in parameters.
        ''' </summary>
        Friend Shared Function Load(where As String, handler As EventHandler(Of DataProcessingEventArgs), ParamArray parameters As SqlParameter()) As BilanCvoCotisationCollection
            Dim result As New BilanCvoCotisationCollection
            ' Rows come in order-number order.
            For Each r As DataRow In Lire("SELECT c.* FROM BilanCvoCotisation c WHERE " & where & " ORDER BY c.NumeroOrdre", handler, parameters).Rows
                ' CStr and CDec throw on DBNull, so every column read here must be non-null in the
                ' table.
                result.Add(New BilanCvoCotisation With {.IdCotisation = CInt(r("IdCotisation")), .CodeTypeCotisation = CInt(r("IdTypeCotisation")),
                    .CodeOrganisme = CStr(r("CodeOrganisme")), .NumeroOrdre = CInt(r("NumeroOrdre")), .NumeroTiers = CStr(r("NumeroTiers")),
                    .FactureDestinataire1 = CStr(r("Destinataire")), .FactureCommune = CStr(r("Commune")), .HasTitre = CBool(r("HasTitre")),
                    .CvoUbe = CDec(r("CvoUbe")), .CvoHT = CDec(r("CvoHT")), .CvoTVA = CDec(r("CvoTVA"))})
            Next
            Return result
        End Function

    End Class

End Namespace
