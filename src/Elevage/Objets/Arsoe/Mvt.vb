Imports GallaTor.Data
Imports Lordaren.Core.Data
Imports Lordaren.Data
Imports Microsoft.Data.SqlClient

Namespace Elevage.Objets.Arsoe

    ''' <summary>
    ''' A movement of an animal: its stay in a herd (table Presence), with the dates the entry and
    ''' the exit were notified and the delays, in days, between each movement and its notification.
    ''' </summary>
    Public Class Mvt
        ''' <summary>
        ''' One instance per row of Presence read by LoadHorsDelai. The two numbers are always
        ''' filled; every other property is Nothing where its column is NULL.
        ''' </summary>
        Public Property NumeroCheptel As String
        Public Property NumeroBovin As String
        Public Property DateEntree As Date?
        Public Property CodeCauseEntree As String
        Public Property DateNotificationEntree As Date?
        ''' <summary>
        ''' Days from DateEntree to DateNotificationEntree, as the query computes them. It is
        ''' Nothing when either date is NULL, and DelaiSortie works the same way for the exit.
        ''' </summary>
        Public Property DelaiEntree As Integer?
        Public Property DateSortie As Date?
        Public Property CodeCauseSortie As String
        Public Property DateNotificationSortie As Date?
        Public Property DelaiSortie As Integer?
    End Class

    Public Class MvtCollection
        Inherits List(Of Mvt)

        ''' <summary>
        ''' Each read builds a new, empty collection, so nothing is shared between two reads.
        ''' </summary>
        Public Shared ReadOnly Property NewInstance As MvtCollection
            Get
                Return New MvtCollection
            End Get
        End Property

        ''' <summary>
        ''' The entries into <paramref name="cheptel"/> between the two dates that were notified
        ''' <paramref name="delaiMin"/> days or more after they happened, for one cause (a cause, or
        ''' its code) or all of them (an empty code).
        ''' </summary>
        Public Shared Function LoadFromCheptelStatsEntrees(cheptel As Cheptel, dateDebut As DateOnly, dateFin As DateOnly, delaiMin As Integer,
                                                           cause As Object, handler As EventHandler(Of DataProcessingEventArgs)) As MvtCollection
            ' A CauseEntree gives its Code, and anything else goes through CStr. A code passed as
            ' a string is used as it is, and Nothing stays Nothing, which LoadHorsDelai turns into
            ' an empty code meaning every cause.
            Return LoadHorsDelai("Entree", cheptel, dateDebut, dateFin, delaiMin, If(TryCast(cause, CauseEntree)?.Code, CStr(cause)), handler)
        End Function

        ''' <summary>The same as <see cref="LoadFromCheptelStatsEntrees"/> for the exits.</summary>
        Public Shared Function LoadFromCheptelStatsSorties(cheptel As Cheptel, dateDebut As DateOnly, dateFin As DateOnly, delaiMin As Integer,
                                                           cause As Object, handler As EventHandler(Of DataProcessingEventArgs)) As MvtCollection
            ' Same cause handling as for the entries, with CauseSortie in place of CauseEntree.
            Return LoadHorsDelai("Sortie", cheptel, dateDebut, dateFin, delaiMin, If(TryCast(cause, CauseSortie)?.Code, CStr(cause)), handler)
        End Function

        ''' <param name="sens">"Entree" or "Sortie": which movement of the stay is looked at.</param>
        Private Shared Function LoadHorsDelai(sens As String, cheptel As Cheptel, dateDebut As DateOnly, dateFin As DateOnly, delaiMin As Integer,
                                              codeCause As String, handler As EventHandler(Of DataProcessingEventArgs)) As MvtCollection
            ' The query is written once with the placeholders DateX, DateNotifX and CauseX, so one
            ' text serves both directions. Both delays are always selected, but only the one named
            ' by sens filters and orders the rows.
            Dim sql As String =
                "SELECT NumCheptel, NumBovin, DateEntree, CauseEntree, DateNotifEntree, DATEDIFF(DateNotifEntree, DateEntree) AS DelaiEntree, " &
                "       DateSortie, CauseSortie, DateNotifSortie, DATEDIFF(DateNotifSortie, DateSortie) AS DelaiSortie " &
                "FROM Presence " &
                "WHERE NumCheptel = @Cheptel AND DateX BETWEEN @Debut AND @Fin AND DATEDIFF(DateNotifX, DateX) >= @Delai " &
                "  AND (@Cause = '' OR CauseX = @Cause) " &
                "ORDER BY DateX, NumBovin"
            ' With sens = "Sortie" the filter becomes DateSortie BETWEEN @Debut AND @Fin AND
            ' DATEDIFF(DateNotifSortie, DateSortie) >= @Delai AND (@Cause = '' OR CauseSortie =
            ' @Cause), ordered by DateSortie then NumBovin. DateNotifX does not contain DateX, so
            ' replacing DateX first leaves it whole.
            sql = sql.Replace("DateX", "Date" & sens).Replace("DateNotifX", "DateNotif" & sens).Replace("CauseX", "Cause" & sens)
            Dim result As New MvtCollection
            Using worker As NewLordarenDataWorker = NewEdeDataWorker.NewInstance
                ' The DateOnly bounds become Dates at midnight, and BETWEEN keeps both ends. With
                ' delaiMin 15, a movement notified 15 days after it happened is kept and one
                ' notified after 14 days is dropped.
                Dim dt As DataTable = worker.GetDataTable(handler, CommandType.Text, sql,
                    New SqlParameter("@Cheptel", cheptel.NumeroCheptel),
                    New SqlParameter("@Debut", New Date(dateDebut.Year, dateDebut.Month, dateDebut.Day)),
                    New SqlParameter("@Fin", New Date(dateFin.Year, dateFin.Month, dateFin.Day)),
                    New SqlParameter("@Delai", delaiMin),
                    New SqlParameter("@Cause", If(codeCause, String.Empty)))
                ' NumCheptel and NumBovin go through CStr directly, so a NULL in either would
                ' throw. Every other column goes through Valeur or Texte.
                For Each row As DataRow In dt.Rows
                    result.Add(New Mvt With {
                        .NumeroCheptel = CStr(row("NumCheptel")), .NumeroBovin = CStr(row("NumBovin")),
                        .DateEntree = Valeur(Of Date)(row("DateEntree")), .CodeCauseEntree = Texte(row("CauseEntree")),
                        .DateNotificationEntree = Valeur(Of Date)(row("DateNotifEntree")), .DelaiEntree = Valeur(Of Integer)(row("DelaiEntree")),
                        .DateSortie = Valeur(Of Date)(row("DateSortie")), .CodeCauseSortie = Texte(row("CauseSortie")),
                        .DateNotificationSortie = Valeur(Of Date)(row("DateNotifSortie")), .DelaiSortie = Valeur(Of Integer)(row("DelaiSortie"))})
                Next
            End Using
            Return result
        End Function

        ''' <summary>
        ''' DBNull gives a Nothing nullable, and any other value goes through Convert.ChangeType. A
        ''' Long delay of 12 comes back as Integer 12, and a value that can't be converted or
        ''' doesn't fit throws.
        ''' </summary>
        Private Shared Function Valeur(Of T As Structure)(value As Object) As T?
            If IsDBNull(value) Then Return Nothing
            Return CType(Convert.ChangeType(value, GetType(T)), T)
        End Function

        Private Shared Function Texte(value As Object) As String
            Return If(IsDBNull(value), Nothing, CStr(value))
        End Function

    End Class

End Namespace
