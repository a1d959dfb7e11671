' Defines two numbered modes, starting at one so zero matches none.
#Region "Explorer Compte Tiers"

Namespace Facturation.Winforms.KryptonToolkit.Forms.CompteTiers

	Public Enum ModeSuiviImpayeTiers

		ControleLaitier = 1
		''' <summary>
		''' Implicitly 2, one more than the member above.
		''' </summary>
		IpgFlagPasseport

	End Enum

End Namespace
#End Region
