Namespace InterServices.Objets

    ''' <summary>What a tiers selector may look for.</summary>
    Public Enum TiersFilterMode
        Eleveur
        Cheptel
    End Enum

    ''' <summary>A party the organisation deals with (a herd, a breeder...), known by its number.</summary>
    Public MustInherit Class Tiers

        ''' <summary>The party's number as it is stored.</summary>
        Protected MustOverride ReadOnly Property Numero As String

        ''' <summary>The number written in groups: "FR68001001" gives "FR 68 001 001".</summary>
        Public ReadOnly Property FormattedNumeroTiers As String
            Get
                If Numero Is Nothing OrElse Numero.Length <> 10 Then Return Numero
                Return String.Join(" ", Numero.Substring(0, 2), Numero.Substring(2, 2), Numero.Substring(4, 3), Numero.Substring(7, 3))
            End Get
        End Property

    End Class

End Namespace
