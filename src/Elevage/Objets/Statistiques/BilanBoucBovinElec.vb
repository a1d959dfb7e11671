Imports GallaTor.Objets.Core
Imports GallaTor.Objets.References

Namespace Elevage.Objets.Statistiques

    ''' <summary>
    ''' The electronic ear tags a herd ordered over a period, counted by kind: N10 and R2 tags, each in HDX
    ''' or FDX technology.
    ''' </summary>
    Public Class BilanBoucBovinElec
        Inherits SelectableObject

        Public Sub New(periode As Periode, numeroCheptel As String, denominationTiers As String, communeTiers As String)
            Me.Periode = periode
            Me.NumeroCheptel = numeroCheptel
            Me.DenominationTiers = denominationTiers
            Me.CommuneTiers = communeTiers
        End Sub

        ''' <summary>The period the tags were ordered in.</summary>
        Public ReadOnly Property Periode As Periode
        Public ReadOnly Property NumeroCheptel As String
        Public ReadOnly Property DenominationTiers As String
        Public ReadOnly Property CommuneTiers As String
        Public Property NombreN10Hdx As Integer
        Public Property NombreN10Fdx As Integer
        Public Property NombreR2Hdx As Integer
        Public Property NombreR2Fdx As Integer

        Public ReadOnly Property NombreTotalN10 As Integer
            Get
                Return NombreN10Hdx + NombreN10Fdx
            End Get
        End Property

        Public ReadOnly Property NombreTotalR2 As Integer
            Get
                Return NombreR2Hdx + NombreR2Fdx
            End Get
        End Property

    End Class

End Namespace
