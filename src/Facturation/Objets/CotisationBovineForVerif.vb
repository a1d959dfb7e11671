Namespace Facturation.Objets

    ''' <summary>A bovine fee as the checking screens list it.</summary>
    Public Class CotisationBovineForVerif
        Inherits Cotisation
    End Class

End Namespace
