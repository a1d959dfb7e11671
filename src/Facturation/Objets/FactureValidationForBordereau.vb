Imports GallaTor.Data.SqlServer
Imports GallaTor.Objets.Core
Imports Lordaren.Core.Data
Imports Microsoft.Data.SqlClient

Namespace Facturation.Objets

    ''' <summary>
    ''' A fee's invoice waiting for its payment to join a payment slip: the payment validated in a
    ''' mode (references FATYPA), on a day, for what was left to pay (table Facture).
    ''' </summary>
    Public Class FactureValidationForBordereau
        Inherits Entity

        Private _PaiementCodeTypeValidation As String
        Private _PaiementDateValidation As Date
        Private _PaiementMontantPayeValidation As Decimal

        Public Property IdFacture As Integer
        Public Property NumeroOrdre As Integer
        Public Property IdentifiantTiers As String
        Public Property Destinataire1 As String
        Public Property Commune As String
        Public Property LibelleStatutCourt As String
        ''' <summary>The invoice's amount (tax included).</summary>
        Public Property Total As Montant
        ''' <summary>What was left to pay on the invoice (tax included), the payments booked deducted.</summary>
        Public Property Net As Montant

        Public ReadOnly Property LibelleNumeroOrdre As String
            Get
                Return NumeroOrdre.ToString("00000")
            End Get
        End Property

        Public ReadOnly Property LibelleNetTtc As String
            Get
                Return Net.Ttc.ToString("C2")
            End Get
        End Property

        ''' <summary>What is left to pay once the validated payment is booked.</summary>
        Public ReadOnly Property RestePayer As Decimal
            Get
                Return Net.Ttc - _PaiementMontantPayeValidation
            End Get
        End Property

        Public ReadOnly Property PaiementCodeTypeValidation As String
            Get
                Return _PaiementCodeTypeValidation
            End Get
        End Property

        ''' <summary>The day the payment was validated, Date.MinValue while it is not.</summary>
        Public ReadOnly Property PaiementDateValidation As Date
            Get
                Return _PaiementDateValidation
            End Get
        End Property

        Public ReadOnly Property PaiementMontantPayeValidation As Decimal
            Get
                Return _PaiementMontantPayeValidation
            End Get
        End Property

        Public ReadOnly Property PaiementLibelleDateValidation As String
            Get
                Return If(_PaiementDateValidation = Date.MinValue, String.Empty, _PaiementDateValidation.ToShortDateString())
            End Get
        End Property

        ''' <summary>The label of the mode the payment was validated in (empty while it is not).</summary>
        Public ReadOnly Property LibelleModePaiement As String
            Get
                If String.IsNullOrEmpty(_PaiementCodeTypeValidation) Then Return String.Empty
                Return RefFacturationDiversCollection.Load("FATYPA", {_PaiementCodeTypeValidation}).Select(Function(r) r.LibRef).DefaultIfEmpty(_PaiementCodeTypeValidation).First()
            End Get
        End Property

        Public ReadOnly Property PaiementLibelleTypeValidation As String
            Get
                Return LibelleModePaiement
            End Get
        End Property

        ''' <summary>Validates today the payment of what is left to pay, in the mode <paramref name="mode"/>.</summary>
        Public Sub EnregistreValidation(mode As String)
            SetValue(_PaiementCodeTypeValidation, mode, NameOf(PaiementCodeTypeValidation))
            SetValue(_PaiementDateValidation, Date.Today, NameOf(PaiementDateValidation))
            SetValue(_PaiementMontantPayeValidation, Net.Ttc, NameOf(PaiementMontantPayeValidation))
        End Sub

        Public Sub OterValidation()
            SetValue(_PaiementCodeTypeValidation, Nothing, NameOf(PaiementCodeTypeValidation))
            SetValue(_PaiementDateValidation, Date.MinValue, NameOf(PaiementDateValidation))
            SetValue(_PaiementMontantPayeValidation, 0D, NameOf(PaiementMontantPayeValidation))
        End Sub

