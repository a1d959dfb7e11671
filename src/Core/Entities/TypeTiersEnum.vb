Namespace Core.Entities

    ''' <summary>The kinds of holders (tiers).</summary>
    Public Enum TypeTiersEnum
        Eleveur = 1
        GroupementPrestation = 2
        Cheptel = 3
    End Enum

End Namespace
