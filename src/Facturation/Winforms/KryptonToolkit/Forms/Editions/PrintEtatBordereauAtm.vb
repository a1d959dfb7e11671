Imports GallaTor.UI.Specialized
Imports Lordaren.Facturation.Editions
Imports Lordaren.Facturation.Editions.Etats
Imports Lordaren.Facturation.Objets

Namespace Facturation.Winforms.KryptonToolkit.Forms.Editions

    ''' <summary>Prints an ATM remittance slip in one of the models offered.</summary>
    Public NotInheritable Class PrintEtatBordereauAtm
        Inherits BasePrintEtat

        Private _Bord As BordereauAtm

        Public Sub New(services As IServiceProvider)
            MyBase.New(services)
        End Sub

        ''' <summary>Sets the slip, the dialog's title and the models offered (each item's model a ModeleBordereauAtm).</summary>
        Public Sub Init(bord As BordereauAtm, titre As String, choixListe As StringComboItemCollection)
            _Bord = bord
            Text = titre
            cmbModele.Initialize(choixListe)
        End Sub

        Protected Overrides Function CreerEtat() As EtatListe
            Return EtatBordereauAtm.Creer(_Bord, CType(cmbModele.SelectedModel, ModeleBordereauAtm), Text)
        End Function

    End Class

End Namespace
