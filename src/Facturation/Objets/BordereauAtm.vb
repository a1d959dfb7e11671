Imports GallaTor.Data
Imports GallaTor.Extensions
Imports GallaTor.Objets.Core
Imports GallaTor.Objets.References
Imports GallaTor.UI.Core
Imports Lordaren.Core.Data
Imports Lordaren.InterServices.Objets

Namespace Facturation.Objets

    ''' <summary>
    ''' An ATM remittance slip ("bordereau de reversement ATM"): the payment slips and invoices of an
    ''' organisme's accounting year whose CVO is paid over to the ATM (table BordereauAtm; the pieces
    ''' point at it from BilanCvo).
    ''' </summary>
    Public Class BordereauAtm
        Implements INotifyPropertyChanged

        ''' <summary>
        ''' Set only by Delete. SaveToDatabase reads it to take the delete branch instead of insert
        ''' or update, and nothing here clears it.
        ''' </summary>
        Private _Supprime As Boolean
        ''' <summary>
        ''' Backing field of DateValidation. Date.MinValue stands for "not validated", which is what
        ''' HasValidation tests.
        ''' </summary>
        Private _DateValidation As Date
        ''' <summary>
        ''' Reload replaces this list as a whole. NombreBordereaux, Elements and the CVO totals are
        ''' computed from it on each read.
        ''' </summary>
        Private _Bordereaux As New List(Of BilanCvoBordereau)
        Private _Factures As New List(Of BilanCvoFacture)

        ''' <summary>
        ''' Zero until SaveToDatabase fills it from LAST_INSERT_ID after the insert. SaveToDatabase
        ''' treats zero as a slip that is not yet in the database.
        ''' </summary>
        Public Property IdBordereauAtm As Integer
        Public Property AnneeComptable As Annee
        Public Property CodeOrganisme As String
        ''' <summary>
        ''' SaveToDatabase sets this on insert to one more than the largest number already used for
        ''' the same organisme and year, so numbering starts at 1.
        ''' </summary>
        Public Property NumeroOrdre As Integer
        Public Property Description As String = String.Empty
        Public Property DateCreation As Date = Date.Today
        ''' <summary>Pieces dated after this day are not offered (Date.MinValue: no limit).</summary>
        Public Property DateClotureCompte As Date
        ''' <summary>The day the slip was validated (Date.MinValue while it is not); a change is told to the bound controls.</summary>
        Public Property DateValidation As Date
            Get
                Return _DateValidation
            End Get
            Set(value As Date)
                _DateValidation = value
                ' Raised on every set, even when the value does not change, so the load done by
                ' Remplir also notifies bound controls.
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(DateValidation)))
            End Set
        End Property

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Public ReadOnly Property Organisme As Organisme
            Get
                ' Looked up from CodeOrganisme on each read, since the slip stores only the code.
                Return Global.Lordaren.InterServices.Objets.Organisme.GetOrganisme(CodeOrganisme)
            End Get
        End Property

        Public ReadOnly Property HasValidation As Boolean
            Get
                Return DateValidation <> Date.MinValue
            End Get
        End Property

        Public ReadOnly Property Bordereaux As IEnumerable(Of BilanCvoBordereau)
            Get
                Return _Bordereaux
            End Get
        End Property

        ''' <summary>
        ''' The list holds BilanCvoFacture items but is exposed as the base type, which the
        ''' covariance of IEnumerable allows.
        ''' </summary>
        Public ReadOnly Property Factures As IEnumerable(Of BaseBilanCvoElementAtm)
            Get
                Return _Factures
            End Get
        End Property

        Public ReadOnly Property NombreBordereaux As Integer
            Get
                Return _Bordereaux.Count
            End Get
        End Property

        Public ReadOnly Property NombreFactures As Integer
            Get
                Return _Factures.Count
            End Get
        End Property

        Public ReadOnly Property NombreElements As Integer
            Get
                Return NombreBordereaux + NombreFactures
            End Get
        End Property

        Public ReadOnly Property Elements As IEnumerable(Of BaseBilanCvoElementAtm)
            Get
                ' Payment slips come first, then invoices. The sequence is lazy and built over the
                ' two lists held at the moment the property is read.
                Return _Bordereaux.Cast(Of BaseBilanCvoElementAtm).Concat(_Factures)
            End Get
        End Property

        Public ReadOnly Property LibelleCvoTotalUbe As String
            Get
                ' Sums over both kinds of piece through Elements; with no pieces the sum is zero.
                ' LibelleCvoTotalHT works the same way.
                Return Libelle(Elements.Sum(Function(e) e.CvoTotalUbe))
            End Get
        End Property

        Public ReadOnly Property LibelleCvoTotalHT As String
            Get
                Return Libelle(Elements.Sum(Function(e) e.CvoTotalHT))
            End Get
        End Property

        Public ReadOnly Property LibelleNumeroOrdre As String
            Get
                ' Pads to three digits, so 3 gives "003" and 1234 gives "1234". An unsaved slip,
                ' numbered 0, gives an empty label.
                Return If(NumeroOrdre = 0, String.Empty, NumeroOrdre.ToString("000"))
            End Get
        End Property

        ''' <summary>Organisme, year and order number, e.g. "GDS68-2026-003".</summary>
        Public ReadOnly Property LibelleNumeroBordereauAtmComplet As String
            Get
                ' Before the first save the order part is empty, e.g. "GDS68-2026-". With no year
                ' the middle part is 0.
                Return "{0}-{1}-{2}".ToFormatInvariant(CodeOrganisme, If(AnneeComptable Is Nothing, 0, AnneeComptable.AnneeNumber), LibelleNumeroOrdre)
            End Get
        End Property

        ''' <summary>The invoices of the titles and of the payment slips the slip holds.</summary>
        Public Function LoadFactures() As FactureCollection
            ' Goes by IdBordereauAtm only, so it reads what the database holds, not pieces
            ' attached in memory.
            Return FactureCollection.LoadBordereauAtm(IdBordereauAtm)
        End Function

        Public Function Copy() As BordereauAtm
            ' MemberwiseClone is shallow: the copy shares both piece lists with the original and
            ' also takes its _Supprime flag.
            Dim c As BordereauAtm = DirectCast(MemberwiseClone(), BordereauAtm)
            ' PropertyChangedEvent holds the event's handlers. Clearing it keeps the copy from
            ' notifying the original's listeners.
            c.PropertyChangedEvent = Nothing
            Return c
        End Function

        Public Sub ValiderBordereauAtm()
            ' Only sets the date in memory; SaveToDatabase writes it. Once the date is set, Delete
            ' and TraiterConstitution refuse.
            DateValidation = Date.Today
        End Sub

        Public Sub OterValidationBordereauAtm()
            ' Date.MinValue brings back the "not validated" state that HasValidation checks.
            DateValidation = Date.MinValue
        End Sub

        ''' <summary>Marks the slip for deletion by the next SaveToDatabase; a validated slip is kept.</summary>
        Public Function Delete() As Boolean
            If HasValidation Then
                UserMessage.MessageWarning("Suppression impossible", "Le bordereau {0} est validé : ôtez sa validation avant de le supprimer.", LibelleNumeroBordereauAtmComplet)
                Return False
            End If
            ' Nothing is written here; the slip leaves the database only when SaveToDatabase runs
            ' next.
            _Supprime = True
            Return True
        End Function

        ''' <summary>Creates, updates or deletes the slip in the database; a new slip takes the next order number of its organisme and year.</summary>
        Public Function SaveToDatabase() As Boolean
            Try
                Using w = NewLordarenDataWorker.NewInstance
                    Dim uid As Guid = w.BeginTransaction()
                    If _Supprime Then
                        ' Pieces are detached first, in the same transaction, so no BilanCvo row
                        ' is left pointing at the removed slip.
                        w.ExecuteNonQuery(CommandType.Text, "UPDATE BilanCvo SET IdBordereauAtm = NULL WHERE IdBordereauAtm = @Id", Param("@Id", IdBordereauAtm))
                        w.ExecuteNonQuery(CommandType.Text, "DELETE FROM BordereauAtm WHERE IdBordereauAtm = @Id", Param("@Id", IdBordereauAtm))
                    ElseIf IdBordereauAtm = 0 Then
                        ' The number is read inside the transaction that inserts the row.
                        ' AnneeComptable must be set, or AnneeNumber fails and the error reaches
                        ' the Catch. Example: if numbers 1 and 2 exist for that organisme and
                        ' year, this slip gets 3; if none exist, COALESCE gives 0 and it gets 1.
                        NumeroOrdre = CInt(w.ExecuteScalar(CommandType.Text, "SELECT COALESCE(MAX(NumeroOrdre), 0) + 1 FROM BordereauAtm WHERE CodeOrganisme = @Org AND AnneeComptable = @Annee",
                                                           Param("@Org", CodeOrganisme), Param("@Annee", AnneeComptable.AnneeNumber)))
                        w.ExecuteNonQuery(CommandType.Text, "INSERT INTO BordereauAtm (CodeOrganisme, AnneeComptable, NumeroOrdre, Description, DateCreation, DateClotureCompte, DateValidation) " &
                                          "VALUES (@Org, @Annee, @Numero, @Description, @Creation, @Cloture, @Validation)",
                                          Param("@Org", CodeOrganisme), Param("@Annee", AnneeComptable.AnneeNumber), Param("@Numero", NumeroOrdre), Param("@Description", Description),
                                          Param("@Creation", DateCreation), Param("@Cloture", DateOuNull(DateClotureCompte)), Param("@Validation", DateOuNull(DateValidation)))
                        ' LAST_INSERT_ID is read on the same worker right after the insert, so it
                        ' gives the identity of this row.
                        IdBordereauAtm = CInt(w.ExecuteScalar(CommandType.Text, "SELECT LAST_INSERT_ID()"))
                    Else
                        ' Organisme, year, order number and creation date are fixed at insert;
                        ' only these three columns change afterwards.
                        w.ExecuteNonQuery(CommandType.Text, "UPDATE BordereauAtm SET Description = @Description, DateClotureCompte = @Cloture, DateValidation = @Validation WHERE IdBordereauAtm = @Id",
                                          Param("@Description", Description), Param("@Cloture", DateOuNull(DateClotureCompte)), Param("@Validation", DateOuNull(DateValidation)),
                                          Param("@Id", IdBordereauAtm))
                    End If
                    w.CommitTransaction(uid)
                End Using
                Return True
            Catch ex As Exception
                ' Any error is shown to the user and reported as False instead of being thrown.
                UserMessage.MessageException(ex)
                Return False
            End Try
        End Function

        ''' <summary>Reads the slip and its pieces back from the database.</summary>
        Public Sub Reload()
            ' At most one row matches the id. If none does, the fields keep their values, while
            ' the piece lists below are still reloaded.
            For Each r As DataRow In Lire("SELECT * FROM BordereauAtm WHERE IdBordereauAtm = @Id", Nothing, Param("@Id", IdBordereauAtm)).Rows
                Remplir(r)
            Next
            ' Both loads use the same filter on the slip id; the first argument differs between
            ' the payment-slip load and the invoice load.
            _Bordereaux = BaseBilanCvoElementAtm.Load(Of BilanCvoBordereau)("B", "b.IdBordereauAtm = @Id", Nothing, Param("@Id", IdBordereauAtm))
            _Factures = BaseBilanCvoElementAtm.Load(Of BilanCvoFacture)("F", "b.IdBordereauAtm = @Id", Nothing, Param("@Id", IdBordereauAtm))
        End Sub

        ''' <summary>
        ''' A null Description becomes an empty string. Setting DateValidation here raises
        ''' PropertyChanged.
        ''' </summary>
        Private Sub Remplir(r As DataRow)
            IdBordereauAtm = CInt(r("IdBordereauAtm"))
            CodeOrganisme = CStr(r("CodeOrganisme"))
            AnneeComptable = New Annee(CInt(r("AnneeComptable")))
            NumeroOrdre = CInt(r("NumeroOrdre"))
            Description = If(IsDBNull(r("Description")), String.Empty, CStr(r("Description")))
            DateCreation = CDate(r("DateCreation"))
            DateClotureCompte = DateOuVide(r("DateClotureCompte"))
            DateValidation = DateOuVide(r("DateValidation"))
        End Sub

        ''' <summary>
        ''' Saves in one transaction the pieces attached to or detached from the slip. Refused on a
        ''' validated slip, and rolled back when a piece is held by another slip.
        ''' </summary>
        Public Function TraiterConstitution(elements As IEnumerable(Of BaseBilanCvoElementAtm)) As Boolean
            ' Checked in memory, before any transaction is opened.
            If HasValidation Then
                UserMessage.MessageWarning("Composition impossible", "Le bordereau {0} est validé : sa composition ne peut plus changer.", LibelleNumeroBordereauAtmComplet)
                Return False
            End If
            Using w = NewLordarenDataWorker.NewInstance
                Dim uid As Guid = w.BeginTransaction()
                For Each e As BaseBilanCvoElementAtm In elements
                    ' The condition lets a piece be attached when it is free or already on this
                    ' slip, and detached only from this slip. EstReverseAtm chooses between the
                    ' slip id (attach) and null (detach). Example: a piece held by slip 5 while
                    ' this is slip 8 matches no row, so n is 0 and the whole batch is undone.
                    Dim n As Integer = w.ExecuteNonQuery(CommandType.Text, "UPDATE BilanCvo SET IdBordereauAtm = @Nouveau WHERE IdBilanCvo = @Id AND (IdBordereauAtm IS NULL OR IdBordereauAtm = @Bord)",
                                                         Param("@Nouveau", If(e.EstReverseAtm, CObj(IdBordereauAtm), Nothing)), Param("@Id", e.IdBilanCvo), Param("@Bord", IdBordereauAtm))
                    If n = 0 Then
                        ' Rolled back before the message so that no piece of the batch keeps its
                        ' change. Returning then leaves the Using block, which disposes the
                        ' worker.
                        w.RollbackTransaction(uid)
                        UserMessage.MessageWarning("Composition impossible", "La pièce {0} est rattachée à un autre bordereau de reversement.", e.LibellePiece)
                        Return False
                    End If
                Next
                w.CommitTransaction(uid)
            End Using
            Return True
        End Function

    End Class

    Public Class BordereauAtmCollection
        Inherits List(Of BordereauAtm)

        ''' <summary>The slips of <paramref name="org"/> for accounting year <paramref name="annee"/>, newest first.</summary>
        Public Shared Function Load(annee As Annee, org As Organisme) As BordereauAtmCollection
            Dim result As New BordereauAtmCollection
            ' Ordered by NumeroOrdre descending, so slips numbered 1, 2 and 3 come back as 3, 2,
            ' 1.
            For Each r As DataRow In Lire("SELECT IdBordereauAtm FROM BordereauAtm WHERE CodeOrganisme = @Org AND AnneeComptable = @Annee ORDER BY NumeroOrdre DESC", Nothing,
                                          Param("@Org", org.IdOrganisme), Param("@Annee", annee.AnneeNumber)).Rows
                ' Only the id is taken from this query. Reload then reads the row and its pieces,
                ' so each slip costs its own set of queries.
                Dim b As New BordereauAtm With {.IdBordereauAtm = CInt(r("IdBordereauAtm"))}
                b.Reload()
                result.Add(b)
            Next
            Return result
        End Function

    End Class

    ''' <summary>A slip was created, changed or deleted.</summary>
    Public Class BordereauAtmUpdatedEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Carries the slip and the action done on it to the event handlers.
        ''' </summary>
        Public Sub New(bord As BordereauAtm, action As ActionRealiseSurObjet)
            CurrentBordereau = bord
            Me.Action = action
        End Sub

        Public ReadOnly Property CurrentBordereau As BordereauAtm
        Public ReadOnly Property Action As ActionRealiseSurObjet
    End Class

End Namespace
