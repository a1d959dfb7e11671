Imports Lordaren.Facturation.Objets

Namespace Facturation.UI

    ''' <summary>What a slip control asks its host to do.</summary>
    Public Enum BordereauAtmAction
        CompositionBordereau
        CompositionTitres
        BilanComptable
    End Enum

    ''' <summary>An action asked on an ATM remittance slip.</summary>
    Public Class BordereauAtmEventArgs
        Inherits EventArgs

        Public Sub New(bord As BordereauAtm, action As BordereauAtmAction)
            CurrentBordereau = bord
            Me.Action = action
        End Sub

        Public ReadOnly Property CurrentBordereau As BordereauAtm
        Public ReadOnly Property Action As BordereauAtmAction
    End Class

    ''' <summary>What a debt-transfer slip control asks its host to do.</summary>
    Public Enum BordereauTransDetteAtmAction
        CompositionBordereau
        ImprimerLettreCoproCVOAsynchrone
    End Enum

    ''' <summary>An action asked on an ATM debt-transfer slip.</summary>
    Public Class BordereauTransDetteAtmEventArgs
        Inherits EventArgs

        Public Sub New(bord As BordereauTransDetteAtm, action As BordereauTransDetteAtmAction)
            CurrentBordereau = bord
            Me.Action = action
        End Sub

        Public ReadOnly Property CurrentBordereau As BordereauTransDetteAtm
        Public ReadOnly Property Action As BordereauTransDetteAtmAction
    End Class

End Namespace
