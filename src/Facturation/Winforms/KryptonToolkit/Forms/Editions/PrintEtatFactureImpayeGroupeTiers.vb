Imports GallaTor.UI.Specialized
Imports Lordaren.Facturation.Editions.Etats
Imports Lordaren.Facturation.Objets

Namespace Facturation.Winforms.KryptonToolkit.Forms.Editions

    ''' <summary>Prints the unpaid-invoice statement of the ticked holders of a list, one page each.</summary>
    Public NotInheritable Class PrintEtatFactureImpayeGroupeTiers
        Inherits BasePrintEtatFactureImpaye

        Private _Impayes As SuiviImpayeCollection

        Public Sub New(services As IServiceProvider)
            MyBase.New(services)
        End Sub

        ''' <summary>Call before the dialog is shown: the holders (the ticked ones are printed), the organismes offered, the title and the model.</summary>
        Public Sub Init(impayes As SuiviImpayeCollection, organismes As StringComboItemCollection, nomEtat As String, modele As ModeleListeFactureImpaye)
            _Impayes = impayes
            InitOrganismes(organismes, nomEtat, modele)
        End Sub

        Protected Overrides Sub Remplir(etat As EtatFactureImpaye)
            For Each impaye As SuiviImpaye In _Impayes.Where(Function(i) i.Selected)
                etat.Ajouter(impaye.Cheptel, impaye.Factures)
            Next
        End Sub

    End Class

End Namespace
