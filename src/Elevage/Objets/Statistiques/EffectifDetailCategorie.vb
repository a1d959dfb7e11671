Imports Lordaren.Core.Data

Namespace Elevage.Objets.Statistiques

    ''' <summary>A category of a count, with the animals counted in it.</summary>
    Public Class EffectifDetailCategorie

        ''' <summary>
        ''' Keeps the list it is given rather than a copy; Decompte builds a new list for each
        ''' category.
        ''' </summary>
        Public Sub New(categorieNomLong As String, bovins As List(Of EffectifBovin))
            Me.CategorieNomLong = categorieNomLong
            Me.Bovins = bovins
        End Sub

        Public ReadOnly Property CategorieNomLong As String
        Public ReadOnly Property Bovins As List(Of EffectifBovin)

        ''' <summary>
        ''' Follows the list, so changes to Bovins are reflected here.
        ''' </summary>
        Public ReadOnly Property NombreBovins As Integer
            Get
                Return Bovins.Count
            End Get
        End Property

    End Class

    ''' <summary>An animal counted, as it was when the count was made.</summary>
    Public Class EffectifBovin
        Public Property NumBovin As String
        Public Property CodeCategorie As String
        Public Property BovinSexe As String
        Public Property BovinDateNaissance As Date
        Public Property BovinTypeRacialPere As String
        Public Property BovinTypeRacialMere As String
        Public Property BovinTypeRacialSujet As String
        ''' <summary>The code of the cause of its entry into the herd.</summary>
        Public Property CauseEntree As String

        ''' <summary>"FR6800100101" gives "FR 68 0010 0101".</summary>
        Public ReadOnly Property NumBovinFormatted As String
            Get
                ' Splits only a number of exactly 12 characters into groups of 2, 2, 4 and 4; any
                ' other length is returned unchanged.
                If NumBovin.Length <> 12 Then Return NumBovin
                Return String.Join(" ", NumBovin.Substring(0, 2), NumBovin.Substring(2, 2), NumBovin.Substring(4, 4), NumBovin.Substring(8, 4))
            End Get
        End Property

        ''' <summary>Entered in pension (entry cause P).</summary>
        Public ReadOnly Property Pension As Boolean
            Get
                ' Compares exactly with the code as stored, so case matters.
                Return CauseEntree = "P"
            End Get
        End Property

        ''' <summary>Its age in whole months on <paramref name="jour"/>.</summary>
        Public Function AgeEnMois(jour As DateOnly) As Integer
            ' Counts calendar months, then removes one if the birthday's day of month is not yet
            ' reached. Born on the 20th of month 3 and counted on the 10th of month 5 of the same
            ' year: 0*12+5-3 = 2, and 10 < 20 gives 1.
            Dim mois As Integer = (jour.Year - BovinDateNaissance.Year) * 12 + jour.Month - BovinDateNaissance.Month
            Return If(jour.Day < BovinDateNaissance.Day, mois - 1, mois)
        End Function
    End Class

    ''' <summary>A category of animals by sex and age (table CategorieEffectif).</summary>
    Friend Class CategorieEffectif
        Public Property Code As String
        Public Property NomLong As String
        ''' <summary>
        ''' Nothing means the category takes either sex.
        ''' </summary>
        Public Property Sexe As String
        Public Property AgeMinMois As Integer
        ''' <summary>
        ''' An exclusive upper bound; Nothing means no upper bound.
        ''' </summary>
        Public Property AgeMaxMois As Integer?

        Public Function Contient(sexeBovin As String, ageMois As Integer) As Boolean
            ' With AgeMinMois 6 and AgeMaxMois 24, ages 6 to 23 match, while 5 and 24 do not.
            Return (Sexe Is Nothing OrElse Sexe = sexeBovin) AndAlso ageMois >= AgeMinMois AndAlso (AgeMaxMois Is Nothing OrElse ageMois < AgeMaxMois.Value)
        End Function

        ''' <summary>Every category, in the order they are tried.</summary>
        Public Shared Function LoadAll() As List(Of CategorieEffectif)
            Dim result As New List(Of CategorieEffectif)
            Using worker As NewLordarenDataWorker = NewLordarenDataWorker.NewInstance
                ' ORDER BY Ordre sets the order in which Calculate tries the categories, where the
                ' first match wins; each call queries the table.
                For Each row As DataRow In worker.GetDataTable(Nothing, CommandType.Text,
                        "SELECT CodeCategorie, NomLong, Sexe, AgeMinMois, AgeMaxMois FROM CategorieEffectif ORDER BY Ordre").Rows
                    result.Add(New CategorieEffectif With {.Code = CStr(row("CodeCategorie")), .NomLong = CStr(row("NomLong")),
                        .Sexe = If(IsDBNull(row("Sexe")), Nothing, CStr(row("Sexe"))), .AgeMinMois = CInt(row("AgeMinMois")),
                        .AgeMaxMois = If(IsDBNull(row("AgeMaxMois")), CType(Nothing, Integer?), CInt(row("AgeMaxMois")))})
                Next
            End Using
            Return result
        End Function
    End Class

End Namespace