#Region " Database "

        Protected Overrides Function NewDataWorker() As SqlDataWorker
            Return NewLordarenDataWorker.NewInstance
        End Function

        Friend Const SelectSql As String =
            "SELECT f.*, t.NumeroTiers, t.Denomination, t.Commune FROM Facture f JOIN Cotisation c ON c.IdCotisation = f.IdCotisation " &
            "LEFT JOIN Tiers t ON t.IdTiers = f.IdTiers "

        Friend Sub Charger(r As DataRow)
            IdFacture = CInt(r("IdFacture"))
            NumeroOrdre = CInt(r("NumeroOrdre"))
            IdentifiantTiers = ValeurColonne(Of String)(r, "NumeroTiers")
            Destinataire1 = ValeurColonne(Of String)(r, "Denomination")
            Commune = ValeurColonne(Of String)(r, "Commune")
            LibelleStatutCourt = CStr(r("Statut"))
            Total = New Montant(CDec(r("MontantTotal")), 0D)
            Net = New Montant(CDec(r("MontantTotal")) - CDec(r("TotalPaye")), 0D)
            _PaiementCodeTypeValidation = ValeurColonne(Of String)(r, "PaiementCodeTypeValidation")
            _PaiementDateValidation = ValeurColonne(Of Date)(r, "PaiementDateValidation")
            _PaiementMontantPayeValidation = CDec(r("PaiementMontantPayeValidation"))
            AcceptChanges()
        End Sub

        Protected Overrides Sub Fetch(worker As SqlDataWorker)
            Charger(worker.GetDataTable(Nothing, CommandType.Text, SelectSql & "WHERE f.IdFacture = @Id", New SqlParameter("@Id", IdFacture)).Rows(0))
        End Sub

        ''' <summary>Saves the validation; a payment that a slip holds already is left as it is.</summary>
        Protected Overrides Sub Update(worker As SqlDataWorker)
            worker.ExecuteNonQuery(CommandType.Text,
                "UPDATE Facture SET PaiementCodeTypeValidation = @Mode, PaiementDateValidation = @Jour, PaiementMontantPayeValidation = @Montant WHERE IdFacture = @Id AND IdBordereau IS NULL",
                New SqlParameter("@Mode", If(_PaiementCodeTypeValidation, CObj(DBNull.Value))),
                New SqlParameter("@Jour", If(_PaiementDateValidation = Date.MinValue, CObj(DBNull.Value), _PaiementDateValidation)),
                New SqlParameter("@Montant", _PaiementMontantPayeValidation), New SqlParameter("@Id", IdFacture))
        End Sub

        ' The invoices exist already: a validation only changes them.
        Protected Overrides Sub Insert(worker As SqlDataWorker)
            Throw New NotSupportedException()
        End Sub

        Protected Overrides Sub DeleteRow(worker As SqlDataWorker)
            Throw New NotSupportedException()
        End Sub

#End Region

    End Class

    ''' <summary>The invoices of a type of fee whose payment is to be validated for a slip.</summary>
    Public Class FactureValidationForBordereauCollection
        Inherits EntityCollection(Of FactureValidationForBordereau)

        ''' <summary>The mode the payments are validated in; CurrentModeNombreValide counts its validations.</summary>
        Public Property CurrentModeValidation As String

        Public ReadOnly Property CurrentModeNombreValide As Integer
            Get
                Return Enumerable.Count(Items, Function(f) f.PaiementCodeTypeValidation = CurrentModeValidation)
            End Get
        End Property

        ''' <summary>The index of the invoice <paramref name="idFacture"/>, -1 when the list does not hold it.</summary>
        Public Function FindObjectIndexByDatabasePrimaryKey(idFacture As Integer) As Integer
            For i As Integer = 0 To Count - 1
                If Me(i).IdFacture = idFacture Then Return i
            Next
            Return -1
        End Function

        ''' <summary>
        ''' The invoices of the fees of <paramref name="typeCotisation"/> not cancelled, not fully paid,
        ''' whose payment no slip holds yet, by order number.
        ''' </summary>
        Public Shared Function Load(typeCotisation As TypeCotisation) As FactureValidationForBordereauCollection
            Dim result As New FactureValidationForBordereauCollection
            Using w = NewLordarenDataWorker.NewInstance
                For Each r As DataRow In w.GetDataTable(Nothing, CommandType.Text, FactureValidationForBordereau.SelectSql &
                        "WHERE c.IdTypeCotisation = @Type AND f.Annule = 0 AND f.MontantTotal > f.TotalPaye AND f.IdBordereau IS NULL ORDER BY f.NumeroOrdre",
                        New SqlParameter("@Type", typeCotisation.IdTypeCotisation)).Rows
                    Dim f As New FactureValidationForBordereau
                    f.Charger(r)
                    result.Add(f)
                Next
            End Using
            Return result
        End Function

    End Class

End Namespace
