Imports GallaTor.Objets.Core
Imports Lordaren.Core.Data
Imports Lordaren.InterServices.Objets
Imports Microsoft.Data.SqlClient

Namespace Facturation.Objets

    ''' <summary>The birds of one poultry type that a fee counts, placed over a period (table DetailCotisationVolaille).</summary>
    Public Class DetailCotisationVolaille
        Public Property IdDetail As Integer
        ''' <summary>
        ''' Written as the IdCotisation column on insert only; the update statement leaves it alone,
        ''' so changing it on a saved detail never moves the row to another fee.
        ''' </summary>
        Public Property CodeCotisation As Integer
        Public Property CodeTypeVolaille As String
        ''' <summary>
        ''' When built from placements, the earliest and latest placement dates of the poultry type.
        ''' </summary>
        Public Property DateDebutPeriode As Date
        Public Property DateFinPeriode As Date
        Public Property Quantite As Decimal
    End Class

    ''' <summary>What the poultry detail control did to a detail.</summary>
    Public Class DetailCotisationVolailleUpdatedEventArgs
        Inherits EventArgs
        ''' <summary>
        ''' Carries the detail and the action to whoever handles the control's event, typically
        ''' passed on to DetailCotisationVolailleCollection.UpdateElement.
        ''' </summary>
        Public Sub New(detail As DetailCotisationVolaille, action As ActionRealiseSurObjet)
            CurrentDetailCotisationVolaille = detail
            Me.Action = action
        End Sub
        Public ReadOnly Property CurrentDetailCotisationVolaille As DetailCotisationVolaille
        Public ReadOnly Property Action As ActionRealiseSurObjet
    End Class

    ''' <summary>
    ''' A fee's poultry details. Removing one forgets it, or deletes it from the database at the next
    ''' save when DeleteOnListRemove is set.
    ''' </summary>
    Public Class DetailCotisationVolailleCollection
        Inherits BindingList(Of DetailCotisationVolaille)

        ''' <summary>
        ''' Saved details removed while DeleteOnListRemove was set; SaveToDatabase deletes their
        ''' rows and then empties this list.
        ''' </summary>
        Private ReadOnly _Supprimes As New List(Of DetailCotisationVolaille)

        ''' <summary>
        ''' False by default, so a removed detail is simply dropped from the list and its row stays
        ''' in the database.
        ''' </summary>
        Public Property DeleteOnListRemove As Boolean

        ''' <summary>The birds of the fee type's hardship-fund poultry types (set by CvoListeVolailleCollection).</summary>
        Public Property QuantiteCaisseCoupDur As Decimal

        ''' <summary>
        ''' Rows come in IdDetail order; the returned list has DeleteOnListRemove off and
        ''' QuantiteCaisseCoupDur at 0.
        ''' </summary>
        Public Shared Function Load(idCotisation As Integer) As DetailCotisationVolailleCollection
            Dim result As New DetailCotisationVolailleCollection
            Using w = NewLordarenDataWorker.NewInstance
                For Each r As DataRow In w.GetDataTable(Nothing, CommandType.Text, "SELECT * FROM DetailCotisationVolaille WHERE IdCotisation = @Id ORDER BY IdDetail",
                                                        New SqlParameter("@Id", idCotisation)).Rows
                    result.Add(New DetailCotisationVolaille With {.IdDetail = CInt(r("IdDetail")), .CodeCotisation = idCotisation, .CodeTypeVolaille = CStr(r("CodeTypeVolaille")),
                        .DateDebutPeriode = CDate(r("DateDebutPeriode")), .DateFinPeriode = CDate(r("DateFinPeriode")), .Quantite = CDec(r("Quantite"))})
                Next
            End Using
            Return result
        End Function

        ''' <summary>
        ''' Remove and RemoveAt both come through here. A detail with IdDetail 0 has no row yet, so
        ''' it is never queued for deletion.
        ''' </summary>
        Protected Overrides Sub RemoveItem(index As Integer)
            If DeleteOnListRemove AndAlso Me(index).IdDetail <> 0 Then _Supprimes.Add(Me(index))
            MyBase.RemoveItem(index)
        End Sub

        ''' <summary>Adds, keeps or removes <paramref name="detail"/> as <paramref name="action"/> says, written at once.</summary>
        Public Sub UpdateElement(detail As DetailCotisationVolaille, action As ActionRealiseSurObjet)
            ' Fails before anything is changed or written.
            If detail Is Nothing Then Throw New ArgumentNullException(NameOf(detail))
            Select Case action
                Case ActionRealiseSurObjet.Creation
                    Add(detail)
                Case ActionRealiseSurObjet.Suppression
                    ' Remove returns False when the list does not hold this detail. The row itself
                    ' is deleted at the save below only if DeleteOnListRemove is set.
                    If Not Remove(detail) Then Throw New UpdateEntityCollectionException(Of DetailCotisationVolaille)("Ce détail n'appartient pas à la cotisation.")
                Case Else
                    ' Any other action counts as a change already made on the detail itself;
                    ' ResetItem only raises ListChanged so that bound controls show the new
                    ' values.
                    If Not Contains(detail) Then Throw New UpdateEntityCollectionException(Of DetailCotisationVolaille)("Ce détail n'appartient pas à la cotisation.")
                    ResetItem(IndexOf(detail))
            End Select
            ' Writes the whole list, not just this detail, so other pending inserts, updates and
            ' queued deletions go out too.
            SaveToDatabase()
        End Sub

        ''' <summary>Removes every detail, each deleted at the next save.</summary>
        Public Function DeleteAll() As Boolean
            ' The caller's setting is kept and restored afterwards; forcing it on makes each saved
            ' detail queue for deletion as it is removed.
            Dim garde As Boolean = DeleteOnListRemove
            DeleteOnListRemove = True
            While Count > 0
                ' Always removing the first item until the list is empty avoids shifting indexes.
                RemoveAt(0)
            End While
            DeleteOnListRemove = garde
            ' Nothing is written here; the rows go only when SaveToDatabase runs.
            Return True
        End Function

        ''' <summary>Writes the details: the removed ones are deleted, the others inserted or updated.</summary>
        Public Function SaveToDatabase() As Boolean
            ' One worker runs every statement of the save.
            Using w = NewLordarenDataWorker.NewInstance
                ' Deletions run before the inserts and updates.
                For Each d As DetailCotisationVolaille In _Supprimes
                    w.ExecuteNonQuery(CommandType.Text, "DELETE FROM DetailCotisationVolaille WHERE IdDetail = @Id", New SqlParameter("@Id", d.IdDetail))
                Next
                ' Cleared so that a second save does not send the same deletes again.
                _Supprimes.Clear()
                For Each d As DetailCotisationVolaille In Me
                    ' One parameter set serves both statements: the insert ignores @Id, and the
                    ' update ignores @IdCot.
                    Dim p As SqlParameter() = {New SqlParameter("@IdCot", d.CodeCotisation), New SqlParameter("@Type", d.CodeTypeVolaille), New SqlParameter("@Debut", d.DateDebutPeriode),
                                               New SqlParameter("@Fin", d.DateFinPeriode), New SqlParameter("@Quantite", d.Quantite), New SqlParameter("@Id", d.IdDetail)}
                    ' IdDetail 0 marks a detail never saved.
                    If d.IdDetail = 0 Then
                        w.ExecuteNonQuery(CommandType.Text, "INSERT INTO DetailCotisationVolaille (IdCotisation, CodeTypeVolaille, DateDebutPeriode, DateFinPeriode, Quantite) VALUES (@IdCot, @Type, @Debut, @Fin, @Quantite)", p)
                        ' The generated key is read back on the same worker. Storing it means a
                        ' later save updates the row instead of inserting it again, and a later
                        ' removal can queue it for deletion.
                        d.IdDetail = CInt(w.GetDataTable(Nothing, CommandType.Text, "SELECT LAST_INSERT_ID()").Rows(0)(0))
                    Else
                        w.ExecuteNonQuery(CommandType.Text, "UPDATE DetailCotisationVolaille SET CodeTypeVolaille = @Type, DateDebutPeriode = @Debut, DateFinPeriode = @Fin, Quantite = @Quantite WHERE IdDetail = @Id", p)
                    End If
                Next
            End Using
            ' Returns True whenever it finishes; a failing statement surfaces as an exception,
            ' after the statements already run.
            Return True
        End Function

    End Class

    ''' <summary>One placement of birds in a holder's poultry house (table CvoListeVolaille).</summary>
    Public Class CvoListeVolaille
        Public Property CodeTypeVolaille As String
        Public Property DateMiseEnPlace As Date
        Public Property Quantite As Decimal
    End Class

    ''' <summary>A holder's poultry placements over a period.</summary>
    Public Class CvoListeVolailleCollection
        Inherits List(Of CvoListeVolaille)

        ''' <summary>
        ''' BETWEEN keeps placements on both the start and the end date.
        ''' </summary>
        Public Shared Function LoadCheptel(debut As Date, fin As Date, numero As NumeroTiers) As CvoListeVolailleCollection
            Dim result As New CvoListeVolailleCollection
            Using w = NewLordarenDataWorker.NewInstance
                For Each r As DataRow In w.GetDataTable(Nothing, CommandType.Text,
                        "SELECT CodeTypeVolaille, DateMiseEnPlace, Quantite FROM CvoListeVolaille WHERE NumeroTiers = @Num AND DateMiseEnPlace BETWEEN @Debut AND @Fin",
                        New SqlParameter("@Num", numero?.Numero), New SqlParameter("@Debut", debut), New SqlParameter("@Fin", fin)).Rows
                    result.Add(New CvoListeVolaille With {.CodeTypeVolaille = CStr(r("CodeTypeVolaille")), .DateMiseEnPlace = CDate(r("DateMiseEnPlace")), .Quantite = CDec(r("Quantite"))})
                Next
            End Using
            Return result
        End Function

        ''' <summary>One detail per poultry type (first and last placement, birds placed), and the birds of the type's hardship-fund poultry types.</summary>
        Public Function ToDetailCotisationVolailleCollection(type As TypeCotisation) As DetailCotisationVolailleCollection
            Dim result As New DetailCotisationVolailleCollection
            ' For example, one poultry type placed with 100 birds on a first day and 50 on a later
            ' day gives one detail spanning those two days with a quantity of 150.
            For Each g In Me.GroupBy(Function(p) p.CodeTypeVolaille)
                ' IdDetail and CodeCotisation stay 0, so saving the result inserts every detail
                ' under fee 0 unless the caller sets CodeCotisation first.
                result.Add(New DetailCotisationVolaille With {.CodeTypeVolaille = g.Key, .DateDebutPeriode = g.Min(Function(p) p.DateMiseEnPlace),
                                                             .DateFinPeriode = g.Max(Function(p) p.DateMiseEnPlace), .Quantite = g.Sum(Function(p) p.Quantite)})
            Next
            ' The hardship-fund poultry types of the fee type, held in a set for lookup.
            Dim coupDur As New HashSet(Of String)(type.DetailsCoupDurVolaille.Select(Function(d) d.TypeVolaille))
            ' Summed over the raw placements, so these birds also stay in their type's detail. For
            ' example, 100 birds of a listed type and 50 of another give details totalling 150 and
            ' a hardship-fund quantity of 100.
            result.QuantiteCaisseCoupDur = Me.Where(Function(p) coupDur.Contains(p.CodeTypeVolaille)).Sum(Function(p) p.Quantite)
            Return result
        End Function

    End Class

    ''' <summary>A holder's subscription to an electronic notification service (table AboNotifElec).</summary>
    Public Class AboNotifElec
        Public Property CodeService As String
        Public Property LibelleService As String
        Public Property DateDebut As Date
        ''' <summary>
        ''' Nothing means the subscription has no end.
        ''' </summary>
        Public Property DateFin As Date?
    End Class

    ''' <summary>
    ''' A herd's active subscriptions: services EEB / EEO (Est-Elevage bovine / ovine), SNB / SNO
    ''' (neutral site bovine / ovine) and FTP (herd software).
    ''' </summary>
    Public Class AboNotifElecCollection
        Inherits List(Of AboNotifElec)

        ''' <summary>
        ''' Keeps only subscriptions active on the database's current date: started on or before
        ''' today, with no end or an end on or after today.
        ''' </summary>
        Public Shared Function Load(cheptel As Elevage.Objets.Arsoe.Cheptel) As AboNotifElecCollection
            Dim result As New AboNotifElecCollection
            Using w = NewLordarenDataWorker.NewInstance
                For Each r As DataRow In w.GetDataTable(Nothing, CommandType.Text,
                        "SELECT CodeService, LibelleService, DateDebut, DateFin FROM AboNotifElec WHERE NumeroTiers = @Num AND DateDebut <= CURDATE() AND (DateFin IS NULL OR DateFin >= CURDATE()) ORDER BY CodeService",
                        New SqlParameter("@Num", cheptel.NumeroCheptel)).Rows
                    ' A NULL end date becomes Nothing rather than failing in CDate.
                    result.Add(New AboNotifElec With {.CodeService = CStr(r("CodeService")), .LibelleService = CStr(r("LibelleService")), .DateDebut = CDate(r("DateDebut")),
                                                      .DateFin = If(IsDBNull(r("DateFin")), CType(Nothing, Date?), CDate(r("DateFin")))})
                Next
            End Using
            Return result
        End Function

        ''' <summary>
        ''' True when any active subscription of the list has this service code.
        ''' </summary>
        Private Function Abonne(code As String) As Boolean
            Return Me.Any(Function(a) a.CodeService = code)
        End Function

        Public ReadOnly Property EstAbonneEstElevageBovin As Boolean
            Get
                Return Abonne("EEB")
            End Get
        End Property

        Public ReadOnly Property EstAbonneEstElevageOvin As Boolean
            Get
                Return Abonne("EEO")
            End Get
        End Property

        Public ReadOnly Property EstAbonneSiteNeutreBovin As Boolean
            Get
                Return Abonne("SNB")
            End Get
        End Property

        Public ReadOnly Property EstAbonneSiteNeutreOvin As Boolean
            Get
                Return Abonne("SNO")
            End Get
        End Property

        Public ReadOnly Property EstAbonneFtp As Boolean
            Get
                Return Abonne("FTP")
            End Get
        End Property

        ''' <summary>
        ''' Either bovine service counts; EstAbonneOvins does the same for the ovine pair.
        ''' </summary>
        Public ReadOnly Property EstAbonneBovins As Boolean
            Get
                Return EstAbonneEstElevageBovin OrElse EstAbonneSiteNeutreBovin
            End Get
        End Property

        Public ReadOnly Property EstAbonneOvins As Boolean
            Get
                Return EstAbonneEstElevageOvin OrElse EstAbonneSiteNeutreOvin
            End Get
        End Property

    End Class

    ''' <summary>A herd's beef-breed production contract (CPB) for a breed (EDE table ContratCpb).</summary>
    Public Class ContratCpb
        Public Property CodeRace As String
        Public Property DateDebutContrat As Date
        Public Property DateFinContrat As Date
    End Class

    Public Class ContratCpbCollection
        Inherits List(Of ContratCpb)

        ''' <summary>
        ''' Reads the EDE database through its own worker, contracts by start date; a herd with none
        ''' gets an empty list.
        ''' </summary>
        Public Shared Function Load(cheptel As Elevage.Objets.Arsoe.Cheptel) As ContratCpbCollection
            Dim result As New ContratCpbCollection
            Using w = Lordaren.Data.NewEdeDataWorker.NewInstance
                For Each r As DataRow In w.GetDataTable(Nothing, CommandType.Text, "SELECT CodeRace, DateDebutContrat, DateFinContrat FROM ContratCpb WHERE NumCheptel = @Num ORDER BY DateDebutContrat",
                                                        New SqlParameter("@Num", cheptel.NumeroCheptel)).Rows
                    result.Add(New ContratCpb With {.CodeRace = CStr(r("CodeRace")), .DateDebutContrat = CDate(r("DateDebutContrat")), .DateFinContrat = CDate(r("DateFinContrat"))})
                Next
            End Using
            Return result
        End Function
    End Class

End Namespace
