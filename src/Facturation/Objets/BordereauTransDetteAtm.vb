Imports GallaTor.Data
Imports GallaTor.Extensions
Imports GallaTor.Objets.Core
Imports GallaTor.Objets.References
Imports GallaTor.UI.Core
Imports Lordaren.Core.Data
Imports Lordaren.InterServices.Objets

Namespace Facturation.Objets

    ''' <summary>How a fee's CVO debt moves on a debt-transfer slip.</summary>
    Public Enum ActionTransfertAtm
        ''' <summary>
        ''' Attaches a fee to the slip. The batch MajElement undoes it with Retirer.
        ''' </summary>
        Ajouter
        ''' <summary>
        ''' Detaches a fee from this slip. The batch MajElement undoes it with Ajouter.
        ''' </summary>
        Retirer
    End Enum

    ''' <summary>
    ''' An ATM debt-transfer slip ("bordereau de transfert de dette ATM"): the fees of an organisme whose
    ''' unpaid CVO debt is handed over to the ATM (table BordereauTransDetteAtm; the fees point at it from
    ''' BilanCvoCotisation).
    ''' </summary>
    Public Class BordereauTransDetteAtm
        Implements INotifyPropertyChanged

        ''' <summary>
        ''' Set only by Delete. It makes the next SaveToDatabase delete the slip instead of
        ''' inserting or updating it.
        ''' </summary>
        Private _Supprime As Boolean
        ''' <summary>
        ''' Backing field of DateValidation. Date.MinValue means "not validated" for HasValidation.
        ''' </summary>
        Private _DateValidation As Date
        ''' <summary>
        ''' Reload replaces this collection as a whole. The fee count and both CVO totals are read
        ''' from it.
        ''' </summary>
        Private _Cotisations As New BilanCvoCotisationCollection

        Public Property IdBordereauTransDetteAtm As Integer
        Public Property AnneeComptable As Annee
        Public Property CodeOrganisme As String
        ''' <summary>The CVO campaign whose fees are transferred.</summary>
        Public Property Campagne As Annee
        ''' <summary>
        ''' Numbered as for ATM remittance slips: one past the largest number for the organisme and
        ''' accounting year, counted in this slip's own table.
        ''' </summary>
        Public Property NumeroOrdre As Integer
        Public Property Description As String = String.Empty
        Public Property DateCreation As Date = Date.Today
        ''' <summary>The day the slip was validated (Date.MinValue while it is not); a change is told to the bound controls.</summary>
        Public Property DateValidation As Date
            Get
                Return _DateValidation
            End Get
            Set(value As Date)
                _DateValidation = value
                ' Raised on every set, including the one Reload makes.
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(DateValidation)))
            End Set
        End Property

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
        ''' <summary>
        ''' Filled by Reload from a count of BordereauTransDetteAtmEnvoi rows. It is true once at
        ''' least one dispatch of the slip is recorded.
        ''' </summary>
        Public Property HasEnvois As Boolean

        Public ReadOnly Property Organisme As Organisme
            Get
                Return Global.Lordaren.InterServices.Objets.Organisme.GetOrganisme(CodeOrganisme)
            End Get
        End Property

        Public ReadOnly Property HasValidation As Boolean
            Get
                Return DateValidation <> Date.MinValue
            End Get
        End Property

        Public ReadOnly Property Cotisations As BilanCvoCotisationCollection
            Get
                ' The collection itself is returned, so changes made through it act on the slip's
                ' own list until the next Reload replaces it.
                Return _Cotisations
            End Get
        End Property

        Public ReadOnly Property NombreCotisations As Integer
            Get
                Return _Cotisations.Count
            End Get
        End Property

        Public ReadOnly Property LibelleCvoTotalUbe As String
            Get
                ' Sum of CvoUbe over the fees held, which is zero when there are none.
                ' LibelleCvoTotalHT does the same with CvoHT.
                Return Libelle(_Cotisations.Sum(Function(c) c.CvoUbe))
            End Get
        End Property

        Public ReadOnly Property LibelleCvoTotalHT As String
            Get
                Return Libelle(_Cotisations.Sum(Function(c) c.CvoHT))
            End Get
        End Property

        Public ReadOnly Property LibelleNumeroOrdre As String
            Get
                ' 7 gives "007". Zero, for an unsaved slip, gives an empty string.
                Return If(NumeroOrdre = 0, String.Empty, NumeroOrdre.ToString("000"))
            End Get
        End Property

        ''' <summary>Organisme, year and order number, e.g. "GDS68-2026-003".</summary>
        Public ReadOnly Property LibelleNumeroBordereauTransDetteAtmComplet As String
            Get
                ' With no order number yet the label ends in a dash, e.g. "GDS68-2026-".
                Return "{0}-{1}-{2}".ToFormatInvariant(CodeOrganisme, If(AnneeComptable Is Nothing, 0, AnneeComptable.AnneeNumber), LibelleNumeroOrdre)
            End Get
        End Property

        Public Function Copy() As BordereauTransDetteAtm
            ' The copy is shallow: it shares _Cotisations with the original and copies the
            ' _Supprime flag.
            Dim c As BordereauTransDetteAtm = DirectCast(MemberwiseClone(), BordereauTransDetteAtm)
            ' PropertyChangedEvent holds the event's handlers. Clearing it keeps the copy from
            ' notifying the original's listeners.
            c.PropertyChangedEvent = Nothing
            Return c
        End Function

        Public Sub ValiderBordereauAtm()
            ' Only sets the date in memory; SaveToDatabase writes it. From then on MajElement and
            ' Delete refuse.
            DateValidation = Date.Today
        End Sub

        Public Sub OterValidationBordereauAtm()
            DateValidation = Date.MinValue
        End Sub

        ''' <summary>Marks the slip for deletion by the next SaveToDatabase; a validated slip is kept.</summary>
        Public Function Delete() As Boolean
            If HasValidation Then
                UserMessage.MessageWarning("Suppression impossible", "Le bordereau {0} est validé : ôtez sa validation avant de le supprimer.", LibelleNumeroBordereauTransDetteAtmComplet)
                Return False
            End If
            ' Only marks the slip; the deletion itself happens in SaveToDatabase.
            _Supprime = True
            Return True
        End Function

        ''' <summary>Creates, updates or deletes the slip; a new slip takes the next order number of its organisme and year.</summary>
        Public Function SaveToDatabase() As Boolean
            Try
                Using w = NewLordarenDataWorker.NewInstance
                    Dim uid As Guid = w.BeginTransaction()
                    If _Supprime Then
                        ' Fees are freed before the slip row is removed, both inside one
                        ' transaction, so no fee points at a missing slip.
                        w.ExecuteNonQuery(CommandType.Text, "UPDATE BilanCvoCotisation SET IdBordereauTransDetteAtm = NULL WHERE IdBordereauTransDetteAtm = @Id", Param("@Id", IdBordereauTransDetteAtm))
                        w.ExecuteNonQuery(CommandType.Text, "DELETE FROM BordereauTransDetteAtm WHERE IdBordereauTransDetteAtm = @Id", Param("@Id", IdBordereauTransDetteAtm))
                    ElseIf IdBordereauTransDetteAtm = 0 Then
                        ' Example: if slips 1 to 4 exist for the organisme and year, the new one
                        ' gets 5. AnneeComptable and Campagne must not be Nothing here.
                        NumeroOrdre = CInt(w.ExecuteScalar(CommandType.Text, "SELECT COALESCE(MAX(NumeroOrdre), 0) + 1 FROM BordereauTransDetteAtm WHERE CodeOrganisme = @Org AND AnneeComptable = @Annee",
                                                           Param("@Org", CodeOrganisme), Param("@Annee", AnneeComptable.AnneeNumber)))
                        w.ExecuteNonQuery(CommandType.Text, "INSERT INTO BordereauTransDetteAtm (CodeOrganisme, AnneeComptable, Campagne, NumeroOrdre, Description, DateCreation, DateValidation) " &
                                          "VALUES (@Org, @Annee, @Campagne, @Numero, @Description, @Creation, @Validation)",
                                          Param("@Org", CodeOrganisme), Param("@Annee", AnneeComptable.AnneeNumber), Param("@Campagne", Campagne.AnneeNumber), Param("@Numero", NumeroOrdre),
                                          Param("@Description", Description), Param("@Creation", DateCreation), Param("@Validation", DateOuNull(DateValidation)))
                        ' Read on the same worker just after the insert, so it returns this row's
                        ' identity.
                        IdBordereauTransDetteAtm = CInt(w.ExecuteScalar(CommandType.Text, "SELECT LAST_INSERT_ID()"))
                    Else
                        ' Campagne may still change after creation, while organisme, year, number
                        ' and creation date may not.
                        w.ExecuteNonQuery(CommandType.Text, "UPDATE BordereauTransDetteAtm SET Description = @Description, Campagne = @Campagne, DateValidation = @Validation WHERE IdBordereauTransDetteAtm = @Id",
                                          Param("@Description", Description), Param("@Campagne", Campagne.AnneeNumber), Param("@Validation", DateOuNull(DateValidation)),
                                          Param("@Id", IdBordereauTransDetteAtm))
                    End If
                    w.CommitTransaction(uid)
                End Using
                Return True
            Catch ex As Exception
                ' Errors are shown to the user and turned into False.
                UserMessage.MessageException(ex)
                Return False
            End Try
        End Function

        ''' <summary>Reads the slip, its dispatches and its fees back from the database.</summary>
        Public Sub Reload()
            ' The subquery counts the slip's dispatches within the same read and returns the count
            ' as NombreEnvois, which feeds HasEnvois.
            For Each r As DataRow In Lire("SELECT s.*, (SELECT COUNT(*) FROM BordereauTransDetteAtmEnvoi e WHERE e.IdBordereauTransDetteAtm = s.IdBordereauTransDetteAtm) AS NombreEnvois " &
                                          "FROM BordereauTransDetteAtm s WHERE s.IdBordereauTransDetteAtm = @Id", Nothing, Param("@Id", IdBordereauTransDetteAtm)).Rows
                ' IdBordereauTransDetteAtm is not read back from the row; it stays as the caller
                ' set it.
                CodeOrganisme = CStr(r("CodeOrganisme"))
                AnneeComptable = New Annee(CInt(r("AnneeComptable")))
                Campagne = New Annee(CInt(r("Campagne")))
                NumeroOrdre = CInt(r("NumeroOrdre"))
                Description = If(IsDBNull(r("Description")), String.Empty, CStr(r("Description")))
                DateCreation = CDate(r("DateCreation"))
                DateValidation = DateOuVide(r("DateValidation"))
                HasEnvois = CInt(r("NombreEnvois")) > 0
            Next
            ' Fees are loaded with the slip id as the filter and replace the previous collection.
            _Cotisations = BilanCvoCotisationCollection.Load("c.IdBordereauTransDetteAtm = @Id", Nothing, Param("@Id", IdBordereauTransDetteAtm))
        End Sub

        ''' <summary>
        ''' Transfers (or takes back) the CVO debt of <paramref name="cot"/>, written at once, so it joins
        ''' the transaction that the composition screen runs. Refused on a validated slip, or when the fee
        ''' is not (or no longer) where the action expects it.
        ''' </summary>
        Public Function MajElement(cot As BilanCvoCotisation, action As ActionTransfertAtm) As Boolean
            ' Returns False with no message for a validated slip, or for one not yet saved (id 0)
            ' that no fee could point at.
            If HasValidation OrElse IdBordereauTransDetteAtm = 0 Then Return False
            Dim n As Integer
            If action = ActionTransfertAtm.Ajouter Then
                ' Only a free fee is taken. A fee held by any slip, this one included, matches no
                ' row and n stays 0.
                n = Executer("UPDATE BilanCvoCotisation SET IdBordereauTransDetteAtm = @Bord WHERE IdCotisation = @Id AND IdBordereauTransDetteAtm IS NULL",
                             Param("@Bord", IdBordereauTransDetteAtm), Param("@Id", cot.IdCotisation))
            Else
                ' Only a fee held by this slip is freed. A free fee, or one on another slip,
                ' matches nothing.
                n = Executer("UPDATE BilanCvoCotisation SET IdBordereauTransDetteAtm = NULL WHERE IdCotisation = @Id AND IdBordereauTransDetteAtm = @Bord",
                             Param("@Bord", IdBordereauTransDetteAtm), Param("@Id", cot.IdCotisation))
            End If
            ' n counts the rows changed. Zero means the fee does not exist or was not in the state
            ' the action expects.
            If n = 0 Then
                UserMessage.MessageWarning("Transfert impossible", "La cotisation {0} n'est pas disponible pour cette opération.", cot.LibelleNumeroOrdreComplet)
                Return False
            End If
            Return True
        End Function

        ''' <summary>The same for every fee of <paramref name="cots"/>: all or none (those done are undone at the first refusal).</summary>
        Public Function MajElement(cots As BilanCvoCotisationCollection, action As ActionTransfertAtm) As Boolean
            ' Fees already moved in this call, kept in order, so that a refusal can undo exactly
            ' them.
            Dim faites As New List(Of BilanCvoCotisation)
            For Each cot As BilanCvoCotisation In cots
                ' The refused fee is not added to faites, so the undo leaves it untouched.
                If Not MajElement(cot, action) Then
                    ' Example: Ajouter on fees A, B and C, where C sits on another slip. A and B
                    ' are attached, C is refused with a warning, then A and B are detached with
                    ' Retirer and the result is False.
                    Dim inverse As ActionTransfertAtm = If(action = ActionTransfertAtm.Ajouter, ActionTransfertAtm.Retirer, ActionTransfertAtm.Ajouter)
                    For Each faite As BilanCvoCotisation In faites
                        ' The result of each undo call is not checked.
                        MajElement(faite, inverse)
                    Next
                    Return False
                End If
                faites.Add(cot)
            Next
            ' An empty collection gives True without running any query.
            Return True
        End Function

    End Class

    Public Class BordereauTransDetteAtmCollection
        Inherits List(Of BordereauTransDetteAtm)

        ''' <summary>The slips of <paramref name="org"/> for accounting year <paramref name="annee"/>, newest first.</summary>
        Public Shared Function Load(annee As Annee, org As Organisme) As BordereauTransDetteAtmCollection
            Dim result As New BordereauTransDetteAtmCollection
            ' Newest first by order number; each id is then read in full by Reload.
            For Each r As DataRow In Lire("SELECT IdBordereauTransDetteAtm FROM BordereauTransDetteAtm WHERE CodeOrganisme = @Org AND AnneeComptable = @Annee ORDER BY NumeroOrdre DESC", Nothing,
                                          Param("@Org", org.IdOrganisme), Param("@Annee", annee.AnneeNumber)).Rows
                ' Only the id is set here; Reload fills in the rest.
                Dim b As New BordereauTransDetteAtm With {.IdBordereauTransDetteAtm = CInt(r("IdBordereauTransDetteAtm"))}
                b.Reload()
                result.Add(b)
            Next
            Return result
        End Function

    End Class

    ''' <summary>A debt-transfer slip was created, changed or deleted.</summary>
    Public Class BordereauTransDetteAtmUpdatedEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Carries the debt-transfer slip and the action done on it to the handlers.
        ''' </summary>
        Public Sub New(bord As BordereauTransDetteAtm, action As ActionRealiseSurObjet)
            CurrentBordereau = bord
            Me.Action = action
        End Sub

        Public ReadOnly Property CurrentBordereau As BordereauTransDetteAtm
        Public ReadOnly Property Action As ActionRealiseSurObjet
    End Class

    ''' <summary>A dispatch of a validated debt-transfer slip's files to the ATM (table BordereauTransDetteAtmEnvoi).</summary>
    Public Class BordereauTransDetteAtmEnvoi

        ''' <summary>
        ''' The slip is held by reference, so its id is read when SaveToDatabase runs, not when the
        ''' dispatch is built.
        ''' </summary>
        Private ReadOnly _Bord As BordereauTransDetteAtm
        Private ReadOnly _DateEnvoi As Date
        Private ReadOnly _Utilisateur As String

        Public Sub New(bord As BordereauTransDetteAtm, dateEnvoi As Date, utilisateur As String)
            _Bord = bord
            _DateEnvoi = dateEnvoi
            _Utilisateur = utilisateur
        End Sub

        Public Function SaveToDatabase() As Boolean
            ' The slip must already be saved, so that its id is set, before a dispatch is recorded
            ' against it.
            Executer("INSERT INTO BordereauTransDetteAtmEnvoi (IdBordereauTransDetteAtm, DateEnvoi, Utilisateur) VALUES (@Bord, @Date, @User)",
                     Param("@Bord", _Bord.IdBordereauTransDetteAtm), Param("@Date", _DateEnvoi), Param("@User", _Utilisateur))
            ' Returns True whenever Executer returns; its row count is not used.
            Return True
        End Function

    End Class

End Namespace
