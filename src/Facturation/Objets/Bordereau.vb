Imports GallaTor.Data
Imports GallaTor.Data.SqlServer
Imports GallaTor.Objets.Core
Imports GallaTor.Objets.References
Imports Lordaren.Core.Data
Imports Lordaren.InterServices.Objets
Imports Microsoft.Data.SqlClient

Namespace Facturation.Objets

    ''' <summary>
    ''' A payment slip (table Bordereau) of an organisme's accounting year: the payments of one type of
    ''' fee validated in one payment mode (CodeTypeBordereau, references FATYPA), taken in when the
    ''' slip is created (Facture.IdBordereau). Validating the slip books its payments on the invoices.
    ''' </summary>
    Public Class Bordereau
        Inherits Entity

        Private _IdBordereau As Integer
        Private _CodeOrganisme As String
        Private _AnneeComptable As Annee
        Private _NumeroOrdre As Integer
        ''' <summary>
        ''' A new slip is dated today until changed.
        ''' </summary>
        Private _DateEmission As Date = Date.Today
        Private _IdTypeCotisation As Integer
        Private _CodeTypeBordereau As String
        Private _Description As String = String.Empty
        ''' <summary>
        ''' Date.MinValue means not validated. HasValidation and the SQL below rely on this.
        ''' </summary>
        Private _DateValidation As Date
        ' The validation date as stored, so that a save knows whether to book or unbook the payments.
        Private _DateValidationLue As Date

        Public ReadOnly Property IdBordereau As Integer
            Get
                Return _IdBordereau
            End Get
        End Property

        Public Property CodeOrganisme As String
            Get
                Return _CodeOrganisme
            End Get
            Set(value As String)
                SetValue(_CodeOrganisme, value)
            End Set
        End Property

        Public Property AnneeComptable As Annee
            Get
                Return _AnneeComptable
            End Get
            Set(value As Annee)
                SetValue(_AnneeComptable, value)
            End Set
        End Property

        ''' <summary>
        ''' Read-only: set by Insert from the next free number, or by Charger.
        ''' </summary>
        Public ReadOnly Property NumeroOrdre As Integer
            Get
                Return _NumeroOrdre
            End Get
        End Property

        Public Property DateEmission As Date
            Get
                Return _DateEmission
            End Get
            Set(value As Date)
                SetValue(_DateEmission, value)
            End Set
        End Property

        Public Property IdTypeCotisation As Integer
            Get
                Return _IdTypeCotisation
            End Get
            Set(value As Integer)
                SetValue(_IdTypeCotisation, value)
            End Set
        End Property

        ''' <summary>The payment mode of the slip's payments.</summary>
        Public Property CodeTypeBordereau As String
            Get
                Return _CodeTypeBordereau
            End Get
            Set(value As String)
                SetValue(_CodeTypeBordereau, value)
            End Set
        End Property

        Public Property Description As String
            Get
                Return _Description
            End Get
            Set(value As String)
                SetValue(_Description, value)
            End Set
        End Property

        ''' <summary>The day the slip was validated, Nothing (shown empty) while it is not.</summary>
        Public ReadOnly Property DateValidation As Date?
            Get
                ' Date.MinValue is turned into Nothing for display.
                Return If(HasValidation, _DateValidation, CType(Nothing, Date?))
            End Get
        End Property

        Public ReadOnly Property HasValidation As Boolean
            Get
                Return _DateValidation <> Date.MinValue
            End Get
        End Property

        ' Read with the slip: the type's campaign and label, the mode's label, the payments it holds.
        Public ReadOnly Property AnneeCampagne As Integer
        Public ReadOnly Property LibelleTypeCotisation As String
        Public ReadOnly Property LibelleTypeBordereau As String
        Public ReadOnly Property MontantTotal As Decimal
        Public ReadOnly Property NombrePaiements As Integer
        Public ReadOnly Property NombreTitresRenseignes As Integer
        Public ReadOnly Property DateEnvoiFichierCompta As Date

        Public ReadOnly Property LibelleNumeroOrdre As String
            Get
                ' Padded to three digits: 7 gives "007". A slip not yet created has number 0 and
                ' shows empty.
                Return If(_NumeroOrdre = 0, String.Empty, _NumeroOrdre.ToString("000"))
            End Get
        End Property

        ''' <summary>A tick once the slip was sent to the accounting, else a blank.</summary>
        Public ReadOnly Property IconeEnvoiFichierCompta As Image
            Get
                Return Icone(DateEnvoiFichierCompta <> Date.MinValue)
            End Get
        End Property

        ''' <summary>A tick once every payment of the slip has its title, else a blank.</summary>
        Public ReadOnly Property IconeTitresCompletes As Image
            Get
                ' A slip without payments shows a blank, not a tick.
                Return Icone(NombrePaiements > 0 AndAlso NombreTitresRenseignes = NombrePaiements)
            End Get
        End Property

        Private Shared Function Icone(oui As Boolean) As Image
            ' A 1x1 bitmap stands in when GetIcon returns Nothing, so the grid always gets an
            ' image.
            Return If(New Global.Lordaren.Winforms.KryptonToolkit.Controls.LordarenDatagridViewIconSet().GetIcon(oui), New Bitmap(1, 1))
        End Function

        Public Sub Valider()
            ' Changes only the value in memory. The payments are booked when the slip is saved
            ' (see Update). The property name is given because the field has a different name.
            SetValue(_DateValidation, Date.Today, NameOf(DateValidation))
        End Sub

        Public Sub OterValidation()
            ' Unbooking likewise happens at save, and only if the slip was stored as validated.
            SetValue(_DateValidation, Date.MinValue, NameOf(DateValidation))
        End Sub

        Public Shadows Function Copy() As Bordereau
            Return DirectCast(MyBase.Copy(), Bordereau)
        End Function

        ''' <summary>The invoices whose payments the slip holds.</summary>
        Public Function LoadFactures() As FactureCollection
            Return FactureCollection.LoadBordereau(_IdBordereau)
        End Function

        ''' <summary>Saves the titles (number and day) of the slip's invoices in one transaction.</summary>
        Public Sub EnregistrerTitres(factures As IEnumerable(Of Facture))
            ' All updates share one transaction, committed only after the last invoice.
            Using w = NewLordarenDataWorker.NewInstance
                Dim uid As Guid = w.BeginTransaction()
                For Each f As Facture In factures
                    ' The IdBordereau test makes an invoice from another slip a no-op. A blank
                    ' number and a Date.MinValue day are stored as NULL, and the number is
                    ' trimmed.
                    w.ExecuteNonQuery(CommandType.Text, "UPDATE Facture SET NumeroTitre = @Numero, DateTitre = @Date WHERE IdFacture = @Id AND IdBordereau = @Bord",
                                      New SqlParameter("@Numero", If(String.IsNullOrWhiteSpace(f.NumeroTitre), CObj(DBNull.Value), f.NumeroTitre.Trim())),
                                      New SqlParameter("@Date", If(f.DateTitre = Date.MinValue, CObj(DBNull.Value), f.DateTitre)),
                                      New SqlParameter("@Id", f.IdFacture), New SqlParameter("@Bord", _IdBordereau))
                Next
                w.CommitTransaction(uid)
            End Using
        End Sub

