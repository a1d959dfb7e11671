Imports GallaTor.Data
Imports GallaTor.Objets.References
Imports Lordaren.InterServices.Objets
Imports Microsoft.Data.SqlClient

Namespace Facturation.Objets

    ''' <summary>How a remittance slip is composed: of payment slips or of invoices (titles).</summary>
    Public Enum ModeConstitutionBordAtm
        ''' <summary>
        ''' No mode chosen yet.
        ''' </summary>
        None
        Bordereau
        FactureTitre
    End Enum

    ''' <summary>An element that an ATM remittance slip can hold.</summary>
    Public Interface IElementBordereauAtm
        ''' <summary>
        ''' Billing request of the element, 0 when it has none (see Load).
        ''' </summary>
        ReadOnly Property CodeDemandeFacturation As Integer
    End Interface

    ''' <summary>
    ''' The CVO balance of one accounting piece (a payment slip or an invoice), by species, and the
    ''' ATM remittance slip it is attached to (table BilanCvo and its lines BilanCvoLigne).
    ''' </summary>
    Public MustInherit Class BaseBilanCvoElementAtm
        Implements IElementBordereauAtm

        ''' <summary>
        ''' Each name must match the species part of the LibelleCvo... properties. SetMontants
        ''' builds property names from it, so a new species needs its five properties too.
        ''' </summary>
        Friend Shared ReadOnly Especes As String() = {"Bovin", "Ovin", "Caprin", "ForfaitOC", "OvinCaprin", "Equin", "Volaille"}

        Public ReadOnly Property ObjectId As Guid = Guid.NewGuid
        Public Property Tag As Object
        Public Property IdBilanCvo As Integer
        Public Property DatePiece As Date
        Public Property LibellePiece As String
        Public Property Campagne As Integer
        Public Property NumeroTiers As String
        Public Property NomTiers As String
        ''' <summary>
        ''' 0 when the piece has no billing request.
        ''' </summary>
        Public Property CodeDemandeFacturation As Integer Implements IElementBordereauAtm.CodeDemandeFacturation
        ''' <summary>The remittance slip the element is attached to (0 when none).</summary>
        Public Property IdBordereauAtm As Integer

        ''' <summary>
        ''' Totals summed by Load over all the piece's lines, not read from BilanCvo.
        ''' </summary>
        Public Property CvoTotalNombrePieces As Integer
        Public Property CvoTotalUbe As Decimal
        Public Property CvoTotalHT As Decimal
        Public Property CvoTotalTVA As Decimal

        ''' <summary>
        ''' True once attached to any slip. IdBordereauAtm is 0 both for a null column and after
        ''' OterReversementAtm.
        ''' </summary>
        Public ReadOnly Property EstReverseAtm As Boolean
            Get
                Return IdBordereauAtm <> 0
            End Get
        End Property

        ''' <summary>Attaches the element to <paramref name="bord"/> (saved by TraiterConstitution); refused on a validated or unsaved slip.</summary>
        Public Function ReverserAtm(bord As BordereauAtm) As Boolean
            ' Only the value in memory changes. On refusal nothing changes and False is returned.
            If bord Is Nothing OrElse bord.IdBordereauAtm = 0 OrElse bord.HasValidation Then Return False
            IdBordereauAtm = bord.IdBordereauAtm
            Return True
        End Function

        ''' <summary>Detaches the element from its slip (saved by TraiterConstitution).</summary>
        Public Function OterReversementAtm() As Boolean
            ' Always succeeds, even when no slip was attached.
            IdBordereauAtm = 0
            Return True
        End Function

#Region " Amounts by species, as shown "
        ''' <summary>
        ''' Display strings filled by SetMontants, never by the caller. Each species has five:
        ''' pieces, UBE, HT, VAT and TTC.
        ''' </summary>
        Public Property LibelleCvoBovinNombrePieces As String
        Public Property LibelleCvoBovinUBE As String
        Public Property LibelleCvoBovinHT As String
        Public Property LibelleCvoBovinTVA As String
        Public Property LibelleCvoBovinTTC As String
        Public Property LibelleCvoOvinNombrePieces As String
        Public Property LibelleCvoOvinUBE As String
        Public Property LibelleCvoOvinHT As String
        Public Property LibelleCvoOvinTVA As String
        Public Property LibelleCvoOvinTTC As String
        Public Property LibelleCvoCaprinNombrePieces As String
        Public Property LibelleCvoCaprinUBE As String
        Public Property LibelleCvoCaprinHT As String
        Public Property LibelleCvoCaprinTVA As String
        Public Property LibelleCvoCaprinTTC As String
        Public Property LibelleCvoForfaitOCNombrePieces As String
        Public Property LibelleCvoForfaitOCUBE As String
        Public Property LibelleCvoForfaitOCHT As String
        Public Property LibelleCvoForfaitOCTVA As String
        Public Property LibelleCvoForfaitOCTTC As String
        Public Property LibelleCvoOvinCaprinNombrePieces As String
        Public Property LibelleCvoOvinCaprinUBE As String
        Public Property LibelleCvoOvinCaprinHT As String
        Public Property LibelleCvoOvinCaprinTVA As String
        Public Property LibelleCvoOvinCaprinTTC As String
        Public Property LibelleCvoEquinNombrePieces As String
        Public Property LibelleCvoEquinUBE As String
        Public Property LibelleCvoEquinHT As String
        Public Property LibelleCvoEquinTVA As String
        Public Property LibelleCvoEquinTTC As String
        Public Property LibelleCvoVolailleNombrePieces As String
        Public Property LibelleCvoVolailleUBE As String
        Public Property LibelleCvoVolailleHT As String
        Public Property LibelleCvoVolailleTVA As String
        Public Property LibelleCvoVolailleTTC As String
        Public Property LibelleCvoTotalNombrePieces As String
        Public Property LibelleCvoTotalUBE As String
        Public Property LibelleCvoTotalHT As String
        Public Property LibelleCvoTotalTVA As String
        Public Property LibelleCvoTotalTTC As String
#End Region

        ''' <summary>Sets the amounts of species <paramref name="espece"/> (or "Total").</summary>
        Private Sub SetMontants(espece As String, nombre As Integer, ube As Decimal, ht As Decimal, tva As Decimal)
            ' CallByName sets the property by its built name at run time. A species in
            ' BilanCvoLigne with no matching property fails here rather than at compile time.
            CallByName(Me, "LibelleCvo" & espece & "NombrePieces", CallType.Let, nombre.ToString())
            CallByName(Me, "LibelleCvo" & espece & "UBE", CallType.Let, Libelle(ube))
            CallByName(Me, "LibelleCvo" & espece & "HT", CallType.Let, Libelle(ht))
            CallByName(Me, "LibelleCvo" & espece & "TVA", CallType.Let, Libelle(tva))
            ' TTC is computed here as HT plus VAT, not read from a column.
            CallByName(Me, "LibelleCvo" & espece & "TTC", CallType.Let, Libelle(ht + tva))
        End Sub

        ''' <summary>
        ''' Loads the elements of pieces of kind <paramref name="typePiece"/> ("B" slips, "F" invoices)
        ''' that <paramref name="where"/> selects in BilanCvo (alias b), with their lines.
        ''' </summary>
        Friend Shared Function Load(Of T As {BaseBilanCvoElementAtm, New})(typePiece As String, where As String, handler As EventHandler(Of DataProcessingEventArgs),
                                                                           ParamArray parameters As SqlParameter()) As List(Of T)
            ' Caller's parameters plus the piece kind. The same list is used by both queries.
            Dim ps As New List(Of SqlParameter)(parameters) From {Param("@TypePiece", typePiece)}
            ' One filter for both queries, so the lines read are exactly those of the pieces read.
            Dim filtre As String = " WHERE b.TypePiece = @TypePiece AND " & where
            Dim elements As New List(Of T)
            ' Maps each piece id to its element, so lines can be attached without a search.
            Dim parId As New Dictionary(Of Integer, T)
            ' Pieces in date order, with ties broken by id.
            For Each r As DataRow In Lire("SELECT b.* FROM BilanCvo b" & filtre & " ORDER BY b.DatePiece, b.IdBilanCvo", handler, ps.ToArray()).Rows
                ' Nullable columns become "" or 0. A null IdBordereauAtm becomes 0, which
                ' EstReverseAtm reads as not remitted.
                Dim e As New T With {.IdBilanCvo = CInt(r("IdBilanCvo")), .DatePiece = CDate(r("DatePiece")), .LibellePiece = CStr(r("LibellePiece")),
                    .Campagne = CInt(r("Campagne")), .NumeroTiers = If(IsDBNull(r("NumeroTiers")), "", CStr(r("NumeroTiers"))),
                    .NomTiers = If(IsDBNull(r("NomTiers")), "", CStr(r("NomTiers"))),
                    .CodeDemandeFacturation = If(IsDBNull(r("IdDemandeFacturation")), 0, CInt(r("IdDemandeFacturation"))),
                    .IdBordereauAtm = If(IsDBNull(r("IdBordereauAtm")), 0, CInt(r("IdBordereauAtm")))}
                ' Every species starts at zero, so a species without a line shows zeros rather
                ' than Nothing.
                For Each esp As String In Especes
                    e.SetMontants(esp, 0, 0, 0, 0)
                Next
                elements.Add(e)
                parId(e.IdBilanCvo) = e
            Next
            Dim sql As String = "SELECT l.* FROM BilanCvoLigne l JOIN BilanCvo b ON b.IdBilanCvo = l.IdBilanCvo" & filtre
            ' Fresh copies of the parameters are made, because an SqlParameter already added to
            ' one command's collection cannot be added to another. No handler is passed for this
            ' second read.
            For Each r As DataRow In Lire(sql, Nothing, ps.Select(Function(p) Param(p.ParameterName, p.Value)).ToArray()).Rows
                ' The join uses the same filter, so every line's piece is already in parId.
                Dim e As T = parId(CInt(r("IdBilanCvo")))
                Dim nombre As Integer = CInt(r("NombrePieces")), ube As Decimal = CDec(r("Ube")), ht As Decimal = CDec(r("MontantHT")), tva As Decimal = CDec(r("MontantTVA"))
                ' When a piece has two lines of one species, the display keeps the last line while
                ' the totals below add both.
                e.SetMontants(CStr(r("Espece")), nombre, ube, ht, tva)
                e.CvoTotalNombrePieces += nombre
                e.CvoTotalUbe += ube
                e.CvoTotalHT += ht
                e.CvoTotalTVA += tva
            Next
            ' Totals are written only after every line is summed. Bovin HT 10 and Ovin HT 5 give a
            ' Total HT of 15.
            For Each e As T In elements
                e.SetMontants("Total", e.CvoTotalNombrePieces, e.CvoTotalUbe, e.CvoTotalHT, e.CvoTotalTVA)
            Next
            Return elements
        End Function

    End Class

    ''' <summary>The CVO balance of a payment slip.</summary>
    Public Class BilanCvoBordereau
        Inherits BaseBilanCvoElementAtm
    End Class

    ''' <summary>The CVO balance of an invoice (a title).</summary>
    Public Class BilanCvoFacture
        Inherits BaseBilanCvoElementAtm
    End Class

    Public Class BilanCvoBordereauCollection
        Inherits List(Of BilanCvoBordereau)

        ''' <summary>
        ''' The payment slips of <paramref name="org"/> for accounting year <paramref name="annee"/> that no
        ''' remittance holds yet, dated up to <paramref name="dateCloture"/> when it is set.
        ''' </summary>
        Public Shared Function LoadDispoForReversementAtm(annee As Annee, org As Organisme, dateCloture As Date,
                                                          handler As EventHandler(Of DataProcessingEventArgs)) As BilanCvoBordereauCollection
            ' DateOuNull gives the @Cloture value. When it is NULL, the date bound is off.
            Dim result As New BilanCvoBordereauCollection
            result.AddRange(BaseBilanCvoElementAtm.Load(Of BilanCvoBordereau)("B",
                "b.CodeOrganisme = @Org AND b.AnneeComptable = @Annee AND b.IdBordereauAtm IS NULL AND (@Cloture IS NULL OR b.DatePiece <= @Cloture)",
                handler, Param("@Org", org.IdOrganisme), Param("@Annee", annee.AnneeNumber), Param("@Cloture", DateOuNull(dateCloture))))
            Return result
        End Function

    End Class

    Public Class BilanCvoFactureCollection
        Inherits List(Of BilanCvoFacture)

        ''' <summary>
        ''' The invoices of <paramref name="org"/> for accounting year <paramref name="annee"/> that no
        ''' remittance holds yet, of billing request <paramref name="demfact"/> when it is given.
        ''' </summary>
        Public Shared Function LoadDispoForReversementAtm(annee As Annee, org As Organisme, demfact As DemandeFacturation,
                                                          handler As EventHandler(Of DataProcessingEventArgs)) As BilanCvoFactureCollection
            Dim result As New BilanCvoFactureCollection
            ' A Nothing request sends 0, which turns the request filter off.
            result.AddRange(BaseBilanCvoElementAtm.Load(Of BilanCvoFacture)("F",
                "b.CodeOrganisme = @Org AND b.AnneeComptable = @Annee AND b.IdBordereauAtm IS NULL AND (@Demande = 0 OR b.IdDemandeFacturation = @Demande)",
                handler, Param("@Org", org.IdOrganisme), Param("@Annee", annee.AnneeNumber), Param("@Demande", If(demfact Is Nothing, 0, demfact.IdDemandeFacturation))))
            Return result
        End Function

    End Class

End Namespace
