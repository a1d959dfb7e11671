' Stand-in for the GallaTor framework's reference types (GallaTor.Objets.References, the vendor's,
' not served by any registry): years, periods and the like.
Namespace GallaTor.Objets.References

    ''' <summary>A calendar year.</summary>
    Public Class Annee

        Public Sub New(d As Date)
            AnneeNumber = d.Year
        End Sub

        Public Sub New(annee As Integer)
            AnneeNumber = annee
        End Sub

        ''' <summary>A year written with 2 or 4 digits ("26" is 2026).</summary>
        Public Sub New(code As String)
            Dim n As Integer = Integer.Parse(code.Trim(), Globalization.CultureInfo.InvariantCulture)
            AnneeNumber = If(n < 100, 2000 + n, n)
        End Sub

        Public ReadOnly Property AnneeNumber As Integer

        Public ReadOnly Property Notation2Chiffres As String
            Get
                Return (AnneeNumber Mod 100).ToString("00", Globalization.CultureInfo.InvariantCulture)
            End Get
        End Property

        Public ReadOnly Property PremierJanvier As Date
            Get
                Return New Date(AnneeNumber, 1, 1)
            End Get
        End Property

        ''' <summary>The last day of the year (31 December).</summary>
        Public ReadOnly Property DernierJour As Date
            Get
                Return New Date(AnneeNumber, 12, 31)
            End Get
        End Property

        ''' <summary>A year counts as its number: a campaign less one is the year before.</summary>
        Public Shared Widening Operator CType(annee As Annee) As Integer
            Return annee.AnneeNumber
        End Operator

        Public Shared Operator -(annee As Annee, n As Integer) As Integer
            Return annee.AnneeNumber - n
        End Operator

        Public Shared Operator >=(annee As Annee, n As Integer) As Boolean
            Return annee.AnneeNumber >= n
        End Operator

        Public Shared Operator <=(annee As Annee, n As Integer) As Boolean
            Return annee.AnneeNumber <= n
        End Operator

        Public ReadOnly Property Notation4Chiffres As String
            Get
                Return AnneeNumber.ToString("0000", Globalization.CultureInfo.InvariantCulture)
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return Notation4Chiffres
        End Function

        ''' <summary>The first day of the year (1 January).</summary>
        Public ReadOnly Property PremierJour As Date
            Get
                Return PremierJanvier
            End Get
        End Property

    End Class

    ''' <summary>An ISO 8601 week: it starts on a Monday, and week 1 holds the year's first Thursday.</summary>
    Public Class Semaine

        ''' <summary>Week <paramref name="numero"/> of <paramref name="annee"/>; refuses a week the year does not have.</summary>
        Public Sub New(annee As Integer, numero As Integer)
            If numero < 1 OrElse numero > NombreSemaines(annee) Then Throw New ArgumentOutOfRangeException(NameOf(numero))
            NumeroAnnee = annee
            NumeroSemaine = numero
        End Sub

        Public ReadOnly Property NumeroAnnee As Integer
        Public ReadOnly Property NumeroSemaine As Integer

        ''' <summary>The week written as ISO 8601 does, e.g. 2026-W05.</summary>
        Public ReadOnly Property NotationISO As String
            Get
                Return String.Format("{0:0000}-W{1:00}", NumeroAnnee, NumeroSemaine)
            End Get
        End Property

        ''' <summary>The Monday the week starts on.</summary>
        Public ReadOnly Property Lundi As Date
            Get
                Return PremierLundi(NumeroAnnee).AddDays(7 * (NumeroSemaine - 1))
            End Get
        End Property

        ''' <summary>52 or 53.</summary>
        Public Shared Function NombreSemaines(annee As Integer) As Integer
            Return (PremierLundi(annee + 1) - PremierLundi(annee)).Days \ 7
        End Function

        Public Shared Function GetAllWeekOfYear(annee As Annee) As IEnumerable(Of Semaine)
            Return Enumerable.Range(1, NombreSemaines(annee.AnneeNumber)).Select(Function(n) New Semaine(annee.AnneeNumber, n))
        End Function

        Private Shared Function PremierLundi(annee As Integer) As Date
            Dim quatreJanvier As New Date(annee, 1, 4)
            Return quatreJanvier.AddDays(-((CInt(quatreJanvier.DayOfWeek) + 6) Mod 7))
        End Function

        Public Overrides Function ToString() As String
            Return NotationISO
        End Function

    End Class

    ''' <summary>A French department, by its number; None (or Aucun) when there is none, AllFrance for every one.</summary>
    Public Enum Departement
        AllFrance = -1
        None = 0
        Aucun = None
        <Description("Ardèche")> Ardeche = 7
    End Enum

    Public Module AnneeExtensions

        ''' <summary>The year in the type the business objects take (one type here).</summary>
        <System.Runtime.CompilerServices.Extension>
        Public Function ToOldAnnee(annee As Annee) As Annee
            Return annee
        End Function

    End Module

    ''' <summary>A period of days, from DateDebut to DateFin included.</summary>
    Public Class Periode

        Public Sub New(dateDebut As Date, dateFin As Date)
            Me.DateDebut = dateDebut.Date
            Me.DateFin = dateFin.Date
        End Sub

        Public ReadOnly Property DateDebut As Date
        Public ReadOnly Property DateFin As Date

    End Class

    ''' <summary>A calendar month: the one that holds the day given.</summary>
    Public Class Mois

        Public Sub New(jour As Date)
            PremierJour = New Date(jour.Year, jour.Month, 1)
        End Sub

        Public ReadOnly Property PremierJour As Date

        Public ReadOnly Property DernierJour As Date
            Get
                Return PremierJour.AddMonths(1).AddDays(-1)
            End Get
        End Property

    End Class

End Namespace