#Region " Database "

        Protected Overrides Function NewDataWorker() As SqlDataWorker
            Return NewLordarenDataWorker.NewInstance
        End Function

        ''' <summary>
        ''' Ends with a space so callers can append their WHERE. COUNT(f.NumeroTitre) counts only
        ''' non-null titles. COALESCE makes an empty slip total 0. The LEFT JOINs keep a slip whose
        ''' type or mode reference is missing.
        ''' </summary>
        Friend Const SelectSql As String =
            "SELECT b.*, t.Annee AS AnneeCampagne, t.Libelle AS LibelleTypeCotisation, r.LibRef AS LibelleTypeBordereau, " &
            "(SELECT COUNT(*) FROM Facture f WHERE f.IdBordereau = b.IdBordereau) AS NombrePaiements, " &
            "(SELECT COALESCE(SUM(f.PaiementMontantPayeValidation), 0) FROM Facture f WHERE f.IdBordereau = b.IdBordereau) AS MontantTotal, " &
            "(SELECT COUNT(f.NumeroTitre) FROM Facture f WHERE f.IdBordereau = b.IdBordereau) AS NombreTitresRenseignes " &
            "FROM Bordereau b LEFT JOIN TypeCotisation t ON t.IdTypeCotisation = b.IdTypeCotisation " &
            "LEFT JOIN RefFacturationDivers r ON r.TypeRef = 'FATYPA' AND r.ValRef = b.CodeTypeBordereau "

        Friend Sub Charger(r As DataRow)
            _IdBordereau = CInt(r("IdBordereau"))
            _CodeOrganisme = CStr(r("CodeOrganisme"))
            _AnneeComptable = New Annee(CInt(r("AnneeComptable")))
            _NumeroOrdre = CInt(r("NumeroOrdre"))
            _DateEmission = CDate(r("DateEmission"))
            _IdTypeCotisation = CInt(r("IdTypeCotisation"))
            _CodeTypeBordereau = CStr(r("CodeTypeBordereau"))
            _Description = ValeurColonne(Of String)(r, "Description")
            _DateValidation = ValeurColonne(Of Date)(r, "DateValidation")
            ' Snapshot of the stored validation. Update and DeleteRow compare against it, not
            ' against the value edited in memory.
            _DateValidationLue = _DateValidation
            _DateEnvoiFichierCompta = ValeurColonne(Of Date)(r, "DateEnvoiFichierCompta")
            _AnneeCampagne = ValeurColonne(Of Integer)(r, "AnneeCampagne")
            _LibelleTypeCotisation = ValeurColonne(Of String)(r, "LibelleTypeCotisation")
            _LibelleTypeBordereau = ValeurColonne(Of String)(r, "LibelleTypeBordereau")
            _NombrePaiements = CInt(r("NombrePaiements"))
            _MontantTotal = CDec(r("MontantTotal"))
            _NombreTitresRenseignes = CInt(r("NombreTitresRenseignes"))
            AcceptChanges()
        End Sub

        Protected Overrides Sub Fetch(worker As SqlDataWorker)
            ' Throws when the row is gone, for example after deletion elsewhere.
            Dim dt As DataTable = worker.GetDataTable(Nothing, CommandType.Text, SelectSql & "WHERE b.IdBordereau = @Id", New SqlParameter("@Id", _IdBordereau))
            If dt.Rows.Count = 0 Then Throw New InvalidOperationException(String.Format("Le bordereau n°{0} n'existe plus.", LibelleNumeroOrdre))
            Charger(dt.Rows(0))
        End Sub

        ''' <summary>
        ''' Creates the slip with the next order number of its organisme and year, and takes in the
        ''' payments of its type validated in its mode that no slip holds yet; refused when there is none.
        ''' </summary>
        Protected Overrides Sub Insert(worker As SqlDataWorker)
            ' Next number within the organisme and year: with slips 1 to 4 it gives 5, and with
            ' none it gives 1.
            _NumeroOrdre = CInt(worker.ExecuteScalar(CommandType.Text, "SELECT COALESCE(MAX(NumeroOrdre), 0) + 1 FROM Bordereau WHERE CodeOrganisme = @Org AND AnneeComptable = @Annee",
                                                     New SqlParameter("@Org", _CodeOrganisme), New SqlParameter("@Annee", _AnneeComptable.AnneeNumber)))
            worker.ExecuteNonQuery(CommandType.Text, "INSERT INTO Bordereau (CodeOrganisme, AnneeComptable, NumeroOrdre, DateEmission, IdTypeCotisation, CodeTypeBordereau, Description) " &
                                   "VALUES (@Org, @Annee, @Numero, @Emission, @Type, @Mode, @Description)",
                                   New SqlParameter("@Org", _CodeOrganisme), New SqlParameter("@Annee", _AnneeComptable.AnneeNumber), New SqlParameter("@Numero", _NumeroOrdre),
                                   New SqlParameter("@Emission", _DateEmission), New SqlParameter("@Type", _IdTypeCotisation), New SqlParameter("@Mode", _CodeTypeBordereau),
                                   New SqlParameter("@Description", _Description))
            _IdBordereau = CInt(worker.ExecuteScalar(CommandType.Text, "SELECT LAST_INSERT_ID()"))
            ' Claims every invoice of the type whose validated payment mode is the slip's, that
            ' has no slip and is not cancelled.
            Dim n As Integer = worker.ExecuteNonQuery(CommandType.Text,
                "UPDATE Facture f JOIN Cotisation c ON c.IdCotisation = f.IdCotisation SET f.IdBordereau = @Id " &
                "WHERE c.IdTypeCotisation = @Type AND f.PaiementCodeTypeValidation = @Mode AND f.IdBordereau IS NULL AND f.Annule = 0",
                New SqlParameter("@Id", _IdBordereau), New SqlParameter("@Type", _IdTypeCotisation), New SqlParameter("@Mode", _CodeTypeBordereau))
            ' A slip that would hold no payment is refused with an exception.
            If n = 0 Then Throw New InvalidOperationException("Aucun paiement validé de ce type de cotisation et de ce mode de paiement n'attend de bordereau.")
        End Sub

        ''' <summary>
        ''' Saves the slip; a validation books its payments on the invoices (their last payment on the
        ''' day of validation), its removal unbooks them and gives each invoice back its last payment before.
        ''' </summary>
        Protected Overrides Sub Update(worker As SqlDataWorker)
            ' Only the date, description and validation are rewritten. The organisme, year, type
            ' and mode stay as created.
            worker.ExecuteNonQuery(CommandType.Text, "UPDATE Bordereau SET DateEmission = @Emission, Description = @Description, DateValidation = @Validation WHERE IdBordereau = @Id",
                                   New SqlParameter("@Emission", _DateEmission), New SqlParameter("@Description", _Description),
                                   New SqlParameter("@Validation", If(HasValidation, CObj(_DateValidation), DBNull.Value)), New SqlParameter("@Id", _IdBordereau))
            ' Books only when the validation state differs from the stored one. Read unvalidated
            ' then Valider books the payments; read validated then OterValidation unbooks them;
            ' anything else stops here.
            If HasValidation = (_DateValidationLue <> Date.MinValue) Then Return
            ' Booking adds the payment to TotalPaye: 50 plus 30 gives 80. It saves the last
            ' payment date and sets it to the validation day. Unbooking subtracts the payment and
            ' restores the saved date.
            worker.ExecuteNonQuery(CommandType.Text,
                "UPDATE Facture SET TotalPaye = TotalPaye " & If(HasValidation, "+ PaiementMontantPayeValidation, DateDernierPaiementAvantBordereau = DateDernierPaiement, DateDernierPaiement = @Jour",
                "- PaiementMontantPayeValidation, DateDernierPaiement = DateDernierPaiementAvantBordereau") & " WHERE IdBordereau = @Id",
                New SqlParameter("@Jour", _DateValidation), New SqlParameter("@Id", _IdBordereau))
        End Sub

        ''' <summary>Deletes the slip and frees its payments; a validated slip is refused.</summary>
        Protected Overrides Sub DeleteRow(worker As SqlDataWorker)
            ' Tested on the stored state, so a slip validated in the database is refused even if
            ' unvalidated only in memory.
            If _DateValidationLue <> Date.MinValue Then Throw New InvalidOperationException(String.Format("Le bordereau n°{0} est validé : ôtez sa validation avant de le supprimer.", LibelleNumeroOrdre))
            ' Invoices are freed before the row is deleted, so none keeps an id of a deleted slip.
            worker.ExecuteNonQuery(CommandType.Text, "UPDATE Facture SET IdBordereau = NULL WHERE IdBordereau = @Id", New SqlParameter("@Id", _IdBordereau))
            worker.ExecuteNonQuery(CommandType.Text, "DELETE FROM Bordereau WHERE IdBordereau = @Id", New SqlParameter("@Id", _IdBordereau))
        End Sub

