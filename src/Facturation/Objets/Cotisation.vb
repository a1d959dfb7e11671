Namespace Facturation.Objets

    ''' <summary>A holder's cotisation (membership fee); an invoice may bill a complement of it.</summary>
    Public Class Cotisation

        Public Property IdCotisation As Integer

        ''' <summary>A copy to work on, the original left untouched.</summary>
        Public Function Copy() As Cotisation
            Return DirectCast(MemberwiseClone(), Cotisation)
        End Function

    End Class

End Namespace
