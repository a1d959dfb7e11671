Imports Lordaren.Core.Data
Imports Lordaren.Data
Imports Lordaren.Elevage.Objets.Arsoe
Imports Lordaren.Elevage.Objets.References
Imports Microsoft.Data.SqlClient

Namespace Elevage.Objets.Statistiques

    ''' <summary>
    ''' The count of a herd's animals by category on a day, made in one mode. Calculate counts the
    ''' animals present that day and stores the count (tables Effectif and EffectifBovin); Load gives
    ''' back a stored count.
    ''' </summary>
    Public Class Effectif

        ''' <summary>
        ''' Cache behind the Cheptel property; its getter reloads it whenever its number no longer
        ''' matches NumeroCheptel.
        ''' </summary>
        Private _Cheptel As Cheptel
        ''' <summary>
        ''' The counted animals, replaced only through SetBovins by Calculate or
        ''' ForceLoadBovinsFromDatabase; Nothing until one of them has run.
        ''' </summary>
        Private _Bovins As List(Of EffectifBovin)
        ''' <summary>
        ''' Results cached by DecompteTout and DecomptePensionUniquement; SetBovins clears both so
        ''' they are rebuilt from the new animals.
        ''' </summary>
        Private _DecompteTout As List(Of EffectifDetailCategorie)
        Private _DecomptePension As List(Of EffectifDetailCategorie)

        ''' <summary>
        ''' SelectAll and SelectNone of EffectifCollection set this, and its NombreTotalSelectionne
        ''' counts it.
        ''' </summary>
        Public Property Selected As Boolean
        ''' <summary>
        ''' With DateEffectif and the mode's code, this forms the key of the stored count that Cle
        ''' builds and that Load, Calculate and ForceLoadBovinsFromDatabase use.
        ''' </summary>
        Public Property NumeroCheptel As String
        Public Property DateEffectif As DateOnly
        Public Property ModeExtraction As ModeExtractionEffectif
        ''' <summary>When the count was computed; Nothing until it is.</summary>
        Public Property DateExtraction As Date
        ''' <summary>
        ''' Holds a real value only once DateExtraction is set, which is why NombreBovinsLibelle
        ''' shows nothing before then.
        ''' </summary>
        Public Property NombreBovins As Integer

        Public Property Cheptel As Cheptel
            Get
                ' If NumeroCheptel is changed directly after a herd was set, the next read loads
                ' the herd for the new number, so the two cannot drift apart.
                If _Cheptel Is Nothing OrElse _Cheptel.NumeroCheptel <> NumeroCheptel Then _Cheptel = Arsoe.Cheptel.Load(NumeroCheptel)
                Return _Cheptel
            End Get
            Set(value As Cheptel)
                _Cheptel = value
                ' Setting Nothing also clears the number, through the null-conditional.
                NumeroCheptel = value?.NumeroCheptel
            End Set
        End Property

        Public ReadOnly Property IdentifiantTiers As String
            Get
                Return NumeroCheptel
            End Get
        End Property

        Public ReadOnly Property CheptelNomEleveur As String
            Get
                Return Cheptel?.Denomination
            End Get
        End Property

        Public ReadOnly Property CodeModeExtraction As String
            Get
                Return ModeExtraction?.IdModeExtraction
            End Get
        End Property

        Public ReadOnly Property ModeExtractionLibelle As String
            Get
                Return ModeExtraction?.LibelleModeExtraction
            End Get
        End Property

        Public ReadOnly Property LibelleDateExtraction As String
            Get
                ' Comparing with Nothing tests for the default Date, so a count never computed
                ' shows an empty label; "G" gives the current culture's general date with long
                ' time.
                Return If(DateExtraction = Nothing, String.Empty, DateExtraction.ToString("G"))
            End Get
        End Property

        Public ReadOnly Property NombreBovinsLibelle As String
            Get
                ' Shows a blank rather than 0 while no count exists, so an uncomputed count is not
                ' read as an empty herd.
                Return If(DateExtraction = Nothing, String.Empty, NombreBovins.ToString())
            End Get
        End Property

        ''' <summary>The mode counts the animals in pension, which may then be shown alone.</summary>
        Public ReadOnly Property HasPension As Boolean
            Get
                ' The Nothing check is needed because ModeExtraction is a reference that may be
                ' unset; without a mode, the count never includes pension animals.
                Return ModeExtraction IsNot Nothing AndAlso ModeExtraction.AvecPensions
            End Get
        End Property

        ''' <summary>Every category with the animals counted in it.</summary>
        Public ReadOnly Property DecompteTout As List(Of EffectifDetailCategorie)
            Get
                ' A filter that keeps every animal.
                If _DecompteTout Is Nothing Then _DecompteTout = Decompte(Function(b) True)
                Return _DecompteTout
            End Get
        End Property

        ''' <summary>Every category with the animals in pension counted in it.</summary>
        Public ReadOnly Property DecomptePensionUniquement As List(Of EffectifDetailCategorie)
            Get
                ' Keeps only the animals whose entry cause is P (EffectifBovin.Pension).
                If _DecomptePension Is Nothing Then _DecomptePension = Decompte(Function(b) b.Pension)
                Return _DecomptePension
            End Get
        End Property

        Private Function Decompte(filtre As Func(Of EffectifBovin, Boolean)) As List(Of EffectifDetailCategorie)
            ' Reads the animals from the database only for a stored count (DateExtraction set). An
            ' uncomputed count gives every category with an empty list, without any query.
            If _Bovins Is Nothing AndAlso DateExtraction <> Nothing Then ForceLoadBovinsFromDatabase()
            Dim bovins As IEnumerable(Of EffectifBovin) = If(_Bovins, New List(Of EffectifBovin)).Where(filtre)
            ' Gives one entry per category in LoadAll order, empty ones included. An animal whose
            ' code matches no category appears in none. LoadAll queries the table again on each
            ' call.
            Return CategorieEffectif.LoadAll().Select(Function(c) New EffectifDetailCategorie(c.NomLong, bovins.Where(Function(b) b.CodeCategorie = c.Code).ToList())).ToList()
        End Function

        ''' <summary>
        ''' Gives a Date at midnight of the same day, the form in which the day is passed as a SQL
        ''' parameter.
        ''' </summary>
        Private Shared Function Jour(d As DateOnly) As Date
            Return New Date(d.Year, d.Month, d.Day)
        End Function

        ''' <summary>
        ''' Builds new parameters on each call because a SqlParameter cannot belong to two commands'
        ''' collections at once. Calculate relies on this by calling Cle once for each of its
        ''' statements.
        ''' </summary>
        Private Function Cle() As SqlParameter()
            Return {New SqlParameter("@Cheptel", NumeroCheptel), New SqlParameter("@Date", Jour(DateEffectif)), New SqlParameter("@Mode", CodeModeExtraction)}
        End Function

        ''' <summary>The count stored for the herd, the day and the mode, or Nothing when none is.</summary>
        Public Shared Function Load(cheptel As Cheptel, dateEffectif As DateOnly, idModeExtraction As String) As Effectif
            Using worker As NewLordarenDataWorker = NewLordarenDataWorker.NewInstance
                Dim dt As DataTable = worker.GetDataTable(Nothing, CommandType.Text,
                    "SELECT e.DateExtraction, e.NombreBovins, m.LibelleModeExtraction, m.AvecPensions " &
                    "FROM Effectif e JOIN ModeExtractionEffectif m ON m.IdModeExtraction = e.IdModeExtraction " &
                    "WHERE e.NumCheptel = @Cheptel AND e.DateEffectif = @Date AND e.IdModeExtraction = @Mode",
                    New SqlParameter("@Cheptel", cheptel.NumeroCheptel), New SqlParameter("@Date", Jour(dateEffectif)), New SqlParameter("@Mode", idModeExtraction))
                ' No row for this herd, day and mode means no stored count.
                If dt.Rows.Count = 0 Then Return Nothing
                Dim row As DataRow = dt.Rows(0)
                ' Setting .Cheptel also sets NumeroCheptel through the property setter. The
                ' animals are not read here; Decompte reads them on first access because
                ' DateExtraction is set.
                Return New Effectif With {
                    .Cheptel = cheptel, .DateEffectif = dateEffectif,
                    .ModeExtraction = New ModeExtractionEffectif With {.IdModeExtraction = idModeExtraction, .LibelleModeExtraction = CStr(row("LibelleModeExtraction")), .AvecPensions = CBool(row("AvecPensions"))},
                    .DateExtraction = CDate(row("DateExtraction")), .NombreBovins = CInt(row("NombreBovins"))}
            End Using
        End Function

        ''' <summary>
        ''' Counts the animals present in the herd on the day (entered on or before it, not left by
        ''' it), those in pension only when the mode says so, each in its category, and stores the
        ''' count in place of the one stored before.
        ''' </summary>
        Public Sub Calculate()
            ' Loads the categories once, before the animals are read, in the order in which each
            ' animal tries them.
            Dim categories As List(Of CategorieEffectif) = CategorieEffectif.LoadAll()
            Dim bovins As New List(Of EffectifBovin)
            Using ede As NewLordarenDataWorker = NewEdeDataWorker.NewInstance
                ' Counts an animal leaving on the day itself as absent, because DateSortie must be
                ' later than @Date. The LEFT JOINs keep animals without a filiation or a known
                ' mother, whose races come back as DBNull and become Nothing through Texte.
                Dim dt As DataTable = ede.GetDataTable(Nothing, CommandType.Text,
                    "SELECT b.NumBovin, b.Sexe, b.DateNaissance, f.RacePere, m.Race AS RaceMere, b.Race, p.CauseEntree " &
                    "FROM Presence p JOIN Bovin b ON b.NumBovin = p.NumBovin " &
                    "LEFT JOIN Filiation f ON f.NumBovin = b.NumBovin LEFT JOIN Bovin m ON m.NumBovin = b.NumMere " &
                    "WHERE p.NumCheptel = @Cheptel AND p.DateEntree <= @Date AND (p.DateSortie IS NULL OR p.DateSortie > @Date) " &
                    "  AND (@AvecPensions = 1 OR p.CauseEntree <> 'P') " &
                    "ORDER BY b.NumBovin",
                    New SqlParameter("@Cheptel", NumeroCheptel), New SqlParameter("@Date", Jour(DateEffectif)), New SqlParameter("@AvecPensions", If(HasPension, 1, 0)))
                For Each row As DataRow In dt.Rows
                    Dim bovin As New EffectifBovin With {
                        .NumBovin = CStr(row("NumBovin")), .BovinSexe = CStr(row("Sexe")), .BovinDateNaissance = CDate(row("DateNaissance")),
                        .BovinTypeRacialPere = Texte(row("RacePere")), .BovinTypeRacialMere = Texte(row("RaceMere")),
                        .BovinTypeRacialSujet = CStr(row("Race")), .CauseEntree = CStr(row("CauseEntree"))}
                    ' Places the animal in the first matching category, using its age on
                    ' DateEffectif. An animal that fits no category is left out of the stored
                    ' animals and of NombreBovins.
                    Dim categorie As CategorieEffectif = categories.FirstOrDefault(Function(c) c.Contient(bovin.BovinSexe, bovin.AgeEnMois(DateEffectif)))
                    If categorie IsNot Nothing Then
                        bovin.CodeCategorie = categorie.Code
                        bovins.Add(bovin)
                    End If
                Next
            End Using

            ' Drops the fraction of a second (10:15:30.7 becomes 10:15:30), so the same value is
            ' stored and kept on the object.
            Dim dateExtraction As Date = Date.Now
            dateExtraction = dateExtraction.AddTicks(-(dateExtraction.Ticks Mod TimeSpan.TicksPerSecond))
            Using worker As NewLordarenDataWorker = NewLordarenDataWorker.NewInstance
                ' Runs every delete and insert in one transaction. On failure, the rollback keeps
                ' the count stored before, the exception goes on to the caller, and this object's
                ' fields stay as they were, since they are set only after the commit.
                Dim uid As Guid = worker.BeginTransaction()
                Try
                    Dim filtreCle As String = "NumCheptel = @Cheptel AND DateEffectif = @Date AND IdModeExtraction = @Mode"
                    ' Deletes the animal rows before their parent row, so no EffectifBovin row is
                    ' left pointing at a removed Effectif.
                    worker.ExecuteNonQuery(CommandType.Text, "DELETE FROM EffectifBovin WHERE IdEffectif IN (SELECT IdEffectif FROM Effectif WHERE " & filtreCle & ")", Cle())
                    worker.ExecuteNonQuery(CommandType.Text, "DELETE FROM Effectif WHERE " & filtreCle, Cle())
                    worker.ExecuteNonQuery(CommandType.Text,
                        "INSERT INTO Effectif (NumCheptel, DateEffectif, IdModeExtraction, DateExtraction, NombreBovins) VALUES (@Cheptel, @Date, @Mode, @DateExtraction, @Nombre)",
                        Cle().Concat({New SqlParameter("@DateExtraction", dateExtraction), New SqlParameter("@Nombre", bovins.Count)}).ToArray())
                    ' Reads the key of the Effectif row just inserted, on the same worker and
                    ' inside the transaction, to link each animal row to it.
                    Dim id As Object = worker.GetDataTable(Nothing, CommandType.Text, "SELECT LAST_INSERT_ID()").Rows(0)(0)
                    ' Inserts one row per animal, each keeping the sex, birth date, races and
                    ' entry cause as they were on the day.
                    For Each b As EffectifBovin In bovins
                        worker.ExecuteNonQuery(CommandType.Text,
                            "INSERT INTO EffectifBovin (IdEffectif, NumBovin, CodeCategorie, Sexe, DateNaissance, RacePere, RaceMere, Race, CauseEntree) " &
                            "VALUES (@Id, @NumBovin, @Categorie, @Sexe, @Naissance, @RacePere, @RaceMere, @Race, @Cause)",
                            New SqlParameter("@Id", id), New SqlParameter("@NumBovin", b.NumBovin), New SqlParameter("@Categorie", b.CodeCategorie),
                            New SqlParameter("@Sexe", b.BovinSexe), New SqlParameter("@Naissance", b.BovinDateNaissance),
                            New SqlParameter("@RacePere", CObj(b.BovinTypeRacialPere)), New SqlParameter("@RaceMere", CObj(b.BovinTypeRacialMere)),
                            New SqlParameter("@Race", b.BovinTypeRacialSujet), New SqlParameter("@Cause", b.CauseEntree))
                    Next
                    worker.CommitTransaction(uid)
                Catch
                    worker.RollbackTransaction(uid)
                    Throw
                End Try
            End Using
            ' Me. is required because the local dateExtraction hides the property of the same name
            ' (Visual Basic names ignore case).
            Me.DateExtraction = dateExtraction
            NombreBovins = bovins.Count
            ' Keeps the animals just stored, so the tallies need no database read.
            SetBovins(bovins)
        End Sub

        ''' <summary>Reads again the animals of the stored count.</summary>
        Public Sub ForceLoadBovinsFromDatabase()
            ' Uses Cle, so it reads the count for the current herd, day and mode. When no count is
            ' stored, the result is an empty list, which still replaces any animals held before.
            Dim bovins As New List(Of EffectifBovin)
            Using worker As NewLordarenDataWorker = NewLordarenDataWorker.NewInstance
                Dim dt As DataTable = worker.GetDataTable(Nothing, CommandType.Text,
                    "SELECT b.* FROM EffectifBovin b JOIN Effectif e ON e.IdEffectif = b.IdEffectif " &
                    "WHERE e.NumCheptel = @Cheptel AND e.DateEffectif = @Date AND e.IdModeExtraction = @Mode ORDER BY b.NumBovin", Cle())
                For Each row As DataRow In dt.Rows
                    bovins.Add(New EffectifBovin With {
                        .NumBovin = CStr(row("NumBovin")), .CodeCategorie = CStr(row("CodeCategorie")), .BovinSexe = CStr(row("Sexe")),
                        .BovinDateNaissance = CDate(row("DateNaissance")), .BovinTypeRacialPere = Texte(row("RacePere")),
                        .BovinTypeRacialMere = Texte(row("RaceMere")), .BovinTypeRacialSujet = CStr(row("Race")), .CauseEntree = CStr(row("CauseEntree"))})
                Next
            End Using
            ' Replaces the animals and drops the cached tallies, which are recomputed on next
            ' access.
            SetBovins(bovins)
        End Sub

        Private Sub SetBovins(bovins As List(Of EffectifBovin))
            _Bovins = bovins
            _DecompteTout = Nothing
            _DecomptePension = Nothing
        End Sub

        Private Shared Function Texte(value As Object) As String
            ' Turns DBNull into Nothing, so a missing race is Nothing rather than an exception.
            Return If(IsDBNull(value), Nothing, CStr(value))
        End Function

    End Class

    ''' <summary>
    ''' A bindable list of counts with selection helpers, for display on a screen.
    ''' </summary>
    Public Class EffectifCollection
        Inherits BindingList(Of Effectif)

        Public Shared Function NewInstance() As EffectifCollection
            Return New EffectifCollection
        End Function

        ''' <summary>
        ''' Reports each change as a reset of the list: the screen resets its binding when the list
        ''' changes, and under Mono a grid fails on an added or removed row that follows that reset.
        ''' </summary>
        Protected Overrides Sub OnListChanged(e As ListChangedEventArgs)
            ' Only additions and removals become a Reset; item changes and other notifications
            ' pass through unchanged.
            If e.ListChangedType = ListChangedType.ItemAdded OrElse e.ListChangedType = ListChangedType.ItemDeleted Then
                ' A Reset event carries no item index, hence -1.
                e = New ListChangedEventArgs(ListChangedType.Reset, -1)
            End If
            MyBase.OnListChanged(e)
        End Sub

        Public ReadOnly Property NombreTotalSelectionne As Integer
            Get
                ' Counts the items with Selected set; an empty list gives 0.
                Return Items.Where(Function(e) e.Selected).Count()
            End Get
        End Property

        ''' <summary>
        ''' Effectif raises no property change events, so the list reports no change for these
        ''' assignments.
        ''' </summary>
        Public Sub SelectAll()
            For Each e As Effectif In Items
                e.Selected = True
            Next
        End Sub

        Public Sub SelectNone()
            For Each e As Effectif In Items
                e.Selected = False
            Next
        End Sub
    End Class

End Namespace
