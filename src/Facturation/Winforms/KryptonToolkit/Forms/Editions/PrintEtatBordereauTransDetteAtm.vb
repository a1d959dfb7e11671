Imports Lordaren.Facturation.Editions
Imports Lordaren.Facturation.Editions.Etats
Imports Lordaren.Facturation.Objets

Namespace Facturation.Winforms.KryptonToolkit.Forms.Editions

    ''' <summary>Prints an ATM debt-transfer slip (one model: the list of its fees).</summary>
    Public NotInheritable Class PrintEtatBordereauTransDetteAtm
        Inherits BasePrintEtat

        ''' <summary>
        ''' Set by Init and read by CreerEtat, so Init must run before a preview or a print.
        ''' </summary>
        Private _Bord As BordereauTransDetteAtm

        Public Sub New(services As IServiceProvider)
            MyBase.New(services)
            ' There is only one model, so the model combo is hidden and never read.
            cmbModele.Visible = False
        End Sub

        Public Sub Init(bord As BordereauTransDetteAtm, titre As String)
            _Bord = bord
            Text = titre
        End Sub

        Protected Overrides Function CreerEtat() As EtatListe
            ' The dialog's title, set by Init, becomes the report's title.
            Return EtatBordereauTransDetteAtm.Creer(_Bord, Text)
        End Function

    End Class

End Namespace
