Imports GallaTor.UI.Specialized
Imports Lordaren.Facturation.Editions.Etats
Imports Lordaren.Facturation.Objets
Imports Lordaren.InterServices.Objets

Namespace Facturation.Winforms.KryptonToolkit.Forms.Editions

    ''' <summary>Prints the unpaid-invoice statement of one holder.</summary>
    Public NotInheritable Class PrintEtatFactureImpayeTiers
        Inherits BasePrintEtatFactureImpaye

        Private _Factures As FactureCollection
        Private _Tiers As Tiers

        Public Sub New(services As IServiceProvider)
            MyBase.New(services)
        End Sub

        ''' <summary>Call before the dialog is shown: the holder's invoices (the unpaid ones are printed), the holder, the organismes offered, the title and the model.</summary>
        Public Sub Init(factures As FactureCollection, tiers As Tiers, organismes As StringComboItemCollection, nomEtat As String, modele As ModeleListeFactureImpaye)
            _Factures = factures
            _Tiers = tiers
            InitOrganismes(organismes, nomEtat, modele)
        End Sub

        Protected Overrides Sub Remplir(etat As EtatFactureImpaye)
            etat.Ajouter(_Tiers, _Factures)
        End Sub

    End Class

End Namespace
