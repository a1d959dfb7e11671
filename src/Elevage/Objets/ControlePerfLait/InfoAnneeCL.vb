Imports GallaTor.Objets.References
Imports Lordaren.Core.Data
Imports Microsoft.Data.SqlClient

Namespace Elevage.Objets.ControlePerfLait

    ''' <summary>One row of figures over a year, month by month, with the year's total (InfoAnnee).</summary>
    Public Class InfoAnneeCL

        ''' <summary>
        ''' Slot 0 holds the year's total, and slots 1 to 12 hold the months.
        ''' </summary>
        Private ReadOnly _Valeurs(12) As Integer

        ''' <summary>
        ''' valeurs is read at indices 1 to 12, so it needs at least 13 items. Its index 0 is
        ''' ignored, and so are any items past 12.
        ''' </summary>
        Public Sub New(typeInformation As String, valeurs As Integer())
            Me.TypeInformation = typeInformation
            For m As Integer = 1 To 12
                _Valeurs(m) = valeurs(m)
            Next
            ' Only indices 1 to 12 are summed, so with valeurs(0) = 5 and each month at 20 the
            ' total is 240, not 245.
            _Valeurs(0) = valeurs.Skip(1).Take(12).Sum()
        End Sub

        Public ReadOnly Property TypeInformation As String

        Public ReadOnly Property Janvier As Integer
            Get
                Return _Valeurs(1)
            End Get
        End Property

        Public ReadOnly Property Fevrier As Integer
            Get
                Return _Valeurs(2)
            End Get
        End Property

        Public ReadOnly Property Mars As Integer
            Get
                Return _Valeurs(3)
            End Get
        End Property

        Public ReadOnly Property Avril As Integer
            Get
                Return _Valeurs(4)
            End Get
        End Property

        Public ReadOnly Property Mai As Integer
            Get
                Return _Valeurs(5)
            End Get
        End Property

        Public ReadOnly Property Juin As Integer
            Get
                Return _Valeurs(6)
            End Get
        End Property

        Public ReadOnly Property Juillet As Integer
            Get
                Return _Valeurs(7)
            End Get
        End Property

        Public ReadOnly Property Aout As Integer
            Get
                Return _Valeurs(8)
            End Get
        End Property

        Public ReadOnly Property Septembre As Integer
            Get
                Return _Valeurs(9)
            End Get
        End Property

        Public ReadOnly Property Octobre As Integer
            Get
                Return _Valeurs(10)
            End Get
        End Property

        Public ReadOnly Property Novembre As Integer
            Get
                Return _Valeurs(11)
            End Get
        End Property

        Public ReadOnly Property Decembre As Integer
            Get
                Return _Valeurs(12)
            End Get
        End Property

        ''' <summary>
        ''' The sum of the twelve months, computed once in the constructor.
        ''' </summary>
        Public ReadOnly Property InfoAnnee As Integer
            Get
                Return _Valeurs(0)
            End Get
        End Property

        ''' <summary>The working days of each month of <paramref name="annee"/>, under the title <paramref name="libelle"/>.</summary>
        Public Shared Function LoadJoursOuvres(libelle As String, annee As Annee) As InfoAnneeCL
            ' JourFerie is queried on each call, and nothing is kept between loads.
            Return New InfoAnneeCL(libelle, JoursOuvres(annee.AnneeNumber))
        End Function

        ''' <summary>
        ''' The working days of each month of <paramref name="annee"/> (index 1 to 12): the days from Monday
        ''' to Friday that are not public holidays (table JourFerie).
        ''' </summary>
        Friend Shared Function JoursOuvres(annee As Integer) As Integer()
            Dim feries As New HashSet(Of Date)
            Using wd As NewLordarenDataWorker = NewLordarenDataWorker.NewInstance
                Dim dt As DataTable = wd.GetDataTable(Nothing, CommandType.Text,
                                                      "SELECT DateFerie FROM JourFerie WHERE YEAR(DateFerie) = @Annee",
                                                      New SqlParameter("Annee", annee))
                For Each row As DataRow In dt.Rows
                    ' .Date drops any time of day, so the Contains check below matches the
                    ' midnight values the loop walks. A holiday listed twice counts once in the
                    ' set.
                    feries.Add(CDate(row("DateFerie")).Date)
                Next
            End Using
            ' jours(0) is never written and stays 0. The months sit at 1 to 12, the layout both
            ' the InfoAnneeCL constructor and the bilan loading read.
            Dim jours(12) As Integer
            Dim jour As New Date(annee, 1, 1)
            ' Walks every day from the first of January until the year changes, 365 or 366 steps.
            While jour.Year = annee
                ' A holiday falling on a Saturday or Sunday changes nothing, since that day is
                ' already left out. A month with 23 weekdays and one weekday holiday gets 22.
                If jour.DayOfWeek <> DayOfWeek.Saturday AndAlso jour.DayOfWeek <> DayOfWeek.Sunday AndAlso
                   Not feries.Contains(jour) Then jours(jour.Month) += 1
                jour = jour.AddDays(1)
            End While
            Return jours
        End Function

    End Class

End Namespace