#End Region

    End Class

    ''' <summary>The payment slips of an organisme's accounting year.</summary>
    Public Class BordereauCollection
        Inherits EntityCollection(Of Bordereau)

        Public Shared Function NewInstance() As BordereauCollection
            Return New BordereauCollection
        End Function

        Public Shared Function NewInstance(bordereaux As IEnumerable(Of Bordereau)) As BordereauCollection
            Dim c As New BordereauCollection
            ' Adds the given slips themselves, not copies, unticked.
            c.Fill(False, False, bordereaux, False)
            Return c
        End Function

        ''' <summary>
        ''' The slips of <paramref name="organisme"/> for the accounting year <paramref name="annee"/>;
        ''' those validated only when <paramref name="validesSeulement"/>.
        ''' </summary>
        Public Shared Function Load(annee As Annee, organisme As Organisme, validesSeulement As Boolean, handler As EventHandler(Of DataProcessingEventArgs)) As BordereauCollection
            Dim result As New BordereauCollection
            Using w = NewLordarenDataWorker.NewInstance
                For Each r As DataRow In w.GetDataTable(handler, CommandType.Text,
                        Bordereau.SelectSql & "WHERE b.CodeOrganisme = @Org AND b.AnneeComptable = @Annee AND (@Valides = 0 OR b.DateValidation IS NOT NULL) ORDER BY b.NumeroOrdre",
                        New SqlParameter("@Org", organisme.IdOrganisme), New SqlParameter("@Annee", annee.AnneeNumber), New SqlParameter("@Valides", If(validesSeulement, 1, 0))).Rows
                    Dim b As New Bordereau
                    b.Charger(r)
                    result.Add(b)
                Next
            End Using
            Return result
        End Function

        ''' <summary>
        ''' Adds <paramref name="bordereaux"/>, after emptying the list when <paramref name="vider"/>;
        ''' ticked when <paramref name="selectionnes"/>; copies of them when <paramref name="copies"/>.
        ''' </summary>
        Public Sub Fill(vider As Boolean, selectionnes As Boolean, bordereaux As IEnumerable(Of Bordereau), copies As Boolean)
            If vider Then Reset()
            ' ToList takes a snapshot before adding, so the loop does not read a collection while
            ' it grows.
            For Each b As Bordereau In bordereaux.ToList()
                ' With copies, the list holds copies, so edits do not reach the caller's objects.
                If copies Then b = b.Copy()
                b.Selected = selectionnes
                Add(b)
            Next
        End Sub

        Public ReadOnly Property SommeTotale As Decimal
            Get
                ' Sum of the stored payment totals read with each slip, not recomputed from
                ' invoices.
                Return Me.Sum(Function(b) b.MontantTotal)
            End Get
        End Property

        Public ReadOnly Property NombreTotalPaiements As Integer
            Get
                Return Me.Sum(Function(b) b.NombrePaiements)
            End Get
        End Property

    End Class

    ''' <summary>A payment slip was created, changed or deleted.</summary>
    Public Class BordereauUpdatedEventArgs
        Inherits EventArgs

        Public Sub New(bordereau As Bordereau, action As ActionRealiseSurObjet)
            ' The slip concerned. Action tells whether it was created, changed or deleted.
            CurrentBordereau = bordereau
            Me.Action = action
        End Sub

        Public ReadOnly Property CurrentBordereau As Bordereau
        Public ReadOnly Property Action As ActionRealiseSurObjet
    End Class

End Namespace
